Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6.Support

Partial Public Class ScProOCX
	Inherits System.Windows.Forms.ContainerControl
	
	Private Sub pic_NW_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles pic_NW.MouseUp
		' Maps MouseButtons to the VB6 button code: Left &H100000 gives 1, Right gives 2, Middle
		' gives 4. Only this value is kept, in gint_button.
		Dim Button As Short = eventArgs.Button \ &H100000
		' Keys.Shift, Control and Alt (&H10000, &H20000, &H40000) map to the VB6 shift mask 1, 2
		' and 4.
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim x As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
		Dim Index As Short = pic_NW.GetIndex(eventSender)
        gint_button = Button
    End Sub
	
	Private Sub picstart_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picstart.MouseDown
	End Sub
	
	Private Sub picstart_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles picstart.MouseMove
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim x As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
		Dim Index As Short = picstart.GetIndex(eventSender)
		Dim reset As Boolean = False
		
		' gint_curindex is shared with pic_blocco, whose elements use the same block index. The
		' tooltip is hidden only when the pointer moves to a different block.
		If gint_curindex <> Index Then
			txt_tooltip.Visible = False
		End If
		
		gint_curindex = Index
	End Sub
	
    Private Sub pic_link_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pic_link.Click
        Dim Index As Short = pic_link.GetIndex(eventSender)
        Dim call_idx As Short
        Dim resp_idx As Short

        ' Links store block IDs, not indices, so both ends are resolved before the event is
        ' raised.
        call_idx = TbIndexFromID(MatLinks(Index).IDSource)
        resp_idx = TbIndexFromID(MatLinks(Index).IDTarget)
        RaiseEvent LinkClick(Me, New LinkClickEventArgs(Index, call_idx, resp_idx))

    End Sub

    Private Sub pic_link_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pic_link.DoubleClick
        Dim Index As Short = pic_link.GetIndex(eventSender)
        Dim call_idx As Short
        Dim resp_idx As Short

        call_idx = TbIndexFromID(MatLinks(Index).IDSource)
        resp_idx = TbIndexFromID(MatLinks(Index).IDTarget)
        RaiseEvent LinkDblClick(Me, New LinkDblClickEventArgs(Index, call_idx, resp_idx))
    End Sub

	Private Sub txt_tooltip_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txt_tooltip.DoubleClick
		txt_tooltip.Visible = False
	End Sub
	
    Private Sub ScProOCX_CalClick(ByVal Sender As Object, ByVal e As ScProOCX.CalClickEventArgs) Handles Me.CalClick
	End Sub
	
	Private Sub ScProOCX_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.GotFocus
		' Focus is forwarded to the chart surface instead of staying on the container.
		pic_gantt.Focus()
	End Sub
	
	Private Sub UserControl_ArrayReset()
		' Element 0 is kept; the loops over these arrays start at 1.
		ReDim MatRisorse(0)
		ReDim MatBlocks(0)
		ReDim MatBarre(0)
		ReDim MatNonWork(0)
		ReDim MatLinks(0)
	End Sub
	
	Private Sub UserControl_Initialize()
        controlla()
		flag_noupdate = 0
		' The chart is kept behind the resource and calendar panels so they stay drawn over it as
		' it scrolls.
		pic_gantt.SendToBack()
		pic_sfondoRis.BringToFront()
		pic_risorse.BringToFront()
		pic_calendario.BringToFront()
		pic_sfondoris2.BringToFront()
	End Sub

    Private Sub pic_blocco_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles pic_blocco.MouseMove
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim x As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        Dim Index As Short = pic_blocco.GetIndex(eventSender)
        Dim reset As Boolean

        reset = False

        If gint_curindex <> Index Then txt_tooltip.Visible = False

        gint_curindex = Index

    End Sub
	
    Private Sub TBdrop(ByRef Source As PictureBox, ByRef x As Single, ByRef y As Single, ByRef target As String)
        Dim idx_oldres, idx_newres, idx_newstart, idx_tbdop, rstart, rres, i As Short
        Dim old_top As Integer
        Dim oldbeg As Date
        Dim olddur!, oldavv!
        Dim old_left As Integer
        Dim newmode As Short
        Dim abortDrop As Boolean

        Dim teff_oldres, teff_newres As Short

        Dim olddatbase As Date

        ' #1/1/2000# means "not set" for every date here. The base date for x = 0 is the reference
        ' date when set, otherwise the gantt start.
        If gdat_GanttRef <> #1/1/2000# Then
            olddatbase = gdat_GanttRef
        Else
            olddatbase = gdat_GanttIni
        End If


        If gint_GanttLock = 1 Then Exit Sub

        idx_tbdop = Source.Tag

        ' Any TbLocked date other than the sentinel freezes the block.
        If MatBlocks(idx_tbdop).TbLocked <> #1/1/2000# Then Exit Sub

        abortDrop = False

        Dim dropArgs As New TbBeforeDropEventArgs(idx_tbdop, abortDrop)
        RaiseEvent TbBeforeDrop(Me, dropArgs)
        abortDrop = dropArgs.Abort

        If abortDrop Then Exit Sub

        ' The old position and data are saved so the restore branch can undo the drop.
        old_top = Source.Top
        old_left = Source.Left

        '---------------------
        'salvataggio vecchio:
        '---------------------
        rres = MatBlocks(idx_tbdop).IDres
        oldbeg = MatBlocks(idx_tbdop).TBbeg
        olddur = MatBlocks(idx_tbdop).TBdur
        oldavv = MatBlocks(idx_tbdop).TBavv

        If target = "GANTT" Then
            'default: drop action on gantt:



            ' Row hit test: resource i matches when Top <= y <= Top + Height. If no row matches,
            ' or target is not "GANTT", idx_newres stays 0 and MatRisorse(0) is used.
            For i = 1 To UBound(MatRisorse)
                If lbl_risorse.Item(i).Top <= y And lbl_risorse.Item(i).Top >= (y - lbl_risorse.Item(i).Height) Then

                    Source.Top = lbl_risorse.Item(i).Top

                    idx_newres = i

                    Exit For
                End If
            Next i

            Source.Left = x - gsng_X

        End If

        Source.BringToFront()


        MatBlocks(idx_tbdop).IDres = MatRisorse(idx_newres).ID
        ' Start date is Left times zoom*mp minutes after the base, e.g. Left 300 and zoom*mp 2
        ' give 600 minutes, 10 h later.
        MatBlocks(idx_tbdop).TBbeg = DateAdd(DateInterval.Minute, pic_blocco.Item(idx_tbdop).Left * (gsng_zoom * gsng_mp), olddatbase)

        'check if new and previous resource have different factors
        idx_oldres = ResIndex(rres)
        teff_oldres = ResEff(idx_oldres)
        teff_newres = ResEff(idx_newres)


        ' Duration is scaled by efficiency, old/new: 10 h at 80% moved to a 100% resource becomes
        ' 8 h. get_ResEff of the new resource must not be 0.
        MatBlocks(idx_tbdop).TBdur = olddur * (teff_oldres / 100) * (100 / teff_newres)

        'idx_newres as integer = index of new resource banda
        'MatRisorse(idx_newres).ID as integer = id of new resource banda

        'if drop of "Resource"-type, new res must be of the same group. Anyway idx_newres is a resource!
        If gint_GanttDropMode = 1 Then
            ' With drop mode 1 a cross-group drop sets idx_newstart 0, which sends it to the
            ' restore branch below.
            If MatRisorse(ResIndex(rres)).Group <> MatRisorse(idx_newres).Group Then
                idx_newstart = 0
                GoTo after_adjust
            End If
        End If


        ' A ResMode of 0 or more on the target resource overrides the global GanttMode.
        If MatRisorse(idx_newres).ResMode > -1 Then
            newmode = CShort(MatRisorse(idx_newres).ResMode)
        Else
            newmode = gint_GanttMode
        End If

        If newmode > 0 Then
            'newmode 1:adjusts new resource end and may cascade next block('s)
            idx_newstart = TbAllocate(idx_tbdop, (MatBlocks(idx_tbdop).TBbeg))

            GoTo after_adjust

        Else

            'newmode 0: only boxes adjustements
            'noncortocircuitare e metterlo qui non funziona perkè questa routine è utilizzata anke nel cambiamento dell''angolo!!!!

            MatBlocks(idx_tbdop).TBavv = oldavv * (teff_oldres / 100) * (100 / teff_newres)

            ' Width is minutes over zoom*mp: 2.5 h gives 150 min, and with zoom*mp 2 the width is
            ' 75.
            pic_blocco.Item(idx_tbdop).Width = Int((MatBlocks(idx_tbdop).TBdur + MatBlocks(idx_tbdop).TBavv) * 60) / (gsng_zoom * gsng_mp)

            idx_newstart = idx_tbdop

            GoTo after_adjust

        End If


