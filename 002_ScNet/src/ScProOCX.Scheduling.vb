' Sequences the Gantt blocks in MatBlocks and places each one as a control on the chart.
' calcoloSeq drives the run: it clears old controls, asks calcoloPeso for a weight matrix, and
' groups rows by setup into a new order. It then swaps MatBlocks into that order and builds a
' level table of predecessor chains with calcoloSucc and calcoloLiv. Finally it places each chain
' from its first block through calcoloAdd, optionally trying other resources first with
' calcoloBil. Each function records its current step in gstr_GanttLastError when it fails and
' returns 0, which stops the placement loop. lineeGiorno separately paints the day boundaries.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Math

Partial Public Class ScProOCX
    Inherits System.Windows.Forms.ContainerControl




#Region "Project Functions"

    ''' <summary>
    ''' Tries the block on every resource in its resource group and keeps the one giving the
    ''' earliest placed start. Returns myblock, or 0 on an early exit or error. Locked blocks,
    ''' multi-group blocks (negative TBgroup), resource-locked blocks and resources without a group
    ''' are left untouched.
    ''' </summary>
    Private Function calcoloBil(ByRef myblock As Short) As Short
        On Error GoTo errHandler
        Dim TBBeg0 As Date, TBCalcEnd As Date
        Dim TBCalcBeg As Date
        Dim myEff As Short
        Dim myLevel As Short
        Dim myIniLevel As Short
        Dim i As Short
        Dim NumAss As Short
        Dim maxassign() As Object
        Dim myresgroup As String, myInd As Short
        Dim tbTemp As Short, myindex As Short
        Dim MytbBeg As Single, MyTbDur As Single
        ' #1/1/2000# is the "not locked" sentinel; any other date means the block keeps its
        ' resource.
        If MatBlocks(myblock).TbLocked <> #1/1/2000# Then Exit Function
        If MatBlocks(myblock).TBgroup < 0 Then Exit Function
        If MatBlocks(myblock).TBResLock > 0 Then Exit Function
        tbTemp = MatBlocks(myblock).IDres
        myLevel = ResIndex(tbTemp)
        myresgroup = ResGroup(myLevel)
        TBBeg0 = MatBlocks(myblock).TBbeg
        MyTbDur = MatBlocks(myblock).TBdur
        MytbBeg = MyTbDur
        myEff = ResEff(myLevel)
        If myresgroup = "" Then Exit Function
        ' Determina Caticativi
        ReDim maxassign(0)
        ' maxassign is 1-based (slot 0 unused) and holds resource indices, not IDs, of every
        ' resource sharing this group, including the current one.
        NumAss = ResMax
        For i = 1 To NumAss
            If ResGroup(i) = myresgroup Then
                myIniLevel = UBound(maxassign) + 1
                ReDim Preserve maxassign(myIniLevel)
                maxassign(myIniLevel) = i
            End If
        Next i
        NumAss = UBound(maxassign)
        ' With one member there is nothing to compare, and no block field has been changed yet.
        If NumAss <= 1 Then Exit Function
        ' Acts as the "best start so far"; a candidate placed later than ten days from now can
        ' never win.
        TBCalcEnd = DateAdd(Microsoft.VisualBasic.DateInterval.DayOfYear, 10, Now)
        myindex = tbTemp
        For i = 1 To NumAss
            MatBlocks(myblock).IDres = ResID(maxassign(i))
            MatBlocks(myblock).TBbeg = TBBeg0
            myLevel = ResEff(maxassign(i))
            ' Rescales the duration by the efficiency ratio: 10 h on a 100% resource becomes 10 *
            ' 100 / 125 = 8 h on a 125% resource.
            MatBlocks(myblock).TBdur = MyTbDur * (myEff / 100) * (100 / myLevel)
            ' Trial placement; it can move TBbeg after a predecessor, so TBbeg is reset to TBBeg0
            ' before every candidate.
            myInd = calcoloAdd(myblock)
            If myInd > 0 Then
                TBCalcBeg = MatBlocks(myInd).TBbeg
                ' The original resource wins ties (>=), while another resource must start strictly
                ' earlier, so equal results never cause a change.
                If tbTemp = ResID(maxassign(i)) Then
                    If TBCalcEnd >= TBCalcBeg Then
                        TBCalcEnd = TBCalcBeg
                        myindex = tbTemp
                        MytbBeg = MyTbDur
                    End If
                Else
                    If TBCalcEnd > TBCalcBeg Then
                        TBCalcEnd = TBCalcBeg
                        myindex = ResID(maxassign(i))
                        MytbBeg = MatBlocks(myblock).TBdur
                    End If
                End If
                ' The trial controls are discarded; only the chosen resource, start and duration
                ' are written back, and the caller places the block again.
                pic_blocco.Unload(myInd)
                If gint_GanttNoSymbol = 0 Then picstart.Unload(myInd)
            End If
        Next i
        ' MytbBeg carries the chosen duration despite its name; myindex is a resource ID, not an
        ' index.
        MatBlocks(myblock).IDres = myindex
        MatBlocks(myblock).TBbeg = TBBeg0
        MatBlocks(myblock).TBdur = MytbBeg
        calcoloBil = myblock
