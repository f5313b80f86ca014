Imports Xunit
Imports ScNet

''' <summary>The example program's jobs, through Form1 as the program starts it.</summary>
Public Class ExampleTests

    ''' <summary>
    ''' Single throws unless exactly one ScProOCX sits directly in the form's Controls, so every
    ''' test here depends on Form1 holding one chart at its top level.
    ''' </summary>
    Private Shared Function Chart(ByVal f As example.Form1) As ScProOCX
        Return f.Controls.OfType(Of ScProOCX)().Single()
    End Function

    ''' <summary>Starts the example and, when open is set, presses its Open button.</summary>
    Private Shared Sub WithExample(ByVal open As Boolean, ByVal test As Action(Of example.Form1, ScProOCX))
        ' The form lives only inside the Using block, so a test must make all its checks inside
        ' the callback; nothing it holds can be used once the form is disposed.
        Ui.Run(Sub()
                   ' Emptied before Form1 is built, so A1's count of two and its first entry come
                   ' only from starting this form.
                   Ui.Messages.Clear()
                   Using f As New example.Form1()
                       f.Show()
                       Ui.Settle()
                       Dim c As ScProOCX = Chart(f)
                       If open Then
                           ' Open loads the demo data that A2 counts: four resources, two bars,
                           ' four non-working boxes and seven jobs.
                           Press(c, "cmd_open")
                           ' Emptied again after Open, so tests with open set see only entries
                           ' from their own steps; A3 expects exactly two and A12 exactly one.
                           Ui.Messages.Clear()
                       End If
                       test(f, c)
                   End Using
               End Sub)
    End Sub

    ''' <summary>
    ''' Buttons are looked up by name under the chart, c, rather than under the form. PerformClick
    ''' raises Click as a user's press would, so each step runs the chart's own handler.
    ''' </summary>
    Private Shared Sub Press(ByVal c As ScProOCX, ByVal name As String)
        Ui.Find(Of Button)(c, name).PerformClick()
        Ui.Settle()
    End Sub

    ''' <summary>Minutes from the chart's start to a time, in pixels at the current zoom.</summary>
    Private Shared Function X(ByVal c As ScProOCX, ByVal time As Date) As Integer
        ' Converts a time to pixels at 10 minutes a pixel, doubled for each zoom step. Two days
        ' after GanttIni is 2880 minutes, which gives 288 at zoom 0, 576 at zoom 1 and 144 at zoom
        ' -1. CInt rounds the result to the nearest whole pixel.
        Return CInt((time - c.GanttIni).TotalMinutes / 10 * 2 ^ c.GanttZoom)
    End Function

    <Fact>
    Public Sub A1_StartShowsTheControlFillingTheWindow()
        ' Runs without Open, so only the state at startup is checked.
        WithExample(False, Sub(f, c)
                               ' Starting the form must give two entries, and the first must begin
                               ' with the text "Design license not available".
                               Assert.Equal(2, Ui.Messages.Count)
                               Assert.StartsWith("Design license not available", Ui.Messages(0), StringComparison.Ordinal)
                               ' The chart is expected 10 pixels narrower and 36 pixels shorter
                               ' than the form; A4 checks the same margins after a resize.
                               Assert.Equal(f.Width - 10, c.Width)
                               Assert.Equal(f.Height - 36, c.Height)
                               ' Passing name as the message makes a failure tell which of the six
                               ' controls is hidden.
                               For Each name As String In {"pic_calendarioP", "pic_risorse", "cmd_open", "cmd_zoomin", "pic_Hscroll", "pic_Vscroll"}
                                   Assert.True(Ui.Find(Of Control)(c, name).Visible, name)
                               Next
                           End Sub)
    End Sub

    <Fact>
    Public Sub A2_OpenLoadsTheDemoWithSymbolsShadingAndLinks()
        WithExample(True, Sub(f, c)
                              ' The counts are those of the demo that Open loads: ResMax, BarMax,
                              ' NwMax and TbMax are expected at 4, 2, 4 and 7.
                              Assert.Equal(4, c.ResMax)
                              Assert.Equal(2, c.BarMax)
                              Assert.Equal(4, c.NwMax)
                              Assert.Equal(7, c.TbMax)
                              ' Job 1 is expected to begin between 90 and 101 minutes from the
                              ' moment of this check.
                              Assert.InRange((c.TBbeg(1) - Now).TotalMinutes, 90, 101)
                              ' The start symbol of job 1 must be shown, carry Tag 10 and have a
                              ' shaped region. The middle of its top row lies inside, while the
                              ' point one pixel in from its lower left corner lies outside, so the
                              ' region is not a plain rectangle.
                              Dim symbol As PictureBox = c.picstart(1)
                              Assert.True(symbol.Visible)
                              Assert.Equal(10, CInt(symbol.Tag))
                              Assert.True(symbol.Region.IsVisible(symbol.Width \ 2, 1))
                              Assert.False(symbol.Region.IsVisible(1, symbol.Height - 2))
                              ' The chart picture is captured once and then checked at three
                              ' points: the non-working shade, day two on resource 4's row, and a
                              ' link.
                              Dim chart As Bitmap = Ui.Snapshot(c.pic_gantt)
                              ' Two pixels past the start of non-working box 1 and five pixels
                              ' below the top of resource 1's row, the pixel must be the shade
                              ' (255, 128, 128).
                              Dim nwX As Integer = X(c, c.NwBeg(1)) + 2
                              Assert.Equal(Color.FromArgb(255, 128, 128).ToArgb(), chart.GetPixel(nwX, c.lbl_risorse(1).Top + 5).ToArgb())
                              Assert.Equal(Color.Black.ToArgb(), chart.GetPixel(X(c, Today.AddDays(2)), c.lbl_risorse(4).Top + 5).ToArgb())
                              ' One pixel below block 1's lower right corner the pixel must be
                              ' blue; going by the test's name, this is where a link is drawn.
                              Assert.Equal(Color.Blue.ToArgb(), chart.GetPixel(c.pic_blocco(1).Right - 1, c.pic_blocco(1).Bottom + 1).ToArgb())
                              ' The saved file must hold exactly two lines that begin with "LN" in
                              ' double quotes, matching the two links the test's name speaks of.
                              Dim file As String = IO.Path.GetTempFileName()
                              c.GanttSave(file)
                              Assert.Equal(2, IO.File.ReadAllLines(file).Count(Function(line) line.StartsWith("""LN""", StringComparison.Ordinal)))
                          End Sub)
    End Sub

    <Fact>
    Public Sub A3_ClickingAJobOrAResourceShowsItsIndex()
        WithExample(True, Sub(f, c)
                              ' A click on job bar 3 and then one on resource label 2 must add "3"
                              ' and "2" in that order, each click giving the index of what was
                              ' clicked.
                              Ui.Raise(c.pic_blocco(3), "OnClick", EventArgs.Empty)
                              Ui.Raise(c.lbl_risorse(2), "OnClick", EventArgs.Empty)
                              Ui.Settle()
                              Assert.Equal({"3", "2"}, Ui.Messages)
                          End Sub)
    End Sub

    <Fact>
    Public Sub A4_TheControlFollowsTheWindowSize()
        WithExample(False, Sub(f, c)
                               ' At 700 by 450 the chart must be 690 by 414, keeping the same 10
                               ' and 36 pixel margins that A1 checks at the starting size.
                               f.Size = New Size(700, 450)
                               Ui.Settle()
                               Assert.Equal(690, c.Width)
                               Assert.Equal(414, c.Height)
                               ' The horizontal bar must sit flush with the chart's bottom edge
                               ' and the vertical bar with its right edge, so both are placed from
                               ' the new size.
                               Assert.Equal(c.Height - c.pic_Hscroll.Height, c.pic_Hscroll.Top)
                               Assert.Equal(c.Width - c.pic_Vscroll.Width, c.pic_Vscroll.Left)
                           End Sub)
    End Sub

    <Fact>
    Public Sub A5_ZoomKeepsBarsAndCalendarAligned()
        WithExample(True, Sub(f, c)
                              ' Job 4's left edge at zoom 0, kept to compare after the zoom
                              ' changes.
                              Dim before As Integer = c.pic_blocco(4).Left
                              ' One zoom-in doubles the scale, so a bar that was at 300 is
                              ' expected between 598 and 602 and within one pixel of X for the
                              ' job's start. The calendar must stay aligned with the chart, and
                              ' the frame start must stay at GanttIni.
                              Press(c, "cmd_zoomin")
                              Assert.Equal(1, c.GanttZoom)
                              Assert.True(c.pic_main.Visible)
                              Assert.Equal(c.pic_gantt.Left, c.pic_calendario.Left)
                              Assert.InRange(c.pic_blocco(4).Left, X(c, c.TBbeg(4)) - 1, X(c, c.TBbeg(4)) + 1)
                              Assert.InRange(c.pic_blocco(4).Left, before * 2 - 2, before * 2 + 2)
                              Assert.Equal(c.GanttFrameStart, c.GanttIni)
                              ' Two zoom-outs go from 1 through 0 to -1, which halves the zoom-0
                              ' scale. A bar that began at 300 is expected at 149 to 151, since
                              ' before \ 2 is 150, and the calendar must still line up.
                              Press(c, "cmd_zoomout")
                              Press(c, "cmd_zoomout")
                              Assert.Equal(-1, c.GanttZoom)
                              Assert.InRange(c.pic_blocco(4).Left, before \ 2 - 1, before \ 2 + 1)
                              Assert.Equal(c.pic_gantt.Left, c.pic_calendario.Left)
                          End Sub)
    End Sub

    <Fact>
    Public Sub A6_ScrollButtonsAndThumbsMoveTheChart()
        WithExample(True, Sub(f, c)
                              ' A window of 600 by 220 is small enough that the test expects the
                              ' buttons and thumbs to scroll the chart.
                              f.Size = New Size(600, 220)
                              Ui.Settle()
                              Dim start As Integer = c.pic_gantt.Left
                              ' cmd_des must move the chart left, move the calendar with it and
                              ' push the thumb past cmd_sin. cmd_sin then brings the chart back to
                              ' its start.
                              Press(c, "cmd_des")
                              Assert.True(c.pic_gantt.Left < start)
                              Assert.Equal(c.pic_gantt.Left, c.pic_calendario.Left)
                              Assert.True(c.cmd_H.Left > c.cmd_sin.Width)
                              Press(c, "cmd_sin")
                              Assert.Equal(start, c.pic_gantt.Left)
                              ' The thumb is pressed at (2, 2) and dragged to x 5000, then to
                              ' -9000. It must stop at the track width less 50 on the right and at
                              ' 17 on the left, with the chart scrolled at the right end and back
                              ' at its start at the left.
                              Ui.Raise(c.cmd_H, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
                              Ui.Raise(c.cmd_H, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 5000, 2, 0))
                              Assert.Equal(c.pic_Hscroll.ClientRectangle.Width - 50, c.cmd_H.Left)
                              Assert.True(c.pic_gantt.Left < start)
                              Ui.Raise(c.cmd_H, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, -9000, 2, 0))
                              Assert.Equal(17, c.cmd_H.Left)
                              Assert.Equal(start, c.pic_gantt.Left)
                              Ui.Raise(c.cmd_H, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                              ' cmd_giu must move the chart up by one resource row height, and
                              ' cmd_su must move it back.
                              Dim top As Integer = c.pic_gantt.Top
                              Press(c, "cmd_giu")
                              Assert.Equal(top - c.lbl_risorse(1).Height, c.pic_gantt.Top)
                              Press(c, "cmd_su")
                              Assert.Equal(top, c.pic_gantt.Top)
                              ' Moving the vertical thumb 10 pixels below where it was pressed
                              ' must scroll the chart up, with the resource list following. A move
                              ' to y 5000 must leave the thumb at the track height less 50.
                              Ui.Raise(c.Cmd_V, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
                              Ui.Raise(c.Cmd_V, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 2, 12, 0))
                              Assert.True(c.pic_gantt.Top < top)
                              Assert.Equal(c.pic_gantt.Top, c.pic_risorse.Top)
                              Ui.Raise(c.Cmd_V, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 2, 5000, 0))
                              Assert.Equal(c.pic_Vscroll.ClientRectangle.Height - 50, c.Cmd_V.Top)
                              Ui.Raise(c.Cmd_V, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                          End Sub)
    End Sub

    <Fact>
    Public Sub A7_LockButtonTogglesLockImageTooltipAndDrop()
        ' Runs without Open. The first press must give GanttLock 0, the unlock picture, the
        ' tooltip "Lock blocks" and drops allowed; the second press must give 1, the lock picture,
        ' "Unlock blocks" and drops refused.
        WithExample(False, Sub(f, c)
                               Press(c, "cmd_lock")
                               Assert.Equal(0, c.GanttLock)
                               Assert.Same(c.pic_unlock.Image, c.cmd_lock.Image)
                               Assert.Equal("Lock blocks", c.ToolTip1.GetToolTip(c.cmd_lock))
                               Assert.True(c.pic_gantt.AllowDrop)
                               Press(c, "cmd_lock")
                               Assert.Equal(1, c.GanttLock)
                               Assert.Same(c.pic_lock.Image, c.cmd_lock.Image)
                               Assert.Equal("Unlock blocks", c.ToolTip1.GetToolTip(c.cmd_lock))
                               Assert.False(c.pic_gantt.AllowDrop)
                           End Sub)
    End Sub

    ''' <summary>Grabs job index at its middle and drops it at a time on a resource's row.</summary>
    Private Shared Sub Drag(ByVal c As ScProOCX, ByVal index As Short, ByVal row As Short, ByVal time As Date)
        Dim bar As PictureBox = c.pic_blocco(index)
        Dim lock As Short = c.GanttLock
        ' The press is made with GanttLock at 1, and the caller's value is restored before the
        ' drop, so only the drop sees the caller's lock state. DragStarts shows that a press while
        ' GanttLock is 0 can begin a drag that holds the call until Escape.
        c.GanttLock = 1
        ' The cursor is placed at the press point in screen coordinates, so the pointer position
        ' and the event's location agree.
        Cursor.Position = bar.PointToScreen(New Point(bar.Width \ 2, 2))
        Ui.Settle()
        Ui.Raise(bar, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, bar.Width \ 2, 2, 0))
        c.GanttLock = lock
        ' The drop point is X of the target time plus half the bar's width, because the bar was
        ' grabbed at its middle, and two pixels into the target row. A8 then expects the job's
        ' start within 20 minutes of the target.
        Cursor.Position = c.pic_gantt.PointToScreen(New Point(X(c, time) + bar.Width \ 2, c.lbl_risorse(row).Top + 2))
        Ui.Settle()
        ' The event's own coordinates are left at 0, so the drop place is given only by the cursor
        ' set above; the data carried is the bar control itself.
        Ui.Raise(c.pic_gantt, "OnDragDrop", New DragEventArgs(New DataObject(bar), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
        Ui.Settle()
    End Sub

    ''' <summary>Presses the mouse on a bar and tells whether a drag began; Escape ends it.</summary>
    Private Shared Function DragStarts(ByVal bar As Control) As Boolean
        ' The timer ticks after 200 ms only if the mouse-down call has not yet returned, that is,
        ' while a drag is under way. The tick records this and posts the message carrying key 27
        ' to the bar to end the drag.
        Dim started As Boolean = False
        Dim timer As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   started = True
                                   timer.Stop()
                                   ' The posting method is internal to the Windows Forms assembly,
                                   ' so it and its Msg enum type are reached by reflection, with
                                   ' the method chosen by its exact four parameter types.
                                   Dim forms As Reflection.Assembly = GetType(Control).Assembly
                                   Dim msg As Type = forms.GetType("System.Windows.Forms.Msg")
                                   forms.GetType("System.Windows.Forms.XplatUI").GetMethod("PostMessage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static, Nothing, {GetType(IntPtr), msg, GetType(IntPtr), GetType(IntPtr)}, Nothing).Invoke(Nothing, {bar.Handle, [Enum].ToObject(msg, &H100), New IntPtr(27), IntPtr.Zero})
                               End Sub
        timer.Start()
        Ui.Raise(bar, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
        ' If the press returned at once, the timer is disposed before its first tick and the
        ' result stays False.
        timer.Dispose()
        Return started
    End Function

    <Fact>
    Public Sub A8_DraggingAJobPlacesItAgainOrPutsItBack()
        WithExample(True, Sub(f, c)
                              ' Only drops that take place are recorded; the test expects job 4
                              ' once and job 5 once, so refused and unsuccessful drags must raise
                              ' no TbAfterDrop.
                              Dim dropped As New List(Of Short)
                              Dim refuse As Boolean = False
                              AddHandler c.TbAfterDrop, Sub(s, e) dropped.Add(e.Index)
                              ' refuse drives both BeforeDrag and BeforeDrop, so setting it
                              ' refuses a drag at its start and a drop at its end.
                              AddHandler c.TbBeforeDrag, Sub(s, e) e.Abort = refuse
                              AddHandler c.TbBeforeDrop, Sub(s, e) e.Abort = refuse
                              Dim target As Date = Today.AddDays(5).AddHours(8)
                              ' The first drag is made in the lock state that Open leaves, and the
                              ' job must stay on resource 2.
                              Drag(c, 4, 3, target)
                              Assert.Equal(2, c.TbRes(4))
                              ' After cmd_lock, a drag to row 1 must still leave job 4 on resource
                              ' 2, with its bar back at row 2's top.
                              Press(c, "cmd_lock")
                              Drag(c, 4, 1, target)
                              Assert.Equal(2, c.TbRes(4))
                              Assert.Equal(c.lbl_risorse(2).Top, c.pic_blocco(4).Top)
                              ' With refuse set, a press must not start a drag, and a drop on row
                              ' 3 must leave the job where it was.
                              refuse = True
                              Assert.False(DragStarts(c.pic_blocco(4)))
                              Drag(c, 4, 3, target)
                              Assert.Equal(2, c.TbRes(4))
                              ' Only once refuse is cleared must the drop on row 3 move job 4
                              ' there, put its bar at row 3's top and set its start within 20
                              ' minutes of the target.
                              refuse = False
                              Drag(c, 4, 3, target)
                              Assert.Equal(3, c.TbRes(4))
                              Assert.Equal(c.lbl_risorse(3).Top, c.pic_blocco(4).Top)
                              Assert.InRange((c.TBbeg(4) - target).TotalMinutes, -20, 20)
                              Assert.Equal({4S}, dropped)
                              ' With GanttDropIn at 1, job 5 is dragged to two days before the
                              ' target. When refused it must stay on resource 2; when allowed it
                              ' must move to resource 3 near that time.
                              c.GanttDropIn = 1
                              refuse = True
                              Drag(c, 5, 3, target.AddDays(-2))
                              Assert.Equal(2, c.TbRes(5))
                              refuse = False
                              Drag(c, 5, 3, target.AddDays(-2))
                              Assert.Equal(3, c.TbRes(5))
                              Assert.InRange((c.TBbeg(5) - target.AddDays(-2)).TotalMinutes, -20, 20)
                              Assert.Equal({4S, 5S}, dropped)
                          End Sub)
    End Sub

    <Fact>
    Public Sub A9_ZShowsTheJobsTooltipBoxAndDoubleClickHidesIt()
        WithExample(True, Sub(f, c)
                              ' Moving over bar 2 at (3, 3) with no button pressed comes before
                              ' the Z key, which is sent through the chart's protected
                              ' ProcessCmdKey by reflection.
                              Ui.Raise(c.pic_blocco(2), "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 3, 3, 0))
                              c.GetType().GetMethod("ProcessCmdKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {New Message(), Keys.Z})
                              Assert.True(c.txt_tooltip.Visible)
                              ' The box text is split on CR LF into six lines: the name "48
                              ' Dreams", start, real end, a duration of five hours, and the after
                              ' and before dates, each date in the form CStr gives it.
                              Dim lines As String() = c.txt_tooltip.Text.Split({vbCrLf}, StringSplitOptions.None)
                              Assert.Equal({"Block: 48 Dreams", "Start: " & CStr(c.TBbeg(2)), "End: " & CStr(c.TbRealEnd(2)), "Duration: 05:00:00", "After: " & CStr(c.TbAva(2)), "Before : " & CStr(c.TBend(2))}, lines)
                              Ui.Raise(c.txt_tooltip, "OnDoubleClick", EventArgs.Empty)
                              Assert.False(c.txt_tooltip.Visible)
                              Dim saved As Integer = 0
                              ' A form menu with a Ctrl+S item lets the test check that a key the
                              ' chart does not use reaches the form: ProcessCmdKey must return
                              ' True and the item must run once.
                              f.Menu = New MainMenu({New MenuItem("Save", Sub() saved += 1, Shortcut.CtrlS)})
                              Assert.True(CBool(c.GetType().GetMethod("ProcessCmdKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {New Message(), Keys.Control Or Keys.S})))
                              Assert.Equal(1, saved)
                          End Sub)
    End Sub

    <Fact>
    Public Sub A10_ClearEmptiesTheChart()
        WithExample(True, Sub(f, c)
                              ' cmd_clear must bring all four counts to 0 and leave pic_blocco
                              ' with an upper bound of 0.
                              Press(c, "cmd_clear")
                              Assert.Equal(0, c.TbMax)
                              Assert.Equal(0, c.ResMax)
                              Assert.Equal(0, c.NwMax)
                              Assert.Equal(0, c.pic_blocco.UBound)
                          End Sub)
    End Sub

    <Fact>
    Public Sub A11_AboutAndRegistrationWithAWrongCode()
        ' The stored registration code is read with vbNullChar as the default, so a missing
        ' setting can be told apart from any stored text. The Finally block then restores the
        ' setting or deletes it.
        Dim before As String = GetSetting("ScNet", "Settings", "Run", vbNullChar)
        Try
            WithExample(False, Sub(f, c)
                                   Dim seen As New List(Of String)
                                   Dim registered As Boolean = False
                                   ' The handler steps through three dialogs in order. The first
                                   ' About records its title, version and description and clicks
                                   ' register; the register form records its code, types WRONGCODE
                                   ' and clicks OK; the About shown after that is closed. seen and
                                   ' registered keep the steps apart.
                                   Ui.DialogHandler = Sub(dialog)
                                                          Dim about As ScNet.frmAbout = TryCast(dialog, ScNet.frmAbout)
                                                          Dim register As ScNet.frm_register = TryCast(dialog, ScNet.frm_register)
                                                          If about IsNot Nothing AndAlso Not registered AndAlso seen.Count = 0 Then
                                                              seen.AddRange({about.lblTitle.Text, about.lblVersion.Text, about.lblDescription.Text})
                                                              ' BeginInvoke holds the click until the handler has
                                                              ' returned, so the next dialog opens from the
                                                              ' dialog's own message loop rather than from inside
                                                              ' this handler.
                                                              about.BeginInvoke(New MethodInvoker(AddressOf about.cmd_register.PerformClick))
                                                          ElseIf register IsNot Nothing AndAlso Not registered Then
                                                              registered = True
                                                              seen.Add(register.txt_psw.Text)
                                                              register.txt_psw.Text = "WRONGCODE"
                                                              register.BeginInvoke(New MethodInvoker(AddressOf register.cmd_ok.PerformClick))
                                                          ElseIf about IsNot Nothing AndAlso registered Then
                                                              about.Close()
                                                          End If
                                                      End Sub
                                   Press(c, "cmd_info")
                                   Assert.True(registered)
                                   Assert.Equal("ScNet 1.0", seen(0))
                                   Assert.StartsWith("Serial number: ", seen(1), StringComparison.Ordinal)
                                   Assert.Equal("The present is a ShareWare ActiveX designed to build professional scheduling applications", seen(2))
                                   ' The register form must first show the code stored before the
                                   ' test, or "demo" when none was stored.
                                   Assert.Equal(If(before = vbNullChar, "demo", before), seen(3))
                                   ' The wrong code must be kept: it is stored under Run, and a
                                   ' new register form shows it.
                                   Assert.Equal("WRONGCODE", GetSetting("ScNet", "Settings", "Run"))
                                   Using again As New ScNet.frm_register
                                       again.Show()
                                       Assert.Equal("WRONGCODE", again.txt_psw.Text)
                                   End Using
                                   ' A chart made after the wrong code must still give the design
                                   ' license text first.
                                   Ui.Messages.Clear()
                                   Using other As New ScProOCX
                                       Assert.StartsWith("Design license not available", Ui.Messages(0), StringComparison.Ordinal)
                                   End Using
                               End Sub)
        Finally
            If before = vbNullChar Then DeleteSetting("ScNet", "Settings", "Run") Else SaveSetting("ScNet", "Settings", "Run", before)
        End Try
    End Sub

    <Fact>
    Public Sub A12_PrintIsNotInTheDemoAndSaveIsForTheHost()
        WithExample(True, Sub(f, c)
                              Dim saves As Integer = 0
                              AddHandler c.GanttSaveClick, Sub(s, e) saves += 1
                              ' Print must add only "Not supported in demo version", and Save must
                              ' add nothing but raise GanttSaveClick once for the host.
                              Press(c, "cmd_print")
                              Press(c, "cmd_save")
                              Assert.Equal({"Not supported in demo version"}, Ui.Messages)
                              Assert.Equal(1, saves)
                          End Sub)
    End Sub

    <Fact>
    Public Sub A13_CalendarStylesAndClicksWithTheDateUnderThePointer()
        WithExample(True, Sub(f, c)
                              ' The calendar is captured before and after CalRefresh(1), and row 8
                              ' of the two pictures must differ, so the style change is drawn.
                              Dim days As Bitmap = Ui.Snapshot(c.pic_calendarioP)
                              c.CalRefresh(1)
                              Dim weeks As Bitmap = Ui.Snapshot(c.pic_calendarioP)
                              Assert.NotEqual(Enumerable.Range(0, days.Width).Select(Function(i) days.GetPixel(i, 8).ToArgb()), Enumerable.Range(0, weeks.Width).Select(Function(i) weeks.GetPixel(i, 8).ToArgb()))
                              Dim clicked As New List(Of Date), doubled As New List(Of Date)
                              AddHandler c.CalClick, Sub(s, e) clicked.Add(e.CurDate)
                              AddHandler c.CalDblClick, Sub(s, e) doubled.Add(e.CurDate)
                              ' At 10 minutes a pixel, x 144 is 1440 minutes, one day after the
                              ' chart's midnight start. Click and double-click must each report
                              ' tomorrow's date with no time part.
                              Ui.Raise(c.pic_calendarioP, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 144, 5, 0))
                              Ui.Raise(c.pic_calendarioP, "OnClick", EventArgs.Empty)
                              Ui.Raise(c.pic_calendarioP, "OnDoubleClick", EventArgs.Empty)
                              Assert.Equal({Today.AddDays(1)}, clicked)
                              Assert.Equal({Today.AddDays(1)}, doubled)
                          End Sub)
    End Sub

    <Fact>
    Public Sub A14_ChartClicksWithTheDate()
        WithExample(True, Sub(f, c)
                              Dim clicked As New List(Of Date), doubled As New List(Of Date)
                              AddHandler c.GanttClick, Sub(s, e) clicked.Add(e.CurDate)
                              AddHandler c.GanttDblClick, Sub(s, e) doubled.Add(e.CurDate)
                              ' x 288 is 2880 minutes, two days, and y is three pixels into
                              ' resource 3's row. Both clicks must report the date two days on,
                              ' and GanttResIndex must become 3.
                              Ui.Raise(c.pic_gantt, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 288, c.lbl_risorse(3).Top + 3, 0))
                              Ui.Raise(c.pic_gantt, "OnClick", EventArgs.Empty)
                              Ui.Raise(c.pic_gantt, "OnDoubleClick", EventArgs.Empty)
                              Assert.Equal({Today.AddDays(2)}, clicked)
                              Assert.Equal({Today.AddDays(2)}, doubled)
                              Assert.Equal(3, c.GanttResIndex)
                          End Sub)
    End Sub

    <Fact>
    Public Sub A14_NonWorkingBoxAndLinkMarkerClicks()
        WithChart(Sub(c)
                      c.NwMode = 0
                      AddResources(c, 2)
                      ' A non-working box is added on resource 2 at Base. Its click and
                      ' double-click must report index 1, and the element 0 link marker, clicked
                      ' with no link added, must report index 0, in that order.
                      c.NwAdd(2, Base, 2, 0)
                      Dim events As New List(Of String)
                      AddHandler c.NwClick, Sub(s, e) events.Add("NwClick " & e.Index)
                      AddHandler c.NwDblClick, Sub(s, e) events.Add("NwDblClick " & e.Index)
                      AddHandler c.LinkClick, Sub(s, e) events.Add("LinkClick " & e.Index)
                      Ui.Raise(c.pic_NW(1), "OnClick", EventArgs.Empty)
                      Ui.Raise(c.pic_NW(1), "OnDoubleClick", EventArgs.Empty)
                      Ui.Raise(c.pic_link(0), "OnClick", EventArgs.Empty)
                      Assert.Equal({"NwClick 1", "NwDblClick 1", "LinkClick 0"}, events)
                  End Sub)
    End Sub

    <Fact>
    Public Sub A15_TimeLineAtTheCurrentTime()
        WithExample(True, Sub(f, c)
                              Assert.InRange(c.line_time.X1, X(c, Now) - 1, X(c, Now) + 1)
                              ' The shape container must come first in pic_gantt's controls, the
                              ' place BringToFront gives a child, so the line shows above the
                              ' bars.
                              Assert.Same(c.ShapeContainer1, c.pic_gantt.Controls(0))
                              ' The bounds follow from Arrange: a line from y 0 to
                              ' pic_gantt.Height with X1 equal to X2 and width 1 gives a box 1
                              ' wide and pic_gantt.Height + 1 high, with its left edge at X1.
                              Assert.Equal(New Rectangle(c.line_time.X1, 0, 1, c.pic_gantt.Height + 1), c.ShapeContainer1.Bounds)
                              Assert.Equal(Color.Red.ToArgb(), Ui.Snapshot(c.ShapeContainer1).GetPixel(0, 10).ToArgb())
                              ' Moving the start back a day and calling the timer's protected
                              ' OnTick at once must move the line about 144 pixels right at zoom
                              ' 0, with the container following it.
                              c.GanttIni = Today.AddDays(-1)
                              c.line_Timer.GetType().GetMethod("OnTick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c.line_Timer, {EventArgs.Empty})
                              Assert.InRange(c.line_time.X1, X(c, Now) - 1, X(c, Now) + 1)
                              Assert.Equal(c.line_time.X1, c.ShapeContainer1.Left)
                          End Sub)
    End Sub
End Class
