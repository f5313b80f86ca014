Imports Xunit
Imports ScNet

Public Class ExampleTests

    Private Shared Function Chart(ByVal f As example.Form1) As ScProOCX
        Return f.Controls.OfType(Of ScProOCX)().Single()
    End Function

    <Fact>
    Public Sub A1_StartShowsTheControlFillingTheWindow()
        Ui.Run(Sub()
                   Ui.Messages.Clear()
                   Using f As New example.Form1()
                       f.Show()
                       Ui.Settle()
                       Dim c As ScProOCX = Chart(f)
                       Assert.Equal(2, Ui.Messages.Count)
                       Assert.StartsWith("Design license not available", Ui.Messages(0), StringComparison.Ordinal)
                       Assert.Equal(f.Width - 10, c.Width)
                       Assert.Equal(f.Height - 36, c.Height)
                       For Each name As String In {"pic_calendarioP", "pic_risorse", "cmd_open", "cmd_zoomin", "pic_Hscroll", "pic_Vscroll"}
                           Assert.True(Ui.Find(Of Control)(c, name).Visible, name)
                       Next
                   End Using
               End Sub)
    End Sub

End Class