after_adjust:

        ' For grouped blocks (negative TBgroup) ManageMulti's result replaces idx_newstart, so it
        ' can still send the drop to the restore branch.
        If gint_GanttMulti = 1 And idx_newstart > 0 Then

            rstart = MatBlocks(idx_tbdop).TBgroup

            If rstart < 0 Then
                'cascade moved down
                idx_newstart = ManageMulti(rstart, idx_tbdop)

            End If

        End If



        If idx_newstart > 0 Then


            If gint_GanttNoSymbol = 0 Then
                ' The start symbol is centred on the block's left edge.
                picstart.Item(idx_tbdop).Top = pic_blocco.Item(idx_tbdop).Top
                picstart.Item(idx_tbdop).Left = pic_blocco.Item(idx_tbdop).Left - (picstart.Item(idx_tbdop).Width / 2)
                picstart.Item(idx_tbdop).BringToFront()
            End If

            'rev 28.33:chart-----------------
            ManageLink()
            '------------------------------
            '----------------------
            RaiseEvent TbAfterDrop(Me, New TbAfterDropEventArgs(idx_tbdop))
            '----------------------
        Else
            'restores block to old position in no-space available case

            Source.Top = old_top
            ' TBavv is not restored here, only resource, start and duration.
            Source.Left = old_left

            MatBlocks(idx_tbdop).IDres = rres
            MatBlocks(idx_tbdop).TBbeg = oldbeg
            MatBlocks(idx_tbdop).TBdur = olddur

            If gint_GanttNoSymbol = 0 Then
                picstart.Item(idx_tbdop).BringToFront()
            End If

        End If

    End Sub
	
	
	'----------------*************************----------------
    '----------------*************************----------------
    Private Sub TBdropI(ByRef Source As PictureBox, ByRef x As Single, ByRef y As Single, ByRef target As String)
        Dim idx_oldres, idx_newres, idx_newstart, idx_tbdop, rstart, rres, i As Short
        Dim old_top As Integer
        Dim oldbeg, myfine As Date
        Dim olddur!, oldavv!
        Dim old_left As Integer
        Dim newmode, tbidx As Short

        ' Row 1 holds the block index and row 2 the start date; column 0 is unused. Blocks are
        ' columns because ReDim Preserve can only grow the last dimension.
        Dim matsup(2, 0)
        Dim totrow As Short

        Dim teff_oldres, teff_newres As Short

        Dim olddatbase As Date
        Dim abortDrop As Boolean

        If gdat_GanttRef <> #1/1/2000# Then
            olddatbase = gdat_GanttRef
        Else
            olddatbase = gdat_GanttIni
        End If


        If gint_GanttLock = 1 Then Exit Sub

        idx_tbdop = Source.Tag

        If MatBlocks(idx_tbdop).TbLocked <> #1/1/2000# Then Exit Sub

        abortDrop = False

        Dim dropArgs As New TbBeforeDropEventArgs(idx_tbdop, abortDrop)
        RaiseEvent TbBeforeDrop(Me, dropArgs)
        abortDrop = dropArgs.Abort

        If abortDrop Then Exit Sub

        old_top = Source.Top
        old_left = Source.Left


        '---------------------
        'salvataggio vecchio: per drop to NoOk
        '---------------------
        rres = MatBlocks(idx_tbdop).IDres 'prev.resource index
        oldbeg = MatBlocks(idx_tbdop).TBbeg 'prev.start date
        olddur = MatBlocks(idx_tbdop).TBdur 'prev.duration
        oldavv = MatBlocks(idx_tbdop).TBavv 'prev. feed time

        'se il drop è sulla gantt:

        If target = "GANTT" Then
            'default: drop action on gantt:



            For i = 1 To UBound(MatRisorse)
                ' Same row hit test as TBdrop: idx_newres stays 0 when nothing matches.
                If lbl_risorse.Item(i).Top <= y And lbl_risorse.Item(i).Top >= (y - lbl_risorse.Item(i).Height) Then

                    Source.Top = lbl_risorse.Item(i).Top

                    idx_newres = i

                    Exit For
                End If
            Next i

            Source.Left = x - gsng_X

        End If

        Source.BringToFront()


        MatBlocks(idx_tbdop).IDres = MatRisorse(idx_newres).ID
        MatBlocks(idx_tbdop).TBbeg = DateAdd(DateInterval.Minute, pic_blocco.Item(idx_tbdop).Left * (gsng_zoom * gsng_mp), olddatbase)

        'check if new and previous resource have different factors
        idx_oldres = ResIndex(rres)
        teff_oldres = ResEff(idx_oldres)
        teff_newres = ResEff(idx_newres)


        MatBlocks(idx_tbdop).TBdur = olddur * (teff_oldres / 100) * (100 / teff_newres)


        'idx_newres as integer = index of new resource banda
        'MatRisorse(idx_newres).ID as integer = id of new resource banda

        'if drop of "Resource"-type, new res must be of the same group. Anyway idx_newres is a resource!
        If gint_GanttDropMode = 1 Then
            If MatRisorse(ResIndex(rres)).Group <> MatRisorse(idx_newres).Group Then
                idx_newstart = 0
                GoTo after_adjust2
            End If
        End If

        'if respmode,  compute new predecessor end date and try to assign block there:

        If MatRisorse(idx_newres).ResMode > -1 Then
            newmode = CShort(MatRisorse(idx_newres).ResMode)
        Else
            newmode = gint_GanttMode
        End If

        'logic: when drop in update mode:
        'take target res idx newresindex and try fit the block in
        'if block falls in given time (beg.end) by respecting ok condition, block shall be allocated and following blocks pushed back

        'newmode 1
        'adjusts new resource end and may cascade next block('s)

        'newmode 2
        'adjusts new resource end and may preserve next blocks (no cascades)

        'per tutte i blocchi:
        For i = 1 To UBound(MatBlocks)

            ' The dragged block is excluded from the set it may push back.
            If i = idx_tbdop Then GoTo tbnext

            If MatBlocks(i).IDres = MatRisorse(idx_newres).ID Then

                ' Collects every block on the target resource that ends after the new start, i.e.
                ' overlaps or follows it.
                If TbRealEnd(i) > MatBlocks(idx_tbdop).TBbeg Then

                    totrow = UBound(matsup, 2)
                    ReDim Preserve matsup(2, totrow + 1)
                    matsup(1, totrow + 1) = i
                    matsup(2, totrow + 1) = MatBlocks(i).TBbeg

                    ' If any of those blocks is grouped, idx_newstart is still 0, so the drop is
                    ' undone.
                    If MatBlocks(i).TBgroup < 0 Then
                        GoTo after_adjust2
                    End If
                End If
            End If

