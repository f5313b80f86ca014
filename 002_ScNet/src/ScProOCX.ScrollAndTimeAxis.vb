' Scrolls and repages the Gantt chart's time axis, and loads a demo schedule. gantt_sin and
' gantt_alto shift pic_gantt sideways or vertically by a twip offset and clamp it against the
' resource column or the calendar strip. They also move the calendar or resource picture along
' with the chart, so headers stay aligned with it. asseX decides whether a scroll or zoom has run
' past the drawn frame; if so, it resizes pic_gantt, moves gdat_GanttRef to the new frame start
' and calls Zoom to redraw. demoStd fills the control with resources, bar styles, non-working
' entries, tasks and links.
Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class ScProOCX
	Inherits System.Windows.Forms.ContainerControl
	
	''' <summary>
	''' Moves the chart only while its left edge is left of the right edge of pic_sfondoRis. The new
	''' left is capped at the right edge of pic_risorse. Example: the resource column ends at 3000
	''' twips, the chart left is at 2800 and the offset is 500, so the result is 3000, not 3300.
	''' </summary>
	Private Sub gantt_sin(ByRef offset As Single)
		If VB6.PixelsToTwipsX(pic_gantt.Left) < VB6.PixelsToTwipsX(pic_sfondoRis.Left) + VB6.PixelsToTwipsX(pic_sfondoRis.Width) Then
			If VB6.PixelsToTwipsX(pic_gantt.Left) + offset > VB6.PixelsToTwipsX(pic_risorse.Left) + VB6.PixelsToTwipsX(pic_risorse.Width) Then
				pic_gantt.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(pic_risorse.Left) + VB6.PixelsToTwipsX(pic_risorse.Width)))
			Else
				pic_gantt.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(pic_gantt.Left) + offset)
			End If
			pic_calendario.Left = pic_gantt.Left
		End If
	End Sub
	''' <summary>
	''' Vertical counterpart of gantt_sin: the chart top is capped at the bottom of pic_calendario,
	''' and pic_risorse.Top follows so resource rows stay level with their bars.
	''' </summary>
	Private Sub gantt_alto(ByRef offset As Single)
		If VB6.PixelsToTwipsY(pic_gantt.Top) < VB6.PixelsToTwipsY(pic_calendario.Top) + VB6.PixelsToTwipsY(pic_calendario.Height) + 0 Then
			If VB6.PixelsToTwipsY(pic_gantt.Top) + offset > VB6.PixelsToTwipsY(pic_calendario.Top) + VB6.PixelsToTwipsY(pic_calendario.Height) + 0 Then
				pic_gantt.Top = VB6.TwipsToPixelsY((VB6.PixelsToTwipsY(pic_calendario.Top) + VB6.PixelsToTwipsY(pic_calendario.Height) + 0))
			Else
				pic_gantt.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(pic_gantt.Top) + offset)
			End If
			pic_risorse.Top = pic_gantt.Top
		End If
	End Sub
	Private Sub cmd_su_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmd_su.Click
		' Shifts the chart by one glng_passoR step, then calls VS_posizione once the move is done.
		gantt_alto(CSng(glng_passoR))
		VS_posizione()
	End Sub
	''' <summary>
	''' sposta selects the case: 1 and -1 page forward or back when a scroll reaches the end of the
	''' drawn frame, and 2 and -2 repage around Newdate. Newdate's default of 1/1/2000 means no date
	''' was given, so the 2 and -2 checks only run when a date is passed.
	''' </summary>
	Private Sub asseX(ByRef sposta As Short, Optional ByRef Newdate As Date = #1/1/2000#)
		Dim mustPage As Short
		Dim newframe As Double
		Dim olddate, oldFrameStart As Date
		'7 se siamo in scrolling prg
		If gint_GanttScrollMode = 0 Then Exit Sub
		mustPage = 0
		Dim windowEnd As Date
		' windowEnd is the end of the whole window, glng_GanttWin days after gdat_GanttIni.
		windowEnd = DateAdd(DateInterval.Day, glng_GanttWin, gdat_GanttIni)
		If glng_GanttWin = 0 Then Exit Sub
		Dim visibleWidth As Double
		visibleWidth = VB6.PixelsToTwipsX(pic_main.Width) - VB6.PixelsToTwipsX(pic_risorse.Width)
		Dim chartRight As Double
		chartRight = VB6.PixelsToTwipsX(pic_gantt.Left) + VB6.PixelsToTwipsX(pic_gantt.Width) - VB6.PixelsToTwipsX(pic_risorse.Width)
		' Forward paging is needed when the chart's right edge has come inside the visible width
		' and the frame still ends before the window end.
		If visibleWidth > chartRight - 1 And sposta = 1 Then
			If GanttFrameEnd < windowEnd Then
				mustPage = 1
			End If
		End If
		' Backward paging is needed when the chart's left edge sits at or right of the resource
		' column and the frame starts after GanttIni.
		If VB6.PixelsToTwipsX(pic_gantt.Left) >= VB6.PixelsToTwipsX(pic_risorse.Width) - 1 And sposta = -1 Then
			If DateDiff(DateInterval.Minute, GanttIni, GanttFrameStart) > 0 Then
				mustPage = 1
			End If
		End If
		If Newdate <> #1/1/2000# Then
			If sposta = 2 Then 'zoom
				If Newdate < windowEnd Then mustPage = 1
			End If
			If sposta = -2 Then
				If DateDiff(DateInterval.Minute, GanttIni, Newdate) >= 0 Then mustPage = 1
			End If
		End If
		If mustPage = 0 Then Exit Sub
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		' Centres the framing label over pic_main; the DoEvents call lets it paint before the
		' redraw starts.
		lbl_framing.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(pic_main.Top) + VB6.PixelsToTwipsY(pic_main.Height) / 2 - VB6.PixelsToTwipsY(lbl_framing.Height) / 2)
		lbl_framing.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(pic_main.Left) + VB6.PixelsToTwipsX(pic_main.Width) / 2 - VB6.PixelsToTwipsX(lbl_framing.Width) / 2)
		lbl_framing.Visible = True 'comunichiamo all'utente in pratica metà secondo
		System.Windows.Forms.Application.DoEvents() 'refresh della label
		' The new width is the minutes from the frame start to the window end, divided by minutes
		' per width unit (gsng_zoom * gsng_mp). Example: a 30-day window is 43200 minutes, and a
		' frame starting 10 days in leaves 28800. At 2 minutes per unit that gives 14400, which is
		' then capped at glng_frame.
		If sposta = 1 Then
			newframe = DateDiff(DateInterval.Minute, GanttFrameStart, DateAdd(DateInterval.Day, glng_GanttWin, GanttIni)) / (gsng_zoom * gsng_mp)
		End If
		If sposta = -1 Then
			' Both dates are read here, before gdat_GanttRef is reassigned and the width changes
			' further down.
			olddate = GanttFrameEnd   'le due date vanno prese insieme!
			oldFrameStart = GanttFrameStart
			' Backward paging sizes the frame from GanttIni up to the old frame end.
			newframe = DateDiff(DateInterval.Minute, GanttIni, olddate) / (gsng_zoom * gsng_mp)
		End If
		If sposta = 2 Then      'zoom

			newframe = DateDiff(DateInterval.Minute, Newdate, DateAdd(DateInterval.Day, glng_GanttWin, GanttIni)) / (gsng_zoom * gsng_mp)
		End If
		If sposta = -2 Then
			newframe = DateDiff(DateInterval.Minute, Newdate, DateAdd(DateInterval.Day, glng_GanttWin, GanttIni)) / (gsng_zoom * gsng_mp)
		End If
		If newframe > glng_frame Then newframe = glng_frame
		Dim oldbox As Date
		' oldbox is the reference date before repaging, or gdat_GanttIni when no reference has
		' been set.
		If gdat_GanttRef <> #1/1/2000# Then
			oldbox = gdat_GanttRef
		Else
			oldbox = gdat_GanttIni
		End If
		Using g As Graphics = Me.pic_gantt.CreateGraphics
			g.Clear(pic_gantt.BackColor)
		End Using
		' pic_main stays hidden until Zoom has redrawn at the new size.
		pic_main.Visible = False
		pic_gantt.Width = newframe
		pic_calendario.Width = pic_gantt.Width
		pic_calendarioP.Width = pic_gantt.Width
		' The date under the resource column's right edge becomes the new reference. It is oldbox
		' plus the chart's offset left of that edge, times minutes per unit. Example: with Left at
		' -400, the resource column spanning 0 to 200 and 2 minutes per unit, the offset is 600,
		' giving oldbox plus 1200 minutes.
		If sposta = 1 Then
			gdat_GanttRef = DateAdd(DateInterval.Minute, ( _
			- pic_gantt.Left + pic_risorse.Width + pic_risorse.Left) * (gsng_zoom * gsng_mp), oldbox)
			pic_gantt.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(pic_risorse.Left) + VB6.PixelsToTwipsX(pic_risorse.Width))
			pic_calendario.Left = pic_gantt.Left
		End If
		' In both zoom cases Newdate becomes the frame start and is placed at the resource
		' column's right edge.
		If sposta = 2 Then 'zoom
			gdat_GanttRef = Newdate
			pic_gantt.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(pic_risorse.Left) + VB6.PixelsToTwipsX(pic_risorse.Width))
			pic_calendario.Left = pic_gantt.Left
		End If
		' The reference is set back one full frame width from the old end, so the resized frame
		' ends where the old one did.
		If sposta = -1 Then
			gdat_GanttRef = DateAdd(DateInterval.Minute, -pic_gantt.Width * (gsng_zoom * gsng_mp), olddate)
			' The old frame start lands exactly on the right edge of the resource
			' column after the resize.
			pic_gantt.Left = pic_risorse.Left + pic_risorse.Width _
			 - (DateDiff(DateInterval.Minute, gdat_GanttRef, oldFrameStart) / (gsng_zoom * gsng_mp))


			pic_calendario.Left = pic_gantt.Left
		End If
		If sposta = -2 Then
			gdat_GanttRef = Newdate
			pic_gantt.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(pic_risorse.Left) + VB6.PixelsToTwipsX(pic_risorse.Width))
			pic_calendario.Left = pic_gantt.Left
		End If
		' Zoom(0) redraws with the new reference and width, before the cursor, label and panel are
		' restored.
		Zoom(CShort(0))

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		lbl_framing.Visible = False
		pic_main.Visible = True
	End Sub
	''' <summary>
	''' Builds a demo starting today: a 30-day window with scroll mode 0, four resources, two bar
	''' styles, non-working entries, seven tasks and two links.
	''' </summary>
	Private Sub demoStd()
		GanttClear()
		' All dates are offsets from this single Now snapshot, so tasks and non-working entries
		' keep fixed distances from each other.
		Dim appo As Date = Now
		Dim lv_frame As Double = Nothing
		gint_profile = 10
		GanttIni = Today
		GanttWin = 30
		GanttDayLine = 1
		GanttScrollMode = 0
		NwMode = 1
		gint_GanttToolTip = 1
		gint_GanttNoSymbol = 0
		GanttMode = 3
		GanttPanel = 2
		gint_GanttGrad = 1
		ResHeight = 500
		Dim AP1 As Short
		AP1 = ResAdd(1, "id1", "Engraving", "INC")
		AP1 = ResAdd(2, "id2", "Press 1", "STA")
		AP1 = ResAdd(3, "id3", "Press 2", "STA")
		AP1 = ResAdd(4, "id4", "Binding", "ALL")
		ResPrimaryDur(1) = 1
		ResSecondaryDur(1) = 0.5
		ResPrimaryDur(2) = 0
		ResPrimaryDur(3) = 0
		ResPrimaryDur(4) = 0
		AP1 = BarAdd(1, "id1", "Prima Barra", RGB(0, 0, 0), RGB(255, 0, 0), 0, 70, 10, "Arial", 8, 0, 0)
		AP1 = BarAdd(2, "id2", "Seconda Barra", RGB(0, 0, 255), RGB(255, 255, 0), 18, 70, 30, "Times New Roman", 8, 0, 1)
		AP1 = NwAdd(1, DateAdd(DateInterval.Minute, 2000, appo), 4, 0, "Sciopero")

		AP1 = NwAdd(2, DateAdd(DateInterval.Minute, 2000, appo), 4, 0, "Sciopero")
		AP1 = NwAdd(3, DateAdd(DateInterval.Minute, 2000, appo), 4, 0, "Sciopero")

		' A second entry on resource 3 starts 300 minutes after the one it shares with resources 1
		' and 2.
		AP1 = NwAdd(3, DateAdd(DateInterval.Minute, 300, DateAdd(DateInterval.Minute, 2000, appo)), 5, 0, "Sciopero")

		Dim bar As String
		bar = "Engraving"
		AP1 = TbAdd(1, "id1", "64 Voyager", 1, DateAdd(DateInterval.Minute, 100, appo), DateAdd(DateInterval.Day, 10, appo), 5, 1, 1, bar)
		AP1 = TbAdd(2, "id1", "48 Dreams", 1, DateAdd(DateInterval.Minute, 500, appo), DateAdd(DateInterval.Day, 10, appo), 5, 1, 1, bar)
		AP1 = TbAdd(3, "id1", "36 Dreams", 1, DateAdd(DateInterval.Minute, 900, appo), DateAdd(DateInterval.Day, 10, appo), 5, 1, 2, bar)
		bar = "Press"
		AP1 = TbAdd(4, "id1", "64 Voyager", 2, DateAdd(DateInterval.Minute, 600, appo), DateAdd(DateInterval.Day, 10, appo), 18, 1, 1, bar)
		AP1 = TbAdd(5, "id1", "48 Dreams", 2, DateAdd(DateInterval.Minute, 1000, appo), DateAdd(DateInterval.Day, 10, appo), 18, 1, 1, bar)
		AP1 = TbAdd(6, "id1", "36 Dreams", 2, DateAdd(DateInterval.Minute, 2800, appo), DateAdd(DateInterval.Day, 10, appo), 8, 1, 1, bar)
		bar = "Binding"
		AP1 = TbAdd(7, "id1", "64 Voyager", 4, DateAdd(DateInterval.Minute, 2900, appo), DateAdd(DateInterval.Day, 10, appo), 160 / 6, 1, 1, bar)

		' The links chain the three 64 Voyager tasks across engraving, press and binding;
		' GanttLink is set to 1 before LinkShow(0) is called.
		LinkAdd(1, 4)
		LinkAdd(4, 7)
		GanttLink = 1
		LinkShow(0)
	End Sub
End Class
