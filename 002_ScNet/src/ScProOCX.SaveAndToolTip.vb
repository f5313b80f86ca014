' Saves the Gantt chart's settings, bar styles, resources, non-working periods, blocks and links
' to a text file, shows the About dialog, and builds the hover text for a block. GanttSave writes
' one record per line, and each record starts with a short tag. newtooltip either sets a plain
' ToolTip or fills and places the txt_tooltip box. To size that box it calls newtooltipCR, which
' counts line breaks, and newtooltipW, which measures text width.
Imports System.Drawing.Printing
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.VisualBasic
Imports System.Drawing
Imports System.Drawing.Bitmap
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Drawing.SystemIcons
Imports System.Drawing.Text
Imports System.Windows.Forms.VisualStyles
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Math
Imports Microsoft.VisualBasic.PowerPacks

Partial Public Class ScProOCX
    Inherits System.Windows.Forms.ContainerControl

    ''' <summary>
    ''' Returns 1 when every record is written and 0 if any step raises an error. In both cases
    ''' control ends at SaveExit, which closes the file and restores the cursor. WriteLine writes
    ''' comma-delimited fields, and numbers and dates pass through CStr, so their text follows the
    ''' current culture.
    ''' </summary>
    Public Function GanttSave(ByVal FilePath As String) As Short
        Dim FileNum As Short
        Dim i As Short
        On Error GoTo SaveError
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' FreeFile picks an unused file number, which every later WriteLine and FileClose uses.
        FileNum = CShort(FreeFile())
        FileOpen(FileNum, FilePath, OpenMode.Output, OpenAccess.Write)
        WriteLine(FileNum, "VR", "3.0")
        WriteLine(FileNum, "PR", CStr(GanttMode), CStr(GanttIni), CStr(GanttWin), CStr(GanttZoom), CStr(GanttTimeLine))
        ' The tables are read from index 1 up to their Max counters, so index 0 is never saved.
        For i = 1 To BarMax
            WriteLine(FileNum, "ST", CStr(MatBarre(i).ID), MatBarre(i).Key, MatBarre(i).Desc, CStr(MatBarre(i).ForeColor), CStr(MatBarre(i).BackColor), CStr(MatBarre(i).FillStyle), CStr(MatBarre(i).Fillcolor), CStr(MatBarre(i).BarSize), CStr(MatBarre(i).BarStyle), MatBarre(i).Font, CStr(MatBarre(i).FontSize), CStr(MatBarre(i).Alignment), CStr(MatBarre(i).BarTextID))
        Next i
        For i = 1 To ResMax
            ' Colours, alignment and font are read from the resource's label control rather than
            ' from MatRisorse. Colours are stored as OLE colour integers.
            WriteLine(FileNum, "RS", CStr(MatRisorse(i).ID), MatRisorse(i).Key, MatRisorse(i).Desc, MatRisorse(i).Group, CStr(ColorTranslator.ToOle(lbl_risorse(i).ForeColor)), CStr(ColorTranslator.ToOle(lbl_risorse(i).BackColor)), CStr(lbl_risorse(i).TextAlign), lbl_risorse(i).Font.Name, CStr(lbl_risorse(i).Font.SizeInPoints), CStr(MatRisorse(i).PrimaryDur), CStr(MatRisorse(i).SecondaryDur), CStr(MatRisorse(i).ResMode), CStr(MatRisorse(i).ResEff))
        Next i
        For i = 1 To NwMax
            WriteLine(FileNum, "NW", CStr(MatNonWork(i).NwRes), CStr(MatNonWork(i).NwType), CStr(MatNonWork(i).NwDur), CStr(MatNonWork(i).NwBeg), CStr(MatNonWork(i).NWend), MatNonWork(i).NwUser)
        Next i
        For i = 1 To TbMax
            WriteLine(FileNum, "TB", CStr(MatBlocks(i).ID), MatBlocks(i).Key, MatBlocks(i).Desc, CStr(MatBlocks(i).IDres), CStr(MatBlocks(i).IDbar), CStr(MatBlocks(i).TBdur), CStr(MatBlocks(i).TBbeg), CStr(MatBlocks(i).TBend), CStr(MatBlocks(i).TBdis), CStr(MatBlocks(i).TBnw), CStr(MatBlocks(i).TBgroup), MatBlocks(i).TBuser, CStr(MatBlocks(i).TBbook), MatBlocks(i).TBsetup, CStr(MatBlocks(i).TBurgency), CStr(MatBlocks(i).TBlevel), CStr(MatBlocks(i).TbLocked), CStr(MatBlocks(i).TBavv), CStr(MatBlocks(i).TBParam1), CStr(MatBlocks(i).TBParam2), CStr(MatBlocks(i).TBResLock), CStr(MatBlocks(i).TBoverlap))
        Next i
        ' Only links whose Flag is 0 are saved, and each one gets a constant third field of 0.
        For i = 1 To UBound(MatLinks)
            If MatLinks(i).Flag = 0 Then
                WriteLine(FileNum, "LN", CStr(MatLinks(i).IDSource), CStr(MatLinks(i).IDTarget), CStr(0))
            End If
        Next i
        GanttSave = 1