tbnext:

        Next i


        'trova X end date to insert  e block number to push back

        Call SmallMatRiordina(matsup, 2)


        ' Insertion always cascades here; mode 2 is handled as mode 1.
        If newmode > 1 Then newmode = 1


        'gint_drop = 1: avoid scrolls after prev immediate tb
        'gint_drop:avoid mulitblock machine to be active

        gint_drop = 1

        If newmode > 0 Then
            '20.70: no immediate block anymore
            idx_newstart = TbAllocate(idx_tbdop, (MatBlocks(idx_tbdop).TBbeg))

        Else

            'newmode 0: only boxes adjustements
            'noncortocircuitare e metterlo qui non funziona perkè questa routine è utilizzata anke nel cambiamento dell''angolo!!!!

            MatBlocks(idx_tbdop).TBavv = oldavv * (teff_oldres / 100) * (100 / teff_newres)

            pic_blocco.Item(idx_tbdop).Width = Int((MatBlocks(idx_tbdop).TBdur + MatBlocks(idx_tbdop).TBavv) * 60) / (gsng_zoom * gsng_mp)

            idx_newstart = idx_tbdop


        End If


        If gint_GanttMulti = 1 And idx_newstart > 0 Then

            rstart = MatBlocks(idx_tbdop).TBgroup

            If rstart < 0 Then
                'cascade moved down
                idx_newstart = ManageMulti(rstart, idx_tbdop)

            End If

        End If


        'resources must be pushed back:

        If newmode = 1 And idx_newstart > 0 Then

            'early start may let the block be inserted before other existing blocks.
            'in this case shall push them back (childs of the first moved one)

            totrow = UBound(matsup, 2)
            ' myfine chains ends: each pushed block is allocated at the previous one's real end.
            ' If the dropped block ends at 12:00, the next starts at 12:00, and so on.
            myfine = TbRealEnd(idx_tbdop)

            For i = 1 To totrow

                ' Blocks already starting at or after myfine are left where they are.
                If MatBlocks(CShort(matsup(1, i))).TBbeg < myfine Then
                    tbidx = TbAllocate(CShort(matsup(1, i)), myfine)
                    myfine = TbRealEnd(tbidx)
                End If

            Next i


        End If

