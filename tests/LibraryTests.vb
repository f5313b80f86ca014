Imports Xunit
Imports ScNet

''' <summary>
''' Exercises the chart API one feature area per test: resources, bar styles, non-working periods,
''' jobs, links, the scheduler run, capacity and load, save and open, printing, HTML reports, and
''' panning and zoom. Each test passes its body to WithChart as a lambda and builds data with
''' AddResources and AddJob, with times measured from Base. The asserts first check what each call
''' returns, then read back properties and the positions, colours and pixels of the drawn boxes. Box
''' positions are checked at one pixel per ten minutes counted from Today.
''' </summary>
Public Class LibraryTests

    <Fact>
    Public Sub B1_Resources()
        WithChart(Sub(c)
                      AddResources(c, 3)
                      ' Id 2 is already taken, so ResAdd returns 0 and ResMax stays at 3.
                      Assert.Equal(0, c.ResAdd(2, "again", "Again"))
                      Assert.Equal(3, c.ResMax)
                      Assert.Equal(2, c.ResIndex(2))
                      Assert.Equal("Resource 2", c.ResDesc(2))
                      ' ResClear returns the cleared id, and the later entries move down one slot:
                      ' resource 3 was at index 3 and is now at index 2, with its description.
                      Assert.Equal(2, c.ResClear(2))
                      Assert.Equal(2, c.ResMax)
                      Assert.Equal(2, c.ResIndex(3))
                      Assert.Equal("Resource 3", c.ResDesc(2))
                      ' An efficiency of 0 is not stored as given; the read back expects 1.
                      c.ResEff(1) = 0
                      Assert.Equal(1, c.ResEff(1))
                  End Sub)
    End Sub

    <Fact>
    Public Sub B2_BarStyles()
        WithChart(Sub(c)
                      ' BarAdd returns the new bar's index, 1 and then 2. Repeating id 5 returns 0
                      ' and adds nothing.
                      Assert.Equal(1, c.BarAdd(5, "a", "A", 0, 255, 0, 70, 0, "Arial", 8, 0, 0))
                      Assert.Equal(2, c.BarAdd(6, "b", "B", 0, 65280, 0, 70, 0, "Arial", 8, 0, 0))
                      Assert.Equal(0, c.BarAdd(5, "a", "A", 0, 255, 0, 70, 0, "Arial", 8, 0, 0))
                      Assert.Equal(2, c.BarIndex(6))
                      c.BarFillColor(2) = 123
                      Assert.Equal(123, c.BarFillColor(2))
                      ' Clearing bar id 5 returns that id and shifts bar 6 down from index 2 to
                      ' index 1, as BarMax and BarIndex then show.
                      Assert.Equal(5, c.BarClear(5))
                      Assert.Equal(1, c.BarMax)
                      Assert.Equal(1, c.BarIndex(6))
                      AddResources(c, 1)
                      ' The job is on bar id 6. After a pan to today and a move to Base+3h, TbBar
                      ' still returns the id 6 and the box is expected to be Lime.
                      Assert.Equal(1, c.TbAdd(1, "k1", "Job 1", 1, Base, Base.AddDays(20), 2, 1, 6))
                      Dim start As Date = Today
                      c.GanttPan(1, start)
                      Assert.Equal(1, c.TbMove(1, 1, Base.AddHours(3)))
                      Assert.Equal(6, c.TbBar(1))
                      Assert.Equal(Color.Lime.ToArgb(), c.pic_blocco(1).BackColor.ToArgb())
                  End Sub)
    End Sub

    <Fact>
    Public Sub B3_NonWorkingPeriodsAsBoxesAndPainted()
        WithChart(Sub(c)
                      c.NwMode = 0
                      AddResources(c, 2)
                      ' NwAdd returns the new period's index, or 0 when refused. Resource 9 is
                      ' beyond the two added. On resource 1, a period that starts inside the first
                      ' one (hour 1) or encloses it (hour -1 for 4 hours) is rejected.
                      Assert.Equal(0, c.NwAdd(9, Base, 2, 0, "x"))
                      Assert.Equal(1, c.NwAdd(1, Base, 2, 0, "Strike"))
                      Assert.Equal(0, c.NwAdd(1, Base.AddHours(1), 2, 0, "overlap"))
                      Assert.Equal(0, c.NwAdd(1, Base.AddHours(-1), 4, 0, "around"))
                      ' A period on another resource may cover the same hours, and it gets index
                      ' 2.
                      Assert.Equal(2, c.NwAdd(2, Base.AddHours(1), 3, 0, "Shift"))
                      Dim box As PictureBox = c.pic_NW(2)
                      Assert.True(box.Visible)
                      Assert.Equal(c.lbl_risorse(2).Top, box.Top)
                      ' Left is the period start in minutes since Today divided by 10, and the
                      ' 3-hour period is 180 / 10 = 18 pixels wide. The box top lines up with
                      ' resource 2's label.
                      Assert.Equal(CInt((Base.AddHours(1) - Today).TotalMinutes / 10), box.Left)
                      Assert.Equal(18, box.Width)
                      ' Clearing period 1 moves the resource 2 period down to index 1. NwClear
                      ' with no argument then clears all periods and leaves only element 0 of the
                      ' box array.
                      Assert.Equal(1, c.NwClear(1))
                      Assert.Equal(1, c.NwMax)
                      Assert.Equal(2, c.NwRes(1))
                      Assert.Equal(1, c.NwClear())
                      Assert.Equal(0, c.NwMax)
                      Assert.Equal(0, c.pic_NW.UBound)
                  End Sub)
    End Sub

    <Fact>
    Public Sub B4_JobsPlacedMovedAndCleared()
        WithChart(Sub(c)
                      AddResources(c, 2)
                      ' AddJob returns the job's index, or 0 for resource 7, which was never
                      ' added.
                      Assert.Equal(0, AddJob(c, 1, 7, 1, 2))
                      Assert.Equal(1, AddJob(c, 1, 1, 1, 2))
                      ' Job 2 shares resource 1 with job 1 and is expected to run from Base+3h to
                      ' Base+5h.
                      Assert.Equal(2, AddJob(c, 2, 1, 2, 2))
                      Assert.Equal(Base.AddHours(3), c.TBbeg(2))
                      Assert.Equal(Base.AddHours(5), c.TbRealEnd(2))
                      Assert.Equal(2, c.TbIndexFromID(2))
                      Assert.Equal(2, c.TbIndexFromKey("k2"))
                      ' With GanttToolTip 0, the tooltip is the start, the end and the duration as
                      ' hh:mm:ss, which is 2 hours here.
                      c.GanttToolTip = 0
                      c.ToolTipRefresh(2)
                      Assert.Equal(CStr(c.TBbeg(2)) & " - " & CStr(c.TbRealEnd(2)) & " Dur.: 02:00:00", c.ToolTip1.GetToolTip(c.pic_blocco(2)))
                      ' Moving the job to resource 2 changes TbRes, aligns the box top with that
                      ' resource's label and keeps the requested start.
                      Assert.Equal(1, c.TbMove(1, 2, Base.AddHours(4)))
                      Assert.Equal(2, c.TbRes(1))
                      Assert.Equal(c.lbl_risorse(2).Top, c.pic_blocco(1).Top)
                      Assert.Equal(Base.AddHours(4), c.TBbeg(1))
                      ' Moves to day 18 and then to day 19 are both accepted, and the last one
                      ' sets the start.
                      Assert.Equal(1, c.TbMove(1, 2, Base.AddDays(18)))
                      Assert.Equal(1, c.TbMove(1, 2, Base.AddDays(19)))
                      Assert.Equal(Base.AddDays(19), c.TBbeg(1))
                      ' Clearing job 1 shifts job k2 down to index 1. TbAllocate then places it at
                      ' hour 6 and returns 1.
                      Assert.Equal(1, c.TbClear(1))
                      Assert.Equal(1, c.TbMax)
                      Assert.Equal("k2", c.TbKey(1))
                      Assert.Equal(1, c.TbAllocate(1, Base.AddHours(6)))
                      Assert.Equal(Base.AddHours(6), c.TBbeg(1))
                  End Sub)
    End Sub

    <Fact>
    Public Sub B4_ModeOnePlacesJobsAtTodaysDates()
        WithChart(Sub(c)
                      AddResources(c, 1)
                      ' With GanttMode 1, the second job is expected to start exactly at the first
                      ' job's real end, which is Base+3h.
                      c.GanttMode = 1
                      Assert.Equal(1, AddJob(c, 1, 1, 1, 2))
                      Assert.Equal(2, AddJob(c, 2, 1, 3, 2))
                      Assert.Equal(Base.AddHours(3), c.TBbeg(2))
                      Assert.Equal(c.TbRealEnd(1), c.TBbeg(2))
                  End Sub)
    End Sub

    <Fact>
    Public Sub B5_LinksDrawnAsArrows()
        WithChart(Sub(c)
                      AddResources(c, 2)
                      AddJob(c, 1, 1, 1, 2)
                      AddJob(c, 2, 2, 4, 2)
                      c.GanttLink = 1
                      ' A link needs both ends to exist: 1 to 2 is added, and 1 to 5 returns 0.
                      Assert.Equal(1, c.LinkAdd(1, 2))
                      Assert.Equal(0, c.LinkAdd(1, 5))
                      ' The probe pixel sits one pixel inside job 1's right edge and two pixels
                      ' below its bottom. It is expected to be blue while links are shown, and not
                      ' blue after LinkHide or after LinkClear.
                      Dim x As Integer = c.pic_blocco(1).Right - 1
                      Dim y As Integer = c.pic_blocco(1).Bottom + 2
                      Assert.Equal(1, c.LinkShow())
                      Assert.Equal(Color.Blue.ToArgb(), Ui.Snapshot(c.pic_gantt).GetPixel(x, y).ToArgb())
                      c.LinkHide()
                      Assert.NotEqual(Color.Blue.ToArgb(), Ui.Snapshot(c.pic_gantt).GetPixel(x, y).ToArgb())
                      c.LinkShow()
                      ' LinkClear after LinkShow must also erase the arrow already drawn.
                      c.LinkClear()
                      Assert.NotEqual(Color.Blue.ToArgb(), Ui.Snapshot(c.pic_gantt).GetPixel(x, y).ToArgb())
                  End Sub)
    End Sub

    <Fact>
    Public Sub B6_SchRunPlacesJobsInLinkOrder()
        WithChart(Sub(c)
                      AddResources(c, 2)
                      ' Job 3 is added with TbAdd directly on bar id 2, so that bar is created
                      ' first.
                      c.BarAdd(2, "b2", "Plain", 0, 255, 0, 70, 0, "Arial", 8, 0, 0)
                      c.SchMode = 1
                      AddJob(c, 1, 1, 1, 3)
                      AddJob(c, 2, 2, 1, 2)
                      c.TbAdd(3, "k3", "Job 3", 1, Base.AddHours(1), Base.AddDays(20), 2, 1, 2)
                      c.LinkAdd(1, 2)
                      c.LinkAdd(2, 3)
                      ' SchRun is expected to return 3 for the three jobs. Appending "" turns
                      ' Nothing into "", so the error check passes whether GanttLastError is
                      ' Nothing or empty.
                      Assert.Equal(3, c.SchRun())
                      Assert.Equal("", c.GanttLastError & "")
                      ' The indexes are looked up by id rather than assumed. Each linked job must
                      ' start at its predecessor's real end, even when it sits on another
                      ' resource.
                      Dim first As Short = c.TbIndexFromID(1), second As Short = c.TbIndexFromID(2), third As Short = c.TbIndexFromID(3)
                      Assert.Equal(c.TbRealEnd(first), c.TBbeg(second))
                      Assert.Equal(c.TbRealEnd(second), c.TBbeg(third))
                      Assert.True(c.pic_blocco(third).Visible)
                  End Sub)
    End Sub

    <Fact>
    Public Sub B7_CapacityAndLoadOverAWindow()
        WithChart(Sub(c)
                      AddResources(c, 1)
                      ' Capacity subtracts only the part of each period that falls inside the
                      ' window. Over Base to Base+10h, the periods at hour 2, from hour -1 and
                      ' from hour 9 each remove 1 hour, giving 7. Over hours -2 to 18 they remove
                      ' 1, 2 and 2, giving 15.
                      c.NwAdd(1, Base.AddHours(2), 1, 0)
                      c.NwAdd(1, Base.AddHours(-1), 2, 0)
                      c.NwAdd(1, Base.AddHours(9), 2, 0)
                      Assert.Equal(10 - 1 - 1 - 1, c.ResCapacity(1, Base, Base.AddHours(10)), 3)
                      Assert.Equal(20 - 3 - 2, c.ResCapacity(1, Base.AddHours(-2), Base.AddHours(18)), 3)
                      ' The load figures fit a job from Base+3h to Base+7h, counting only the
                      ' overlap: 4 hours inside 0..10, 2 inside 0..5, and 4 in each window that
                      ' holds the job whole.
                      AddJob(c, 1, 1, 3, 4)
                      Assert.Equal(4, c.ResLoad(1, Base, Base.AddHours(10)), 3)
                      Assert.Equal(2, c.ResLoad(1, Base, Base.AddHours(5)), 3)
                      Assert.Equal(4, c.ResLoad(1, Base.AddHours(3), Base.AddHours(8)), 3)
                      Assert.Equal(4, c.ResLoad(1, Base.AddHours(2), Base.AddHours(7)), 3)
                      Assert.Equal(4, c.ResLoad(1, Base.AddHours(3), Base.AddHours(7)), 3)
                  End Sub)
    End Sub

    <Fact>
    Public Sub B9_SaveThenOpenGivesBackTheChart()
        ' The second file takes the re-saved text, which must match the first, and is later
        ' overwritten with a corrupted copy.
        Dim saved As String = IO.Path.GetTempFileName(), again As String = IO.Path.GetTempFileName()
        WithChart(Sub(c)
                      AddResources(c, 2)
                      ' Values other than the defaults on resources, a period, jobs and a link put
                      ' more than defaults through the round trip.
                      c.ResPrimaryDur(1) = 1.5
                      c.ResEff(2) = 80
                      c.NwAdd(2, Base.AddHours(30), 2, 3, "Strike")
                      AddJob(c, 1, 1, 1, 2)
                      AddJob(c, 2, 2, 2, 4)
                      c.TBsetup(2) = "S1"
                      c.TBoverlap(2) = 0.5
                      c.LinkAdd(1, 2)
                      Assert.Equal(1, c.GanttSave(saved))
                      ' After the file is opened TbMax is still 2, and saving again must reproduce
                      ' the first file's text exactly.
                      Assert.Equal(1, c.GanttOpen(saved))
                      Assert.Equal(2, c.TbMax)
                      Assert.Equal(1, c.GanttSave(again))
                      Assert.Equal(IO.File.ReadAllText(saved), IO.File.ReadAllText(again))
                      ' The field after "RS" is changed from "1" to "x". GanttOpen must then
                      ' return 0 and leave an error text that starts with its own name and that
                      ' field.
                      IO.File.WriteAllText(again, IO.File.ReadAllText(saved).Replace("""RS"",""1""", """RS"",""x"""))
                      Assert.Equal(0, c.GanttOpen(again))
                      Assert.StartsWith("GanttOpen - RS", c.GanttLastError, StringComparison.Ordinal)
                  End Sub)
    End Sub

    <Fact>
    Public Sub B10_PrintThroughThePrinterStandIn()
        ' The folder is deleted first, so the single-file check sees only this run's page.
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "ScNetPrinterTest")
        If IO.Directory.Exists(folder) Then IO.Directory.Delete(folder, True)
        Environment.SetEnvironmentVariable("SCNET_PRINTER_DIR", folder)
        WithChart(Sub(c)
                      AddResources(c, 2)
                      AddJob(c, 1, 1, 1, 3)
                      ' Settle lets the drawing finish before printing, because the page is
                      ' expected to show the painted bar.
                      Ui.Settle()
                      Assert.Equal(1, c.GanttPrint())
                      ' The page must be landscape. The bar's rectangle, taken from screen
                      ' coordinates into c's client coordinates, must show red near its top-left,
                      ' so the page matches c's client area pixel for pixel.
                      Dim page As New Bitmap(IO.Directory.GetFiles(folder).Single())
                      Assert.True(page.Width > page.Height)
                      Dim bar As Rectangle = c.RectangleToClient(c.pic_blocco(1).RectangleToScreen(c.pic_blocco(1).ClientRectangle))
                      Assert.Equal(Color.Red.ToArgb(), page.GetPixel(bar.Left + 3, bar.Top + 1).ToArgb())
                      ' A 30-minute range and a 31-day range are both refused and print nothing,
                      ' so the folder still holds a single file.
                      Assert.Equal(0, c.GanttPrintMulti(Base, Base.AddMinutes(30)))
                      Assert.Equal(0, c.GanttPrintMulti(Base, Base.AddDays(31)))
                      Assert.Equal(1, IO.Directory.GetFiles(folder).Length)
                      ' A range of 2.5 frame lengths starting tomorrow prints ceil(2.5) = 3 pages,
                      ' which brings the folder to 4 files.
                      Dim frame As Double = (c.GanttFrameEnd - c.GanttFrameStart).TotalHours
                      Assert.Equal(1, c.GanttPrintMulti(Today.AddDays(1), Today.AddDays(1).AddHours(frame * 2.5)))
                      Assert.Equal(1 + 3, IO.Directory.GetFiles(folder).Length)
                  End Sub)
    End Sub

    <Fact>
    Public Sub B11_HtmlReportPerResource()
        WithChart(Sub(c)
                      Dim report As String = IO.Path.GetTempFileName()
                      AddResources(c, 2)
                      AddJob(c, 1, 1, 1, 2)
                      AddJob(c, 2, 2, 1, 2)
                      c.NwAdd(2, Base.AddHours(5), 1, 0, "Break")
                      Dim first As Date = Today
                      ' Each resource heading is expected to come before its jobs, so Job 1 falls
                      ' between Resource 1 and Resource 2. The break on resource 2 and the text
                      ' 2.00 must also appear.
                      c.GanttPrintHtml(report, "Plan", first, first.AddDays(2))
                      Dim html As String = IO.File.ReadAllText(report)
                      Assert.StartsWith("<HTML>", html, StringComparison.Ordinal)
                      Assert.True(Place(html, "Resource 1") < Place(html, "Job 1") AndAlso Place(html, "Job 1") < Place(html, "Resource 2"))
                      Assert.Contains("Break", html, StringComparison.Ordinal)
                      Assert.Contains("2.00", html, StringComparison.Ordinal)
                      ' A half-hour window from Base+1.5h still lists Job 1, so a job that only
                      ' overlaps the window is included.
                      c.GanttPrintHtml(report, "Plan", Base.AddHours(1.5), Base.AddHours(2), 1, 2)
                      Assert.Contains("Job 1", IO.File.ReadAllText(report), StringComparison.Ordinal)
                      ' With the trailing arguments 2, 1, the report keeps the break but must
                      ' leave out Job 2 and Resource 1.
                      c.GanttPrintHtml(report, "Plan", first, first.AddDays(2), 2, 1)
                      html = IO.File.ReadAllText(report)
                      Assert.Contains("Break", html, StringComparison.Ordinal)
                      Assert.DoesNotContain("Job 2", html, StringComparison.Ordinal)
                      Assert.DoesNotContain("Resource 1", html, StringComparison.Ordinal)
                  End Sub)
    End Sub

    ''' <summary>
    ''' Ordinal position of part within text, or -1 when it is absent.
    ''' </summary>
    Private Shared Function Place(ByVal text As String, ByVal part As String) As Integer
        Return text.IndexOf(part, StringComparison.Ordinal)
    End Function

    <Fact>
    Public Sub B12_ViewPanZoomAndCalendarStyle()
        WithChart(Sub(c)
                      AddResources(c, 1)
                      Dim target As Date = Today.AddDays(3)
                      ' Pan mode 0 moves the frame start to the target and keeps the calendar
                      ' strip aligned with the gantt area. Mode 1 also sets GanttZoom to 1 and
                      ' keeps the same start.
                      Assert.Equal(1, c.GanttPan(0, target))
                      Assert.Equal(target, c.GanttFrameStart)
                      Assert.Equal(c.pic_gantt.Left, c.pic_calendario.Left)
                      c.GanttPan(1, target)
                      Assert.Equal(1, c.GanttZoom)
                      Assert.Equal(target, c.GanttFrameStart)
                      ' CalRefresh returns 1 and stores style 1. For 7 it returns 0, and CalStyle
                      ' ends up 0.
                      Assert.Equal(1, c.CalRefresh(1))
                      Assert.Equal(1, c.CalStyle)
                      Assert.Equal(0, c.CalRefresh(7))
                      Assert.Equal(0, c.CalStyle)
                      ' The about form is handed to this handler and closed; otherwise the call
                      ' would wait on the open form.
                      Ui.DialogHandler = Sub(f) f.Close()
                      c.showabout()
                  End Sub)
    End Sub
End Class
