Imports ScNet

''' <summary>A ScProOCX hosted in a shown form, as a host program has it.</summary>
Public Module Charts
    Public Sub WithChart(ByVal test As Action(Of ScProOCX))
        Ui.Run(Sub()
                   Using f As New Form With {.ClientSize = New Size(1000, 600)}
                       Dim c As New ScProOCX With {.Size = New Size(990, 590)}
                       f.Controls.Add(c)
                       f.Show()
                       c.GanttResize()
                       Ui.Settle()
                       test(c)
                   End Using
               End Sub)
    End Sub

    ''' <summary>Starts the chart at midnight today for 30 days with resources 1 to count.</summary>
    Public Sub AddResources(ByVal c As ScProOCX, ByVal count As Short)
        c.GanttIni = Today
        c.GanttWin = 30
        For id As Short = 1 To count
            c.ResAdd(id, "r" & id, "Resource " & id, "G")
        Next
        c.BarAdd(1, "b1", "Bar", RGB(0, 0, 0), RGB(255, 0, 0), 0, 70, 10, "Arial", 8, 0, 0)
    End Sub

    ''' <summary>Adds job id on resource res, asked to start at hours from the next whole hour.</summary>
    Public Function AddJob(ByVal c As ScProOCX, ByVal id As Short, ByVal res As Short, ByVal hours As Double, ByVal duration As Single, Optional ByVal group As Short = 1) As Short
        Return c.TbAdd(id, "k" & id, "Job " & id, res, Base.AddHours(hours), Base.AddDays(20), duration, group, 1)
    End Function

    Public ReadOnly Property Base As Date
        Get
            Return Today.AddHours(Now.Hour + 1)
        End Get
    End Property
End Module