after_adjust2:

        gint_drop = 0


        If idx_newstart > 0 Then


            If gint_GanttNoSymbol = 0 Then
                picstart.Item(idx_tbdop).Top = pic_blocco.Item(idx_tbdop).Top
                picstart.Item(idx_tbdop).Left = pic_blocco.Item(idx_tbdop).Left - (picstart.Item(idx_tbdop).Width / 2)
                picstart.Item(idx_tbdop).BringToFront()
            End If

            'rev 28.33:chart-----------------
            ManageLink()
            '------------------------------
            '----------------------
            RaiseEvent TbAfterDrop(Me, New TbAfterDropEventArgs(idx_tbdop))
            '----------------------

        Else

            'restores block to old position in no-space available case

            Source.Top = old_top
            Source.Left = old_left

            MatBlocks(idx_tbdop).IDres = rres
            MatBlocks(idx_tbdop).TBbeg = oldbeg
            MatBlocks(idx_tbdop).TBdur = olddur

            If gint_GanttNoSymbol = 0 Then
                picstart.Item(idx_tbdop).BringToFront()
            End If


        End If

    End Sub
    '---------------------------------------------------------
    '----------------************************----------------

    Public Sub GanttResize()
        '******************************************************
        'this resize is called when control values are changed
        '******************************************************


        '---------------------------
        ' Limita le dim minime del controllo
        '---------------------------

        If VB6.PixelsToTwipsX(Me.Width) < 3000 Then
            Me.Width = VB6.TwipsToPixelsX(3000)
        End If

        If VB6.PixelsToTwipsY(Me.Height) < 2000 Then
            Me.Height = VB6.TwipsToPixelsY(2000)
        End If

        '----------------------------
        ' MAIN PICTURE main container
        '----------------------------
        pic_main.Width = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Me.Width) - 1.2 * VB6.PixelsToTwipsX(pic_Vscroll.Width))
        pic_main.Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Me.Height) - 1.2 * VB6.PixelsToTwipsY(pic_Hscroll.Height))


        '----------------------------
        ' PICTURE HORIZONTAL SCROLL placed on bottom, occupies width=main width
        ' +  place bottom right button, x being resized here
        '----------------------------

        pic_Hscroll.Width = pic_main.Width

        pic_Hscroll.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Me.Height) - VB6.PixelsToTwipsY(pic_Hscroll.Height))
        ' Keeps the button 60 twips in from the right end of the bar.
        cmd_des.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(pic_Hscroll.Width) - VB6.PixelsToTwipsX(cmd_des.Width) - 60)

        '----------------------------
        ' PICTURE VERTICAL SCROLL: placed on right usercontrol area
        ' + place bottom button, y being resized here
        '----------------------------

        pic_Vscroll.Height = pic_main.Height
        pic_Vscroll.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Me.Width) - VB6.PixelsToTwipsX(pic_Vscroll.Width))

        cmd_giu.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(pic_Vscroll.Height) - VB6.PixelsToTwipsY(cmd_giu.Height) - 60)

        '----------------------------
        ' PICTURE GANTT IF WINDOWS IS OFF: main container grey
        ' width=main width - left startused - 200
        ' height=main height - graytop startused - 200
        '----------------------------

        If glng_GanttWin = 0 Then

            ' With GanttWin non-zero the width is left as it is. The height set here is replaced
            ' further down anyway.
            pic_gantt.Width = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(pic_main.Width) - VB6.PixelsToTwipsX(pic_gantt.Left) - 200)
            pic_gantt.Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(pic_main.Height) - VB6.PixelsToTwipsY(pic_gantt.Top) - 200)
        End If

        pic_calendario.Width = pic_gantt.Width
        pic_calendarioP.Width = pic_gantt.Width

        'ris-----
        'names
        '----------------------------

        If glng_RisH = 0 Then glng_RisH = VB6.PixelsToTwipsY(_lbl_risorse_0.Height)


        'PICTURE MESI RISORSE: covers available vertical size from starttop

        pic_sfondoRis.Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(pic_main.Height) - VB6.PixelsToTwipsY(pic_sfondoRis.Top) - 200)

        'PICTURE GANTT/RES: height is set in the worst case of max resources.
        '----------------------------
        If ResMax > 0 Then
            ' Sized for ResMax rows plus 100 twips, e.g. 10 rows of 450 give 4600 twips.
            pic_risorse.Height = VB6.TwipsToPixelsY(glng_RisH * ResMax + 100) ' alti tot delle ris+100
        Else
            pic_risorse.Height = VB6.TwipsToPixelsY(glng_RisH + 100) ' alti tot delle ris+100

        End If

        'same height for gantt and res ctls

        pic_gantt.Height = pic_risorse.Height


        'pieces of calendar
        '----------------------------
        glng_passoC = (VB6.PixelsToTwipsX(pic_main.Width) - VB6.PixelsToTwipsX(pic_sfondoRis.Width) - VB6.PixelsToTwipsX(pic_sfondoRis.Left)) / 4  ' divido spazio x tra 4 


        '----------------------------
        ' POSIZIONE SCROLL VERTICALE & HORIZONTALE;
        '----------------------------

        Call HS_posizione()
        ' Scroll positions are computed only after all sizes above are set.
        Call VS_posizione()

    End Sub
	
	
	Private Sub UserControl_InitProperties()

        ' flag_noupdate is held at 1 while the property defaults are assigned, and cleared before
        ' PanelRefresh.
        flag_noupdate = 1

        'Risorse default format
        '----------------------------
        'properties
        ResHeight = 450
        ResWidth = 1500
        ' OLE colours are BGR: &HC0 is red 192 and &H800000 is blue 128. The high bit in
        ' &H8000000F marks a system colour.
        ResForecolor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
        ResBackcolor = System.Drawing.ColorTranslator.FromOle(&HC0)
        ResAlignment = 0
        ResFont = VB6.FontChangeName(ResFont, lbl_risorse.Item(0).Font.Name)

        'Calendario default format
        '----------------------------
        'properties
        CalBackcolor = System.Drawing.ColorTranslator.FromOle(&H800000)
        CalForecolor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
        CalFont = VB6.FontChangeName(CalFont, pic_calendarioP.Font.Name)

        CalStyle = 0

        NwMode = 0

        'Tbs default format
        '----------------------------

        GanttOcxBackcolor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
        GanttBackcolor = System.Drawing.ColorTranslator.FromOle(&HFFFF80)


        GanttZoom = 0
        GanttWin = 30
        GanttIni = Today
        GanttMode = 3
        GanttLink = 0
        GanttBalance = 0 ' No check workload default
        GanttMulti = 0 'No multiblocks default

        GanttTimeLine = 1
        GanttLock = 1 ' blocks locked default

        GanttPanel = 2 'Start-->panel with tb list.default

        'New Property: GanttDropmode
        GanttDropMode = 1
        'values:1-->drop on same resource group, 0--> any resource

        'New Property: GanttDropIn
        GanttDropIn = 0
        'values:1--> new selected block shall be inserted over others blocks
        '0--> select only free slots starting from earliest date/time
        '---------------------------------------------------------

        'New Property: GanttToolTip
        GanttToolTip = 1
        'values:0--> no tooltip is shown
        '1--> tooltip is shown for resources (default)
        '2-->tooltip shown for blocks only instead

        GanttScrollMode = 0
        'values:0-->in update mode scroll bars adjust at blocks changed. minbeg maxltime changed at every update 
        '1-->time is shown dynamic start and estamp. scbars do not change (every block must be in viewport)


        flag_noupdate = 0

        'new tooltip features
        gstr_ToolTipTitle = "Time Block data"
        gstr_ToolTipDesc = "Block"
        gstr_ToolTipUser = ""
        gstr_ToolTipStart = "Start"
        gstr_ToolTipEnd = "End"
        gstr_ToolTipBefore = "Before"
        gstr_ToolTipAfter = "After"
        gstr_ToolTipDur = "Duration"

        gint_SchUrgency = 100
        gint_SchBook = 80
        gint_SchEnd = 60
        gint_SchLevel = 40
        gint_SchSetup = 20
        gint_SchMode = 0

        PanelRefresh()


        Call finestra()

    End Sub

    Function TbMove(ByRef Index As Short, ByRef New_TbRes As Short, Optional ByRef New_TbBeg As Date = #1/1/2000#) As Short
        'index        tb index
        'New_TbRes    index of new tb resource
        'New_TbBeg    new tb start time, optional. Default is recomputed on block old start time

        Dim Old_Top_P, old_left_p As Integer
        Dim id_oldres, idx_tbreker, idx_newres, rstart As Short

        Dim Old_InizioTB_data As Date

        Dim teff_oldres, teff_newres As Short
        Dim newdur, newavv As Single

        Dim olddatbase As Date

        If gdat_GanttRef <> #1/1/2000# Then
            olddatbase = gdat_GanttRef
        Else
            olddatbase = gdat_GanttIni
        End If

        ' Twips are stored in Integer, as a block can lie beyond 32767 twips.
        Old_Top_P = VB6.PixelsToTwipsY(pic_blocco(Index).Top) 'top vecchio
        old_left_p = VB6.PixelsToTwipsX(pic_blocco(Index).Left) 'left vecchio
        id_oldres = MatBlocks(Index).IDres
        Old_InizioTB_data = MatBlocks(Index).TBbeg
        ' The sentinel default keeps the block's current start.
        If New_TbBeg = #1/1/2000# Then New_TbBeg = MatBlocks(Index).TBbeg

        idx_newres = ResIndex(New_TbRes)
        pic_blocco(Index).Top = lbl_risorse.Item(idx_newres).Top
        ' Minutes over zoom*mp give pixels: 600 min with zoom*mp 2 is 300 pixels.
        pic_blocco(Index).Left = DateDiff(DateInterval.Minute, olddatbase, New_TbBeg) / (gsng_zoom * gsng_mp)


        pic_blocco.Item(Index).BringToFront()

        MatBlocks(Index).IDres = MatRisorse(idx_newres).ID
        ' The start is recomputed from the pixel-rounded Left, so it snaps to whole pixels.
        MatBlocks(Index).TBbeg = DateAdd(DateInterval.Minute, pic_blocco(Index).Left * (gsng_zoom * gsng_mp), olddatbase)

        'adjust duration
        'check if new and previous resource have different factors
        idx_tbreker = ResIndex(id_oldres)

        teff_oldres = ResEff(idx_tbreker)
        teff_newres = ResEff(idx_newres)

        newdur = MatBlocks(Index).TBdur
        newavv = MatBlocks(Index).TBavv


        ' Same efficiency scaling as TBdrop; newdur keeps the unscaled value for the restore.
        MatBlocks(Index).TBdur = newdur * (teff_oldres / 100) * (100 / teff_newres)

        Dim retvalue As Short
        If gint_GanttDropMode = 1 Then

            ' A cross-group move skips allocation with retvalue 0, so the block is restored.
            If MatRisorse(ResIndex(id_oldres)).Group <> MatRisorse(ResIndex(New_TbRes)).Group Then

                retvalue = 0
                GoTo TbMuoviF

            End If

        End If

        Dim newmode As Short

        If MatRisorse(ResIndex(New_TbRes)).ResMode > -1 Then
            newmode = CShort(MatRisorse(ResIndex(New_TbRes)).ResMode)
        Else
            newmode = gint_GanttMode
        End If

        '------------INIZIO RRESP MODE-------------------


        If newmode > 0 Then
            'Newmode 1: actual-block-move shall cascade following ones
            'Newmode 2: actual-block-move shall NOT cascade following ones. But only blocks after the move point.

            retvalue = TbAllocate(Index, (New_TbBeg))

            '------------FINE RRESP MODE-------------------

        Else

            'newmode 0: only boxes adjustements
            'noncortocircuitare e metterlo qui non funziona perkè questa routine è utilizzata anke nel cambiamento dell''angolo!!!!

            MatBlocks(Index).TBavv = newavv * (teff_oldres / 100) * (100 / teff_newres)

            pic_blocco(Index).Width = Int((MatBlocks(Index).TBdur + MatBlocks(Index).TBavv) * 60) / (gsng_zoom * gsng_mp)

            retvalue = Index

        End If


        If gint_GanttMulti = 1 And retvalue > 0 Then

            rstart = MatBlocks(Index).TBgroup

            If rstart < 0 Then
                'cascade moved down
                retvalue = ManageMulti(rstart, Index)

            End If

        End If

TbMuoviF:

        If retvalue > 0 Then

            If gint_GanttNoSymbol = 0 Then
                picstart.Item(Index).Top = pic_blocco.Item(Index).Top
                picstart.Item(Index).Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(pic_blocco.Item(Index).Left) - VB6.PixelsToTwipsX(picstart.Item(Index).Width) / 2)

                picstart.Item(Index).BringToFront()

            End If

            TbMove = retvalue

        Else
            'restores block to old position in no-space available case

            pic_blocco.Item(Index).Top = VB6.TwipsToPixelsY(Old_Top_P)
            pic_blocco.Item(Index).Left = VB6.TwipsToPixelsX(old_left_p)

            MatBlocks(Index).IDres = id_oldres
            MatBlocks(Index).TBbeg = Old_InizioTB_data
            '    'Worked out using the initial  duration figures instead of current figures
            MatBlocks(Index).TBdur = newdur

            ' 0 tells the caller the move was undone. On success the caller gets the TbAllocate,
            ' ManageMulti or Index value.
            TbMove = 0

        End If

    End Function

    Private Sub ScProOCX_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        If gint_GanttToolTip = 1 Then
            ' "z" shows the tooltip for the hovered block; with no hovered block it hides it.
            If KeyAscii = Asc("z") Then
                If gint_curindex <> 0 Then
                    newtooltip(gint_curindex)
                Else
                    txt_tooltip.Visible = False
                End If
            End If
        End If


        eventArgs.KeyChar = Chr(KeyAscii)

        ' A KeyAscii of 0 swallows the key, as in VB6.
        If KeyAscii = 0 Then eventArgs.Handled = True

    End Sub
	
	Private Sub ScProOCX_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
	End Sub
	
	Private Sub ScProOCX_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
	End Sub
	
	Private Sub ScProOCX_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
    End Sub
	
	Public Function CalRefresh(ByRef mystyle As Short) As Short
		Dim ret As Short
		
		'new values entered

		Select Case mystyle
			Case 0, 1
                ' Invalidate only queues a repaint, so setting CalStyle after it still takes
                ' effect.
                pic_calendarioP.Invalidate()

                ret = 1
                CalStyle = mystyle

            ' Unknown styles force style 0 and return 0.
            Case Else
                'forzo a sempre verticale
                ret = 0
                CalStyle = 0
        End Select

        CalRefresh = ret
		
	End Function
	
End Class
