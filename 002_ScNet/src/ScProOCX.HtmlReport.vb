' Writes a resource schedule report as an HTML file and provides the in-place sorts it relies on.
' GanttPrintHtml collects the task blocks and non-working periods that overlap a date range into a
' two-dimensional array, with one column per entry and field rows 1 to 8. It sorts that array with
' stampaRiordina, then writes the header, one section per resource and one line per entry through
' the stampa helpers. Every sort routine compares adjacent columns on key rows, swaps the two
' columns' field rows, and restarts the scan from the first entry after each swap.
#Region "Imports"

Imports System
Imports Microsoft
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.IO
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Threading
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6


#End Region


Partial Public Class ScProOCX
    Inherits System.Windows.Forms.ContainerControl

    ''' <summary>
    ''' Orders entry columns by row indiceP ascending. Ties on indiceP are broken by indiceS1
    ''' descending, then indiceS2 descending, then indiceS3 ascending when it is given. For example,
    ''' primary values 3,1,2 become 1,3,2 and then 1,2,3, with a restart after each swap. With fewer
    ''' than two entries the loop does not run.
    ''' </summary>
    Private Sub matRiordina(ByRef Mymat_2D As Object, ByRef indiceP As Integer, ByRef indiceS1 As Integer, ByRef indiceS2 As Integer, Optional ByRef indiceS3 As Integer = -1)
        '    Ordinamento Righe

        Dim a As Integer, b As Integer
        Dim tot, totS As Integer
        tot = UBound(Mymat_2D, 1)
        totS = UBound(Mymat_2D, 2)

        For a = 1 To totS - 1

            If Mymat_2D(indiceP, a + 1) < Mymat_2D(indiceP, a) Then

                For b = 1 To tot

                    swap(Mymat_2D(b, a), Mymat_2D(b, a + 1))

                Next b

                ' Setting a to 0 makes Next advance it to 1, which restarts the scan. The a > 0
                ' guards below then skip the remaining tie checks for this pass.
                a = 0

            End If


            If a > 0 Then
                ' Applies only when the primary keys are equal. The entry with the larger indiceS1
                ' value moves first.
                If Mymat_2D(indiceP, a + 1) = Mymat_2D(indiceP, a) And Mymat_2D(indiceS1, a + 1) > Mymat_2D(indiceS1, a) Then

                    For b = 0 To tot

                        swap(Mymat_2D(b, a), Mymat_2D(b, a + 1))

                    Next b

                    a = 0

                End If
            End If



            If a > 0 Then

                If Mymat_2D(indiceP, a + 1) = Mymat_2D(indiceP, a) And Mymat_2D(indiceS1, a + 1) = Mymat_2D(indiceS1, a) And Mymat_2D(indiceS2, a + 1) > Mymat_2D(indiceS2, a) Then

                    For b = 0 To tot

                        swap(Mymat_2D(b, a), Mymat_2D(b, a + 1))

                    Next b

                    a = 0

                End If

            End If
            If indiceS3 > -1 And a > 0 Then
                ' This check runs only when indiceS3 is passed, since its default is -1. Unlike
                ' the two keys above, it sorts ascending.
                If Mymat_2D(indiceP, a + 1) = Mymat_2D(indiceP, a) And Mymat_2D(indiceS1, a + 1) = Mymat_2D(indiceS1, a) And Mymat_2D(indiceS2, a + 1) = Mymat_2D(indiceS2, a) And Mymat_2D(indiceS3, a + 1) < Mymat_2D(indiceS3, a) Then

                    For b = 0 To tot

                        swap(Mymat_2D(b, a), Mymat_2D(b, a + 1))

                    Next b

                    a = 0


                End If
            End If

        Next a

    End Sub
    ' Ordina matrice mono riga
    Private Sub SmallMatRiordina(ByRef Mymat_2D As Object, ByRef indiceP As Integer)
        '    Ordinamento Righe mini mat (1 riga)
        Dim a As Integer, b As Integer

        Dim tot, totS As Integer
        tot = UBound(Mymat_2D, 1)
        totS = UBound(Mymat_2D, 2)

        ' Uses a single key with an ascending order. It restarts the same way as matRiordina.
        For a = 1 To totS - 1

            If Mymat_2D(indiceP, a + 1) < Mymat_2D(indiceP, a) Then

                For b = 1 To tot

                    swap(Mymat_2D(b, a), Mymat_2D(b, a + 1))

                Next b

                a = 0

            End If


        Next a

    End Sub
    Private Sub stampaRiordina(ByRef Mymat_2D As Object, ByRef indiceP As Integer, ByRef indiceS1 As Integer)
        '    Ordinamento Righe
        Dim a As Integer, b As Integer
        Dim tot, totS As Integer
        tot = UBound(Mymat_2D, 1)
        totS = UBound(Mymat_2D, 2)

        For a = 1 To totS - 1

            If Mymat_2D(indiceP, a + 1) < Mymat_2D(indiceP, a) Then

                For b = 1 To tot

                    swap(Mymat_2D(b, a), Mymat_2D(b, a + 1))

                Next b

                a = 0

            End If

            If a > 0 Then
                ' On equal primary keys, the entries are put in ascending order of indiceS1.
                ' GanttPrintHtml uses this to order entries by resource index and then by start
                ' date.
                If Mymat_2D(indiceP, a + 1) = Mymat_2D(indiceP, a) And Mymat_2D(indiceS1, a + 1) < Mymat_2D(indiceS1, a) Then

                    For b = 0 To tot

                        swap(Mymat_2D(b, a), Mymat_2D(b, a + 1))

                    Next b

                    a = 0

                End If
            End If

        Next a

    End Sub

    ''' <summary>
    ''' BlockType 2 writes only tasks, 1 only absences, and 3 both. IDres -1 includes every
    ''' resource. Path is created or overwritten.
    ''' </summary>
    Public Sub GanttPrintHtml(ByRef Path As String, ByRef Title As String, ByRef StartDate As Date, ByRef EndDate As Date, Optional ByRef IDres As Short = -1, Optional ByRef BlockType As Short = 3)
        Dim FileNum As Integer
        Dim I As Short
        Dim n As Short
        Dim nMax As Short
        Dim TestoIntest, TestoRisorse, TestoBlocco, TestoFine As String
        Dim OldRes As String
        TestoIntest = Title
        ' The two dates are joined as text in the current culture's date format and passed to
        ' stampaHeader as the period label.
        TestoFine = StartDate & "-" & EndDate

        ' Column 0 is never filled. Entries occupy columns 1 to n, which matches the sort
        ' routines, which start at 1.
        Dim MatStamp(8, 0) As Object
        ReDim MatStamp(8, 0)

        '   visualizza le tasks
        If BlockType = 2 Or BlockType = 3 Then
            '       Array di appoggio con i blocchi
            nMax = TbMax
            ' n starts at 0 here, so the first matching task goes into column 1.
            n = UBound(MatStamp, 2)
            For I = 1 To nMax
                ' An entry matches when its start lies in [StartDate, EndDate), its end lies in
                ' (StartDate, EndDate], or it covers the whole period.
                If (MatBlocks(I).TBbeg >= StartDate And MatBlocks(I).TBbeg < EndDate) Or (TbRealEnd(I) > StartDate And TbRealEnd(I) <= EndDate) Or (MatBlocks(I).TBbeg < StartDate And TbRealEnd(I) > EndDate) Then
                    If (MatBlocks(I).IDres = IDres) Or (IDres = -1) Then
                        n += 1
                        ReDim Preserve MatStamp(8, n)
                        MatStamp(1, n) = "TB"
                        MatStamp(2, n) = ResIndex(MatBlocks(I).IDres)
                        MatStamp(3, n) = MatBlocks(I).IDres
                        MatStamp(4, n) = MatRisorse(ResIndex(MatBlocks(I).IDres)).Desc
                        MatStamp(5, n) = MatBlocks(I).Desc
                        MatStamp(6, n) = MatBlocks(I).TBbeg
                        MatStamp(7, n) = TbRealEnd(I)
                        ' Duration plus TBavv is shown with two decimals. For example, 7.5 gives
                        ' "7.50" and 0.25 gives ".25", because # digits are optional.
                        MatStamp(8, n) = VB6.Format(MatBlocks(I).TBdur + MatBlocks(I).TBavv, "###.00")
                    End If
                End If
            Next

        End If

        '   visualizza assenze
        If BlockType = 1 Or BlockType = 3 Then
            '       Array di appoggio con i blocchi
            nMax = NwMax
            ' Absences continue numbering after any tasks already stored. The comment above notes
            ' that they are unsorted until the sort that follows.
            n = UBound(MatStamp, 2)
            '     Non ordinati !!!(Ordina successivamente)
            For I = 1 To nMax
                ' Uses the same three-case overlap test as the tasks, applied to NwBeg and NWend.
                If (MatNonWork(I).NwBeg >= StartDate And MatNonWork(I).NwBeg < EndDate) Or (MatNonWork(I).NWend > StartDate And MatNonWork(I).NWend <= EndDate) Or (MatNonWork(I).NwBeg < StartDate And MatNonWork(I).NWend > EndDate) Then
                    If (MatNonWork(I).NwRes = IDres) Or (IDres = -1) Then
                        n += 1
                        ReDim Preserve MatStamp(8, n)
                        MatStamp(1, n) = "NW"
                        MatStamp(2, n) = ResIndex(MatNonWork(I).NwRes)
                        MatStamp(3, n) = MatNonWork(I).NwRes
                        MatStamp(4, n) = MatRisorse(ResIndex(MatNonWork(I).NwRes)).Desc
                        MatStamp(5, n) = MatNonWork(I).NwUser
                        MatStamp(6, n) = MatNonWork(I).NwBeg
                        MatStamp(7, n) = MatNonWork(I).NWend
                        MatStamp(8, n) = VB6.Format(MatNonWork(I).NwDur, "###.00")
                    End If
                End If
            Next
        End If
        ' Sorts by resource index (row 2) and then by start date (row 6). This keeps each
        ' resource's entries adjacent for the grouping below.
        stampaRiordina(MatStamp, 2, 6)

        FileNum = FreeFile()
        FileOpen(FileNum, Path, OpenMode.Output, OpenAccess.Write, OpenShare.Default)

        '  Html - Intestazione
        TestoIntest = stampaHeader(TestoIntest, TestoFine)

        PrintLine(FileNum, TestoIntest)

        ' "XXX" marks that no resource section has been opened yet.
        OldRes = "XXX"
        For I = 1 To n

            ' Groups are detected by a change in the resource description. Because the sort is by
            ' resource index, all entries with one description are contiguous. Mode 0 closes the
            ' previous section before the new header and the mode 1 block.
            If MatStamp(4, I) <> OldRes Then
                If OldRes <> "XXX" Then

                    TestoBlocco = stampaBlocco(MatStamp, I, 0)
                    PrintLine(FileNum, TestoBlocco)
                End If
                TestoRisorse = stampaRisorsa(CStr(MatStamp(4, I)))  ' Chiude precedente e stampa header nuovo
                OldRes = MatStamp(4, I)
                PrintLine(FileNum, TestoRisorse)

                TestoBlocco = stampaBlocco(MatStamp, I, 1)
                PrintLine(FileNum, TestoBlocco)
            End If

            TestoBlocco = stampaBlocco(MatStamp, I, 2)
            PrintLine(FileNum, TestoBlocco)

        Next

        ' A closing block is written only if at least one entry opened a section.
        If OldRes <> "XXX" Then
            TestoBlocco = stampaBlocco(MatStamp, I, 0)
            PrintLine(FileNum, TestoBlocco)
        End If
        ' fine html
        PrintLine(FileNum, "</BODY>" & vbCrLf & "</HTML>" & vbCrLf)

        ' Fine  -  chiude file
        FileClose(FileNum)
        ' Resets the mouse cursor to the default shape after the file is written.
        Cursor.Current = Cursors.Default

    End Sub

End Class
