' Adds and removes the Gantt control's tasks (blocks), bar styles, non-working periods and links.
' Each data array is kept in step with its control array: block i lives in MatBlocks(i) and is
' drawn by pic_blocco(i), with blocks starting at index 1. Removing one item moves the last item
' into the freed slot and shrinks the array by one, so the moved item's index changes. TbAdd
' scales the duration by resource efficiency and places the block from the time origin and the
' zoom. It then hands the block to TbAllocate or TbBarStyle and, for negative groups, to
' ManageMulti, which finds one common start for the whole group. The click handler and GanttPan
' convert between screen positions and times with the same minutes-per-pixel factor, gsng_zoom *
' gsng_mp.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Math
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class ScProOCX : Inherits System.Windows.Forms.ContainerControl

    'Gantt pic_calendario
    'Gantt pic_gantt

    'data iniziale del Gantt - variabile generale x tutte le funzioni del modulo
    'zoom dell'OCX - variabile generale x tutte le funzioni del modulo
    'estensione in giorni del Gantt - variabile generale x tutte le funzioni del modulo
    'visualizzazione Gantt - variabile generale x tutte le funzioni del modulo

    Public Function TbAdd(ByVal ID As Short, ByRef Key As String, ByRef Desc As String, ByRef IDres As Short, ByRef TBbeg As Date, ByRef TBend As Date, ByRef TBdur As Single, ByRef TBgroup As Short, ByRef TbBar As Short, Optional ByRef TBuser As String = "") As Short
        ' Provvede ad aggiungere un blocco (task) alla giusta risorsa e nel giusto periodo; la durata è calcolata
        ' sulla base dell'efficienza della risorsa
        ' Parameters
        ' NB il parametro ID non più necessario ma mantenuto x compatibilità con il passato
        '        la data di inizio del blocco (al momento presupposto invariante)
        '        la durata in ore
        '       Il ritorno della funzione è l'indice del blocco se la registrazione è andata a buon fine altrimenti uno nullo
        Dim Oraora As Date
        ' The drawing's time origin is gdat_GanttRef unless it still holds the #1/1/2000# value
        ' meaning unset; in that case the Gantt start gdat_GanttIni is used. The same choice
        ' recurs in the click handler and in GanttPan.
        If gdat_GanttRef <> #1/1/2000# Then
            Oraora = gdat_GanttRef
        Else
            Oraora = gdat_GanttIni
        End If
        Dim int_nb, int_y, int_index, IntIdnuovo, int_pilota As Short
        Dim sng_height, sng_top, sng_left, sng_width As Single

        ' The new block goes one past the current upper bound, since slot 0 of MatBlocks holds no
        ' task; with 3 blocks loaded, int_nb is 4.
        int_nb = UBound(MatBlocks) + 1

        ' The block is refused, returning 0, when it would exceed gint_profile or 10 blocks.
        If int_nb > gint_profile Then
            TbAdd = 0
        ElseIf int_nb > 10 Then ' numero max di blocchi/task
            TbAdd = 0
        Else
            ' ResIndex gives 0 for an unknown resource; otherwise the index picks both the label
            ' row and the efficiency used below.
            int_index = ResIndex(IDres)
            If int_index = 0 Then
                TbAdd = 0 ' indica un insuccesso
            ElseIf TBbeg > DateAdd(DateInterval.Day, glng_GanttWin, gdat_GanttIni) Then
                TbAdd = 0
            ElseIf gint_SchMode = 0 AndAlso UBound(MatBlocks) <> pic_blocco.UBound Then
                TbAdd = 0
            ElseIf int_nb > 11 Then ' il Blocco 0 non è considerato (v. array matblocks)
                TbAdd = 0
            Else 'immissione regolare
                ' Duration is stretched by resource efficiency taken as a percent: 8 hours on a
                ' resource at 80 gives 8*100/80 = 10 hours. Since TBdur is ByRef, the caller's
                ' variable receives the scaled value too.
                TBdur = CSng(TBdur * 100 / MatRisorse(int_index).ResEff)
                ReDim Preserve MatBlocks(int_nb)
                With MatBlocks(int_nb)
                    .ID = ID
                    .Key = Key
                    .Desc = Desc
                    .IDres = IDres
                    .IDbar = TbBar
                    .TBdur = TBdur
                    .TBbeg = TBbeg
                    .TBend = TBend
                    ' TBdis starts equal to the start, TBbook takes the current time, TbLocked
                    ' takes the #1/1/2000# unset date, and the remaining numeric fields start at
                    ' zero.
                    .TBdis = TBbeg
                    .TBnw = 0
                    .TBgroup = TBgroup
                    .TBuser = TBuser
                    .TBsetup = ""
                    .TBbook = Now
                    .TbLocked = #1/1/2000#
                    .TBavv = 0
                    .TBParam1 = 0
                    .TBParam2 = 0
                    .TBResLock = 0
                    .TBoverlap = 0
                End With
                ' In SchMode 1 only the data is stored, no control is created, and the index is
                ' returned at once.
                If gint_SchMode = 1 Then
                    TbAdd = int_nb
                Else
                    ' Left and width are minutes divided by minutes-per-pixel. A start 120 minutes
                    ' after the origin with gsng_zoom*gsng_mp = 2 gives left 60, and a 10-hour
                    ' task gives 600/2 = 300 pixels of width.
                    sng_left = DateDiff(DateInterval.Minute, Oraora, TBbeg) / (gsng_zoom * gsng_mp)
                    sng_width = Int(TBdur * 60) / (gsng_zoom * gsng_mp)
                    sng_top = 0
                    int_index = ResIndex(IDres)
                    ' Top comes from the resource's label row, converted to twips here and back to
                    ' pixels when it is applied.
                    sng_top = CSng(VB6.PixelsToTwipsY(lbl_risorse(int_index).Top))
                    sng_height = CSng(VB6.PixelsToTwipsY(lbl_risorse(int_index).Height))
                    int_y = MatBlocks(int_nb).IDbar
                    ' The geometry is written on template element 0 before Load creates element
                    ' int_nb from it.
                    With pic_blocco.Item(0)
                        .Left = CInt(sng_left)
                        .Top = CInt(VB6.TwipsToPixelsY(sng_top))
                        .Width = CInt(sng_width)
                    End With
                    pic_blocco.Load(int_nb)
                    pic_blocco(int_nb).BringToFront()
                    ' The Tag keeps the block's own index on its control.
                    pic_blocco(int_nb).Tag = int_nb
                    If gint_GanttNoSymbol = 0 Then
                        picstart.Load(int_nb)
                        picstart(int_nb).BringToFront()
                    End If
                    Dim resmode As Short

                    ' A resource's own ResMode wins when it is 0 or more; -1 defers to the
                    ' control-wide gint_GanttMode.
                    If MatRisorse(int_index).ResMode > -1 Then
                        resmode = CShort(MatRisorse(int_index).ResMode)
                    Else
                        resmode = gint_GanttMode
                    End If


                    ' In an allocating mode, TbAllocate places the block and returns 0 when it
                    ' cannot. Otherwise the block keeps the requested time and only its bar style
                    ' is applied; the result is then forced to int_nb, so this path always counts
                    ' as success.
                    If resmode > 0 Then
                        IntIdnuovo = TbAllocate(int_nb, #1/1/2000#)

                    Else
                        IntIdnuovo = TbBarStyle(int_nb, int_y)
                        IntIdnuovo = int_nb

                    End If

                    ' A negative TBgroup marks this block as the pilot of a group that must start
                    ' together. ManageMulti receives the group and this block's index, and returns
                    ' 0 if the group cannot be placed.
                    If gint_GanttMulti = 1 And IntIdnuovo > 0 Then
                        int_pilota = MatBlocks(int_nb).TBgroup

                        If int_pilota < 0 Then
                            IntIdnuovo = ManageMulti(int_pilota, int_nb)
                        End If
                    End If

                    If IntIdnuovo > 0 Then
                        pic_blocco.Item(int_nb).Visible = True
                        If gint_GanttNoSymbol = 0 Then
                            ' The start symbol is made visible only when its Tag holds a number
                            ' greater than 0.
                            If IsNumeric(picstart(int_nb).Tag) Then
                                If CInt(picstart(int_nb).Tag) > 0 Then
                                    picstart(int_nb).Visible = True
                                End If
                            End If
                        End If
                        TbAdd = int_nb
                    Else
                        ' A failed placement is undone by TbClear on the new last slot, so no
                        ' half-added block remains, and 0 is returned.
                        TbClear(int_nb)
                        TbAdd = 0
                    End If
                End If
            End If ' fine test risorsa non trovata

        End If ' fine test max numero blocchi/task

    End Function

    Public Function BarAdd(ByVal ID As Short, ByRef Key As String, ByRef Desc As String, ByRef ForeColor As Integer, ByRef BackColor As Integer, ByRef FillStyle As Short, ByRef BarSize As Short, ByRef BarStyle As Short, ByRef Font As String, ByRef FontSize As Single, ByRef Alignment As Short, ByRef BarTextID As Short) As Short
        ' inizializza matrice delle barre

        Dim lngold As Integer
        Dim int_col As Short

        ' New bars go one past the upper bound; slot 0 is used only for ID 0.
        int_col = UBound(MatBarre) + 1

        ' controllo x la presenza della barra all'interno dell'object bars
        For lngold = 1 To int_col - 1
            ' A duplicate ID returns 0 with no change; slot 0 is not part of this check.
            If MatBarre(lngold).ID = ID Then
                Return 0
            End If
        Next


        ' ID 0 overwrites slot 0 in place without growing the array, so it also returns 0, the
        ' same value as a refused duplicate.
        If ID <> 0 Then
            ReDim Preserve MatBarre(int_col)
        Else
            int_col = 0
        End If

        With MatBarre(int_col)
            .ID = ID
            .Key = Key
            .Desc = Desc
            .ForeColor = ForeColor
            .BackColor = BackColor
            .FillStyle = FillStyle
            ' The fill colour starts equal to the foreground colour.
            .Fillcolor = ForeColor
            .BarSize = BarSize
            .BarStyle = BarStyle
            .Font = Font
            .FontSize = FontSize
            .Alignment = Alignment
            .BarTextID = BarTextID
        End With

        BarAdd = int_col
    End Function

    Public Function BarClear(Optional ByRef ID As Short = 0) As Short
        'cancella barre create in memoria
        Dim int_riga2, int_index As Short
        ' Bars can be removed only when no blocks and no non-working periods exist; otherwise
        ' nothing changes and 0 is returned.
        If UBound(MatNonWork) > 0 Or UBound(MatBlocks) > 0 Then
            BarClear = 0
            Exit Function
        End If
        If ID = 0 Then
            ' ReDim without Preserve also resets slot 0, so the ID 0 bar entry is lost as well.
            ReDim MatBarre(0)
        Else
            int_riga2 = UBound(MatBarre)
            ' Removal swaps the bar with the last one and then drops the last slot: with bars
            ' 1..4, removing bar 2 moves bar 4 into slot 2.
            int_index = BarIndex(ID)
            If int_index = 0 Then
                Return 0
            ElseIf int_index < int_riga2 Then
                swapBar(MatBarre, int_index, int_riga2)
            End If
            ReDim Preserve MatBarre(int_riga2 - 1)

        End If
        ' The requested ID is returned, which is 0 for a full clear, so a full clear and a refusal
        ' return the same value.
        Return ID
    End Function

    Public Function GanttClear() As Short
        ' azzera l'intero contenuto del GANTT
        On Error GoTo error_exit


        ' Blocks and non-working periods are cleared before BarClear, which would otherwise
        ' refuse. Resources and links follow, and SchMode goes back to 0.
        TbClear()
        NwClear()
        ResClear(0)
        BarClear()
        LinkClear()
        SchMode = 0

        ' Resource label 0 is restored as the header row at the top-left corner.
        lbl_risorse(0).Text = "Resource"
        lbl_risorse(0).Top = 0
        lbl_risorse(0).Left = 0
        lbl_risorse(0).Visible = True

        ' The Gantt start becomes today at midnight.
        gdat_GanttIni = System.DateTime.Today

        GanttClear = 1

normal_exit:
        Exit Function

error_exit:
        ' Any error is shown in a message box and makes the function return 0; success returns 1.
        MsgBox(Err.Description & "(" & Err.Number & ")")
        GanttClear = 0
        Resume normal_exit

    End Function

    Public Function NwClear(Optional ByRef Index As Short = 0) As Short
        Dim int_index2, int_num As Short

        Cursor.Current = Cursors.WaitCursor
        ' pic_main stays hidden while controls are unloaded or moved and is shown again at the
        ' end.
        pic_main.Visible = False
        If Index = 0 Then
            'non worktime cancellato
            ReDim MatNonWork(0)
            ' Controls for the periods exist only in NwMode 0; in NwMode 1, finestra is called at
            ' the end instead.
            If NwMode = 0 Then
                For int_num = 1 To pic_NW.UBound
                    pic_NW.Unload(int_num)
                Next int_num
            End If
            NwClear = 1
        Else
            int_index2 = UBound(MatNonWork)
            ' This is the same swap-with-last removal used for blocks. The last period's data and,
            ' in NwMode 0, its tooltip, colours, font name and bounds move into slot Index, so the
            ' old last index stops existing.
            If Index < int_index2 Then
                swapNW(MatNonWork, Index, int_index2)
                If NwMode = 0 Then
                    ToolTip1.SetToolTip(pic_NW.Item(Index), ToolTip1.GetToolTip(pic_NW.Item(int_index2)))
                    pic_NW.Item(Index).ForeColor = pic_NW.Item(int_index2).ForeColor
                    pic_NW.Item(Index).BackColor = pic_NW.Item(int_index2).BackColor
                    pic_NW.Item(Index).Font = VB6.FontChangeName(pic_NW.Item(Index).Font, pic_NW.Item(int_index2).Font.Name)
                    pic_NW.Item(Index).Left = pic_NW.Item(int_index2).Left
                    pic_NW.Item(Index).Top = pic_NW.Item(int_index2).Top
                    pic_NW.Item(Index).Width = pic_NW.Item(int_index2).Width
                    pic_NW.Item(Index).Height = pic_NW.Item(int_index2).Height
                End If
            End If
            ' As in TbClear, an Index past the last period removes nothing and returns 0.
            If Index <= int_index2 Then
                ReDim Preserve MatNonWork(int_index2 - 1)
                If NwMode = 0 Then
                    pic_NW.Unload(int_index2)
                End If
                ' Success returns the removed index, whereas TbClear returns 1.
                NwClear = Index
            Else
                NwClear = 0
            End If
        End If
        If NwMode = 1 Then
            finestra()
        End If
        pic_main.Visible = True
        Cursor.Current = Cursors.Default
    End Function

    Public Function TbClear(Optional ByRef Index As Short = 0) As Short
        ' cancella file dal GANTT. Se la variabile è 0 allora pulizia completa,
        ' altrimenti cancellazione specifica corrisponde al numero della riga che va eliminata
        ' Parameters Index numero del blocco da eliminare. Corrisponde all'indice restituito
        Dim Int_1, int_last, int_index, num As Short


        ' A single removal needs data and controls in step, since the swap copies
        ' pic_blocco(int_last) into pic_blocco(Index); a full clear skips this check.
        If Index > 0 Then

            If UBound(MatBlocks) <> pic_blocco.UBound Then
                TbClear = 0
                Exit Function
            End If

        End If

        Cursor.Current = Cursors.WaitCursor
        ' A full clear resets MatBlocks to slot 0, unloads every block and symbol control above
        ' template 0, and clears all links. This path returns 0.
        If Index = 0 Then 'pulizia libera
            pic_main.Visible = False
            ReDim MatBlocks(0)
            For num = 1 To pic_blocco.UBound
                pic_blocco.Unload(num)
                If gint_GanttNoSymbol = 0 Then
                    picstart.Unload(num)
                End If
            Next num
            pic_main.Visible = True
            LinkClear()
        Else
            int_last = UBound(MatBlocks)
            ' Links are flagged while Index still names the block being removed, before the swap
            ' reuses that slot.
            LinkClear(Index)
            If Index < int_last Then
                'se non l'ultima allora swap; se l'ultima (da eliminare)
                'allora azioni solo di ridimensionamento
                swapBlock(MatBlocks, Index, int_last)
                pic_blocco(Index).Left = pic_blocco(int_last).Left
                pic_blocco(Index).Top = pic_blocco(int_last).Top
                pic_blocco(Index).Width = pic_blocco(int_last).Width
                pic_blocco(Index).Height = pic_blocco(int_last).Height
                int_index = MatBlocks(Index).IDbar
                Int_1 = TbBarStyle(Index, int_index)
                If gint_GanttToolTip = 0 Then
                    ToolTip1.SetToolTip(pic_blocco(Index), ToolTip1.GetToolTip(pic_blocco(int_last)))
                    If gint_GanttNoSymbol = 0 Then
                        ToolTip1.SetToolTip(picstart(Index), ToolTip1.GetToolTip(picstart(int_last)))
                    End If
                End If
                If gint_GanttNoSymbol = 0 Then
                    picstart.Item(Index).Top = picstart.Item(int_last).Top
                    picstart.Item(Index).Left = picstart.Item(int_last).Left
                    picstart.Item(Index).BringToFront()
                End If

            End If
            ' An Index past the last block changes nothing, beeps and returns 0.
            If Index <= int_last Then
                ReDim Preserve MatBlocks(int_last - 1)
                pic_blocco.Unload(int_last)
                If gint_GanttNoSymbol = 0 Then
                    picstart.Unload(int_last)
                End If
                TbClear = 1
            Else
                TbClear = 0
                Beep()
            End If
            ' ManageLink runs after every single removal attempt, whether or not a block was
            ' removed.
            ManageLink()
            Cursor.Current = Cursors.Default
            Exit Function
        End If
        Cursor.Current = Cursors.Default
    End Function


    Public Function LinkClear(Optional ByRef Index As Short = 0) As Short
        Dim int_count, int_index, num As Short
        Dim linkid As String
        LinkClear = 0
        ' Index 0 drops all links and returns 1.
        If Index = 0 Then
            pic_main.Visible = False
            ReDim MatLinks(0)
            pic_main.Visible = True
            LinkClear = 1
        Else

            ' Otherwise, links whose source or target equals Me(Index) are only marked with Flag =
            ' 1, not removed, and the function returns 0.
            int_index = Me(Index)
            int_count = UBound(MatLinks)
            For num = 1 To int_count
                If MatLinks(num).IDSource = int_index Or MatLinks(num).IDTarget = int_index Then
                    linkid = MatLinks(num).IDSource & ">" & MatLinks(num).IDTarget
                    MatLinks(num).Flag = 1
                End If
            Next num
        End If
        ' pic_gantt is invalidated in both cases so that the links are repainted.
        pic_gantt.Invalidate()
    End Function


    Public Function LinkHide(Optional ByRef Index As Short = 0) As Short
        ' This sets the global link-hide flag and repaints; the Index argument does not select a
        ' single link.
        gint_LinkHide = 1
        pic_gantt.Invalidate()
    End Function

    Public Function SchRun(Optional ByRef Mode As Short = 0) As Short
        ' provvede ad effettuare uno scheduling sotto forma di sequenza delle attività in maniera automatica
        ' in forma progressiva. I blocchi vengono accodati alla prima risorsa disponibile e al
        ' primo buco disponibile (non necessariamente alla prima risorsa disponibile

        Dim int_ris As Short
        SchRun = 0

        Cursor.Current = Cursors.WaitCursor
        ' The sequencing itself is done by calcoloSeq, whose result is returned unchanged; Mode
        ' plays no part in it.
        int_ris = calcoloSeq()
        Cursor.Current = Cursors.Default

        SchRun = int_ris
    End Function

    Public Function ToolTipRefresh(ByRef Index As Short) As Short
        Dim OraOut As Date

        ' The end time adds TBdur, TBavv and TBnw, all in hours, converted to minutes. A start of
        ' 8:00 with 2, 0.5 and 1 hours gives 210 minutes and ends at 11:30; the extra 0.01 minute
        ' lifts a product that falls a hair short of a whole minute.
        OraOut = DateAdd(DateInterval.Minute, ((MatBlocks(Index).TBdur + MatBlocks(Index).TBavv + MatBlocks(Index).TBnw) * 60) + 0.01, MatBlocks(Index).TBbeg)
        If gint_GanttToolTip = 0 Then
            ' The displayed duration counts TBdur and TBavv but not TBnw, so it can be shorter
            ' than the gap between start and end. Tooltips are set only when gint_GanttToolTip is
            ' 0.
            ToolTip1.SetToolTip(pic_blocco.Item(Index), CStr(MatBlocks(Index).TBbeg) & " - " & CStr(OraOut) & " Dur.: " & ToOra(MatBlocks(Index).TBdur + MatBlocks(Index).TBavv))
            If gint_GanttNoSymbol = 0 Then
                ToolTip1.SetToolTip(picstart.Item(Index), CStr(MatBlocks(Index).TBbeg) & " - " & CStr(OraOut) & " Dur.: " & ToOra(MatBlocks(Index).TBdur + MatBlocks(Index).TBavv))
            End If
        End If

    End Function

    Private Function ManageMulti(ByRef mygroup As Short, ByRef int_pilota As Short) As Short
        '  gestione multiaggancio schedule progressivo
        ' cambi per  multiparent ( dynamic array della pilota contiene anche le attività
        ' da eliminare rispetto alla base dove il multiparent coinvolge più attività
        Dim int_work(6, 0) As Object
        Dim int_ris, int_num, int_primo, int_last, int_idres, int_blocco As Short
        Dim OraBeg As Date
        Dim ldat_allocated, fine_gantt As Date


        ReDim int_work(6, 0)
        int_primo = TbMax
        ' Every loaded block up to TbMax whose TBgroup equals mygroup is collected, the pilot
        ' included.
        For int_num = 1 To int_primo
            If pic_blocco.UBound >= int_num Then
                If MatBlocks(int_num).TBgroup = mygroup Then
                    int_last = UBound(int_work, 2)
                    ReDim Preserve int_work(6, int_last + 1)
                    int_work(1, int_last + 1) = int_num
                    int_work(2, int_last + 1) = MatBlocks(int_num).TBbeg
                    int_work(3, int_last + 1) = VB6.PixelsToTwipsY(pic_blocco(int_num).Top)
                    int_work(4, int_last + 1) = VB6.PixelsToTwipsX(pic_blocco(int_num).Left)
                    int_work(5, int_last + 1) = MatBlocks(int_num).TBavv
                    int_work(6, int_last + 1) = MatBlocks(int_num).TBnw
                End If
            End If
        Next int_num

        int_last = UBound(int_work, 2)
        ' Group members are placed at the same time, so they must sit on different resources; two
        ' members on one resource return 0 before anything moves.
        For int_num = 1 To int_last
            int_idres = MatBlocks(CInt(int_work(1, int_num))).IDres
            For int_primo = 1 To int_last
                If int_primo <> int_num Then
                    If int_idres = MatBlocks(CInt(int_work(1, int_primo))).IDres Then
                        Return 0
                    End If
                End If

            Next int_primo
        Next int_num

        fine_gantt = DateAdd(DateInterval.Day, glng_GanttWin, gdat_GanttIni)
        OraBeg = MatBlocks(int_pilota).TBbeg
        ' Members are allocated in turn at OraBeg, and the first one may move OraBeg. If a later
        ' member lands at a different time, OraBeg becomes that time and the whole pass restarts.
        ' For example: pilot at 8:00, member 1 placed at 8:00, member 2 free only at 10:00, so the
        ' next pass tries 10:00 for all.
        Do
            For int_num = 1 To int_last
                int_ris = TbAllocate(CShort(int_work(1, int_num)), OraBeg)
                ' A failed allocation, or a start past the window end, ends the search with
                ' int_ris at 0.
                If int_ris = 0 Then
                    GoTo fakeexit
                End If
                ldat_allocated = MatBlocks(int_ris).TBbeg
                If int_num <> 1 And ldat_allocated <> OraBeg Then
                    OraBeg = ldat_allocated
                    int_ris = 0
                    If OraBeg > fine_gantt Then
                        GoTo fakeexit
                    End If
                    Exit For
                Else
                    OraBeg = ldat_allocated
                    If OraBeg > fine_gantt Then
                        int_ris = 0
                        GoTo fakeexit
                    End If
                End If
            Next int_num
        Loop Until int_ris > 0

fakeexit:

        ' On failure, every member gets back its saved start, position, TBavv and TBnw, and its
        ' start symbol is centred on the block's left edge.
        If int_ris = 0 Then
            For int_num = 1 To int_last
                int_blocco = CShort(int_work(1, int_num))
                MatBlocks(int_blocco).TBbeg = CDate(int_work(2, int_num))
                pic_blocco(int_blocco).Top = CInt(VB6.TwipsToPixelsY(CDbl(int_work(3, int_num))))
                pic_blocco(int_blocco).Left = CInt(VB6.TwipsToPixelsX(CDbl(int_work(4, int_num))))
                MatBlocks(int_blocco).TBavv = CSng(int_work(5, int_num))
                MatBlocks(int_blocco).TBnw = CSng(int_work(6, int_num))
                If gint_GanttNoSymbol = 0 Then
                    picstart(int_blocco).Top = pic_blocco(int_blocco).Top
                    picstart(int_blocco).Left = CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(pic_blocco(int_blocco).Left) - VB6.PixelsToTwipsX(picstart(int_blocco).Width) / 2))
                    picstart(int_blocco).BringToFront()
                End If
            Next int_num
            ManageLink()
        End If
        ' On success, the last TbAllocate result is returned, which is nonzero.
        Return int_ris
    End Function


    Private Sub pic_gantt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pic_gantt.Click
        Dim int_riga As Short
        Dim OraAllora, Oraora As Date

        If gdat_GanttRef <> #1/1/2000# Then
            Oraora = gdat_GanttRef
        Else
            Oraora = gdat_GanttIni
        End If

        ' The clicked row is the resource whose label spans gsng_GanttY in twips; the last
        ' matching row wins, and if none matches, gint_ganttresindex keeps its previous value.
        For int_riga = 1 To ResMax
            If gsng_GanttY >= VB6.PixelsToTwipsY(lbl_risorse(int_riga).Top) And gsng_GanttY < VB6.PixelsToTwipsY(lbl_risorse(int_riga).Top) + VB6.PixelsToTwipsY(lbl_risorse(int_riga).Height) Then gint_ganttresindex = int_riga
        Next int_riga
        ' The click X, in twips, is converted back to minutes after the origin: 60 pixels with
        ' zoom*mp = 2 give 120 minutes.
        OraAllora = DateAdd(DateInterval.Minute, VB6.TwipsToPixelsX(gsng_GanttX) * (gsng_zoom * gsng_mp), Oraora)

        ' The floating tooltip box is hidden, and GanttClick reports the computed time together
        ' with gint_button.
        txt_tooltip.Visible = False
        RaiseEvent GanttClick(Me, New GanttClickEventArgs(OraAllora, gint_button))

    End Sub

    Private Sub pic_blocco_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pic_blocco.DoubleClick
        ' The control-array index of the double-clicked picture is also the block's MatBlocks
        ' index.
        Dim index As Short = Me.pic_blocco.GetIndex(CType(eventSender, PictureBox))
        RaiseEvent TbDblClick(Me, New TbDblClickEventArgs(index))
    End Sub

    Public Function GanttPan(ByRef myzoom As Short, Optional ByRef mydate As Date = #1/1/2000#) As Short
        ' provoca lo shift del gannt verso la data indicata passata come parametro
        ' Se il tempo cade nel campo non visualizzato all'interno dell'OCX allora lo sposta automaticamente all'inizio.
        ' se il tempo cade nel campo visualizzato allora provvede solo a cambiare la data indicata in alto
        ' Utilizzata anche quando è necessario variare lo zoom (ad es x visualizzazione di gare parziali di risorse)

        Dim Lastdate, OraIni, Oraora As Date
        Dim sng_dist As Single


        If gdat_GanttRef <> #1/1/2000# Then
            Oraora = gdat_GanttRef
        Else
            Oraora = gdat_GanttIni
        End If

        ' OraIni is the time at the right edge of the visible Gantt, found as the width in twips
        ' times minutes per twip. For example, 600 pixels at 15 twips per pixel with zoom*mp = 2
        ' give 9000*2/15 = 1200 minutes after the origin.
        OraIni = DateAdd(DateInterval.Minute, VB6.PixelsToTwipsX(pic_gantt.Width) * (gsng_zoom * gsng_mp / VB6.PixelsToTwipsX(1)), Oraora)
        Lastdate = DateAdd(DateInterval.Day, glng_GanttWin, gdat_GanttIni)

        ' A nonzero myzoom is applied through Zoom before any panning.
        If myzoom <> 0 Then
            Zoom(myzoom)
        End If
        If mydate > CDate("0:00:00") Then
            ' A date before the origin, but not before the Gantt start, shifts the axis back with
            ' asseX(-2); a date past the right edge, but before the window end, shifts it forward
            ' with asseX(2). After either shift, the origin and the right edge are recomputed.
            If mydate < Oraora And mydate >= gdat_GanttIni Then
                asseX(-2, mydate)
                If gdat_GanttRef <> #1/1/2000# Then
                    Oraora = gdat_GanttRef
                Else
                    Oraora = gdat_GanttIni
                End If
                OraIni = DateAdd(DateInterval.Minute, VB6.PixelsToTwipsX(pic_gantt.Width) * (gsng_zoom * gsng_mp / VB6.PixelsToTwipsX(1)), Oraora)
            End If

            If mydate > OraIni And mydate < Lastdate Then
                asseX(2, mydate)
                If gdat_GanttRef <> #1/1/2000# Then
                    Oraora = gdat_GanttRef
                Else
                    Oraora = gdat_GanttIni
                End If
                OraIni = DateAdd(DateInterval.Minute, VB6.PixelsToTwipsX(pic_gantt.Width) * (gsng_zoom * gsng_mp / VB6.PixelsToTwipsX(1)), Oraora)
            End If


            ' Any date still outside the range from the origin to the right edge is clamped to the
            ' origin.
            If mydate < Oraora Then
                mydate = Oraora
            End If
            If mydate > OraIni Then
                mydate = Oraora
            End If

            ' sng_dist is the date's offset in pixels: with zoom*mp = 2, a date 240 minutes after
            ' the origin gives 120.
            sng_dist = DateDiff(DateInterval.Minute, Oraora, mydate) / (gsng_zoom * gsng_mp)

            If pic_gantt.Width - sng_dist > 0 Then ' è previsto che la variazione del tempo avvenga esclusivamente all'interno
                ' The Gantt picture slides left by that distance behind the resource panel; with
                ' the panel at 0 and width 150, a distance of 120 gives Left 30. It is then kept
                ' from leaving a gap at pic_main's right edge, or aligned with the panel when
                ' narrower than pic_main. The calendar header follows, and HS_posizione is called.
                pic_gantt.Left = CInt(pic_risorse.Left + pic_risorse.Width - sng_dist)
                If pic_gantt.Left + pic_gantt.Width < pic_main.Width Then pic_gantt.Left = pic_main.Width - pic_gantt.Width
                If pic_gantt.Width < pic_main.Width Then pic_gantt.Left = pic_risorse.Width + pic_risorse.Left
                pic_calendario.Left = pic_gantt.Left
                GanttPan = 1

                HS_posizione()
            Else
                ' The function returns 0 when the offset is not less than the picture width.
                GanttPan = 0
            End If

        End If
    End Function
End Class
