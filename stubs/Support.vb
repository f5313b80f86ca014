' Stand-in for Microsoft.VisualBasic.Compatibility.VB6.Support, the VB6 compatibility library,
' which is not to be had here: only the members that ScNet calls.
Namespace Compatibility.VB6

    Public Enum MouseButtonConstants
        LeftButton = 1
    End Enum

    Public Module Support

        Private ReadOnly ScreenDpi As SizeF = ReadScreenDpi()

        Private Function ReadScreenDpi() As SizeF
            Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                Return New SizeF(g.DpiX, g.DpiY)
            End Using
        End Function

        ' A twip is 1/1440 inch: 15 twips a pixel at 96 dpi.
        Public Function TwipsToPixelsX(ByVal X As Double) As Double
            Return X * ScreenDpi.Width / 1440
        End Function

        Public Function TwipsToPixelsY(ByVal Y As Double) As Double
            Return Y * ScreenDpi.Height / 1440
        End Function

        Public Function PixelsToTwipsX(ByVal X As Double) As Double
            Return X * 1440 / ScreenDpi.Width
        End Function

        Public Function PixelsToTwipsY(ByVal Y As Double) As Double
            Return Y * 1440 / ScreenDpi.Height
        End Function

        ''' <summary>
        ''' VB6 Format: for a date, d/dd day, ddd/dddd day name, m/mm month, mmm/mmmm month name,
        ''' yy/yyyy year and ww week of the year (Sunday first), other characters as they are; a number takes the
        ''' pattern as a .NET custom numeric format, which reads "#", "0" and "." as VB6 does.
        ''' </summary>
        Public Function Format(ByVal Expression As Object, Optional ByVal Style As String = "") As String
            If Not TypeOf Expression Is Date Then Return CDbl(Expression).ToString(Style)
            Dim d As Date = CDate(Expression)
            Dim result As New System.Text.StringBuilder
            Dim i As Integer = 0
            While i < Style.Length
                Dim c As Char = Char.ToLowerInvariant(Style(i))
                Dim n As Integer = 1
                While i + n < Style.Length AndAlso Char.ToLowerInvariant(Style(i + n)) = c
                    n += 1
                End While
                Select Case c
                    Case "d"c
                        result.Append(d.ToString(If(n >= 4, "dddd", If(n = 3, "ddd", If(n = 2, "dd", "%d")))))
                    Case "m"c
                        result.Append(d.ToString(If(n >= 4, "MMMM", If(n = 3, "MMM", If(n = 2, "MM", "%M")))))
                    Case "y"c
                        result.Append(d.ToString(If(n >= 3, "yyyy", "yy")))
                    Case "w"c
                        result.Append(DatePart(DateInterval.WeekOfYear, d))
                    Case Else
                        result.Append(Style, i, n)
                End Select
                i += n
            End While
            Return result.ToString()
        End Function

        Public Function FontChangeName(ByVal CurrentFont As Font, ByVal Name As String) As Font
            Return Changed(CurrentFont, New Font(Name, CurrentFont.Size, CurrentFont.Style, CurrentFont.Unit))
        End Function

        Public Function FontChangeSize(ByVal CurrentFont As Font, ByVal Size As Single) As Font
            Return Changed(CurrentFont, New Font(CurrentFont.FontFamily, Size, CurrentFont.Style, CurrentFont.Unit))
        End Function

        Public Function FontChangeBold(ByVal CurrentFont As Font, ByVal Bold As Boolean) As Font
            Return FontChangeStyle(CurrentFont, FontStyle.Bold, Bold)
        End Function

        Public Function FontChangeItalic(ByVal CurrentFont As Font, ByVal Italic As Boolean) As Font
            Return FontChangeStyle(CurrentFont, FontStyle.Italic, Italic)
        End Function

        Private Function FontChangeStyle(ByVal CurrentFont As Font, ByVal Flag As FontStyle, ByVal IsOn As Boolean) As Font
            Dim style As FontStyle = If(IsOn, CurrentFont.Style Or Flag, CurrentFont.Style And Not Flag)
            Return Changed(CurrentFont, New Font(CurrentFont, style))
        End Function

        ' Mono's controls repaint for every new Font object they are given, so a font equal to the
        ' current one is handed back as the same object.
        Private Function Changed(ByVal CurrentFont As Font, ByVal NewFont As Font) As Font
            Return If(NewFont.Equals(CurrentFont), CurrentFont, NewFont)
        End Function

    End Module

End Namespace
