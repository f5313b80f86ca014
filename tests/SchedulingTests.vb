Imports Xunit
Imports ScNet

Public Class SchedulingTests

    <Fact>
    Public Sub B8_GroupStartsTogetherOrIsPutBack()
        WithChart(Sub(c)
                      AddResources(c, 2)
                      c.GanttMulti = 1
                      Assert.Equal(1, AddJob(c, 1, 1, 1, 2))
                      Assert.Equal(2, AddJob(c, 2, 1, 5, 2, -1))
                      Assert.Equal(3, AddJob(c, 3, 2, 1, 2, -1))
                      Assert.Equal(c.TBbeg(2), c.TBbeg(3))
                      Assert.Equal(Base.AddHours(5), c.TBbeg(3))
                  End Sub)
    End Sub
End Class
