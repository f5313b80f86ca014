' Draws the small bar symbols and the arrows that link two blocks, and runs the Gantt area's
' scroll, lock, clear and about buttons. Shape codes pick a polygon that either clips a picture
' box directly (FormeIni) or is painted into a bitmap through the scratch box picvirtualeS
' (FormeIniNew). The arrow buttons and the horizontal thumb scroll by shifting pic_gantt and
' pic_calendario together. The thumbs are then placed again from the new offsets by HS_posizione
' and VS_posizione. Most layout arithmetic is done in twips and converted back to pixels only when
' a Left or Top is assigned.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.Drawing
Partial Public Class ScProOCX
	Inherits System.Windows.Forms.ContainerControl
	
	'****************************************************************
	'**********Simulacro del controllo gantt*************
	'****************************************************************
	
	Private Sub FormeIniNew(ByRef shape As Short, ByRef Index As Short, ByRef IDbar As Short)
		
		Dim xraggio As Single
		Dim yraggio As Single
		Dim ncont As Short
		Dim arrCor() As POINTAPI
		Dim shapecateg As Short
		Dim dx As Short
		Dim shapecolor As Short
		
		
		' Builds the symbol for shape code shape on picstart(Index) by clipping the scratch box to
		' a polygon, filling that region into a new bitmap and handing the bitmap over. The tens
		' digit picks the polygon: 23 gives Int(2.3) = 2 and category 2, while codes below 10 or
		' from 50 up match no category and leave a blank image.
		shapecateg = CShort(Int(shape / 10))
		shapecolor = shape - Int(shape / 10)
		' With symbols turned off the method leaves before touching Tag or Image, so the box keeps
		' whatever symbol it had.
		If gint_GanttNoSymbol = 1 Then Exit Sub
		' Tag = 0 means "no symbol"; each category branch overwrites it with the shape code, and
		' the fill below tests it.
		picstart(Index).Tag = 0
		
		' The scratch box takes picstart's size, so the bitmap made from it fits the target box
		' pixel for pixel.
		With picvirtualeS
			.Image = Nothing
			.Width = picstart(Index).Width
			.Height = picstart(Index).Height
		End With
		
		' Category 1 is a pentagon pointing down: a flat top, sides down to half height, and a tip
		' at the bottom centre.
		If shapecateg = 1 Then
			ncont = 6
			dx = 2 * ncont
			ReDim arrCor(dx)
			picstart(Index).Tag = shape
			picvirtualeS.BorderStyle = System.Windows.Forms.BorderStyle.None
			
			' The width is set to the height, so every polygon fits a square whose side is the
			' client height, e.g. 12 by 12 for a 12-pixel box.
			yraggio = picvirtualeS.ClientRectangle.Height
			xraggio = yraggio
			
			
			arrCor(1).x = 0
			arrCor(1).y = 0
			
			arrCor(2).x = xraggio
			arrCor(2).y = 0
			
			arrCor(3).x = xraggio
			arrCor(3).y = yraggio / 2
			
			arrCor(4).x = xraggio / 2
			arrCor(4).y = yraggio
			
			arrCor(5).x = 0
			arrCor(5).y = yraggio / 2
			
			arrCor(6).x = 0
			arrCor(6).y = 0
			
			' The region clips the scratch box and is also the area filled into the bitmap below.
			picvirtualeS.Region = PolygonRegion(arrCor, dx)
			
			' Bar colours are stored as OLE colour numbers in MatBarre, so they are converted
			' before use.
			picvirtualeS.BackColor = ColorTranslator.FromOle(MatBarre(IDbar).BackColor)
			picvirtualeS.ForeColor = ColorTranslator.FromOle(MatBarre(IDbar).ForeColor)
			
		End If
		
		' Category 2 is the upward "house" pentagon: a peak at the top centre, the sides start at
		' half height, and the base is flat.
		If shapecateg = 2 Then
			ncont = 6
			dx = 2 * ncont
			ReDim arrCor(dx)
			picstart(Index).Tag = shape
			picvirtualeS.BorderStyle = System.Windows.Forms.BorderStyle.None
			yraggio = picvirtualeS.ClientRectangle.Height
			xraggio = yraggio
			arrCor(1).x = 0
			arrCor(1).y = yraggio / 2
			
			arrCor(2).x = xraggio / 2
			arrCor(2).y = 0
			
			arrCor(3).x = xraggio
			arrCor(3).y = yraggio / 2
			
			arrCor(4).x = xraggio
			arrCor(4).y = yraggio
			
			
			arrCor(5).x = 0
			arrCor(5).y = yraggio
			
			arrCor(6).x = 0
			arrCor(6).y = yraggio / 2
			
			picvirtualeS.Region = PolygonRegion(arrCor, dx)
			
			picvirtualeS.BackColor = ColorTranslator.FromOle(MatBarre(IDbar).BackColor)
			picvirtualeS.ForeColor = ColorTranslator.FromOle(MatBarre(IDbar).ForeColor)
			
		End If
		
		' Category 3 is a triangle pointing down, with its top edge along the top of the square
		' and its tip at the bottom centre.
		If shapecateg = 3 Then
			ncont = 4
			dx = 2 * ncont
			ReDim arrCor(dx)
			picstart(Index).Tag = shape
			picvirtualeS.BorderStyle = System.Windows.Forms.BorderStyle.None
			
			yraggio = picvirtualeS.ClientRectangle.Height
			xraggio = yraggio
			
			arrCor(1).x = 0
			arrCor(1).y = 0
			
			arrCor(2).x = xraggio
			arrCor(2).y = 0
			
			arrCor(3).x = xraggio / 2
			arrCor(3).y = yraggio
			
			arrCor(4).x = 0
			arrCor(4).y = 0
			
			picvirtualeS.Region = PolygonRegion(arrCor, dx)
			
			picvirtualeS.BackColor = ColorTranslator.FromOle(MatBarre(IDbar).BackColor)
			picvirtualeS.ForeColor = ColorTranslator.FromOle(MatBarre(IDbar).ForeColor)
			
		End If
		
		' Category 4 is a triangle pointing up, with its base along the bottom and its apex at the
		' top centre.
		If shapecateg = 4 Then
			ncont = 4
			dx = 2 * ncont
			ReDim arrCor(dx)
			picvirtualeS.BorderStyle = System.Windows.Forms.BorderStyle.None
			
			picstart(Index).Tag = shape
			yraggio = picvirtualeS.ClientRectangle.Height
			xraggio = yraggio
			
			arrCor(1).x = 0
			arrCor(1).y = yraggio
			arrCor(2).x = xraggio / 2
			arrCor(2).y = 0
			arrCor(3).x = xraggio
			arrCor(3).y = yraggio
			arrCor(4).x = 0
			arrCor(4).y = yraggio
			
			picvirtualeS.Region = PolygonRegion(arrCor, dx)
			
			picvirtualeS.BackColor = ColorTranslator.FromOle(MatBarre(IDbar).BackColor)
			picvirtualeS.ForeColor = ColorTranslator.FromOle(MatBarre(IDbar).ForeColor)
			
		End If
		
		' The shape, filled in the scratch box's back colour, becomes its image.
		picvirtualeS.Image = New Bitmap(picvirtualeS.Width, picvirtualeS.Height)
		' The fill runs only when a category matched, so an unknown code yields a transparent
		' blank bitmap.
		If CInt(picstart(Index).Tag) > 0 Then
			Using g As Graphics = Graphics.FromImage(picvirtualeS.Image), b As New SolidBrush(picvirtualeS.BackColor)
				g.FillRegion(b, picvirtualeS.Region)
			End Using
		End If
		' The next call gives the scratch box a fresh bitmap, so this one stays with
		' picstart(Index).
		picstart(Index).Image = picvirtualeS.Image
		
	End Sub
	
	''' <summary>
	''' The region of the polygon through points 1 to n, filled by the winding rule (fill mode 2).
	''' </summary>
	Private Function PolygonRegion(ByRef arrCor() As POINTAPI, ByVal n As Short) As Region
		' The caller's points are 1-based, while GDI+ wants a 0-based array, so point i goes into
		' slot i-1.
		Dim points(n - 1) As Point
		For i As Short = 1 To n
			points(i - 1) = New Point(arrCor(i).x, arrCor(i).y)
		Next
		' Under the winding rule, overlapping or repeated points do not punch holes into the
		' filled area.
		Dim path As New Drawing2D.GraphicsPath(Drawing2D.FillMode.Winding)
		path.AddPolygon(points)
		Return New Region(path)
	End Function
	
	''' <summary>
	''' Older variant of FormeIniNew that shapes picstart(Index) itself. It sets the Region and
	''' colours on the box, so only the polygon shows in the box's back colour and no bitmap is
	''' drawn. When no category matches, Tag becomes 0 but the Region from an earlier call is left
	''' in place.
	''' </summary>
	Private Sub FormeIni(ByRef shape As Short, ByRef Index As Short, ByRef IDbar As Short)
		
		Dim xraggio As Single
		Dim yraggio As Single
		
		Dim ncont As Short
		Dim arrCor() As POINTAPI
		Dim shapecateg As Short
		Dim dx As Short
		Dim shapecolor As Short
		
		
		shapecateg = CShort(Int(shape / 10))
		shapecolor = shape - Int(shape / 10)
		If gint_GanttNoSymbol = 1 Then Exit Sub
		
		With picstart(Index)
			.Tag = 0
			
			If shapecateg = 1 Then
				ncont = 6
				dx = 2 * ncont
				ReDim arrCor(dx)
				.Tag = shape
				.BorderStyle = System.Windows.Forms.BorderStyle.None
				
				yraggio = .ClientRectangle.Height
				xraggio = yraggio
				
				
				arrCor(1).x = 0
				arrCor(1).y = 0
				
				arrCor(2).x = xraggio
				arrCor(2).y = 0
				
				arrCor(3).x = xraggio
				arrCor(3).y = yraggio / 2
				
				arrCor(4).x = xraggio / 2
				arrCor(4).y = yraggio
				
				arrCor(5).x = 0
				arrCor(5).y = yraggio / 2
				
				arrCor(6).x = 0
				arrCor(6).y = 0
				
				' Assigning Region clips the control's visible and clickable area to the polygon.
				.Region = PolygonRegion(arrCor, dx)
				
				.BackColor = ColorTranslator.FromOle(MatBarre(IDbar).BackColor)
				.ForeColor = ColorTranslator.FromOle(MatBarre(IDbar).ForeColor)
				
			End If
			
			If shapecateg = 2 Then
				ncont = 6
				dx = 2 * ncont
				ReDim arrCor(dx)
				.Tag = shape
				.BorderStyle = System.Windows.Forms.BorderStyle.None
				yraggio = .ClientRectangle.Height
				xraggio = yraggio
				arrCor(1).x = 0
				arrCor(1).y = yraggio / 2
				
				arrCor(2).x = xraggio / 2
				arrCor(2).y = 0
				
				arrCor(3).x = xraggio
				arrCor(3).y = yraggio / 2
				
				arrCor(4).x = xraggio
				arrCor(4).y = yraggio
				
				
				arrCor(5).x = 0
				arrCor(5).y = yraggio
				
				arrCor(6).x = 0
				arrCor(6).y = yraggio / 2
				
				.Region = PolygonRegion(arrCor, dx)
				
				.BackColor = ColorTranslator.FromOle(MatBarre(IDbar).BackColor)
				.ForeColor = ColorTranslator.FromOle(MatBarre(IDbar).ForeColor)
				
			End If
			
			If shapecateg = 3 Then
				ncont = 4
				dx = 2 * ncont
				ReDim arrCor(dx)
				.Tag = shape
				.BorderStyle = System.Windows.Forms.BorderStyle.None
				
				yraggio = .ClientRectangle.Height
				xraggio = yraggio
				
				arrCor(1).x = 0
				arrCor(1).y = 0
				
				arrCor(2).x = xraggio
				arrCor(2).y = 0
				
				arrCor(3).x = xraggio / 2
				arrCor(3).y = yraggio
				
				arrCor(4).x = 0
				arrCor(4).y = 0
				
				.Region = PolygonRegion(arrCor, dx)
				
				.BackColor = ColorTranslator.FromOle(MatBarre(IDbar).BackColor)
				.ForeColor = ColorTranslator.FromOle(MatBarre(IDbar).ForeColor)
				
			End If
			
			If shapecateg = 4 Then
				ncont = 4
				dx = 2 * ncont
				ReDim arrCor(dx)
				.BorderStyle = System.Windows.Forms.BorderStyle.None
				
				.Tag = shape
				yraggio = .ClientRectangle.Height
				xraggio = yraggio
				
				arrCor(1).x = 0
				arrCor(1).y = yraggio
				arrCor(2).x = xraggio / 2
				arrCor(2).y = 0
				arrCor(3).x = xraggio
				arrCor(3).y = yraggio
				arrCor(4).x = 0
				arrCor(4).y = yraggio
				
				.Region = PolygonRegion(arrCor, dx)
				
				.BackColor = ColorTranslator.FromOle(MatBarre(IDbar).BackColor)
				.ForeColor = ColorTranslator.FromOle(MatBarre(IDbar).ForeColor)
				
			End If
			
		End With
		
	End Sub
	
	''' <summary>
	''' Draws an elbow arrow from block Sindex to block Tindex on the paint surface. The line runs
	''' from the source's right end, one sixth of the source height past its top or bottom edge,
	''' across to the target's left x, and then into the target. A two-stroke arrowhead sits where
	''' it meets the target.
	''' </summary>
	Private Sub showLinkNew(ByRef e As System.Windows.Forms.PaintEventArgs, ByRef Sindex As Short, ByRef Tindex As Short)
        Dim colore As New SolidBrush(Color.Black)
        Dim x1, y1, x2, y2 As Single
        Dim p As New Pen(System.Drawing.Color.Black)
        'verifica se il blocco corrente è sotto o sopra
        If pic_blocco(Tindex).Left >= pic_blocco(Sindex).Left + pic_blocco(Sindex).Width Then
            p.Color = System.Drawing.Color.Blue
        Else
            p.Color = System.Drawing.Color.Red
        End If
        ' Target higher than the source: the route leaves through the source's top edge and enters
        ' the target from below.
        If pic_blocco(Tindex).Top < pic_blocco(Sindex).Top Then
            y1 = pic_blocco(Sindex).Top
            ' The start is pulled inside by one pen width so the vertical stroke stays within the
            ' source's right edge.
            x1 = pic_blocco(Sindex).Left + pic_blocco(Sindex).Width - p.Width
            y2 = pic_blocco(Sindex).Top - pic_blocco(Sindex).Height / 6
            x2 = x1
            e.Graphics.DrawLine(p, x1, y1, x2, y2)
            y1 = y2
            x1 = pic_blocco(Tindex).Left
            e.Graphics.DrawLine(p, x2, y1, x1, y1)
            ' The vertical stroke runs from the target's bottom edge back up to the elbow height,
            ' which is still held in y2.
            y1 = pic_blocco(Tindex).Top + pic_blocco(Tindex).Height
            x2 = x1
            e.Graphics.DrawLine(p, x1, y1, x2, y2)
            ' Both strokes start at the entry point and end one sixth of the source height below
            ' it and to either side, forming a head pointing up; a source 30 high gives strokes of
            ' 5.
            y2 = y1 + pic_blocco(Sindex).Height / 6
            x2 = x1 - pic_blocco(Sindex).Height / 6
            e.Graphics.DrawLine(p, x1, y1, x2, y2)
            y2 = y1 + pic_blocco(Sindex).Height / 6
            x2 = x1 + pic_blocco(Sindex).Height / 6
            e.Graphics.DrawLine(p, x1, y1, x2, y2)
        Else
            ' Target level or lower: the route leaves from the source's bottom edge. For Top 100
            ' and Height 30 the elbow lies at 100 + 30*7/6 = 135.
            y1 = pic_blocco(Sindex).Top + pic_blocco(Sindex).Height
            x1 = pic_blocco(Sindex).Left + pic_blocco(Sindex).Width - p.Width
            y2 = pic_blocco(Sindex).Top + pic_blocco(Sindex).Height * 7 / 6
            x2 = x1
            e.Graphics.DrawLine(p, x1, y1, x2, y2)
            y1 = y2
            x1 = pic_blocco(Tindex).Left
            e.Graphics.DrawLine(p, x2, y1, x1, y1)
            y1 = pic_blocco(Tindex).Top
            x2 = x1
            e.Graphics.DrawLine(p, x1, y1, x2, y2)
            ' The head strokes now go upward from the target's top edge, so the arrow points down
            ' into the block.
            y2 = y1 - pic_blocco(Sindex).Height / 6
            x2 = x1 - pic_blocco(Sindex).Height / 6
            e.Graphics.DrawLine(p, x1, y1, x2, y2)
            y2 = y1 - pic_blocco(Sindex).Height / 6
            x2 = x1 + pic_blocco(Sindex).Height / 6
            e.Graphics.DrawLine(p, x1, y1, x2, y2)
        End If
        colore.Dispose()
        p.Dispose()
    End Sub
    Private Sub cmd_clear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmd_clear.Click
        Call GanttClear()
    End Sub
    ''' <summary>
    ''' Scrolls one step to the right in the way gint_GanttScrollMode selects, then places the
    ''' horizontal thumb again.
    ''' </summary>
    Private Sub cmd_des_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmd_des.Click
        Dim ascissa As Date
        Dim delta As Double

        ' Mode 0 only slides the chart picture by glng_passoC twips.
        If gint_GanttScrollMode = 0 Then
            Call gantt_des(glng_passoC)
        End If

        ' Mode 1 slides the picture and also tells asseX to step the axis forward.
        If gint_GanttScrollMode = 1 Then
            Call gantt_des(glng_passoC)
            Call asseX(1, #1/1/2000#)
        End If

        ' Mode 2 does not slide the picture; it moves the axis start forward by one chart width
        ' converted to minutes.
        If gint_GanttScrollMode = 2 Then
            delta = pic_gantt.Width
            ' zoom * mp converts pixels to minutes, e.g. 1440 pixels at 0.5 gives 720 minutes.
            ascissa = DateAdd(DateInterval.Minute, delta * (gsng_zoom * gsng_mp), gdat_GanttRef)
            Call asseX(2, ascissa)
        End If

        ' The thumb position is worked out again from the new pic_gantt.Left, whichever mode ran.
        Call HS_posizione()
    End Sub
    ''' <summary>
    ''' Slides the chart left by offset twips without letting its right edge pass pic_main's right
    ''' edge. With main 15000, chart 45000 and Left -28000, an offset of 3000 fails the test (-28000
    ''' &gt; -27000 is false), so Left is clamped to -30000.
    ''' </summary>
    Private Sub gantt_des(ByRef offset As Single)
        If VB6.PixelsToTwipsX(pic_gantt.Left) > VB6.PixelsToTwipsX(pic_main.Width) - VB6.PixelsToTwipsX(pic_gantt.Width) + offset Then
            pic_gantt.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(pic_gantt.Left) - offset)
            ' The calendar header follows the chart so the dates stay above their columns.
            pic_calendario.Left = pic_gantt.Left
        Else
            ' If the chart is wider than the viewport, the right edges are aligned; otherwise the
            ' chart is parked just right of the resource column.
            If VB6.PixelsToTwipsX(pic_gantt.Width) > VB6.PixelsToTwipsX(pic_main.Width) Then
                pic_gantt.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(pic_main.Width) - VB6.PixelsToTwipsX(pic_gantt.Width))
                pic_calendario.Left = pic_gantt.Left
            Else
                pic_gantt.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(pic_risorse.Width) + VB6.PixelsToTwipsX(pic_risorse.Left))
                pic_calendario.Left = pic_gantt.Left
            End If
        End If
    End Sub
    ''' <summary>
    ''' Scrolls the chart and resource column up by offset twips, which reveals rows further down.
    ''' Because offset is ByRef, a step that would push the thumb past the track is shortened in
    ''' place before it is used.
    ''' </summary>
    Private Sub gantt_basso(ByRef offset As Single)
        Dim temp As Single

        ' Predicts the vertical thumb's new top in twips. The scrolled distance after the step is
        ' scaled by track length (client height minus thumb minus 250) over chart height, with
        ' 1000 added.
        temp = 1000 + (VB6.PixelsToTwipsY(pic_calendario.Top) + offset + VB6.PixelsToTwipsY(pic_calendario.Height) + 100 - VB6.PixelsToTwipsY(pic_gantt.Top)) * (VB6.PixelsToTwipsY(pic_Vscroll.ClientRectangle.Height) - VB6.PixelsToTwipsY(Cmd_V.Height) - 250) / VB6.PixelsToTwipsY(pic_gantt.Height)

        If temp > VB6.PixelsToTwipsY(pic_Vscroll.ClientRectangle.Height) Then
            ' Solves the same formula backwards, so the step lands the predicted thumb top at the
            ' track height minus 1000.
            offset = (VB6.PixelsToTwipsY(pic_Vscroll.ClientRectangle.Height) - 1000) * VB6.PixelsToTwipsY(pic_gantt.Height) / (VB6.PixelsToTwipsY(pic_Vscroll.ClientRectangle.Height) - VB6.PixelsToTwipsY(Cmd_V.Height) - 250) - (VB6.PixelsToTwipsY(pic_calendario.Top) + VB6.PixelsToTwipsY(pic_calendario.Height) + 100 - VB6.PixelsToTwipsY(pic_gantt.Top))
        End If

        ' The move happens only if, afterwards, the chart bottom still lies more than half an
        ' offset below the calendar bottom plus 100. Otherwise nothing moves.
        If VB6.PixelsToTwipsY(pic_gantt.Top) > VB6.PixelsToTwipsY(pic_calendario.Top) + VB6.PixelsToTwipsY(pic_calendario.Height) + 100 - VB6.PixelsToTwipsY(pic_gantt.Height) + 1.5 * offset Then
            pic_gantt.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(pic_gantt.Top) - offset)
            pic_risorse.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(pic_risorse.Top) - offset)
        End If
    End Sub
    Private Sub cmd_giu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmd_giu.Click
        ' The thumb is placed from the new offsets after the scroll.
        Call gantt_basso(glng_passoR)
        Call VS_posizione()
    End Sub
    Private Sub cmd_H_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmd_H.MouseDown
        ' WinForms' MouseButtons.Left is &H100000, so the integer division gives 1, the old-style
        ' LeftButton value; Right gives 2.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

        ' The left button starts a thumb drag. The grab point is stored in twips relative to the
        ' thumb, and any other button cancels the drag.
        If Button = VB6.MouseButtonConstants.LeftButton Then
            gint_H = 1
            gsng_H = X
        Else
            gint_H = 0
        End If
    End Sub
    ''' <summary>
    ''' Places the horizontal thumb in proportion: scrolled distance times the free track, divided
    ''' by the scrollable width, offset by the left arrow. Scrolled 500 of 2000 with a 400 track
    ''' gives cmd_sin.Width + 100. When the chart exactly fills the view, the divisor 0 is replaced
    ''' by 1.
    ''' </summary>
    Private Sub HS_posizione()
        cmd_H.Left = cmd_sin.Width + (pic_risorse.Left + pic_risorse.Width - pic_gantt.Left) * (pic_Hscroll.ClientRectangle.Width - cmd_H.Width - cmd_des.Width - cmd_sin.Width) / _
                     (IIf(pic_gantt.Width - pic_main.Width + pic_risorse.Width <> 0, pic_gantt.Width - pic_main.Width + pic_risorse.Width, 1))
    End Sub
    ''' <summary>
    ''' Places the vertical thumb 250 twips down the track plus the scrolled distance below the
    ''' calendar, scaled by track length over chart height.
    ''' </summary>
    Private Sub VS_posizione()
        Cmd_V.Top = VB6.TwipsToPixelsY(250 + (VB6.PixelsToTwipsY(pic_calendario.Top) + VB6.PixelsToTwipsY(pic_calendario.Height) + 0 - VB6.PixelsToTwipsY(pic_gantt.Top)) * (VB6.PixelsToTwipsY(pic_Vscroll.ClientRectangle.Height) - VB6.PixelsToTwipsY(Cmd_V.Height) - 250) / VB6.PixelsToTwipsY(pic_gantt.Height))
    End Sub
    ''' <summary>
    ''' Drags the horizontal thumb and scrolls the chart by the matching amount.
    ''' </summary>
    Private Sub cmd_H_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmd_H.MouseMove
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

        If gint_H = 1 Then
            Dim xspostamento As Single
            ' X is measured from the thumb, which moves with the mouse, so the distance from the
            ' grab point is the pending move and gsng_H never needs updating.
            xspostamento = X - gsng_H

            ' Moves under 50 twips are ignored, which keeps small jitter from redrawing the chart.
            If Math.Abs(xspostamento) < 50 Then Exit Sub

            ' Clamps the move so the thumb stays between 250 twips from the left and 750 twips
            ' short of the right of the scroll bar.
            If VB6.PixelsToTwipsX(cmd_H.Left) + xspostamento < 250 Then xspostamento = 250 - VB6.PixelsToTwipsX(cmd_H.Left)

            If VB6.PixelsToTwipsX(cmd_H.Left) + xspostamento > VB6.PixelsToTwipsX(pic_Hscroll.ClientRectangle.Width) - 750 Then xspostamento = VB6.PixelsToTwipsX(pic_Hscroll.ClientRectangle.Width) - 750 - VB6.PixelsToTwipsX(cmd_H.Left)

            ' The thumb move is scaled by scrollable width over usable track (track minus thumb
            ' minus 500), so a full sweep of the thumb covers the whole chart.
            If (xspostamento < 0) Then
                Call gantt_sin(-xspostamento * (VB6.PixelsToTwipsX(pic_gantt.Width) - VB6.PixelsToTwipsX(pic_main.Width) + VB6.PixelsToTwipsX(pic_risorse.Width)) / (VB6.PixelsToTwipsX(pic_Hscroll.ClientRectangle.Width) - VB6.PixelsToTwipsX(cmd_H.Width) - 500))
            End If

            If (xspostamento > 0) Then
                Call gantt_des(xspostamento * (VB6.PixelsToTwipsX(pic_gantt.Width) - VB6.PixelsToTwipsX(pic_main.Width) + VB6.PixelsToTwipsX(pic_risorse.Width)) / (VB6.PixelsToTwipsX(pic_Hscroll.ClientRectangle.Width) - VB6.PixelsToTwipsX(cmd_H.Width) - 500))
            End If

            pic_main.Refresh()

            ' When the chart is narrower than the viewport, the chart does not scroll, so the
            ' thumb stays put too.
            If VB6.PixelsToTwipsX(pic_gantt.Width) < VB6.PixelsToTwipsX(pic_main.Width) Then xspostamento = 0

            cmd_H.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(cmd_H.Left) + xspostamento)

            pic_Hscroll.Refresh()
        End If
    End Sub
    Private Sub cmd_H_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmd_H.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

        ' Ends the drag, so later mouse moves no longer scroll the chart.
        gint_H = 0
    End Sub
    Private Sub cmd_info_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmd_info.Click
        Dim f As New frmAbout

        ' The about box is modal; it is disposed once the user closes it.
        f.ShowDialog()
        f.Dispose()
    End Sub
    Private Sub cmd_lock_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmd_lock.Click
        ' Toggles the lock. When locked, pic_gantt refuses drops, and the button's image and
        ' tooltip show what the next click will do.
        If Me.GanttLock = 1 Then
            Me.GanttLock = 0
            cmd_lock.Image = pic_unlock.Image
            ToolTip1.SetToolTip(cmd_lock, "Lock blocks")
            pic_gantt.AllowDrop = True
        Else
            Me.GanttLock = 1
            cmd_lock.Image = pic_lock.Image
            ToolTip1.SetToolTip(cmd_lock, "Unlock blocks")
            pic_gantt.AllowDrop = False
        End If
    End Sub
    Private Sub cmd_print_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmd_print.Click
        MsgBox("Not supported in demo version")
    End Sub
    ''' <summary>
    ''' Scrolls one step to the left, mirroring cmd_des_Click, then places the horizontal thumb
    ''' again.
    ''' </summary>
    Private Sub cmd_sin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmd_sin.Click
        Dim ascissa As Date
        Dim delta As Double

        If gint_GanttScrollMode = 0 Then
            Call gantt_sin(glng_passoC)
        End If

        If gint_GanttScrollMode = 1 Then
            Call gantt_sin(glng_passoC)
            Call asseX(-1, #1/1/2000#)
        End If

        ' In mode 2 it steps back only while the axis start lies after GanttIni, so it never
        ' scrolls before the chart's first date.
        If gint_GanttScrollMode = 2 AndAlso GanttIni < gdat_GanttRef Then
            ' Minutes back to GanttIni as pixels, capped at one frame, e.g. 600 minutes at 0.5
            ' gives 1200 pixels; a frame of 1000 steps back 500 minutes.
            delta = DateDiff(DateInterval.Minute, GanttIni, gdat_GanttRef, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) / (gsng_zoom * gsng_mp)
            If delta > glng_frame Then delta = glng_frame
            ascissa = DateAdd(DateInterval.Minute, -delta * (gsng_zoom * gsng_mp), gdat_GanttRef)
            Call asseX(-2, ascissa)
        End If

        ' The thumb follows the new chart position in every mode.
        Call HS_posizione()
    End Sub

End Class
