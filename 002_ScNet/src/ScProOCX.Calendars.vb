' Draws the Gantt time scale and chart background, and places task blocks on the time axis. Every
' x coordinate is the number of minutes since a reference date, divided by gsng_zoom * gsng_mp.
' The reference date is gdat_GanttRef, or gdat_GanttIni when gdat_GanttRef holds the #1/1/2000#
' sentinel. calendarioM and calendarioW paint the month or week header into pic_calendarioP, and
' calendarioM uses giorniMese for month widths. finestraPaint sizes the chart controls, paints
' non-working periods, row lines, day lines and link arrows, then calls timeStrip to place the
' current-time marker. TbRedim places one block and stretches its width across the non-working
' periods of its resource.
Option Explicit On
Imports System
Imports Microsoft.VisualBasic.PowerPacks
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class ScProOCX
    Inherits System.Windows.Forms.ContainerControl

    ''' <summary>
    ''' Returns the number of days in the month of mydate. February has 29 days when the year
    ''' divides evenly by 4, so 2024 gives 29 and 2023 gives 28.
    ''' </summary>
    Private Function giorniMese(ByRef mydate As Date) As Integer
        Dim mydays, mymonth As Short
        mymonth = Month(mydate)
        If mymonth = 1 _
         Or mymonth = 3 _
         Or mymonth = 5 _
         Or mymonth = 7 _
         Or mymonth = 8 _
         Or mymonth = 10 _
         Or mymonth = 12 Then
            mydays = 31
        ElseIf mymonth = 4 _
         Or mymonth = 6 _
         Or mymonth = 9 _
         Or mymonth = 11 Then
            mydays = 30
        ElseIf mymonth = 2 Then
            If Year(mydate) / 4 = Int(Year(mydate) / 4) Then
                mydays = 29
            Else
                mydays = 28
            End If
        End If
        giorniMese = mydays
    End Function
    ''' <summary>
    ''' Paints the month header in two parts. First it draws a label and a tick for each month that
    ''' starts inside pic_calendarioP. Then it labels the partly visible first month and draws a
    ''' horizontal divider at one third of the strip height.
    ''' </summary>
    Private Sub calendarioM(ByRef mystyle As Short, ByRef e As System.Windows.Forms.PaintEventArgs)
        Dim myyext As New SolidBrush(pic_calendarioP.ForeColor)
        Dim myleft, myyear, mywidth, mydayWidth As Single
        Dim mydays, myi, myindex As Integer
        Dim mydate As Date

        Dim myStringOut As String
        Dim mox, moy, myx, myy As Single
        Dim bluePen As New System.Drawing.Pen(pic_calendarioP.ForeColor)
        Dim blueBrush As SolidBrush
        Dim blueFont As Font

        Dim size As New SizeF
        blueFont = New Font(Me.Font, FontStyle.Regular)
        blueBrush = New SolidBrush(pic_calendarioP.ForeColor)

        If gdat_GanttRef <> #1/1/2000# Then
            mydate = gdat_GanttRef
        Else
            mydate = gdat_GanttIni
        End If

        mydays = giorniMese(mydate)
        ' This is the width of a whole month in pixels. For example, with gsng_zoom * gsng_mp = 60
        ' (one pixel per hour), a 30-day month is 1440 * 30 / 60 = 720 pixels wide.
        mydayWidth = 1440 * mydays / (gsng_zoom * gsng_mp)
        ' Pixels from the start of the reference date's month to the reference date. For the 11th
        ' at 12:00 on the scale above, this is (10 * 1440 + 720) / 60 = 252.
        myleft = ((DateAndTime.Day(mydate) - 1) * 60 * 24 + Hour(mydate) * 60 + Minute(mydate)) / (gsng_zoom * gsng_mp)
        myindex = Int(myleft / mydayWidth)

        ' Width still visible of the first month, which is also the x where the next month begins:
        ' 720 - 252 = 468 in the example. myindex is 0 here because the offset is always shorter
        ' than one month.
        myleft = mydayWidth - (myleft - myindex * mydayWidth)

        myx = myleft
        mywidth = pic_calendarioP.Height

        myStringOut = VB6.Format(mydate, "dd/mm/yy")
        ' Each pass handles the month that lies myi months after the reference date, whose left
        ' edge is myx. The width is recomputed for each month so that 28- to 31-day months stay
        ' aligned.
        While myx < pic_calendarioP.Width
            myi = myi + 1
            myStringOut = VB6.Format(DateAdd(DateInterval.Month, myi, mydate), "mmmm yyyy")
            size = e.Graphics.MeasureString(myStringOut, blueFont)
            myyear = size.Width
            mydayWidth = 1440 * giorniMese(DateAdd(DateInterval.Month, myi, mydate)) / (gsng_zoom * gsng_mp)
            ' The label shrinks step by step: full month name and year, then abbreviated name,
            ' then month number, then nothing. The first form that fits within the month's width
            ' is kept.
            If myyear > mydayWidth Then
                myStringOut = VB6.Format(DateAdd(DateInterval.Month, myi, mydate), "mmm")
                size = e.Graphics.MeasureString(myStringOut, blueFont)
                myyear = size.Width
            End If
            If myyear > mydayWidth Then
                myStringOut = VB6.Format(DateAdd(DateInterval.Month, myi, mydate), "mm")
                size = e.Graphics.MeasureString(myStringOut, blueFont)
                myyear = size.Width
            End If
            If myyear > mydayWidth Then
                myStringOut = ""
                size = e.Graphics.MeasureString(myStringOut, blueFont)
                myyear = size.Width
            End If

            ' Centers the label over the month and draws the month boundary tick down to one third
            ' of the strip height.
            mox = myx + mydayWidth / 2 - myyear / 2
            moy = 0
            e.Graphics.DrawString(myStringOut, blueFont, blueBrush, mox, moy)
            mox = myx
            moy = 0
            myy = mywidth / 3
            e.Graphics.DrawLine(bluePen, mox, 0, mox, myy)
            myx = myx + mydayWidth
        End While

        ' The first, partly visible month spans 0 to myleft, so its label is fitted against myleft
        ' instead of a full month width.
        myx = 0
        mywidth = pic_calendarioP.Height
        myStringOut = VB6.Format(mydate, "mmmm yyyy")
        size = e.Graphics.MeasureString(myStringOut, blueFont)
        myyear = size.Width
        If myyear > myleft Then
            myStringOut = VB6.Format(mydate, "mmm")
            size = e.Graphics.MeasureString(myStringOut, blueFont)
            myyear = size.Width
        End If
        If myyear > myleft Then
            myStringOut = VB6.Format(mydate, "mm")
            size = e.Graphics.MeasureString(myStringOut, blueFont)
            myyear = size.Width
        End If
        If myyear > myleft Then
            myStringOut = ""
            size = e.Graphics.MeasureString(myStringOut, blueFont)
            myyear = size.Width
        End If

        mox = myx + myleft / 2 - myyear / 2
        moy = 0
        e.Graphics.DrawString(myStringOut, blueFont, blueBrush, mox, moy)
        mox = pic_calendarioP.Width
        moy = mywidth / 3
        ' Divider that separates the label row from the rest of the strip.
        e.Graphics.DrawLine(bluePen, 0, moy, mox, moy)

        myyext.Dispose()
        bluePen.Dispose()
        blueFont.Dispose()
        blueBrush.Dispose()
    End Sub
    ''' <summary>
    ''' Paints the week header the same way calendarioM paints months. Cells are a fixed seven days
    ''' wide, start on Mondays, and are labeled with the week number and month.
    ''' </summary>
    Private Sub calendarioW(ByRef mystyle As Short, ByRef e As System.Windows.Forms.PaintEventArgs)
        Dim myyext As New SolidBrush(pic_calendarioP.ForeColor)
        Dim myleft, myyear, mywidth, myDayWidth As Single
        Dim mydays As Integer, myindex As Integer, myi As Integer
        Dim mydate As Date

        Dim myStringOut As String
        Dim mox, moy, myx, myy As Single
        Dim bluePen As New System.Drawing.Pen(pic_calendarioP.ForeColor)
        Dim blueBrush As SolidBrush
        Dim blueFont As Font

        Dim size As New SizeF
        blueFont = New Font(Me.Font, FontStyle.Regular)
        blueBrush = New SolidBrush(pic_calendarioP.ForeColor)

        If gdat_GanttRef <> #1/1/2000# Then
            mydate = gdat_GanttRef
        Else
            mydate = gdat_GanttIni
        End If

        mydays = 7
        mydayWidth = 1440 * mydays / (gsng_zoom * gsng_mp)
        ' With Sunday as the first day, Weekday returns 2 for Monday, so the offset is counted
        ' from Monday 00:00. A Sunday reference date gives a negative offset.
        myleft = ((Weekday(mydate, FirstDayOfWeek.Sunday) - 2) * 60 * 24 + Hour(mydate) * 60 + Minute(mydate)) / (gsng_zoom * gsng_mp)
        ' Int rounds down, so a Sunday offset gives myindex = -1. myleft then becomes the time
        ' left until Monday 00:00: Sunday 10:00 gives 840 minutes of pixels. On other days myindex
        ' is 0.
        myindex = Int(myleft / mydayWidth)

        myleft = mydayWidth - (myleft - myindex * mydayWidth)

        myx = myleft
        mywidth = pic_calendarioP.Height

        myStringOut = VB6.Format(mydate, "dd/mm/yy")
        While myx < pic_calendarioP.Width
            ' Each pass labels the week that starts at myx, using a date seven days further on
            ' than the previous pass.
            myi = myi + 7
            myStringOut = VB6.Format(DateAdd(DateInterval.Day, myi, mydate), "ww (mmm)")
            size = e.Graphics.MeasureString(myStringOut, blueFont)
            myyear = size.Width
            ' The label falls back from "ww (mmm)" to "ww (m)" to "ww" to empty, using the same
            ' fit test as the month header.
            If myyear > mydayWidth Then
                myStringOut = VB6.Format(DateAdd(DateInterval.Day, myi, mydate), "ww (m)")
                size = e.Graphics.MeasureString(myStringOut, blueFont)
                myyear = size.Width
            End If
            If myyear > mydayWidth Then
                myStringOut = VB6.Format(DateAdd(DateInterval.Day, myi, mydate), "ww")
                size = e.Graphics.MeasureString(myStringOut, blueFont)
                myyear = size.Width
            End If
            If myyear > mydayWidth Then
                myStringOut = ""
                size = e.Graphics.MeasureString(myStringOut, blueFont)
                myyear = size.Width
            End If
            mox = myx + mydayWidth / 2 - myyear / 2
            moy = 0
            e.Graphics.DrawString(myStringOut, blueFont, blueBrush, mox, moy)
            myy = mywidth / 3
            e.Graphics.DrawLine(bluePen, myx, 0, myx, mywidth / 3)
            myx = myx + mydayWidth
        End While

        ' Labels the partly visible first week, fitted into the span from 0 to myleft.
        myx = 0
        mywidth = pic_calendarioP.Height
        myStringOut = VB6.Format(mydate, "ww (mmm)")
        size = e.Graphics.MeasureString(myStringOut, blueFont)
        myyear = size.Width
        If myyear > myleft Then
            myStringOut = VB6.Format(mydate, "ww (m)")
            size = e.Graphics.MeasureString(myStringOut, blueFont)
            myyear = size.Width
        End If
        If myyear > myleft Then
            myStringOut = VB6.Format(mydate, "ww")
            size = e.Graphics.MeasureString(myStringOut, blueFont)
            myyear = size.Width
        End If
        If myyear > myleft Then
            myStringOut = ""
            size = e.Graphics.MeasureString(myStringOut, blueFont)
            myyear = size.Width
        End If

        mox = myx + myleft / 2 - myyear / 2
        moy = 0
        e.Graphics.DrawString(myStringOut, blueFont, blueBrush, mox, moy)
        mox = pic_calendarioP.Width
        moy = 0
        e.Graphics.DrawLine(bluePen, 0, mywidth / 3, mox, mywidth / 3)

        myyext.Dispose()
        bluePen.Dispose()
        blueFont.Dispose()
        blueBrush.Dispose()
    End Sub

    ''' <summary>
    ''' Only invalidates pic_gantt; the drawing itself happens when its paint is processed.
    ''' </summary>
    Private Sub finestra()

        pic_gantt.Invalidate()

    End Sub

    ''' <summary>
    ''' Paints the chart background into e. When a window length is set, it resizes the chart and
    ''' both calendar strips, then draws non-working periods, row lines and optional day lines. Link
    ''' arrows and the time marker are handled even when no window is set.
    ''' </summary>
    Private Sub finestraPaint(ByRef e As System.Windows.Forms.PaintEventArgs)

        Dim mywinwidth As Double ' serve per stabilire la larghezza dell'area bianca
        Dim myi As Short
        Dim myindex1, myindex2, mytb, nl, nb As Short
        Dim mytb1 As Short
        Dim mydate As Date

        'VERIFICO CHE SI DEBBA MOSTRARE ANCHE IL TEMPO INNATTIVO

        Dim myFillBrush As SolidBrush = New SolidBrush(Color.Black)

        Dim x, y, w, h As Single

        ' Create pen.
        Dim myPen As New System.Drawing.Pen(Color.Black)
        If gdat_GanttRef <> #1/1/2000# Then
            mydate = gdat_GanttRef
        Else
            mydate = gdat_GanttIni
        End If

        If glng_GanttWin <> 0 Then
            ' Window width in pixels, from the reference date to glng_GanttWin days after
            ' GanttIni, capped at Modulo1.glng_frame. All three controls get this width so the
            ' header and chart columns line up.
            mywinwidth = DateDiff(DateInterval.Minute, mydate, DateAdd(DateInterval.Day, glng_GanttWin, GanttIni)) / (gsng_zoom * gsng_mp)
            If mywinwidth > Modulo1.glng_frame Then mywinwidth = Modulo1.glng_frame
            pic_gantt.Width = mywinwidth
            pic_calendario.Width = pic_gantt.Width
            pic_calendarioP.Width = pic_gantt.Width

            'VISUALIZZAZIONE DEGLI INATTIVI
            If NwMode = 1 Then
                ' Index 0 of MatNonWork is not visited. Each period is drawn on its resource's
                ' row, using that row label's top and height. It runs from its start for NwDur
                ' hours, with the minutes truncated by Int.
                nl = UBound(MatNonWork)
                For nb = 1 To nl
                    myi = ResIndex(MatNonWork(nb).NwRes)
                    x = DateDiff(DateInterval.Minute, mydate, MatNonWork(nb).NwBeg) / (gsng_zoom * gsng_mp)
                    y = lbl_risorse(myi).Top
                    w = Int(MatNonWork(nb).NwDur * 60) / (gsng_zoom * gsng_mp)

                    h = lbl_risorse(myi).Height
                    myPen.Color = ColorTranslator.FromOle(MatNonWork(nb).NwBackColor)
                    myFillBrush.Color = ColorTranslator.FromOle(MatNonWork(nb).NwBackColor)
                    e.Graphics.DrawRectangle(myPen, x, y, w, h)
                    e.Graphics.FillRectangle(myFillBrush, x, y, w, h)
                Next nb
            End If

            ' LINEE GRIGLIA
            nb = UBound(MatRisorse)
            ' Draws one horizontal line at the bottom of each resource row. Rows are glng_RisH
            ' twips high, so row 3's line is at three times that height in pixels.
            For nl = 1 To nb    ' rows
                x = 0
                y = VB6.TwipsToPixelsY(glng_RisH) * nl

                w = pic_gantt.Width
                h = 0

                myPen.Color = Color.Black
                myFillBrush.Color = Color.Black
                e.Graphics.DrawLine(myPen, x, y, w, y) 'orizzontale

            Next nl

            If gint_GanttDayLine = 1 Then

                ' Day lines are drawn in glng_GanttDayLineColor.
                lineeGiorno(glng_GanttDayLineColor, e)

            End If

        End If


        '(RE-)DISEGNO LE FRECCE DEI VINCOLI
        If gint_GanttLink = 1 And gint_LinkHide = 0 Then
            ' mytb is compared below against each link's source and target IDs.
            mytb = Me(gint_LinkTB)
            nb = UBound(MatLinks)
            For myi = 1 To nb
                ' Only links with Flag 0 are drawn, and only when both ends resolve to a nonzero
                ' block index. When gint_LinkTB is 0 all such links are drawn; otherwise only
                ' those whose source or target is mytb.
                If MatLinks(myi).Flag = 0 Then
                    myindex1 = TbIndexFromID(MatLinks(myi).IDSource)
                    myindex2 = TbIndexFromID(MatLinks(myi).IDTarget)
                    If myindex1 <> 0 And myindex2 <> 0 Then
                        If gint_LinkTB = 0 Then
                            'SHOW ALL LINKS
                            showLinkNew(e, myindex1, myindex2)
                            mytb1 = 1
                        ElseIf MatLinks(myi).IDSource = mytb Or MatLinks(myi).IDTarget = mytb Then
                            'SHOW ONLY HIS LINKS
                            showLinkNew(e, myindex1, myindex2)
                            mytb1 = myi
                        End If
                    End If
                End If
            Next myi
        End If

        ' Repositions the current-time line on every repaint.
        timeStrip()

        myFillBrush.Dispose()
        myPen.Dispose()
    End Sub

    ''' <summary>
    ''' Moves the line_time shape to the current time, using the same scale as the blocks (minutes
    ''' from the reference date). The line spans the full height of pic_gantt, and the moment used
    ''' is kept in its Tag.
    ''' </summary>
    Private Sub timeStrip()
        Dim x As Single
        Dim mydate As Date

        If gdat_GanttRef <> #1/1/2000# Then
            mydate = gdat_GanttRef
        Else
            mydate = gdat_GanttIni
        End If


        Dim now1 As Date = Now
        x = DateDiff(DateInterval.Minute, mydate, now1) / (gsng_zoom * gsng_mp)
        line_time.X1 = x
        line_time.Y1 = 0
        line_time.X2 = x
        line_time.Y2 = pic_gantt.Height
        line_time.Tag = now1
        line_time.Visible = True
        line_time.BringToFront()

    End Sub
    ''' <summary>
    ''' Positions block myTB on the chart. Its start is moved out of non-working time, and its width
    ''' grows by each non-working period it overlaps. Returns myTB, or returns 0 without moving the
    ''' block when the adjusted end falls after finegantt. The #1/1/2000# defaults mean "not given".
    ''' Because the parameters are ByRef, a variable passed as myini receives the adjusted start.
    ''' </summary>
    Private Function TbRedim(ByRef myTB As Short,
                             Optional ByRef myini As Date = #1/1/2000#,
                             Optional ByRef finegantt As Date = #1/1/2000#,
                             Optional ByRef avviamento As Single = 0) As Short

        ' si calcola la posizione X, la durata della prima parte (senza inattivo) e
        ' la durata dell'inattivo. poi appronta l'array con il calendario semplificato
        ' (senza slot vicini da mergiare)
        Dim myRes, myi, nb, nb1 As Short
        Dim myws As Short
        Dim mystat As Single
        Dim mytbdur As Single
        Dim itemP, mystart, mystop As Date
        Dim myTbPFinished As Short
        Dim mydate0 As Date

        If gdat_GanttRef <> #1/1/2000# Then
            mydate0 = gdat_GanttRef
        Else
            mydate0 = gdat_GanttIni
        End If


        myRes = MatBlocks(myTB).IDres

        'redim MatNonWork
        nb = UBound(MatNonWork)
        nb1 = 0
        ' Copies this resource's non-working periods into a 1-based array (slot 0 unused),
        ' converting NwDur hours into an end time.
        Dim MatNonWorkOfRes(nb) As TBlock
        For myi = 1 To nb
            ' filtro not working associato alla risorsa di myItem
            If MatNonWork(myi).NwRes = myRes Then
                nb1 = nb1 + 1
                MatNonWorkOfRes(nb1).BLbeg = MatNonWork(myi).NwBeg
                MatNonWorkOfRes(nb1).BLend = DateAdd(DateInterval.Minute, MatNonWork(myi).NwDur * 60, MatNonWork(myi).NwBeg)
                MatNonWorkOfRes(nb1).BLdur = MatNonWork(myi).NwDur
            End If
        Next myi
        ReDim Preserve MatNonWorkOfRes(nb1)
        'sort nw on start
        For myi = 1 To nb1 - 1
            If MatNonWorkOfRes(myi + 1).BLbeg < MatNonWorkOfRes(myi).BLbeg Then
                mystart = MatNonWorkOfRes(myi + 1).BLbeg
                mystop = MatNonWorkOfRes(myi + 1).BLend
                mystat = MatNonWorkOfRes(myi + 1).BLdur
                MatNonWorkOfRes(myi + 1).BLbeg = MatNonWorkOfRes(myi).BLbeg
                MatNonWorkOfRes(myi + 1).BLend = MatNonWorkOfRes(myi).BLend
                MatNonWorkOfRes(myi + 1).BLdur = MatNonWorkOfRes(myi).BLdur
                MatNonWorkOfRes(myi).BLbeg = mystart
                MatNonWorkOfRes(myi).BLend = mystop
                MatNonWorkOfRes(myi).BLdur = mystat
                myi = 0
            End If
        Next myi

        If myini = #1/1/2000# Then
            myini = MatBlocks(myTB).TBbeg
        End If
        If finegantt = #1/1/2000# Then
            ' The default limit is the end of the visible window, glng_GanttWin days after
            ' gdat_GanttIni.
            finegantt = DateAdd(DateInterval.Day, glng_GanttWin, gdat_GanttIni)
        End If

        ' A start that falls inside a period moves to that period's end. Because periods are
        ' sorted, a period that begins exactly at the new start is caught on the next pass. The
        ' scan stops at the first period that starts after the start.
        For myi = 1 To nb1
            'check if "period" load MatBlocks(myTB).TBbeg
            ' is inside a "period" of not working and then move
            ' the starting datetime to the end of mywork, if necessary
            If myini < MatNonWorkOfRes(myi).BLend And myini >= MatNonWorkOfRes(myi).BLbeg Then
                myini = MatNonWorkOfRes(myi).BLend
            End If
            If MatNonWorkOfRes(myi).BLbeg > myini Then Exit For
        Next myi

        ' la durata di myitem va ricalcolato tenendo conto delle
        ' inattività, che va logicamente ottenuta come somma delle
        ' sole inattività verificatesi nel periodo
        ' che va dal "myini" al "myini + mydur + nonwork"
        itemP = DateAdd(DateInterval.Minute, (MatBlocks(myTB).TBdur + avviamento) * 60, myini)
        mytbdur = MatBlocks(myTB).TBdur + avviamento

        ' Every period that starts between the start and the running end pushes the end out by its
        ' length. A 12:00–13:00 break moves 16:00 to 17:00 and makes mytbdur 9. A period starting
        ' exactly at the end is not counted.
        For myi = 1 To nb1
            If MatNonWorkOfRes(myi).BLbeg < itemP And MatNonWorkOfRes(myi).BLbeg >= myini Then
                itemP = DateAdd(DateInterval.Minute, MatNonWorkOfRes(myi).BLdur * 60, itemP)
                mytbdur = mytbdur + MatNonWorkOfRes(myi).BLdur
            End If
            If MatNonWorkOfRes(myi).BLbeg > itemP Then Exit For
        Next myi


        ' The block is placed only when its adjusted end is not later than finegantt.
        If DateDiff(DateInterval.Minute, itemP, finegantt) >= 0 Then
            With pic_blocco(myTB)
                .Left = DateDiff(DateInterval.Minute, mydate0, myini) / (gsng_zoom * gsng_mp)
                ' The width covers working plus non-working hours, converted to minutes, truncated
                ' by Int and scaled like every x coordinate.
                .Width = Int(mytbdur * 60) / (gsng_zoom * gsng_mp)
            End With
            MatBlocks(myTB).TBavv = avviamento
            ' Non-working hours inside the block: 9 - 8 - 0 = 1 in the example.
            MatBlocks(myTB).TBnw = mytbdur - MatBlocks(myTB).TBdur - MatBlocks(myTB).TBavv
            MatBlocks(myTB).TBbeg = myini
            If gint_GanttNoSymbol = 0 Then
                picstart(myTB).Top = pic_blocco(myTB).Top
                ' Centers the start symbol on the block's left edge, converting through twips.
                picstart(myTB).Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(pic_blocco(myTB).Left) - VB6.PixelsToTwipsX(picstart(myTB).Width) / 2)
                picstart(myTB).BringToFront()
            End If

            If gint_GanttToolTip = 0 Then
                ' add tooltip
                Dim mymess As Date = DateAdd(DateInterval.Minute, ((MatBlocks(myTB).TBdur + MatBlocks(myTB).TBavv + MatBlocks(myTB).TBnw) * 60 + 0.01), MatBlocks(myTB).TBbeg)
                ToolTip1.SetToolTip(pic_blocco(myTB), MatBlocks(myTB).TBbeg & " - " & mymess & " Dur.: " & ToOra(MatBlocks(myTB).TBdur + MatBlocks(myTB).TBavv))
                If gint_GanttNoSymbol = 0 Then
                    ToolTip1.SetToolTip(picstart(myTB), MatBlocks(myTB).TBbeg & " - " & mymess & " Dur.: " & ToOra(MatBlocks(myTB).TBdur + MatBlocks(myTB).TBavv))
                End If
            End If
            myws = MatBlocks(myTB).IDbar
            myTbPFinished = TbBarStyle(myTB, myws)
            TbRedim = myTB

        Else
            ' A block beyond the limit keeps its old position and is given no non-working time.
            MatBlocks(myTB).TBnw = 0
            TbRedim = 0
        End If


    End Function

    ''' <summary>
    ''' Hides or shows the link arrows according to gint_GanttLink.
    ''' </summary>
    Private Sub ManageLink()
        If gint_GanttLink = 0 Then
            LinkHide(0)
        Else
            LinkShow(0)
        End If
    End Sub
End Class
