' Stand-in for My.Computer.Clipboard of the VB run-time, which under Mono gives no picture back
' (GetImage returns Nothing right after SetImage): the picture is kept within the program.
Namespace My
    Partial Friend Class MyComputer
        Public Shadows ReadOnly Property Clipboard As New ClipboardStandIn
    End Class

    Friend Class ClipboardStandIn
        Private Picture As Image

        Public Sub SetImage(ByVal Image As Image)
            Picture = Image
        End Sub

        Public Function GetImage() As Image
            Return Picture
        End Function
    End Class
End Namespace