Exit_Function:
        Exit Function
errHandler:
        gstr_GanttLastError = "ScRun - Bal - TB " & MatBlocks(myblock).ID & " - ERR " & Err.Number & " - " & Err.Description
        calcoloBil = 0
        Resume Exit_Function
    End Function


    ''' <summary>
    ''' Computes the start of block max, loads its bar (and symbol) controls and sizes them on the
    ''' resource row. Returns max when the block is shown, else 0 with its controls unloaded. myStep
    ''' names the phase for the error message.
    ''' </summary>
    Private Function calcoloAdd(ByRef max As Short) As Short
        On Error GoTo errHandler
        Dim myindex0 As Short
        Dim myresk As Short, mybar As Short
        Dim myGroup As Short
        Dim myStep As String
        Dim z2 As Short, Y2 As Single
        Dim mydifftime As Single, mydurtime As Single
        Dim altezzariga As Single
        Dim tbFirstVis As Short
        Dim tbRef As Date
        ' #1/1/2000# marks "no reference set", so the chart origin falls back to gdat_GanttIni;
        ' lineeGiorno uses the same rule so bars and day lines share one origin.
        If gdat_GanttRef = #1/1/2000# Then
            tbRef = gdat_GanttIni
        Else
            tbRef = gdat_GanttRef
        End If
        ' Index of the predecessor with the latest real end, or 0; a block without predecessors
        ' keeps the TBbeg it already has.
        tbFirstVis = calcoloPredMulti(MatBlocks(max).ID)
        myStep = "TBbeg"
        If tbFirstVis > 0 Then
            If MatBlocks(tbFirstVis).TBoverlap > 0 Then
                ' With overlap the block may start partway into the predecessor: dur 4 h, TBavv 0,
                ' overlap 50 gives 4*60*50/100 + 0.01 = 120.01 minutes after the predecessor's
                ' start.
                MatBlocks(max).TBbeg = DateAdd(Microsoft.VisualBasic.DateInterval.Minute, (MatBlocks(tbFirstVis).TBdur + MatBlocks(tbFirstVis).TBavv) * 60 * MatBlocks(tbFirstVis).TBoverlap / 100 + 0.01, MatBlocks(tbFirstVis).TBbeg)
            Else
                MatBlocks(max).TBbeg = TbRealEnd(tbFirstVis)
            End If
        End If
        ' A positive verificapic result rejects the block before any control is loaded, so nothing
        ' needs unloading.
        If verificapic(max) > 0 Then
            calcoloAdd = 0
            Exit Function
        End If
        ' Controls are indexed by block index, so pic_blocco(max) always belongs to
        ' MatBlocks(max).
        pic_blocco.Load(max)
        pic_blocco(max).Tag = max
        pic_blocco(max).BringToFront()
        If gint_GanttNoSymbol = 0 Then
            picstart.Load(max)
            picstart(max).BringToFront()
        End If
        myStep = "Calc"
        ' Minutes from the reference date divided by zoom * mp give pixels. For example, 120
        ' minutes at zoom * mp = 0.1 is 1200 pixels.
        Y2 = (DateDiff(Microsoft.VisualBasic.DateInterval.Minute, tbRef, MatBlocks(max).TBbeg) / (gsng_zoom * gsng_mp))
        ' Hours are truncated to whole minutes before scaling: 1.5 h at zoom * mp = 2 is 90 / 2 =
        ' 45 pixels wide.
        mydurtime = Int(MatBlocks(max).TBdur * 60) / (gsng_zoom * gsng_mp)
        mydifftime = 0
        If mydurtime < 0 Then mydurtime = 0
        myStep = "ReadP"
        myresk = ResIndex(MatBlocks(max).IDres)
        ' The bar's vertical position is taken from the resource's label row; the value goes to
        ' twips here and back to pixels when written to Top.
        mydifftime = VB6.PixelsToTwipsY(lbl_risorse(myresk).Top)
        altezzariga = VB6.PixelsToTwipsY(lbl_risorse(myresk).Height)
        mybar = MatBlocks(max).IDbar
        myStep = "WriteP"
        pic_blocco(max).Left = Y2
        pic_blocco(max).Top = VB6.TwipsToPixelsY(mydifftime)
        pic_blocco(max).Width = mydurtime
        ' A resource ResMode of -1 or less defers to the global gint_GanttMode.
        If MatRisorse(myresk).ResMode > -1 Then
            myGroup = MatRisorse(myresk).ResMode
        Else
            myGroup = gint_GanttMode
        End If
        myStep = "Allocate"
        ' In allocation mode TbAllocate decides whether the block fits (0 rejects it); otherwise
        ' the bar style is applied and the block is always accepted.
        If myGroup > 0 Then
            myindex0 = TbAllocate(max, MatBlocks(max).TBbeg)
        Else
            myindex0 = TbBarStyle(max, mybar)
            myindex0 = max
        End If
        myStep = "Multi"
        ' Only blocks with a negative TBgroup go through ManageMulti, which can still reject the
        ' block.
        If gint_GanttMulti = 1 And myindex0 > 0 Then
            z2 = MatBlocks(max).TBgroup
            If z2 < 0 Then myindex0 = ManageMulti(z2, max)
        End If
        myStep = "View"
        If myindex0 > 0 Then
            pic_blocco(max).Visible = True
            If gint_GanttNoSymbol = 0 Then
                ' The start symbol is shown only when its Tag holds a positive number.
                If IsNumeric(picstart(max).Tag) AndAlso CInt(picstart(max).Tag) > 0 Then
                    picstart(max).Visible = True
                End If
            End If
            calcoloAdd = max
        Else
            pic_blocco.Unload(max)
            If gint_GanttNoSymbol = 0 Then picstart.Unload(max)
            calcoloAdd = 0
        End If
Exit_Function:
        Exit Function
errHandler:
        ' Any runtime error, including an invalid control index, returns 0, which ends placement
        ' of the current chain in calcoloSeq.
        gstr_GanttLastError = "ScRun - Add - STEP " & myStep & " - TB " & MatBlocks(max).ID & " - ERR " & Err.Number & " - " & Err.Description
        calcoloAdd = 0
        Resume Exit_Function
    End Function


    ''' <summary>
    ''' Runs a full scheduling pass and returns the last calcoloAdd result, so 0 means the final
    ''' placement failed or an error occurred.
    ''' </summary>
    Private Function calcoloSeq() As Short
        ' Sorting
        Dim i As Short, j As Short, z As Short
        Dim z2 As Short
        Dim myPred As String
        Dim tbres As Short
        Dim MatSeq(8, 0) As Object
        Dim MatBilanc(3, 0) As Object
        Dim MaxBilanc As Short, myres As Integer
        Dim myparamsort0 As Short, myresult As Short
        ReDim MatBilanc(3, 0)
        On Error GoTo errHandler
        Dim myStep As String
        Dim gindex0 As Short, TBmul As Short, myBookLev As Short
        myPred = ""
        myStep = "CANCEL"
        ' Index 0 of each control array is never unloaded; only dynamically loaded elements are
        ' removed.
        For i = 1 To pic_blocco.UBound ' Cancella vecchi simboli
            pic_blocco.Unload(i)
            If gint_GanttNoSymbol = 0 Then picstart.Unload(i)
        Next i
        For i = 1 To pic_link.UBound
            pic_link.Unload(i)
        Next i
        ' Every block restarts from its TBdis date, so repeated runs do not build on previous
        ' results.
        z = UBound(MatBlocks)
        For i = 1 To z
            MatBlocks(i).TBbeg = MatBlocks(i).TBdis
        Next i
        myStep = "WEIGHT"
        ' MatSeq rows: 1 current position, 2 weight, 3 Desc, 4 TBsetup, 5 new position (0 =
        ' unassigned), 6 locked flag, 7 has-predecessor flag, 8 IDres.
        myresult = calcoloPeso(MatSeq)
        If myresult = 0 Then Exit Function
        myStep = "SETUP"
        z = UBound(MatSeq, 2)
        myBookLev = SchSetup
        myparamsort0 = 0
        MaxBilanc = 0
        ' Two-state scan: state 0 takes the next unassigned row as an anchor and numbers it; an
        ' unlocked anchor switches to state 1, which numbers the matching rows that follow.
        For j = 1 To z
            If myparamsort0 = 0 Then
                ' The inner Do advances j by hand, and Next j advances it once more, so the row
                ' after the anchor is where state 1 starts.
                Do
                    If MatSeq(5, j) = 0 Then
                        MaxBilanc = MaxBilanc + 1
                        tbres = j
                        myres = MatSeq(2, j)
                        myPred = MatSeq(4, j)
                        TBmul = MatSeq(7, j)
                        gindex0 = MatSeq(8, j)
                        MatSeq(5, j) = MaxBilanc
                        If MatSeq(6, j) = 0 Then
                            myparamsort0 = 1
                        Else
                            myparamsort0 = 0
                        End If
                        Exit Do
                    Else
                        j = j + 1
                        If j > z Then Exit Do
                    End If
                Loop
            ElseIf myparamsort0 = 1 Then
                ' Gathers rows with the anchor's setup, resource and predecessor flag that are
                ' unlocked, so same-setup work runs back to back.
                Do
                    ' The window ends at the first row more than SchSetup below the anchor: anchor
                    ' 180, SchSetup 20 allows down to 160 and stops at 150. j is then set back to
                    ' the anchor so state 0 resumes right after it.
                    If MatSeq(2, j) < myres - myBookLev Then
                        j = tbres
                        myparamsort0 = 0
                        Exit Do
                    ElseIf MatSeq(5, j) = 0 And MatSeq(4, j) = myPred And MatSeq(6, j) = 0 And MatSeq(7, j) = TBmul And MatSeq(8, j) = gindex0 Then
                        MaxBilanc = MaxBilanc + 1
                        MatSeq(5, j) = MaxBilanc
                    End If
                    j = j + 1
                    If j > z Then
                        j = tbres
                        myparamsort0 = 0
                        Exit Do
                    End If
                Loop
            End If
        Next j
        ' Moves each block to its new position; after a swap, the row pointing at the target slot
        ' is redirected to where the displaced block went.
        myStep = "REORDER"
        For i = 1 To z
            If CShort(MatSeq(5, i)) <> CShort(MatSeq(1, i)) Then
                swapBlock(MatBlocks, CShort(MatSeq(5, i)), CShort(MatSeq(1, i)))
                For j = i To z
                    ' Example: row i wants block 7 at position 3; after swapping, the row that
                    ' held position 3 now points to position 7.
                    If MatSeq(5, i) = MatSeq(1, j) Then
                        MatSeq(1, j) = MatSeq(1, i)
                        Exit For
                    End If
                Next j
            End If
        Next i
        'ReadOrder
        myBookLev = 0
        ' Each block without a successor starts a chain entry at level 1. calcoloLiv then appends
        ' its predecessors with deeper levels and their parent index in column 3, where 0 means
        ' chain end.
        For i = 1 To z
            If calcoloSucc(MatBlocks(i).ID) = 0 And MatBlocks(i).ID <> myBookLev Then
                myBookLev = MatBlocks(i).ID
                gindex0 = UBound(MatBilanc, 2) + 1
                ReDim Preserve MatBilanc(3, gindex0)
                MatBilanc(1, gindex0) = i
                MatBilanc(2, gindex0) = 1
                MatBilanc(3, gindex0) = 0
                calcoloLiv(i, MatBilanc, 1)
            End If
        Next i

        myStep = "ADD"
        For i = 1 To z
            myStep = "ADD.I"
            ' Placement starts only from blocks that have no predecessor.
            If calcoloPred(MatBlocks(i).ID) = 0 Then ' Se TB Principale
                myStep = "ADD.I.M0"
                gindex0 = 0
                ' Finds this start block's row, then walks toward lower rows, which were appended
                ' earlier along the chain, placing each block.
                For j = z To 1 Step -1
                    myStep = "ADD.J"
                    If MatBilanc(1, j) = i Then gindex0 = 1
                    If gindex0 = 1 Then
                        myStep = "ADD.I.M1"
                        z2 = MatBilanc(1, j)
                        If gint_GanttBalance = 2 Then ' trova sovraccarichi in ciclo J
                            myStep = "ADD.BAL2"
                            ' Balance mode 2 skips rebalancing when the block's TBuser matches the
                            ' previous block's nonempty Desc on the same resource, keeping it on
                            ' that resource.
                            If z2 > 1 And MatBlocks(z2).TBuser = MatBlocks(z2 - 1).Desc And MatBlocks(z2).Desc <> "" And MatBlocks(z2).IDres = MatBlocks(z2 - 1).IDres Then GoTo addbal2exit
                            myresult = calcoloBil(z2)
                        End If
addbal2exit:
                        If gint_GanttBalance = 1 Then ' trova sovraccarichi ad ogni inserimento
                            myStep = "ADD.BAL1"
                            myresult = calcoloBil(z2)
                        End If
                        myStep = "ADD.CALC"
                        ' Balancing only sets resource and duration; this call actually places the
                        ' block.
                        myresult = calcoloAdd(z2)
                        If myresult = 0 Then Exit For
                        ' A parent value of 0 marks the chain's last block, so the walk ends
                        ' there.
                        If MatBilanc(3, j) = 0 Then Exit For
                    End If
                Next j
            End If
        Next i
        myStep = "ADD.END"
        SchMode = 0
        Zoom(0)
        calcoloSeq = myresult
        myStep = "LINK"
        ' After a failure, blocks above the highest loaded control index lose their links and are
        ' cut from MatBlocks.
        If myresult = 0 Then
            z = pic_blocco.UBound()
            For i = z + 1 To UBound(MatBlocks)
                LinkClear(i)
            Next i
            ReDim Preserve MatBlocks(z)
        End If
        If GanttLink = 1 Then LinkShow(0)
Exit_Function:
        Exit Function
errHandler:
        gstr_GanttLastError = "ScRun - Seq - STEP " & myStep & " - ERR " & Err.Number & " - " & Err.Description
        calcoloSeq = 0
        Resume Exit_Function
    End Function

    ''' <summary>
    ''' Fills MatPesi (8 rows by block count) with a priority weight and grouping keys per block,
    ''' then sorts it with matRiordina on columns 7, 6, 2 and 3. Returns 1, or 0 on error.
    ''' </summary>
    Private Function calcoloPeso(ByRef MatPesi As Object) As Short
        On Error GoTo errHandler
        Dim i As Short, z As Short
        Dim refhours As Integer, reftime As Integer
        Dim myBookWeight As Integer, myEndWeight As Integer
        Dim myUrgencyWeight As Short, myLevelWeight As Short
        Dim myweight As Integer
        Dim myparamdate As Date
        Dim myStep As Short
        Dim mydiffminu As Integer
        z = UBound(MatBlocks)
        ' The earliest booking date is capped at now, so future bookings never move the reference
        ' later.
        myparamdate = System.DateTime.Now
        ReDim MatPesi(8, z)
        myStep = 0
        For i = 1 To z ' Trova data minima
            If MatBlocks(i).TBbook < myparamdate Then
                myparamdate = MatBlocks(i).TBbook
            End If
        Next i
        ' refhours is the span from the earliest booking to the window end (GanttIni plus GanttWin
        ' days), at least 1 to avoid division by zero.
        refhours = DateDiff(Microsoft.VisualBasic.DateInterval.Hour, myparamdate, DateAdd(Microsoft.VisualBasic.DateInterval.Hour, GanttWin * 24, GanttIni))
        If refhours <= 0 Then refhours = 1
        For i = 1 To z
            myStep = i
            ' Calcolo variabile start
            reftime = DateDiff(Microsoft.VisualBasic.DateInterval.Hour, MatBlocks(i).TBbook, DateAdd(Microsoft.VisualBasic.DateInterval.Hour, GanttWin * 24, GanttIni))
            If reftime < 0 Then reftime = 0
            ' Earlier bookings weigh more: refhours 240, a booking 120 h before the window end and
            ' SchBook 50 give Int(120 * 50 / 240) = 25.
            myBookWeight = Int(reftime * SchBook / refhours)
            If myBookWeight > 100 Then myBookWeight = 100
            ' Calcolo variabile end
            reftime = GanttWin * 24
            If reftime <= 0 Then reftime = 1
            mydiffminu = DateDiff(Microsoft.VisualBasic.DateInterval.Hour, MatBlocks(i).TBend, DateAdd(Microsoft.VisualBasic.DateInterval.Hour, reftime, GanttIni))
            If mydiffminu < 0 Then mydiffminu = 0
            ' Earlier due dates weigh more: a 240 h window, TBend 48 h before its end and SchEnd
            ' 100 give 20; ends after the window give 0.
            myEndWeight = Int(mydiffminu * SchEnd / reftime)
            If myEndWeight > 100 Then myEndWeight = 100
            ' These Short products can overflow, which raises an error and sends the function to
            ' the handler returning 0.
            myUrgencyWeight = MatBlocks(i).TBurgency * SchUrgency
            myLevelWeight = MatBlocks(i).TBlevel * SchLevel
            myweight = myBookWeight + myEndWeight + myUrgencyWeight + myLevelWeight
            ' Column 1 keeps the block's original position so calcoloSeq can swap MatBlocks after
            ' the matrix is sorted.
            MatPesi(1, i) = i
            MatPesi(2, i) = myweight
            MatPesi(3, i) = MatBlocks(i).Desc
            MatPesi(4, i) = MatBlocks(i).TBsetup
            MatPesi(5, i) = 0
            If MatBlocks(i).TbLocked = #1/1/2000# Then
                MatPesi(6, i) = 0
            Else
                MatPesi(6, i) = 1
            End If
            MatPesi(7, i) = calcoloPred(MatBlocks(i).ID)
            MatPesi(8, i) = MatBlocks(i).IDres
        Next i
        matRiordina(MatPesi, 7, 6, 2, 3)
        calcoloPeso = 1
Exit_Function:
        Exit Function
errHandler:
        ' myStep holds the current block index, or 0 if the failure came before the loop.
        gstr_GanttLastError = "ScRun - W - TB " & MatBlocks(myStep).ID & " - ERR " & Err.Number & " - " & Err.Description
        calcoloPeso = 0
        Resume Exit_Function
    End Function


    ''' <summary>
    ''' Returns 1 when any link targets the given block ID, else 0; it compares IDs, not indices.
    ''' </summary>
    Private Function calcoloPred(ByRef IDblocco As Short) As Short
        Dim i As Short
        Dim MaxLnk As Short
        MaxLnk = UBound(MatLinks)
        calcoloPred = 0
        For i = 1 To MaxLnk
            If MatLinks(i).IDTarget = IDblocco Then
                calcoloPred = 1
                Exit For
            End If
        Next i
    End Function

    ''' <summary>
    ''' Recursively appends the predecessors of myindex to myliv as rows of index, level and parent
    ''' index. A block reached by several paths keeps the largest level found.
    ''' </summary>
    Private Sub calcoloLiv(ByVal myindex As Short, ByRef myliv(,) As Object, ByVal mylevel As Short)
        Dim i As Short, j As Short, z As Short, w As Short
        Dim myTarget As Short
        Dim myexists As Short
        Dim mylevel0 As Short, myCount As Short
        z = UBound(MatLinks)
        mylevel0 = UBound(myliv, 2)
        myTarget = Me(myindex)
        For j = 1 To z
            w = MatLinks(j).IDTarget
            If w = myTarget Then
                myindex = TbIndexFromID(MatLinks(j).IDSource)
                myexists = 0
                If myindex > 0 Then
                    myCount = mylevel + 1
                    For i = 1 To mylevel0
                        ' The absolute-value comparison only raises an existing level, so the
                        ' deepest path decides.
                        If myliv(1, i) = myindex Then
                            myexists = 1
                            If Abs(myliv(2, i)) < Abs(myCount) Then
                                myliv(2, i) = myCount
                            End If
                        End If
                    Next i
                    ' New rows record the index of the link's target as the parent, which
                    ' calcoloSeq reads to find the chain end.
                    If myexists = 0 Then
                        mylevel0 = UBound(myliv, 2) + 1
                        ReDim Preserve myliv(3, mylevel0)
                        myliv(1, mylevel0) = myindex
                        myliv(2, mylevel0) = myCount
                        myliv(3, mylevel0) = TbIndexFromID(MatLinks(j).IDTarget)
                    End If
                    ' Recurses even when the block was already listed, so deeper levels spread to
                    ' its own predecessors too.
                    calcoloLiv(myindex, myliv, myCount)
                End If
            End If
        Next j
    End Sub
    ''' <summary>
    ''' Returns the index (not ID) of the predecessor with the latest TbRealEnd, or 0 when none
    ''' exists; among equal ends the first link wins.
    ''' </summary>
    Private Function calcoloPredMulti(ByRef IDblocco As Short) As Short
        Dim i As Short, z As Short
        Dim myPred As Short, lastPred As Short
        z = UBound(MatLinks)
        calcoloPredMulti = 0
        myPred = 0
        lastPred = 0
        For i = 1 To z
            If MatLinks(i).IDTarget = IDblocco Then
                myPred = TbIndexFromID(MatLinks(i).IDSource)
                If lastPred > 0 Then
                    If TbRealEnd(myPred) > TbRealEnd(lastPred) Then
                        lastPred = myPred
                    End If
                Else
                    lastPred = myPred
                End If
            End If
        Next i
        calcoloPredMulti = lastPred
    End Function
    ''' <summary>
    ''' Returns the target ID of the first link leaving the block, or 0; later successors are
    ''' ignored.
    ''' </summary>
    Private Function calcoloSucc(ByRef IDblocco As Short) As Short
        Dim i As Short
        Dim MaxLnk As Short
        MaxLnk = UBound(MatLinks)
        calcoloSucc = 0
        For i = 1 To MaxLnk
            If MatLinks(i).IDSource = IDblocco Then
                calcoloSucc = MatLinks(i).IDTarget
                Exit For
            End If
        Next i
    End Function
    ''' <summary>
    ''' Draws a vertical line at each day boundary across pic_gantt, measured from the same
    ''' reference date as the bars.
    ''' </summary>
    Private Sub lineeGiorno(ByRef mycolor As System.Drawing.Color, ByRef e As System.Windows.Forms.PaintEventArgs)
        Dim v1s As String
        Dim TBlength As Single
        Dim dayrec As Integer, h_day As Single, min_day As Integer
        Dim ohmax As Integer
        Dim x As Single, y As Single, x1 As Single, y1 As Single, x2 As Single, y2 As Single, mybrush As New System.Drawing.SolidBrush(Color.Black)
        Dim mypen As New System.Drawing.Pen(System.Drawing.Color.Black)
        Dim tbRef As Date
        If gdat_GanttRef = #1/1/2000# Then
            tbRef = gdat_GanttIni
        Else
            tbRef = gdat_GanttRef
        End If
        ohmax = 24
        ' One day spans 1440 minutes / (zoom * mp) pixels.
        h_day = ((60 * ohmax) / (gsng_zoom * gsng_mp)) ' lunghezza giorno totale
        ' Minutes past midnight of the reference date, which shift the first boundary.
        min_day = (Hour(tbRef) * 60) + Minute(tbRef)
        TBlength = min_day / (gsng_zoom * gsng_mp) ' lunghezza primo giorno
        dayrec = Int(TBlength / h_day) ' data numero giorno
        ' Distance to the next midnight: tbRef 06:00 with zoom * mp = 2 gives h_day 720, TBlength
        ' 180, so lines at 540, 1260 and so on. A midnight reference puts the first line at h_day,
        ' not 0.
        TBlength = (h_day - (TBlength - dayrec * h_day)) ' lunghezza off-set primo giorno
        x1 = TBlength
        y1 = VB6.PixelsToTwipsY(pic_gantt.Height)
        v1s = VB6.Format(tbRef, "dd/mm/yy")
        dayrec = 0
        ' Lines continue until x passes the control width; each step adds one day's pixel length.
        Do While x1 < pic_gantt.Width ' disegna le linee verticali
            x = x1
            y = 0
            x2 = 0
            y2 = y1
            e.Graphics.DrawLine(mypen, x, y, x, y2)
            x1 = x1 + h_day
        Loop
        mybrush.Dispose()
        mypen.Dispose()
    End Sub

#End Region

End Class
