' Stand-in for Microsoft.VisualBasic.PowerPacks.Printing.PrintForm, which is not to be had here,
' and for the printer, which this machine has not: each page is kept as a PNG file in the folder
' that the environment variable SCNET_PRINTER_DIR names (by default ScNetPrinter in the temp
' folder).
Imports System.IO

Namespace PowerPacks.Printing

    Public Class PrintForm

        Public Enum PrintOption
            CompatibleModeClientAreaOnly = 1
        End Enum

        Public Class PageSettings
            Public Landscape As Boolean
        End Class

        Public Class Settings
            Public ReadOnly DefaultPageSettings As New PageSettings
        End Class

        Public ReadOnly PrinterSettings As New Settings

        ''' <summary>
        ''' Prints the form's client area on one page, a US letter sheet at 100 dots per inch in
        ''' the orientation set, scaled down to fit when it is larger.
        ''' </summary>
        Public Sub Print(ByVal Form As Form, ByVal Options As PrintOption)
            Dim area As New Bitmap(Form.ClientSize.Width, Form.ClientSize.Height)
            Render(Form, area, Point.Empty)
            Dim page As Bitmap = If(PrinterSettings.DefaultPageSettings.Landscape, New Bitmap(1100, 850), New Bitmap(850, 1100))
            Dim scale As Double = Math.Min(1, Math.Min(page.Width / area.Width, page.Height / area.Height))
            Using g As Graphics = Graphics.FromImage(page)
                g.Clear(Color.White)
                g.DrawImage(area, 0, 0, CInt(area.Width * scale), CInt(area.Height * scale))
            End Using
            Dim folder As String = Environment.GetEnvironmentVariable("SCNET_PRINTER_DIR")
            If String.IsNullOrEmpty(folder) Then folder = Path.Combine(Path.GetTempPath(), "ScNetPrinter")
            Directory.CreateDirectory(folder)
            page.Save(Path.Combine(folder, "page" & (Directory.GetFiles(folder, "page*.png").Length + 1).ToString("0000") & ".png"), Imaging.ImageFormat.Png)
        End Sub

        ' Mono's DrawToBitmap leaves a control's children out, so each child is drawn in turn.
        Private Sub Render(ByVal Parent As Control, ByVal Target As Bitmap, ByVal Offset As Point)
            For i As Integer = Parent.Controls.Count - 1 To 0 Step -1
                Dim child As Control = Parent.Controls(i)
                If child.Visible Then
                    Dim at As New Point(Offset.X + child.Left, Offset.Y + child.Top)
                    child.DrawToBitmap(Target, New Rectangle(at, child.Size))
                    Render(child, Target, at)
                End If
            Next
        End Sub

    End Class

End Namespace
