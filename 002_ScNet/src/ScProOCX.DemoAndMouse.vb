' Builds a sample schedule for demonstration and handles mouse and click input on the chart's
' child controls. demoRun clears the chart, sets the scheduling properties, and adds resources,
' bars, non-working periods, tasks and links in that order. It then calls SchRun and reports
' GanttLastError. The mouse handlers share state through fields. MouseDown and MouseUp store the
' pressed button in gint_button, and the following Click event passes it on because Click carries
' no button. gint_V and gsng_V track a drag of the vertical scroll thumb. gsng_calX and
' gsng_GanttX keep the last pointer X so that a click can be turned into a date.
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Compatibility
Partial Public Class ScProOCX
    Inherits System.Windows.Forms.ContainerControl

    ''' <summary>
    ''' Builds a fixed example schedule. GanttClear runs first so the indices passed to ResAdd,
    ''' BarAdd, NwAdd and TbAdd start from an empty chart. All dates are offsets from data1, which
    ''' is captured once so that every item shares the same base time.
    ''' </summary>
    Private Sub demoRun()
        Dim giorno As Short
        Dim data1 As Date
        Dim myIndex As Short
        Dim indice As Short
        Dim myKey As String
        Dim myText As String
        Dim myType As String

        'PULISCI
        GanttClear()
        'FINE PULISCI

        'Inizializza Gantt
        data1 = Now

        ' The global scheduling settings are set before any content is added.
        gint_profile = 200
        GanttIni = Today
        GanttWin = 15
        GanttDayLine = 1
        NwMode = 1
        ToolTipUser = "User"
        SchEnd = 100
        SchUrgency = 0
        SchBook = 0
        SchLevel = 0
        SchSetup = 0
        GanttBalance = 0


        'aggiunge risorse
        myType = "INC"
        myIndex = 1
        myKey = "id1"
        myText = "Engraving"
        ' ResAdd returns an index, and that returned value (not the requested one) is what the
        ' following ResPrimaryDur and ResSecondaryDur lines use.
        myIndex = ResAdd(myIndex, myKey, myText, myType)

        myType = "STA"
        myIndex = 2
        myKey = "id2"
        myText = "Press 1"
        myIndex = ResAdd(myIndex, myKey, myText, myType)
        ResPrimaryDur(myIndex) = 2
        ResSecondaryDur(myIndex) = 1

        myIndex = 3
        myKey = "id3"
        myText = "Press 2"
        myIndex = ResAdd(myIndex, myKey, myText, myType)

        myType = "ALL"
        myIndex = 4
        myKey = "id4"
        myText = "Binding"
        myIndex = ResAdd(myIndex, myKey, myText, myType)

        ' A second resource is added at index 48 with the same key and text as index 4.
        myIndex = 48
        myKey = "id4"
        myText = "Binding"
        myIndex = ResAdd(myIndex, myKey, myText, myType)
        'fine risorse

        'aggiunge barre
        Dim myFont As String
        Dim mysize As Single
        Dim mycb As Integer
        Dim mycf As Integer
        Dim mypat As Short
        Dim myvis As Short
        Dim myheight As Short
        Dim myincr As Short
        Dim mystyle As Short

        myIndex = 1
        myKey = "id1"
        myText = "Prima Barra"
        mycb = RGB(0, 0, 0)
        mycf = RGB(255, 255, 255)
        mypat = 0
        myheight = 70
        myincr = 10
        myFont = "Arial"
        mysize = 8
        myvis = 0
        mystyle = 0
        ' The two bars differ in back and fore colour (black on white, then blue on yellow), in
        ' increment (10 and 30) and in style (0 and 1).
        myIndex = BarAdd(myIndex, myKey, myText, mycb, mycf, mypat, myheight, myincr, myFont, mysize, myvis, mystyle)

        myIndex = 2
        myKey = "id2"
        myText = "Seconda Barra"
        mycb = RGB(0, 0, 255)
        mycf = RGB(255, 255, 0)
        mypat = 0
        myheight = 70
        myincr = 30
        myFont = "Arial"
        mysize = 8
        myvis = 0
        mystyle = 1
        myIndex = BarAdd(myIndex, myKey, myText, mycb, mycf, mypat, myheight, myincr, myFont, mysize, myvis, mystyle)
        'fine barre

        'inserisce nw
        myIndex = 1

        myType = "Sciopero"
        ' 2000 minutes is 1 day 9 hours 20 minutes. With data1 at 08:00, this period starts at
        ' 17:20 on the following day.
        myIndex = NwAdd(myIndex, DateAdd(DateInterval.Minute, 2000, data1), 4, 0, myType)


        indice = NwAdd(2, DateAdd(DateInterval.Minute, 2000, data1), 4, 0, "")
        indice = NwAdd(3, DateAdd(DateInterval.Minute, 2000, data1), 4, 0, "")
        ' The nested DateAdd gives 2000 + 300 = 2300 minutes after data1.
        indice = NwAdd(3, DateAdd(DateInterval.Minute, 300, DateAdd(DateInterval.Minute, 2000, data1)), 5, 0, "")

        ' Adds 20 entries of type "Shift" to the first argument 2, one for each of the days 1 to
        ' 20 after data1.
        For giorno = 1 To 20
            indice = NwAdd(2, DateAdd(DateInterval.Day, giorno, data1), 8, 0, "Shift")
        Next

        'fine nw

        SchMode = 1
        myType = "Engraving"
        ' The fourth argument takes the values 1, 2 and 4, which match the indices given to ResAdd
        ' for "Engraving", "Press 1" and "Binding". The start offsets are 100 minutes for
        ' engraving, 600 for press and 700 for binding.
        myIndex = TbAdd(1, "id1", "64 Voyager", 1, DateAdd(DateInterval.Minute, 100, data1), DateAdd(DateInterval.Day, 10, data1), 5, 1, 1, myType)
        myIndex = TbAdd(2, "id1", "48 Dreams", 1, DateAdd(DateInterval.Minute, 100, data1), DateAdd(DateInterval.Day, 10, data1), 5, 1, 1, myType)
        myIndex = TbAdd(3, "id1", "36 Dreams", 1, DateAdd(DateInterval.Minute, 100, data1), DateAdd(DateInterval.Day, 5, data1), 5, 1, 1, myType)
        myType = "Press"
        myIndex = TbAdd(4, "id1", "64 Voyager", 2, DateAdd(DateInterval.Minute, 600, data1), DateAdd(DateInterval.Day, 6, data1), 5, 1, 1, myType)
        ' The overlap is set through the index that TbAdd returned for task 4.
        TBoverlap(myIndex) = 0.5

        myIndex = TbAdd(5, "id1", "48 Dreams", 2, DateAdd(DateInterval.Minute, 600, data1), DateAdd(DateInterval.Day, 6, data1), 10, 1, 1, myType)
        myIndex = TbAdd(6, "id1", "36 Dreams", 2, DateAdd(DateInterval.Minute, 600, data1), DateAdd(DateInterval.Day, 6, data1), 5, 1, 1, myType)

        myType = "Binding"
        myIndex = TbAdd(7, "id1", "64 Voyager", 4, DateAdd(DateInterval.Minute, 700, data1), DateAdd(DateInterval.Day, 10, data1), 26.666666, 1, 1, myType)
        myIndex = TbAdd(8, "id1", "48 Dreams", 4, DateAdd(DateInterval.Minute, 700, data1), DateAdd(DateInterval.Day, 10, data1), 26.666666, 1, 1, myType)

        ' GanttLink is set before the links are added. The links chain each product through its
        ' steps: 1→4→7 and 2→5→8 for "64 Voyager" and "48 Dreams", and 3→6 for "36 Dreams".
        GanttLink = 1
        LinkAdd(1, 4)
        LinkAdd(2, 5)
        LinkAdd(3, 6)
        LinkAdd(4, 7)
        LinkAdd(5, 8)

        LinkShow(0)

        ' The scheduler runs only after all resources, periods, tasks and links exist. Any problem
        ' is reported through a non-empty GanttLastError rather than an exception.
        SchRun(0)


        If GanttLastError <> "" Then
            MsgBox(GanttLastError)
        End If

    End Sub

    ''' <summary>
    ''' GanttOpenClick is raised before gstr_open is checked. Only the value "demo" loads demo data
    ''' here; any other value leaves the chart untouched.
    ''' </summary>
    Private Sub cmd_open_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmd_open.Click
        RaiseEvent GanttOpenClick(Me, Nothing)

        Select Case gstr_open
            Case "demo"
                demoStd()
        End Select

    End Sub

    Private Sub demoOpen()
        Dim ind As Short

        NwMode = 1
        GanttLink = 1

        ' Loads a schedule file from the application's directory. GanttOpen returns 0 on failure,
        ' and the error text is then shown.
        ind = GanttOpen(My.Application.Info.DirectoryPath & "\new30.SCH")


        If ind = 0 Then MsgBox(GanttLastError)

    End Sub

    Private Sub cmd_zoomin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmd_zoomin.Click
        ' The wait cursor is shown only for the duration of the Zoom call.
        Cursor.Current = Cursors.WaitCursor

        Zoom(1)

        Cursor.Current = Cursors.Default

    End Sub
    Private Sub cmd_zoomout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmd_zoomout.Click
        Cursor.Current = Cursors.WaitCursor

        Zoom(-1)
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub cmd_save_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmd_save.Click

        RaiseEvent GanttSaveClick(Me, Nothing)


    End Sub

    Private Sub Cmd_V_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Cmd_V.MouseDown
        ' Maps the .NET mouse button value to the VB6 button code by integer division: Left
        ' &H100000 → 1, Right &H200000 → 2, Middle &H400000 → 4. Likewise, Shift &H10000, Control
        ' &H20000 and Alt &H40000 become 1, 2 and 4 in the line below. The same mapping opens
        ' every mouse handler here.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

        If Button = VB6.MouseButtonConstants.LeftButton Then
            ' Marks a thumb drag as active and records the grab point in twips. Y is relative to
            ' Cmd_V itself, and the thumb is moved by the same delta, so the grab point stays
            ' under the cursor and gsng_V needs no update during the drag.
            gint_V = 1

            gsng_V = Y
        Else
            gint_V = 0
        End If

    End Sub
    Private Sub Cmd_V_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Cmd_V.MouseMove
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        Dim delta As Single

        If gint_V = 1 Then
            delta = Y - gsng_V
            ' Moves under 50 twips (about 3 pixels at 15 twips per pixel) are ignored to avoid
            ' redrawing on jitter.
            If System.Math.Abs(delta) < 50 Then Exit Sub
            ' Clamps the thumb between 250 twips from the top and 750 twips above the track's
            ' bottom. For example, with a 6000-twip track, top at 5000 and delta 500, the limit is
            ' 5250, so delta becomes 250.
            If VB6.PixelsToTwipsY(Cmd_V.Top) + delta < 250 Then delta = 250 - VB6.PixelsToTwipsY(Cmd_V.Top)
            If VB6.PixelsToTwipsY(Cmd_V.Top) + delta > VB6.PixelsToTwipsY(pic_Vscroll.ClientRectangle.Height) - 750 Then _
             delta = VB6.PixelsToTwipsY(pic_Vscroll.ClientRectangle.Height) - 750 - VB6.PixelsToTwipsY(Cmd_V.Top)


            If delta < 0 Then
                ' Scales thumb travel to chart travel as delta × chart height / (track height −
                ' thumb height − 250). With a chart of 12000, a track of 6000 and a thumb of 500,
                ' delta −525 gives 525 × 12000 / 5250 = 1200, passed unsigned to gantt_alto.
                ' Positive deltas go to gantt_basso instead.
                gantt_alto(-delta * VB6.PixelsToTwipsY(pic_gantt.Height) / (VB6.PixelsToTwipsY(pic_Vscroll.ClientRectangle.Height) - VB6.PixelsToTwipsY(Cmd_V.Height) - 250))
            End If
            If delta > 0 Then
                gantt_basso(delta * VB6.PixelsToTwipsY(pic_gantt.Height) / (VB6.PixelsToTwipsY(pic_Vscroll.ClientRectangle.Height) - VB6.PixelsToTwipsY(Cmd_V.Height) - 250))

            End If
            ' The chart is refreshed before the thumb moves, so both show the new position.
            pic_main.Refresh()


            Cmd_V.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Cmd_V.Top) + delta)

            pic_Vscroll.Refresh()

        End If

    End Sub

    Private Sub Cmd_V_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Cmd_V.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

        ' Releasing any button ends the thumb drag.
        If gint_V = 1 Then
            gint_V = 0
        End If

    End Sub


    Private Sub lbl_risorse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lbl_risorse.Click
        Dim index As Short = lbl_risorse.GetIndex(eventSender)

        ' gint_button comes from the MouseDown/MouseUp handlers, which run before Click.
        RaiseEvent ResClick(Me, New ResClickEventArgs(index, gint_button))

    End Sub
    Private Sub lbl_risorse_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lbl_risorse.DoubleClick
        Dim index As Short = lbl_risorse.GetIndex(eventSender)

        RaiseEvent ResDblClick(Me, New ResDblClickEventArgs(index))

    End Sub

    Private Sub lbl_risorse_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lbl_risorse.MouseDown
        Dim index As Short
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

        index = lbl_risorse.GetIndex(eventSender)

        ' Stored so the next Click event can report which button was used.
        gint_button = Button

    End Sub


    Private Sub lbl_risorse_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lbl_risorse.MouseUp
        Dim index As Short
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

        index = lbl_risorse.GetIndex(eventSender)

        gint_button = Button


    End Sub

    Private Sub lbl_scpro_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lbl_scpro.DoubleClick
        If gstr_open = "sched" Or gstr_open = "sched2" Then


        End If
        If gstr_open = "demo" Then


        End If

    End Sub

    Private Sub line_Timer_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles line_Timer.Tick
        timeStrip()
    End Sub


    Private Sub pic_blocco_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pic_blocco.Click
        Dim index As Short = pic_blocco.GetIndex(eventSender)

        ' Reports the block's control-array index with the button saved by the mouse handlers.
        RaiseEvent TbClick(Me, New TbClickEventArgs(index, gint_button))


    End Sub

    Private Sub pic_blocco_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles pic_blocco.MouseDown
        Dim index As Short
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim x As Single
        Dim y As Single
        Dim abortDrag As Boolean

        index = pic_blocco.GetIndex(eventSender)
        abortDrag = False

        gint_button = Button

        ' The grab offset inside the block is kept in pixels, because PointToClient returns
        ' pixels, unlike the twip values of the other handlers.
        x = pic_gantt.PointToClient(Cursor.Position).X
        y = pic_gantt.PointToClient(Cursor.Position).Y
        gsng_X = x - pic_blocco(index).Left
        gsng_Y = y - pic_blocco(index).Top


        ' Dragging starts only when the chart is unlocked and the left button is pressed.
        ' TbBeforeDrag handlers can cancel it by setting Abort. The PictureBox itself is the drag
        ' data, with a Copy effect.
        If gint_GanttLock = 0 And gint_button = VB6.MouseButtonConstants.LeftButton Then
            Dim dragArgs As New TbBeforeDragEventArgs(index, abortDrag)
            RaiseEvent TbBeforeDrag(Me, dragArgs)
            abortDrag = dragArgs.Abort
            If abortDrag Then Exit Sub
            pic_blocco(index).DoDragDrop(pic_blocco(index), DragDropEffects.Copy)

        End If

    End Sub

    Private Sub pic_blocco_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles pic_blocco.MouseUp
        Dim index As Short
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

        index = pic_blocco.GetIndex(eventSender)
        gint_button = Button

    End Sub


    Private Sub pic_calendarioP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pic_calendarioP.Click
        Dim data1 As Date
        Dim data0 As Date

        ' #1/1/2000# marks "no reference date". In that case times are measured from
        ' gdat_GanttIni.
        If gdat_GanttRef <> #1/1/2000# Then
            data0 = gdat_GanttRef
        Else
            data0 = gdat_GanttIni
        End If

        ' gsng_calX is the pixel X saved by MouseMove, and gsng_zoom × gsng_mp gives minutes per
        ' pixel. For example, X 120 with zoom 1 and mp 10 gives 1200 minutes, which is 20 hours
        ' after data0.
        data1 = DateAdd(DateInterval.Minute, gsng_calX * (gsng_zoom * gsng_mp), data0)

        RaiseEvent CalClick(Me, New CalClickEventArgs(data1, gint_button))


    End Sub

    Private Sub pic_calendarioP_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pic_calendarioP.DoubleClick


        Dim dateFine As Date
        Dim data0 As Date

        If gdat_GanttRef <> #1/1/2000# Then
            data0 = gdat_GanttRef
        Else
            data0 = gdat_GanttIni
        End If

        dateFine = DateAdd(DateInterval.Minute, gsng_calX * (gsng_zoom * gsng_mp), data0)


        ' Only the "sched" and "demo" modes pan the chart to the clicked date. The event is raised
        ' in every mode.
        If gstr_open = "sched" Or gstr_open = "demo" Then
            GanttPan(0, dateFine)
        End If

        RaiseEvent CalDblClick(Me, New CalDblClickEventArgs(dateFine))

    End Sub

    Private Sub pic_calendarioP_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles pic_calendarioP.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

        gint_button = Button

    End Sub

    Private Sub pic_calendarioP_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles pic_calendarioP.MouseMove
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        ' X is kept in pixels here, not twips, so gsng_calX matches the pixel-based formula used
        ' by the Click and DoubleClick handlers.
        Dim x As Single = eventArgs.X
        Dim y As Single = eventArgs.Y
        Dim data1 As Date
        Dim data0 As Date

        If gdat_GanttRef <> #1/1/2000# Then
            data0 = gdat_GanttRef
        Else
            data0 = gdat_GanttIni
        End If

        gsng_calX = x
        data1 = DateAdd(DateInterval.Minute, gsng_calX * (gsng_zoom * gsng_mp), data0)
        ' The tooltip follows the pointer and shows the date under it.
        ToolTip1.SetToolTip(pic_calendarioP, data1)

    End Sub


    Private Sub pic_calendarioP_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles pic_calendarioP.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

        ' Saves the button for the Click that follows.
        gint_button = Button

    End Sub


    Private Sub pic_gantt_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pic_gantt.DoubleClick
        Dim data1 As Date
        Dim data0 As Date

        If gdat_GanttRef <> #1/1/2000# Then
            data0 = gdat_GanttRef
        Else
            data0 = gdat_GanttIni
        End If

        ' gsng_GanttX comes from pic_gantt_MouseMove and is in twips, so it is brought back to
        ' pixels first.
        data1 = DateAdd(DateInterval.Minute, VB6.TwipsToPixelsX(gsng_GanttX) * (gsng_zoom * gsng_mp), data0)


        RaiseEvent GanttDblClick(Me, New GanttDblClickEventArgs(data1))

    End Sub
    ''' <summary>
    ''' Auto-scrolls the chart while a PictureBox is dragged within one source width of either
    ''' visible edge. maxx is the right edge of pic_main expressed in pic_gantt coordinates, in
    ''' twips.
    ''' </summary>
    Private Sub pic_gantt_DragOver(ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single, ByRef State As Short)
        Dim maxx As Single

        maxx = (VB6.PixelsToTwipsX(pic_main.Width) + VB6.PixelsToTwipsX(pic_main.Left) - VB6.PixelsToTwipsX(pic_gantt.Left))
        If TypeOf Source Is PictureBox Then


            ' For example, with pic_main at left 0 and width 9000, pic_gantt.Left at −3000 and a
            ' source width of 1500, maxx is 12000. The chart scrolls right past x 10500 and left
            ' below 12000 − 9000 + 1500 = 4500. Each step is 50, followed by HS_posizione.
            If x > maxx - VB6.PixelsToTwipsX(Source.Width) Then

                gantt_des(50)
                HS_posizione()
            End If
            If x < maxx - VB6.PixelsToTwipsX(pic_main.Width) + VB6.PixelsToTwipsX(Source.Width) Then
                gantt_sin(50)
                HS_posizione()
            End If
        End If
    End Sub

    Private Sub pic_gantt_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles pic_gantt.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

        ' Saves the button for the Click or DoubleClick that follows.
        gint_button = Button

    End Sub

    Private Sub pic_gantt_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles pic_gantt.MouseMove
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)


        ' Stores the pointer position in twips for pic_gantt_DoubleClick, and resets gint_curindex
        ' to 0 on every move over the chart background.
        gsng_GanttX = X
        gsng_GanttY = Y
        gint_curindex = 0

    End Sub

    Private Sub pic_gantt_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles pic_gantt.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

        gint_button = Button

    End Sub

    Private Sub pic_Hscroll_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles pic_Hscroll.MouseMove
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

        If gint_H = 1 Then
            ' While gint_H is 1, the horizontal thumb's left edge follows the pointer. X goes to
            ' twips and back, so it ends up at the pointer's pixel X.
            cmd_H.Left = VB6.TwipsToPixelsX(X)
        End If

    End Sub

    Private Sub pic_NW_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pic_NW.Click
        Dim index As Short = pic_NW.GetIndex(eventSender)

        ' Passes the period's index and the button saved by pic_NW_MouseDown.
        RaiseEvent NwClick(Me, New NwClickEventArgs(index, gint_button))

    End Sub

    Private Sub pic_NW_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pic_NW.DoubleClick
        Dim index As Short = pic_NW.GetIndex(eventSender)

        RaiseEvent NwDblClick(Me, New NwDblClickEventArgs(index))

    End Sub


    Private Sub pic_NW_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles pic_NW.MouseDown
        Dim index As Short
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

        index = pic_NW.GetIndex(eventSender)
        ' Saves the button for the Click that follows.
        gint_button = Button


    End Sub


End Class
