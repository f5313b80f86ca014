' Lays out and paints the time axis of the Gantt chart. Zoom rescales the bar, start-symbol and
' non-working controls and the chart width, while calendarioS and calendarioP draw the hour row
' and the day row of the header. All three place a moment at (minutes since the origin) /
' (gsng_zoom * gsng_mp) pixels, so that product is the number of minutes one pixel stands for.
' They also share the same origin: gdat_GanttRef, or else gdat_GanttIni. Zoom relies on MatBlocks
' matching pic_blocco and MatNonWork matching pic_NW, then calls finestra, GanttPan and
' HS_posizione to re-fit the view. The header routines draw on the Graphics of the PaintEventArgs
' they receive, using the zoom state current at paint time.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Public Class ScProOCX
	Inherits System.Windows.Forms.ContainerControl

#Region "Variabili Private"

#End Region

#Region "Procedure Private"
    ''' <summary>
    ''' Mode is ByRef. When a zoom-in leaves no chart visible, the routine switches Mode to -1 and
    ''' zooms back out, so the caller's variable ends up as -1. Mode 0 keeps the current scale and
    ''' only recomputes positions and widths of the controls that already exist.
    ''' </summary>
    Private Sub Zoom(ByRef Mode As Short)
        'Mode = 1 Zoom In, -1 Zoom Out e 0 no zoom
        Dim mypoint As Date
        ' Holds first a pixel X position and later the chart width. As a Double it is narrowed
        ' implicitly when passed to SetBounds or Width, which Option Strict Off allows.
        Dim zoomresult As Double
        'T as GanttIni non cambia con metodo zoom
        Dim TMP_GanttIni As Date

        'codice
        'determino la data da cui iniziano gli Zoom
        If gdat_GanttRef <> #1/1/2000# Then
            ' Positions are measured from gdat_GanttRef whenever it differs from
            ' #1/1/2000#, otherwise from gdat_GanttIni. The paint routines pick their
            ' origin the same way, so headers and bars stay aligned.
            TMP_GanttIni = gdat_GanttRef
        Else
            TMP_GanttIni = Me.gdat_GanttIni
        End If

        ' Every block index needs its own picture box; when the two upper bounds differ nothing is
        ' touched, and pic_main is still visible because it has not been hidden yet.
        If UBound(MatBlocks) <> pic_blocco.UBound Then
            Exit Sub
        End If

        Dim i As Short, j As Short
        Dim myind As Short
        Dim count As Short
        ' True only on the second pass after a zoom-in overshoot, so the zoom-out branch keeps the
        ' anchor date measured before the zoom-in instead of re-measuring it on the already
        ' rescaled chart.
        Dim nway As Boolean
        Dim Single_From_Stat As Single
        Dim Single_Dur_Stat As Single
        Dim my_hmax As Short
        nway = False

        'disattivo aggiornamento PICTURE
        pic_main.Visible = False
        ' Both loops start at 1, so index 0 of MatBlocks and MatNonWork is never drawn as an item;
        ' with an upper bound of 0 the loops do nothing.
        myind = UBound(MatBlocks)
        count = UBound(MatNonWork)

        ' Runs once for a plain zoom; the only second pass comes from Continue Do after a zoom-in
        ' overshoot, which re-enters as a zoom-out.
        Do While 2 = 2
            If Mode = -1 Then  'ZOOM OUT
                'determino punto di r (es pixel 0 + Width della prima area di risorse out)
                If nway = False Then
                    ' Anchor date at the left edge of the visible chart, just right of the
                    ' resource panel. The twip offset is divided by twips per pixel and multiplied
                    ' by minutes per pixel. Example: chart Left -200 px, panel Left 0 and Width
                    ' 150 px give 350 px, which at 2 minutes per pixel is 700 minutes after the
                    ' origin.
                    mypoint = DateAdd(DateInterval.Minute, _
                            ((-VB6.PixelsToTwipsX(pic_gantt.Left) + _
                            VB6.PixelsToTwipsX(pic_risorse.Width) + _
                            VB6.PixelsToTwipsX(pic_risorse.Left)) * _
                            (gsng_zoom * gsng_mp / VB6.PixelsToTwipsX(1))), _
                            TMP_GanttIni)
                End If
                'determino zoom
                gsng_zoom = gsng_zoom * 2
                ' Doubling the minutes per pixel halves every width, and gint_GanttZoom steps down
                ' by one in parallel.
                gint_GanttZoom = gint_GanttZoom - 1

                'blocks loop
                For i = 1 To myind
                    ' Example: a block starting 600 minutes after the origin, at 4 minutes per
                    ' pixel, lands at X 150.
                    zoomresult = DateDiff(DateInterval.Minute, _
                        TMP_GanttIni, _
                        MatBlocks(i).TBbeg) / (gsng_zoom * gsng_mp)
                    ' Top makes a twips round trip and is passed back unchanged; only X, Y and
                    ' Width are applied, so each bar keeps its height.
                    Single_From_Stat = VB6.PixelsToTwipsY(pic_blocco(i).Top)
                    ' The three block fields are scaled by 60 into whole minutes before dividing.
                    ' Example: a total of 1.5 at 4 minutes per pixel gives Int(90)/4 = 22.5 px.
                    Single_Dur_Stat = Int((MatBlocks(i).TBdur + MatBlocks(i).TBavv + MatBlocks(i).TBnw) * 60) / (gsng_zoom * gsng_mp)

                    ' Wipes what was drawn on the bar before it is moved and resized.
                    Using g As Graphics = pic_blocco(i).CreateGraphics
                        g.Clear(pic_blocco(i).BackColor)
                    End Using
                    'resize barra
                    pic_blocco(i).SetBounds(zoomresult, VB6.TwipsToPixelsY(Single_From_Stat), Single_Dur_Stat, 0, Windows.Forms.BoundsSpecified.X Or Windows.Forms.BoundsSpecified.Y Or Windows.Forms.BoundsSpecified.Width)

                    'body colour
                    j = MatBlocks(i).IDbar
                    ' TbBarStyle is called with the block index and the block's IDbar after the
                    ' surface has been cleared.
                    my_hmax = TbBarStyle(i, j)

                    If gint_GanttNoSymbol = 0 Then
                        ' A start symbol moves only when symbols are enabled and this bar's symbol
                        ' is visible. It is centred on the bar's left edge at the bar's Top: a 10
                        ' px symbol on a bar at X 150 goes to X 145. BringToFront keeps it above
                        ' the bar.
                        If picstart(i).Visible Then
                            'resize e move
                            picstart(i).SetBounds(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(pic_blocco(i).Left) - VB6.PixelsToTwipsX(picstart(i).Width) / 2), pic_blocco(i).Top, 0, 0, Windows.Forms.BoundsSpecified.X Or Windows.Forms.BoundsSpecified.Y)
                            picstart(i).BringToFront()
                        End If
                    End If
                Next

                ' Non-working periods are rebuilt from scratch. Elements 1..count are unloaded,
                ' then each period's bounds and tooltip are written into element 0 before Load(i)
                ' adds element i, which alone is made visible.
                If NwMode = 0 Then
                    'nonworking loop
                    For i = 1 To count
                        'redim delle altre
                        pic_NW.Unload(i)
                    Next
                    For i = 1 To count
                        'controllo se risorsa filtrata o meno
                        j = ResIndex(MatNonWork(i).NwRes)
                        ' Uses the same origin and scale as the bars. Top and Height come from the
                        ' resource label found through ResIndex, so the period covers its resource
                        ' row.
                        pic_NW(0).Left = DateDiff(DateInterval.Minute, TMP_GanttIni, MatNonWork(i).NwBeg) / (gsng_zoom * gsng_mp)
                        pic_NW(0).Top = lbl_risorse(j).Top
                        'resize n.w.
                        pic_NW(0).Width = Int(MatNonWork(i).NwDur * 60) / (gsng_zoom * gsng_mp)
                        pic_NW(0).Height = lbl_risorse(j).Height
                        'tooltip
                        Me.ToolTip1.SetToolTip(pic_NW(0), CStr(MatNonWork(i).NwBeg) & " - " & CStr(MatNonWork(i).NWend) & " Dur.: " & ToOra(MatNonWork(i).NwDur))
                        pic_NW.Load(i)
                        pic_NW(i).Visible = True
                    Next
                End If

                'resize area bianca
                zoomresult = DateDiff(DateInterval.Minute, _
                    TMP_GanttIni, DateAdd(DateInterval.Day, CDbl(glng_GanttWin), GanttIni)) / (gsng_zoom * gsng_mp)

                'Non inizializzato 
                If zoomresult > glng_frame Then
                    zoomresult = glng_frame
                End If

                ' Chart width spans from the origin to GanttIni plus glng_GanttWin days and is
                ' capped at glng_frame. Example: origin equal to GanttIni, 30 days and 10 minutes
                ' per pixel give 43200/10 = 4320 px.
                pic_gantt.Width = zoomresult
                'dopo resize pic_gantt (necessità in caso di setbounds)

                'redim finestra 
                'posizionamento finestra
                finestra()

                ' Runs after the new width is set and finestra has adapted the window. It scrolls
                ' so the anchor date measured before the scale change is back at the left edge of
                ' the visible area.
                Call GanttPan(0, mypoint)

                HS_posizione()
            ElseIf Mode = 1 Then  'ZOOM IN
                ' Measured before the scale changes, as in the zoom-out branch; if the zoom-in is
                ' undone below, this same value is reused as the anchor.
                mypoint = DateAdd(DateInterval.Minute, _
                        ((-VB6.PixelsToTwipsX(pic_gantt.Left) + _
                        VB6.PixelsToTwipsX(pic_risorse.Width) + _
                        VB6.PixelsToTwipsX(pic_risorse.Left)) * _
                        (gsng_zoom * gsng_mp / VB6.PixelsToTwipsX(1))), _
                        TMP_GanttIni)
                'determino zoom
                gsng_zoom = gsng_zoom / 2
                ' Halving the minutes per pixel doubles every width.
                gint_GanttZoom = gint_GanttZoom + 1

                'rigenero se stesso
                'blocks loop
                Using g As Graphics = pic_gantt.CreateGraphics
                    ' Unlike the zoom-out branch, the chart surface itself is also wiped before
                    ' its children are resized.
                    g.Clear(pic_gantt.BackColor)
                End Using

                For i = 1 To myind
                    Using g As Graphics = pic_blocco(i).CreateGraphics
                        g.Clear(pic_blocco(i).BackColor)
                    End Using
                    'resize barra
                    zoomresult = DateDiff(DateInterval.Minute, _
                    TMP_GanttIni, _
                    MatBlocks(i).TBbeg) / (gsng_zoom * gsng_mp)
                    Single_From_Stat = VB6.PixelsToTwipsY(pic_blocco(i).Top)
                    Single_Dur_Stat = Int((MatBlocks(i).TBdur + MatBlocks(i).TBavv + MatBlocks(i).TBnw) * 60) / (gsng_zoom * gsng_mp)
                    pic_blocco(i).SetBounds(zoomresult, VB6.TwipsToPixelsY(Single_From_Stat), Single_Dur_Stat, 0, Windows.Forms.BoundsSpecified.X Or Windows.Forms.BoundsSpecified.Y Or Windows.Forms.BoundsSpecified.Width)

                    'determino size barra
                    j = MatBlocks(i).IDbar
                    my_hmax = TbBarStyle(i, j)

                    If gint_GanttNoSymbol = 0 Then
                        If picstart(i).Visible Then
                            'resize e move
                            picstart(i).SetBounds(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(pic_blocco(i).Left) - VB6.PixelsToTwipsX(picstart(i).Width) / 2), pic_blocco(i).Top, 0, 0, Windows.Forms.BoundsSpecified.X Or Windows.Forms.BoundsSpecified.Y)
                            picstart(i).BringToFront()
                        End If
                    End If
                Next

                ' The zoom-in, zoom-out and Mode 0 branches compute geometry with the same
                ' formulas, so a change in one must be mirrored in the others.
                If NwMode = 0 Then
                    'nonworking loop
                    For i = 1 To count
                        'redim delle altre
                        pic_NW.Unload(i)
                    Next
                    For i = 1 To count
                        'controllo se risorsa filtrata o meno
                        j = ResIndex(MatNonWork(i).NwRes)
                        pic_NW(0).Left = DateDiff(DateInterval.Minute, TMP_GanttIni, MatNonWork(i).NwBeg) / (gsng_zoom * gsng_mp)
                        pic_NW(0).Top = lbl_risorse(j).Top
                        'resize n.w.
                        pic_NW(0).Width = Int(MatNonWork(i).NwDur * 60) / (gsng_zoom * gsng_mp)
                        pic_NW(0).Height = lbl_risorse(j).Height
                        'tooltip
                        Me.ToolTip1.SetToolTip(pic_NW(0), CStr(MatNonWork(i).NwBeg) & " - " & CStr(MatNonWork(i).NWend) & " Dur.: " & ToOra(MatNonWork(i).NwDur))
                        pic_NW.Load(i)
                        pic_NW(i).Visible = True
                    Next
                End If

                'resize area bianca
                zoomresult = DateDiff(DateInterval.Minute, _
                    TMP_GanttIni, DateAdd(DateInterval.Day, CDbl(glng_GanttWin), GanttIni)) / (gsng_zoom * gsng_mp)
                'Non inizializzato 
                If zoomresult > glng_frame Then
                    zoomresult = glng_frame
                End If
                pic_gantt.Width = zoomresult

                'dopo resize pic_gantt (necessità in caso di setbounds)
                'redim finestra 
                'posizionamento finestra
                finestra()

                Call GanttPan(0, mypoint)

                'gestione limite pic_gantt
                If VB6.PixelsToTwipsX(pic_gantt.Left) < _
                    VB6.PixelsToTwipsX(pic_risorse.Left) + _
                    VB6.PixelsToTwipsX(pic_risorse.Width) - _
                    VB6.PixelsToTwipsX(pic_gantt.Width) Then

                    ' Reached when, after panning, the chart's right edge would sit left of the
                    ' resource panel's right edge, so no chart is visible. Mode becomes -1 and
                    ' nway is set, and the loop repeats as a zoom-out from the pre-zoom anchor,
                    ' restoring the previous scale, with a beep.
                    Mode = -1
                    nway = True
                    Call Beep()
                    Continue Do
                Else

                    HS_posizione()
                End If
            End If


            'fine ZOOM
            Exit Do

        Loop

        ' Rescale without changing the zoom. Bars and elements 1..count of pic_NW are moved and
        ' resized in place, so those elements must already be loaded. Start symbols are only
        ' brought to front, not moved.
        If Mode = 0 Then
            'redim blocks loop
            For i = 1 To myind
                ' Same Left and Width formulas as the zoom branches, set through the properties;
                ' Top is left alone.
                pic_blocco(i).Left = DateDiff(DateInterval.Minute, _
                    TMP_GanttIni, _
                    MatBlocks(i).TBbeg) / (gsng_zoom * gsng_mp)
                'resize barra
                pic_blocco(i).Width = Int((MatBlocks(i).TBdur + MatBlocks(i).TBavv + MatBlocks(i).TBnw) * 60) / (gsng_zoom * gsng_mp)
                'vecchio nascondo/visualizzo cambia solo col ridimensionamento del Gantt (colore e simbolo verranno ereditati )
                Using g As Graphics = pic_blocco(i).CreateGraphics
                    g.Clear(pic_blocco(i).BackColor)
                End Using

                'body colour
                j = MatBlocks(i).IDbar
                my_hmax = TbBarStyle(i, j)


                If gint_GanttNoSymbol = 0 Then
                    If picstart(i).Visible Then
                        'resize e move
                        picstart(i).BringToFront()
                    End If
                End If
            Next

            If NwMode = 0 Then
                'redim nonworking
                'nonworking loop
                For i = 1 To count
                    pic_NW(i).Left = DateDiff(DateInterval.Minute, TMP_GanttIni, MatNonWork(i).NwBeg) / (gsng_zoom * gsng_mp)
                    'resize n.w.
                    pic_NW(i).Width = Int(MatNonWork(i).NwDur * 60) / (gsng_zoom * gsng_mp)
                Next
            End If

            'resize area bianca
            zoomresult = DateDiff(DateInterval.Minute, _
                TMP_GanttIni, DateAdd(DateInterval.Day, CDbl(glng_GanttWin), GanttIni)) / (gsng_zoom * gsng_mp)
            'Non inizializzato 
            If zoomresult > glng_frame Then
                zoomresult = glng_frame
            End If
            pic_gantt.Width = zoomresult

            'vedi CalcZoom da codice Chiamante
            finestra()

            'gestione limite pic_gantt
            If VB6.PixelsToTwipsX(pic_gantt.Left) < _
                VB6.PixelsToTwipsX(pic_main.Width) - _
                VB6.PixelsToTwipsX(pic_gantt.Width) Then

                ' Reached when the chart's right edge is left of pic_main's right edge, leaving a
                ' gap. A chart at least as wide as the space right of the panel is right-aligned
                ' to pic_main; a narrower one starts right after the panel. Example: pic_main 800,
                ' panel 0..150, a 1000 px chart at Left -400 ends at 600, so Left becomes 800-1000
                ' = -200.
                If VB6.PixelsToTwipsX(pic_gantt.Width) >= _
                    VB6.PixelsToTwipsX(pic_main.Width) - _
                    VB6.PixelsToTwipsX(pic_risorse.Width) Then

                    pic_gantt.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(pic_main.Width) - _
                        VB6.PixelsToTwipsX(pic_gantt.Width))
                Else

                    pic_gantt.Left = VB6.TwipsToPixelsX( _
                        VB6.PixelsToTwipsX(pic_risorse.Left) + _
                        VB6.PixelsToTwipsX(pic_risorse.Width))
                End If
                ' The calendar header follows the chart horizontally, so the hour and day rows
                ' stay over the bars.
                pic_calendario.Left = pic_gantt.Left
            End If

            'resize finestra 
            HS_posizione()
        End If

        'attivo aggiornamento pic
        pic_main.Visible = True

    End Sub

    ''' <summary>
    ''' Paints the hour row. Tick spacing is the smallest of 1, 2, 4, 8, 12 or 24 hours whose width
    ''' holds the text "12". Short ticks carry hour numbers at each step, and a second pass draws
    ''' taller ticks at each midnight.
    ''' </summary>
    Private Sub calendarioS(ByRef mystyle As Short, ByRef e As System.Windows.Forms.PaintEventArgs)
        'mystyle=1 calendario su 2 linee
        'dim variabili

        Dim my_hpoint As Single  'punto di partenza del giorno di riferimento
        Dim my_hwidth As Single
        Dim my_hwidth_old As Single  'ampiezza del passo orario
        Dim Single_From_Stat As Single
        Dim Single_Dur_Stat As Single
        Dim StepToAdd As Integer
        Dim i As Integer, j As Integer
        Dim myhour As Integer
        Dim TMP_GanttIni As Date
        Dim MyBr As New Drawing.SolidBrush(pic_calendarioP.ForeColor)
        Dim mypt As Single, myph As Single, mypw As Single, mypx As Single
        Dim mypen As New Drawing.Pen(pic_calendarioP.ForeColor)
        Dim mystr As String
        Dim myBrush As System.Drawing.SolidBrush
        Dim myfont As System.Drawing.Font
        Dim mymeasure As SizeF
        'inizializzazione tmp_gantt
        If gdat_GanttRef <> #1/1/2000# Then
            TMP_GanttIni = gdat_GanttRef
        Else
            TMP_GanttIni = Me.gdat_GanttIni
        End If

        myfont = New Drawing.Font(Me.Font, System.Drawing.FontStyle.Regular)
        myBrush = New System.Drawing.SolidBrush(pic_calendarioP.ForeColor)
        ' The width of a two-digit hour is the yardstick for every step choice.
        mymeasure = e.Graphics.MeasureString("12", myfont)
        Single_Dur_Stat = mymeasure.Width
        j = 1
        i = 24
        ' Doubles the step until its width is at least the label width; 16 is replaced by 12, and
        ' the search stops at 24 even if the label still does not fit. Example: 10 minutes per
        ' pixel and a 14 px label give 1 h = 6 px, then 2 h = 12 px, then 4 h = 24 px, so j = 4.
        Do
            my_hwidth_old = 60 * j / (gsng_zoom * gsng_mp)
            If Single_Dur_Stat > my_hwidth_old Then
                If j = 24 Then
                    Exit Do
                Else
                    j *= 2
                    If j = 16 Then j = 12
                End If
            Else : Exit Do
            End If
        Loop

        ' Pixel offset of the origin from its own midnight; the first tick goes at the next step
        ' boundary. Example: origin 07:30, 10 minutes per pixel, 24 px step: 45 px, one full step,
        ' remainder 21, first tick at 3 px, which is 08:00. An origin exactly on a boundary puts
        ' its first tick one full step in, not at 0.
        Single_From_Stat = (Hour(TMP_GanttIni) * 60 + Minute(TMP_GanttIni)) / (gsng_zoom * gsng_mp)
        'angoletto iniziale
        StepToAdd = Int(Single_From_Stat / my_hwidth_old)

        'over_myfrom = eventuale overflow iniziale
        Single_From_Stat = my_hwidth_old - (Single_From_Stat - StepToAdd * my_hwidth_old)
        my_hpoint = Single_From_Stat
        ' my_hwidth holds the header height here, not a width.
        my_hwidth = pic_calendarioP.Height
        'alla prima iterazione va stampato il giorno senza riferimentoru 

        '6/7 e 2/3 di height per la prima riga
        myhour = Int(Hour(TMP_GanttIni) / j + 1) * j

        ' myhour starts at the next multiple of j above the origin's hour: 07:30 with j = 4 gives
        ' Int(2.75)*4 = 8, matching the first tick. Hours wrap at 24, and midnight gets no number.
        ' Each tick runs from the bottom edge up to 6/7 of the height, with its number at 2/3,
        ' centred on the tick.
        Do While my_hpoint < pic_calendarioP.Width
            myph = my_hwidth * 2 / 3
            If myhour >= 24 Then
                myhour = 0
            End If
            mystr = myhour

            mymeasure = e.Graphics.MeasureString(mystr, myfont)
            Single_Dur_Stat = mymeasure.Width
            'misuro il solo bollino con riferimento
            mypw = my_hpoint - Single_Dur_Stat / 2
            If myhour = 0 Then
            Else
                mystr = myhour
                e.Graphics.DrawString(mystr, myfont, myBrush, mypw, myph)
            End If

            'clear
            mypx = 0
            mypt = my_hwidth * 6 / 7

            e.Graphics.DrawLine(mypen, my_hpoint, _
            my_hwidth, my_hpoint, my_hwidth * 6 / 7)
            myhour = myhour + j
            my_hpoint = my_hpoint + my_hwidth_old
        Loop
        'la secona sempre uguale al massimo STEP
        my_hwidth_old = 60 * i / (gsng_zoom * gsng_mp)
        ' The second pass uses a fixed 24-hour step (i = 24) with the same next-boundary rule,
        ' drawing ticks from the bottom up to 2/3 of the height at each midnight after the origin.
        Single_From_Stat = (Hour(TMP_GanttIni) * 60 + Minute(TMP_GanttIni)) / (gsng_zoom * gsng_mp)
        'angoletto iniziale
        StepToAdd = Int(Single_From_Stat / my_hwidth_old)

        'over_myfrom = eventuale overflow iniziale
        Single_From_Stat = my_hwidth_old - (Single_From_Stat - StepToAdd * my_hwidth_old)
        my_hpoint = Single_From_Stat
        my_hwidth = pic_calendarioP.Height

        Do While my_hpoint < pic_calendarioP.Width
            mypx = 0
            mypt = my_hwidth * 2 / 3

            e.Graphics.DrawLine(mypen, my_hpoint, _
            my_hwidth, my_hpoint, my_hwidth * 2 / 3)
            my_hpoint = my_hpoint + my_hwidth_old
        Loop

        MyBr.Dispose()
        mypen.Dispose()
        myfont.Dispose()
        myBrush.Dispose()
    End Sub

    ''' <summary>
    ''' Paints the day row. Each full day after the origin gets a cell 1440/(minutes per pixel)
    ''' wide, with a centred label and a left separator. The partial day containing the origin is
    ''' labelled afterwards in the space before the first separator. mystyle 0 uses numeric dates
    ''' and mystyle 1 weekday names, each shortening and finally blanking labels too wide for their
    ''' cell.
    ''' </summary>
    Private Sub calendarioP(ByRef mystyle As Short, ByRef e As System.Windows.Forms.PaintEventArgs)
        'mystyle=1 calendario su 2 linee
        'dim variabili

        Dim mylabel As String, myLongFormat As String, myShortFormat As String
        Dim my_hwidth As Single, my_hwidth_old As Single
        Dim my_hpoint As Single  'punto di partenza del giorno di riferimento
        Dim Single_From_Stat As Single
        Dim Single_Dur_Stat As Single
        Dim StepToAdd As Integer
        Dim i As Integer
        Dim mydate As Date
        Dim TMP_GanttIni As Date
        Dim MyBr As New Drawing.SolidBrush(pic_calendarioP.ForeColor)
        Dim mypt As Single, myph As Single, mypw As Single, mypx As Single
        Dim mypen As New Drawing.Pen(pic_calendarioP.ForeColor)
        Dim mystr As String
        Dim myBrush As System.Drawing.SolidBrush
        Dim myfont As System.Drawing.Font
        Dim mymeasure As SizeF
        'inizializzazione tmp_gantt
        If gdat_GanttRef <> #1/1/2000# Then
            TMP_GanttIni = gdat_GanttRef
        Else
            TMP_GanttIni = Me.gdat_GanttIni
        End If

        myfont = New Drawing.Font(Me.Font, System.Drawing.FontStyle.Regular)
        myBrush = New System.Drawing.SolidBrush(pic_calendarioP.ForeColor)
        ' Formats a date whose day is 13 to detect day-first order: if the current short date text
        ' starts with "13", the dd/mm formats are used, otherwise mm/dd.
        mydate = DateSerial(2005, 1, 13)
        'verifica l'europeo
        mystr = CStr(mydate)
        If VB.Left(mystr, 2) = "13" Then
            myLongFormat = "dd/mm/yy"
            myShortFormat = "dd/mm"
        Else
            myLongFormat = "mm/dd/yy"
            myShortFormat = "mm/dd"
        End If

        'ho bisogno di un valore di default
        StepToAdd = 24
        ' Day width in pixels: at 2 minutes per pixel a day is 1440/2 = 720 px. StepToAdd only
        ' seeds 24 hours here and is reused below as a step count.
        my_hwidth_old = 60 * StepToAdd / (gsng_zoom * gsng_mp)

        ' Same next-boundary rule as the hour row, giving the first midnight after the origin.
        ' Afterwards Single_From_Stat holds the width of the partial first day, used for the label
        ' drawn after the loop. Example: origin 18:00 at 2 minutes per pixel is 540 px from
        ' midnight, so the first separator is at 720-540 = 180 px.
        Single_From_Stat = (Hour(TMP_GanttIni) * 60 + Minute(TMP_GanttIni)) / (gsng_zoom * gsng_mp)
        'angoletto iniziale
        StepToAdd = Int(Single_From_Stat / my_hwidth_old)

        'over_myfrom = eventuale overflow iniziale
        Single_From_Stat = my_hwidth_old - (Single_From_Stat - StepToAdd * my_hwidth_old)
        my_hpoint = Single_From_Stat
        my_hwidth = pic_calendarioP.Height

        'alla prima iterazione va stampato il giorno senza riferimentoru 
        mylabel = VB6.Format(TMP_GanttIni, myLongFormat)

        i = 0

        ' Cell i starts at my_hpoint and shows the origin plus i days, so the first full cell
        ' after an origin on day D shows D+1.
        Do While my_hpoint < pic_calendarioP.Width
            i = i + 1
            ' Each fallback is taken only when the measured text is wider than the day cell: long
            ' date, then short date, then day number, then an empty label.
            If mystyle = 0 Then
                mylabel = VB6.Format(DateAdd(DateInterval.Day, CDbl(i), TMP_GanttIni), myLongFormat)
                mymeasure = e.Graphics.MeasureString(mylabel, myfont)
                Single_Dur_Stat = mymeasure.Width
                If Single_Dur_Stat > (my_hwidth_old) Then
                    'dd/mm/dd (meglio mmddyy)
                    mylabel = VB6.Format(DateAdd(DateInterval.Day, CDbl(i), TMP_GanttIni), myShortFormat)
                    mymeasure = e.Graphics.MeasureString(mylabel, myfont)
                    Single_Dur_Stat = mymeasure.Width
                End If
                If Single_Dur_Stat > (my_hwidth_old) Then
                    mylabel = VB6.Format(DateAdd(DateInterval.Day, CDbl(i), TMP_GanttIni), "dd")
                    mymeasure = e.Graphics.MeasureString(mylabel, myfont)
                    Single_Dur_Stat = mymeasure.Width
                End If
                If Single_Dur_Stat > (my_hwidth_old) Then
                    'unknown layout
                    mylabel = ""
                    mymeasure = e.Graphics.MeasureString(mylabel, myfont)
                    Single_Dur_Stat = mymeasure.Width
                End If
            End If
            'simile al classico 2007
            If mystyle = 1 Then
                ' Weekday style falls back from weekday with day number, to weekday alone, to day
                ' number, then to an empty label.
                mylabel = VB6.Format(DateAdd(DateInterval.Day, CDbl(i), TMP_GanttIni), "ddd (dd)")
                mymeasure = e.Graphics.MeasureString(mylabel, myfont)
                Single_Dur_Stat = mymeasure.Width
                If Single_Dur_Stat > (my_hwidth_old) Then
                    '(ddd)
                    mylabel = VB6.Format(DateAdd(DateInterval.Day, CDbl(i), TMP_GanttIni), "ddd")
                    mymeasure = e.Graphics.MeasureString(mylabel, myfont)
                    Single_Dur_Stat = mymeasure.Width
                End If
                If Single_Dur_Stat > (my_hwidth_old) Then
                    mylabel = VB6.Format(DateAdd(DateInterval.Day, CDbl(i), TMP_GanttIni), "dd")
                    mymeasure = e.Graphics.MeasureString(mylabel, myfont)
                    Single_Dur_Stat = mymeasure.Width
                End If
                If Single_Dur_Stat > (my_hwidth_old) Then
                    'unknown layout
                    mylabel = ""
                    mymeasure = e.Graphics.MeasureString(mylabel, myfont)
                    Single_Dur_Stat = mymeasure.Width
                End If
            End If

            ' The label is centred in the day cell at one third of the height. The separator at
            ' the cell's left boundary runs from one third of the height down to the bottom edge.
            mypw = my_hpoint + (my_hwidth_old / 2) - Single_Dur_Stat / 2
            'da allineare a sinistra ?
            myph = my_hwidth * 1 / 3
            e.Graphics.DrawString(mylabel, myfont, myBrush, mypw, myph)

            mypx = my_hwidth * 2 / 3
            mypt = 1

            e.Graphics.DrawLine(mypen, my_hpoint, _
            my_hwidth / 3, my_hpoint, my_hwidth / 3 + mypx)
            my_hpoint = my_hpoint + my_hwidth_old
        Loop

        ' The partial first day spans 0 to Single_From_Stat. Its label uses the origin's own date
        ' with the same fallbacks, measured against that narrower width, so a short leftover falls
        ' back sooner.
        my_hpoint = 0
        my_hwidth = pic_calendarioP.Height

        If mystyle = 0 Then
            mylabel = VB6.Format(TMP_GanttIni, myLongFormat)
            mymeasure = e.Graphics.MeasureString(mylabel, myfont)
            Single_Dur_Stat = mymeasure.Width
            If Single_Dur_Stat > (Single_From_Stat) Then
                'dd/mm/dd (meglio mmddyy)
                mylabel = VB6.Format(TMP_GanttIni, myShortFormat)
                mymeasure = e.Graphics.MeasureString(mylabel, myfont)
                Single_Dur_Stat = mymeasure.Width
            End If
            If Single_Dur_Stat > (Single_From_Stat) Then
                mylabel = VB6.Format(TMP_GanttIni, "dd")
                mymeasure = e.Graphics.MeasureString(mylabel, myfont)
                Single_Dur_Stat = mymeasure.Width
            End If
            If Single_Dur_Stat > (Single_From_Stat) Then
                'unknown layout
                mylabel = ""
                mymeasure = e.Graphics.MeasureString(mylabel, myfont)
                Single_Dur_Stat = mymeasure.Width
            End If
        End If
        'simile al classico 2007
        If mystyle = 1 Then
            mylabel = VB6.Format(TMP_GanttIni, "ddd (dd)")
            mymeasure = e.Graphics.MeasureString(mylabel, myfont)
            Single_Dur_Stat = mymeasure.Width
            If Single_Dur_Stat > (Single_From_Stat) Then
                '(ddd)
                mylabel = VB6.Format(TMP_GanttIni, "ddd")
                mymeasure = e.Graphics.MeasureString(mylabel, myfont)
                Single_Dur_Stat = mymeasure.Width
            End If
            If Single_Dur_Stat > (Single_From_Stat) Then
                mylabel = VB6.Format(TMP_GanttIni, "dd")
                mymeasure = e.Graphics.MeasureString(mylabel, myfont)
                Single_Dur_Stat = mymeasure.Width
            End If
            If Single_Dur_Stat > (Single_From_Stat) Then
                'unknown layout
                mylabel = ""
                mymeasure = e.Graphics.MeasureString(mylabel, myfont)
                Single_Dur_Stat = mymeasure.Width
            End If
        End If
        ' Centres the first label inside the partial cell rather than a full day.
        mypw = my_hpoint + (Single_From_Stat / 2) - Single_Dur_Stat / 2
        'da allineare a sinistra ?
        myph = my_hwidth * 1 / 3
        e.Graphics.DrawString(mylabel, myfont, myBrush, mypw, myph)

        mypx = 0
        mypt = pic_calendarioP.Width

        ' A horizontal rule at two thirds of the height spans the whole header, separating the day
        ' labels from the tick area below.
        e.Graphics.DrawLine(mypen, 0, my_hwidth * 2 / 3, _
        mypt, my_hwidth * 2 / 3)

        MyBr.Dispose()
        mypen.Dispose()
        myfont.Dispose()
        myBrush.Dispose()
    End Sub

#End Region

End Class
