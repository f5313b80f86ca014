Imports Xunit
Imports ScNet

''' <summary>The rules that the jobs rest on.</summary>
Public Class SchedulingTests

    <Fact>
    Public Sub GapSearchTakesSetupTimesAndNonWorkingPeriods()
        WithChart(Sub(c)
                      AddResources(c, 1)
                      ' The asserts add ResPrimaryDur (1 h) to the first job and ResSecondaryDur
                      ' (0.5 h) to the later ones. Job 1 ends at 2 + 3 + 1 = 6, and job 2 at 6 +
                      ' 1.5 + 0.5 = 8. Job 3 needs 1.5 hours from hour 8, but the non-working hour
                      ' 9 to 10 pushes its end to 10.5.
                      c.ResPrimaryDur(1) = 1
                      c.ResSecondaryDur(1) = 0.5
                      c.NwAdd(1, Base.AddHours(0.5), 1, 0)
                      c.NwAdd(1, Base.AddHours(9), 1, 0)
                      AddJob(c, 1, 1, 2, 3)
                      Assert.Equal(Base.AddHours(2), c.TBbeg(1))
                      Assert.Equal(Base.AddHours(6), c.TbRealEnd(1))
                      AddJob(c, 2, 1, 0, 1.5)
                      Assert.Equal(Base.AddHours(6), c.TBbeg(2))
                      Assert.Equal(Base.AddHours(8), c.TbRealEnd(2))
                      AddJob(c, 3, 1, 0, 1)
                      Assert.Equal(Base.AddHours(8), c.TBbeg(3))
                      Assert.Equal(Base.AddHours(10.5), c.TbRealEnd(3))
                  End Sub)
    End Sub

    <Fact>
    Public Sub ModeZeroKeepsTheAskedTimes()
        WithChart(Sub(c)
                      AddResources(c, 2)
                      c.GanttMode = 0
                      ' Messages is emptied so the check sees only what this AddJob shows. In mode
                      ' 0 no message box may appear, and the overlapping job keeps its requested
                      ' hour 3.
                      Ui.Messages.Clear()
                      AddJob(c, 1, 1, 2, 3)
                      Assert.Empty(Ui.Messages)
                      AddJob(c, 2, 1, 3, 3)
                      Assert.Equal(Base.AddHours(3), c.TBbeg(2))
                      Assert.Equal(1, c.TbMove(1, 2, Base.AddHours(5)))
                      Assert.Equal(Base.AddHours(5), c.TBbeg(1))
                      ' Left is the minutes from Today to Base+5h divided by 10. A 4-hour duration
                      ' widens the box to 240 / 10 = 24 pixels.
                      Assert.Equal(CInt((Base.AddHours(5) - Today).TotalMinutes / 10), c.pic_blocco(1).Left)
                      c.TBdur(1) = 4
                      Assert.Equal(24, c.pic_blocco(1).Width)
                  End Sub)
    End Sub

    <Fact>
    Public Sub SchRunOrdersFreeJobsByWeight()
        WithChart(Sub(c)
                      AddResources(c, 1)
                      c.SchMode = 1
                      For id As Short = 1 To 3
                          AddJob(c, id, 1, 1, 2)
                      Next
                      ' The three jobs are alike except for urgency. SchRun puts urgency 3 (job 2)
                      ' at hour 1, urgency 2 (job 3) at hour 3 and urgency 1 (job 1) at hour 5,
                      ' each taking 2 hours.
                      c.TBurgency(1) = 1
                      c.TBurgency(2) = 3
                      c.TBurgency(3) = 2
                      c.SchRun()
                      Assert.Equal(Base.AddHours(1), c.TBbeg(c.TbIndexFromID(2)))
                      Assert.Equal(Base.AddHours(3), c.TBbeg(c.TbIndexFromID(3)))
                      Assert.Equal(Base.AddHours(5), c.TBbeg(c.TbIndexFromID(1)))
                  End Sub)
    End Sub

    <Fact>
    Public Sub CapacityCountsPeriodsCoveringTheWholeWindow()
        WithChart(Sub(c)
                      AddResources(c, 1)
                      ' The 10-hour period leaves 12 - 10 = 2 hours in the window from hour -1 to
                      ' 11, and 0 in a window inside it. The load figures fit a job at hours 10 to
                      ' 16: 2 hours of 12..14 and 3 of 13..20.
                      c.NwAdd(1, Base, 10, 0)
                      Assert.Equal(2, c.ResCapacity(1, Base.AddHours(-1), Base.AddHours(11)), 3)
                      Assert.Equal(0, c.ResCapacity(1, Base.AddHours(2), Base.AddHours(4)), 3)
                      AddJob(c, 1, 1, 10, 6)
                      Assert.Equal(2, c.ResLoad(1, Base.AddHours(12), Base.AddHours(14)), 3)
                      Assert.Equal(3, c.ResLoad(1, Base.AddHours(13), Base.AddHours(20)), 3)
                  End Sub)
    End Sub

    <Fact>
    Public Sub GroupOnOneResourceIsRefused()
        WithChart(Sub(c)
                      AddResources(c, 2)
                      ' With GanttMulti 1, a second job added with -1 on resource 1 is refused and
                      ' not counted. One on resource 2 is accepted, and moving it onto resource 1
                      ' is refused, so both keep the same start.
                      c.GanttMulti = 1
                      Assert.Equal(1, AddJob(c, 1, 1, 1, 2, -1))
                      Assert.Equal(0, AddJob(c, 2, 1, 4, 2, -1))
                      Assert.Equal(1, c.TbMax)
                      Assert.Equal(2, AddJob(c, 3, 2, 4, 2, -1))
                      Assert.Equal(0, c.TbMove(2, 1, Base.AddHours(8)))
                      Assert.Equal(2, c.TbRes(2))
                      Assert.Equal(c.TBbeg(1), c.TBbeg(2))
                  End Sub)
    End Sub

    <Fact>
    Public Sub ClearingResourcesAndBarsIsRefusedWhileJobsExist()
        WithChart(Sub(c)
                      AddResources(c, 2)
                      AddJob(c, 1, 1, 1, 2)
                      ' Clearing a resource or a bar returns 0 while a job exists, and both counts
                      ' stay. After TbClear the same calls succeed.
                      Assert.Equal(0, c.ResClear(1))
                      Assert.Equal(0, c.BarClear(1))
                      Assert.Equal(2, c.ResMax)
                      Assert.Equal(1, c.BarMax)
                      c.TbClear()
                      Assert.Equal(1, c.ResClear(1))
                      Assert.Equal(1, c.BarClear(1))
                      Assert.Equal(1, c.ResMax)
                      Assert.Equal(0, c.BarMax)
                  End Sub)
    End Sub

    <Fact>
    Public Sub TheEleventhJobIsRefusedUnregistered()
        WithChart(Sub(c)
                      AddResources(c, 1)
                      ' Ten jobs are accepted with indexes 1 to 10. The eleventh returns 0 and
                      ' TbMax stays 10.
                      For id As Short = 1 To 10
                          Assert.Equal(id, AddJob(c, id, 1, id * 2, 1))
                      Next
                      Assert.Equal(0, AddJob(c, 11, 1, 30, 1))
                      Assert.Equal(10, c.TbMax)
                  End Sub)
    End Sub

    <Fact>
    Public Sub B8_GroupStartsTogether()
        WithChart(Sub(c)
                      AddResources(c, 2)
                      c.GanttMulti = 1
                      Assert.Equal(1, AddJob(c, 1, 1, 1, 2))
                      Assert.Equal(2, AddJob(c, 2, 1, 5, 2, -1))
                      ' Job 3 on resource 2 asks for hour 1 but is expected at Base+5h, the start
                      ' of job 2, which was also added with -1.
                      Assert.Equal(3, AddJob(c, 3, 2, 1, 2, -1))
                      Assert.Equal(Base.AddHours(5), c.TBbeg(2))
                      Assert.Equal(Base.AddHours(5), c.TBbeg(3))
                  End Sub)
    End Sub
End Class