SaveExit:
        FileClose(FileNum)
        System.Windows.Forms.Cursor.Current = Cursors.Default
        Exit Function
SaveError:
        GanttSave = 0
        Resume SaveExit
    End Function

    ''' <summary>
    ''' The dialog is modal and is disposed as soon as it closes.
    ''' </summary>
    Public Sub showabout()
        Dim frm As New frmAbout
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub newtooltip(ByRef myindex As Short)
        Dim EndDate As Date
        Dim TipText As String
        Dim TipLine As String
        Dim TipWidth As Integer
        Dim LineCount As Short = 1
        TipText = ""
        ' The sum of duration, TBavv and TBnw is multiplied by 60 and added as minutes, plus 0.01.
        ' For example, 2 + 0.5 + 1 gives 210.01 minutes after TBbeg.
        EndDate = DateAdd(DateInterval.Minute, (MatBlocks(myindex).TBdur + MatBlocks(myindex).TBavv + MatBlocks(myindex).TBnw) * 60.0F + 0.01, MatBlocks(myindex).TBbeg)
        ' In mode 0 a one-line ToolTip is attached to the block. In any other mode the ToolTip is
        ' cleared and a multi-line text box is used instead.
        If gint_GanttToolTip = 0 Then
            TipText = CStr(MatBlocks(myindex).TBbeg) & " - " & CStr(EndDate) & " Dur.: " & ToOra(MatBlocks(myindex).TBdur + MatBlocks(myindex).TBavv)
            ToolTip1.SetToolTip(pic_blocco(myindex), TipText)
        Else
            ToolTip1.SetToolTip(pic_blocco(myindex), "")
            ' TipWidth starts at 10 pixels and can only grow, because each newtooltipW call
            ' returns the larger of its old value and the new line's width.
            TipWidth = 10
            ' A line appears only when its label string is non-empty, so the labels control both
            ' the content and the order of the lines.
            If gstr_ToolTipDesc <> "" Then
                TipLine = gstr_ToolTipDesc & ": " & MatBlocks(myindex).Desc & vbCrLf
                LineCount = LineCount + 1
                TipWidth = newtooltipW(TipLine, TipWidth)
                ' Embedded line breaks in the description add extra lines. The count includes the
                ' line's own trailing vbCrLf, so a one-line description adds 2 in total. The call
                ' also normalises TipLine before it is appended.
                LineCount = LineCount + newtooltipCR(TipLine)
                TipText = TipText & TipLine
            End If
            If gstr_ToolTipUser <> "" Then
                TipLine = gstr_ToolTipUser & ": " & MatBlocks(myindex).TBuser & vbCrLf
                LineCount = LineCount + 1
                TipWidth = newtooltipW(TipLine, TipWidth)
                TipText = TipText & TipLine
            End If
            If gstr_ToolTipStart <> "" Then
                TipLine = gstr_ToolTipStart & ": " & CStr(MatBlocks(myindex).TBbeg) & vbCrLf
                LineCount = LineCount + 1
                TipWidth = newtooltipW(TipLine, TipWidth)
                TipText = TipText & TipLine
            End If
            If gstr_ToolTipEnd <> "" Then
                TipLine = gstr_ToolTipEnd & ": " & CStr(EndDate) & vbCrLf
                LineCount = LineCount + 1
                TipWidth = newtooltipW(TipLine, TipWidth)
                TipText = TipText & TipLine
            End If
            If gstr_ToolTipDur <> "" Then
                TipLine = gstr_ToolTipDur & ": " & ToOra(MatBlocks(myindex).TBdur + MatBlocks(myindex).TBavv) & vbCrLf
                LineCount = LineCount + 1
                TipWidth = newtooltipW(TipLine, TipWidth)
                TipText = TipText & TipLine
            End If
            If gstr_ToolTipAfter <> "" Then
                TipLine = gstr_ToolTipAfter & ": " & CStr(MatBlocks(myindex).TBdis) & vbCrLf
                LineCount = LineCount + 1
                TipWidth = newtooltipW(TipLine, TipWidth)
                TipText = TipText & TipLine
            End If
            If gstr_ToolTipBefore <> "" Then
                ' This last field has no trailing line break.
                TipLine = gstr_ToolTipBefore & ": " & CStr(MatBlocks(myindex).TBend)
                LineCount = LineCount + 1
                TipWidth = newtooltipW(TipLine, TipWidth)
                TipText = TipText & TipLine
            End If
            ' Each line is given the font's size in points times 20 twips, with one spare line.
            ' For example, 8 pt and 3 lines give 8 × 20 × 4 = 640 twips, which is about 43 pixels
            ' at 96 DPI.
            txt_tooltip.Height = CInt(VB6.TwipsToPixelsY(txt_tooltip.Font.SizeInPoints * 20.0F * (LineCount + 1)))
            txt_tooltip.Width = TipWidth
            txt_tooltip.Text = TipText
            ' Converting to twips and back leaves a pixel value, so the box's left edge is the
            ' block's Left offset by pic_gantt's Left.
            txt_tooltip.Left = CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(pic_blocco(myindex).Left) + VB6.PixelsToTwipsX(pic_gantt.Left)))
            ' The box is placed 1.4 block heights below the block's top, which puts it just under
            ' the block.
            txt_tooltip.Top = CInt(VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(pic_blocco(myindex).Top) + VB6.PixelsToTwipsY(pic_gantt.Top) + VB6.PixelsToTwipsY(pic_blocco(myindex).Height) * 1.4))
            txt_tooltip.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Counts every vbCr in mystring. Then, through ByRef, it rewrites each LF-CR pair to CR-LF.
    ''' The rewrite keeps the number of CRs unchanged, so the returned count still holds.
    ''' </summary>
    Private Function newtooltipCR(ByRef mystring As String) As Integer
        Dim Pos As Integer
        Dim CrCount As Integer = 0
        Dim StartPos As Integer = 1
        Do
            Pos = InStr(StartPos, mystring, vbCr, CompareMethod.Binary)
            If Pos > 0 Then
                CrCount = CrCount + 1
                ' Searching resumes after the match, so each CR is counted exactly once.
                StartPos = Pos + 1
            Else
                Exit Do
            End If
        Loop
        Do
            ' The search restarts at 1 after each replacement, because a swap can create a new
            ' LF-CR pair further on.
            Pos = InStr(1, mystring, vbLf & vbCr, CompareMethod.Binary)
            If Pos > 0 Then
                mystring = Mid(mystring, 1, Pos - 1) & vbCrLf & Mid(mystring, Pos + 2)
            Else
                Exit Do
            End If
        Loop
        Return CrCount
    End Function

    ''' <summary>
    ''' Returns the larger of the measured width and mysize, so callers can keep a running maximum
    ''' across lines.
    ''' </summary>
    Private Function newtooltipW(ByRef mystring As String, Optional ByRef mysize As Integer = 0) As Integer
        Dim WidthPoints As Single
        Dim WidthPixels As Integer
        Dim Result As Integer
        Dim TextSize As SizeF
        TextSize = New SizeF()
        pic_tooltip.Font = VB6.FontChangeName(pic_tooltip.Font, txt_tooltip.Font.Name)
        pic_tooltip.Font = VB6.FontChangeSize(pic_tooltip.Font, txt_tooltip.Font.SizeInPoints)
        pic_tooltip.Font = VB6.FontChangeBold(pic_tooltip.Font, txt_tooltip.Font.Bold)
        pic_tooltip.Font = VB6.FontChangeItalic(pic_tooltip.Font, txt_tooltip.Font.Italic)
        ' The text is measured in the tooltip box's font, which pic_tooltip now carries.
        Using g As Graphics = pic_tooltip.CreateGraphics()
            TextSize = g.MeasureString(mystring, pic_tooltip.Font)
            ' The measured width is scaled by DpiX/72. For example, 150 at 96 DPI gives 200
            ' pixels.
            WidthPoints = TextSize.Width / 72.0F * g.DpiX
        End Using
        WidthPixels = CInt(WidthPoints)
        If WidthPixels > mysize Then
            Result = WidthPixels
        Else
            Result = mysize
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Exchanges the two references through ByRef parameters, with a temporary copy of the first
    ''' one.
    ''' </summary>
    Private Sub swap(ByRef element1 As Object, ByRef element2 As Object)
        Dim Temp As Object = element1
        element1 = element2
        element2 = Temp
    End Sub
End Class
