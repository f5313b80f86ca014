' Manages the schedule control's resources, non-working periods, task-bar styling and links
' between blocks. Each item lives in a module-level array (MatRisorse, MatNonWork, MatBarre,
' MatBlocks, MatLinks) that is grown with ReDim Preserve. Slot 0 serves as a default or template
' entry, and the lookup helpers return 0 both for "not found" and for a match in slot 0. ResAdd
' must register a resource before NwAdd can attach non-working time to it, because NwAdd looks the
' resource up through ResIndex. ResCapacity subtracts non-working hours from a time span, and
' ResLoad sums that capacity over the span each block covers.
Imports System.Drawing.Drawing2D
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class ScProOCX
    Inherits System.Windows.Forms.ContainerControl

    'EVENTI PUBBLICI - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - 

    'VARIABILI PRIVATE - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - 


    'Array privati


    'PROPRIETA' PUBBLICHE - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - 

    Public Property NwMode() As Short
        Get
            NwMode = gint_NwMode
        End Get
        Set(ByVal value As Short)
            ' The mode can change only while the control array holds just its template element 0,
            ' so entries already drawn under one mode are never mixed with the other.
            If pic_NW.UBound = 0 Then
                gint_NwMode = value
                RaiseEvent NwModeChange()
            End If
        End Set
    End Property
    Public Property NwBackColor() As Color
        Get
            NwBackColor = pic_NW(0).BackColor
        End Get
        Set(ByVal value As Color)
            ' Only the template element 0 is recolored. NwAdd stores this color in each new entry,
            ' so periods added earlier keep their old color.
            pic_NW(0).BackColor = value
            RaiseEvent NwBackcolorChange()
        End Set
    End Property
    Public Property CalBackcolor() As Color
        Get
            CalBackcolor = pic_calendarioP.BackColor
        End Get
        Set(ByVal value As Color)
            pic_calendarioP.BackColor = value
            RaiseEvent CalBackcolorChange()
            ' Setting flag_noupdate to a nonzero value lets a caller change several calendar
            ' properties and redraw once. CalFont and CalStyle never trigger this redraw.
            If flag_noupdate = 0 Then CalRefresh(gint_CalStyle)
        End Set
    End Property
    Public Property CalForecolor() As System.Drawing.Color
        Get
            CalForecolor = pic_calendarioP.ForeColor
        End Get
        Set(ByVal value As Color)
            pic_calendarioP.ForeColor = value
            RaiseEvent CalForecolorChange()
            If flag_noupdate = 0 Then CalRefresh(gint_CalStyle)
        End Set
    End Property
    Public Property CalFont() As System.Drawing.Font
        Get
            CalFont = pic_calendarioP.Font
        End Get
        Set(ByVal value As System.Drawing.Font)
            pic_calendarioP.Font = value
            RaiseEvent CalFontChange()
        End Set
    End Property

    Public Property CalStyle() As Short
        Get
            CalStyle = gint_CalStyle
        End Get
        Set(ByVal value As Short)
            gint_CalStyle = value
            RaiseEvent CalStyleChange()
        End Set
    End Property


    'METODI PUBBLICI - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - 

    'AGGIUNGI NON-WORK

    Public Function NwAdd(ByVal NwRes As Short, ByRef NwBeg As Date, ByRef NwDur As Single, ByRef NwType As Short, Optional ByRef NwUser As String = "") As Short
        Dim MaxNw As Short
        Dim myNw As Short, NwIndex As Short
        Dim ldat_End As Date
        Dim ldat_Start As Date
        Dim lsng_TmLeft As Single, lsng_TmTop As Single
        Dim lsng_TmWidth As Single, lsng_TmHeight As Single
        ' Positions are measured from gdat_GanttRef when it differs from the literal default,
        ' otherwise from gdat_GanttIni.
        If gdat_GanttRef <> #1/1/2000# Then ldat_Start = gdat_GanttRef Else ldat_Start = gdat_GanttIni
        MaxNw = UBound(MatNonWork)
        ' NwDur is in hours, so 1.5 becomes 90 minutes.
        ldat_End = DateAdd(DateInterval.Minute, NwDur * 60, NwBeg)
        NwIndex = ResIndex(NwRes)
        ' The function returns 0 for a resource ID that ResIndex cannot find, and also for an ID
        ' stored in resource slot 0.
        If NwIndex = 0 Then
            NwAdd = 0
            Exit Function
        End If
        For myNw = 1 To MaxNw
            If MatNonWork(myNw).NwRes = NwRes Then
                'CONTROLLO SE ESISTE NEI BLOCCHI GIA' INSERITI
                If NwBeg >= MatNonWork(myNw).NwBeg And NwBeg < MatNonWork(myNw).NWend Then
                    NwAdd = 0
                    Exit Function
                End If
                If ldat_End > MatNonWork(myNw).NwBeg And NwBeg < MatNonWork(myNw).NWend Then
                    NwAdd = 0
                    Exit Function
                End If
            End If
        Next myNw
        MaxNw = MaxNw + 1

        ReDim Preserve MatNonWork(MaxNw)
        MatNonWork(MaxNw).NwRes = NwRes
        MatNonWork(MaxNw).NwType = NwType
        MatNonWork(MaxNw).NwDur = NwDur
        MatNonWork(MaxNw).NwBeg = NwBeg
        MatNonWork(MaxNw).NWend = ldat_End
        MatNonWork(MaxNw).NwUser = NwUser & ""
        ' The color is stored in OLE form, taken from the template's current back color.
        MatNonWork(MaxNw).NwBackColor = ColorTranslator.ToOle(pic_NW(0).BackColor)

        ' Minutes are converted to drawing units by dividing by gsng_zoom*gsng_mp. For example,
        ' with a product of 2, a start 120 minutes after ldat_Start and a duration of 1.5 hours,
        ' the left is 60 and the width is 45.
        lsng_TmLeft = DateDiff(DateInterval.Minute, ldat_Start, NwBeg) / (gsng_zoom * gsng_mp)
        lsng_TmWidth = Int(NwDur * 60) / (gsng_zoom * gsng_mp)
        lsng_TmTop = 0
        ' In mode 1 no control is created for the period. The entry is stored and the Gantt
        ' surface is only invalidated.
        If NwMode = 1 Then
            pic_gantt.Invalidate()
            Return MaxNw
        End If
        NwIndex = ResIndex(NwRes)
        lsng_TmTop = lbl_risorse.Item(NwIndex).Top
        lsng_TmHeight = lbl_risorse.Item(NwIndex).Height
        ' The template element 0 is positioned and sized to the resource's label row before Load
        ' creates the element at index MaxNw.
        pic_NW(0).Left = lsng_TmLeft
        pic_NW(0).Top = lsng_TmTop
        pic_NW(0).Width = lsng_TmWidth
        pic_NW(0).Height = lsng_TmHeight
        ToolTip1.SetToolTip(pic_NW(0), NwBeg & " - " & ldat_End & " Dur.: " & ToOra(NwDur))
        pic_NW.Load(MaxNw)
        pic_NW.Item(MaxNw).Visible = True

        ' The return value is the new entry's index in MatNonWork, which is also the index of its
        ' control.
        Return MaxNw

    End Function

    'AGGIUNGI RISORSA

    Public Function ResAdd(ByVal ID As Short, ByRef Key As String, _
                           ByRef Desc As String, Optional ByRef Group As String = "") As Short

        'RITORNA 0 SE RISORSA GIA' INSERITA ALTRIMENTI IL NUMERO DI RIGA

        Dim myRes As Short, MaxRes As Short

        MaxRes = UBound(MatRisorse) + 1

        ' Only slots from 1 upward are checked for duplicates, so a repeated ID 0 is not caught
        ' here.
        For myRes = 1 To MaxRes - 1
            If MatRisorse(myRes).ID = ID Then
                ResAdd = 0
                Exit Function
            End If
        Next
        ' ID 0 overwrites slot 0 without growing the array. Any other ID is appended after the
        ' last slot.
        If ID <> 0 Then
            ReDim Preserve MatRisorse(MaxRes)
        Else
            MaxRes = 0
        End If
        MatRisorse(MaxRes).ID = ID
        MatRisorse(MaxRes).Key = Key
        MatRisorse(MaxRes).Desc = Desc
        MatRisorse(MaxRes).Group = Group
        MatRisorse(MaxRes).PrimaryDur = 0
        MatRisorse(MaxRes).SecondaryDur = 0
        MatRisorse(MaxRes).ResMode = -1
        MatRisorse(MaxRes).ResEff = 100
        ' The heights grow with the row count. For example, with glng_RisH = 300 twips and MaxRes
        ' = 3, both panels become 1000 twips and the label top is 600 twips.
        pic_risorse.Height = TwipsToPixelsY((glng_RisH * MaxRes) + 100)
        pic_gantt.Height = TwipsToPixelsY((glng_RisH * MaxRes) + 100)
        lbl_risorse.Item(0).Visible = False
        lbl_risorse.Item(0).Left = 0
        lbl_risorse.Item(0).Top = TwipsToPixelsY(glng_RisH * (MaxRes - 1))
        lbl_risorse.Item(0).Width = TwipsToPixelsX(glng_RisW)
        lbl_risorse.Item(0).Height = TwipsToPixelsY(glng_RisH)
        lbl_risorse.Item(0).Text = Desc
        If ID <> 0 Then lbl_risorse.Load(MaxRes)
        lbl_risorse.Item(MaxRes).Visible = True
        lbl_scpro.Width = TwipsToPixelsX(glng_RisW)
        ResAdd = MaxRes

    End Function


    Public Function BarIndex(ByRef Bar As Short) As Short
        Dim RetVal As Short, myBar As Short, MaxB As Short
        RetVal = 0
        MaxB = UBound(MatBarre)
        ' The search is linear from slot 0, and the first match wins. A return of 0 means either
        ' not found or found in slot 0.
        For myBar = 0 To MaxB
            If MatBarre(myBar).ID = Bar Then
                RetVal = myBar
                Exit For
            End If
        Next
        BarIndex = RetVal

    End Function

    ''' <summary>
    ''' This uses the same linear first-match search as BarIndex, over MatRisorse by ID.
    ''' </summary>
    Public Function ResIndex(ByRef ID As Short) As Short

        Dim RetVal As Short, myRes As Short, MaxR As Short
        RetVal = 0
        MaxR = UBound(MatRisorse)
        For myRes = 0 To MaxR
            If MatRisorse(myRes).ID = ID Then
                RetVal = myRes
                Exit For
            End If
        Next
        ResIndex = RetVal

    End Function

    ''' <summary>
    ''' Returns the working hours in [Istart, Iend], which is the span length minus the part of each
    ''' matching non-working period that falls inside it. For example, a span from 8:00 to 12:00
    ''' with a break from 11:00 to 13:00 gives 4 - 1 = 3.
    ''' </summary>
    Public Function ResCapacity(ByRef Index As Short, ByRef Istart As Date, ByRef Iend As Date) As Single

        Dim ldat_Inizio As Date, ldat_Fine As Date
        Dim lsng_tempo As Single, lsng_Capacita As Single
        Dim MaxNw As Short, myNw As Short

        lsng_Capacita = 0

        MaxNw = NwMax

        For myNw = 1 To MaxNw

            ' Non-working entries are counted when their NwRes value equals Index.
            If NwRes(myNw) = Index Then
                ldat_Inizio = NwBeg(myNw)
                ldat_Fine = DateAdd(DateInterval.Minute, NwDur(myNw) * 60, NwBeg(myNw))
                'INIZIA CON INIZIO A NW
                If ldat_Inizio >= Istart And ldat_Fine <= Iend Then
                    lsng_Capacita = lsng_Capacita + DateDiff(DateInterval.Minute, ldat_Inizio, ldat_Fine) / 60
                End If
                If ldat_Inizio >= Istart And ldat_Inizio < Iend And ldat_Fine > Iend Then
                    lsng_Capacita = lsng_Capacita + DateDiff(DateInterval.Minute, ldat_Inizio, Iend) / 60
                End If
                If ldat_Inizio < Istart And ldat_Fine <= Iend And ldat_Fine > Istart Then
                    lsng_Capacita = lsng_Capacita + DateDiff(DateInterval.Minute, Istart, ldat_Fine) / 60
                End If
                If ldat_Inizio < Istart And ldat_Fine > Iend Then
                    lsng_Capacita = lsng_Capacita + DateDiff(DateInterval.Minute, Istart, Iend) / 60
                End If
            End If
        Next myNw

        lsng_tempo = DateDiff(DateInterval.Minute, Istart, Iend) / 60

        ResCapacity = lsng_tempo - lsng_Capacita
    End Function

    ''' <summary>
    ''' Adds up, for each block whose TbRes equals Index, the working capacity of the part of the
    ''' block inside [Istart, Iend]. Non-working time is therefore excluded from the load.
    ''' </summary>
    Public Function ResLoad(ByRef Index As Short, ByRef Istart As Date, ByRef Iend As Date) As Single

        Dim ldat_Inizio As Date, ldat_Fine As Date
        Dim lsng_Dur As Single, lsng_Carico As Single
        Dim Maxtb As Short, myTB As Short

        lsng_Carico = 0

        Maxtb = TbMax

        For myTB = 1 To Maxtb

            If TbRes(myTB) = Index Then
                ldat_Inizio = TBbeg(myTB)
                ldat_Fine = TbRealEnd(myTB)
                ' Each block is clipped to the span using one of four exclusive cases: inside,
                ' covering, ending inside, or starting inside. The clipped range is then passed to
                ' ResCapacity.
                If ldat_Inizio > Istart And ldat_Fine < Iend Then
                    lsng_Dur = ResCapacity(Index, ldat_Inizio, ldat_Fine)

                    lsng_Carico = lsng_Carico + lsng_Dur
                End If
                If ldat_Inizio <= Istart And ldat_Fine >= Iend Then
                    lsng_Dur = ResCapacity(Index, Istart, Iend)

                    lsng_Carico = lsng_Carico + lsng_Dur
                End If
                If ldat_Inizio <= Istart And ldat_Fine > Istart And ldat_Fine < Iend Then
                    lsng_Dur = ResCapacity(Index, Istart, ldat_Fine)

                    lsng_Carico = lsng_Carico + lsng_Dur
                End If
                If ldat_Inizio > Istart And ldat_Inizio < Iend And ldat_Fine >= Iend Then
                    lsng_Dur = ResCapacity(Index, ldat_Inizio, Iend)

                    lsng_Carico = lsng_Carico + lsng_Dur
                End If
            End If
        Next myTB


        ResLoad = lsng_Carico

    End Function
    Public Function TbBarStyle(ByRef TBIndex As Short, ByRef MyBar As Short) As Short
        Dim BarIdx As Short
        Dim lint_BarStyle As Short
        ' Style 0 or an unknown bar ID leaves the control's appearance unchanged and returns 0.
        BarIdx = BarIndex(MyBar)
        If BarIdx > 0 Then
            With pic_blocco.Item(TBIndex)
                .ForeColor = ColorTranslator.FromOle(MatBarre(BarIdx).ForeColor)
                .BackColor = ColorTranslator.FromOle(MatBarre(BarIdx).BackColor)
                .Font = FontChangeName(.Font, MatBarre(BarIdx).Font)
                .Font = FontChangeSize(.Font, MatBarre(BarIdx).FontSize)
                ' The bar height is the resource row height scaled by BarSize as a percentage. For
                ' example, a 24-pixel row with BarSize 50 gives 12 pixels, converted through
                ' twips.
                .Height = TwipsToPixelsY(PixelsToTwipsY(lbl_risorse.Item(ResIndex(MatBlocks(TBIndex).IDres)).Height) * MatBarre(BarIdx).BarSize * 0.01)
                lint_BarStyle = MatBarre(BarIdx).BarStyle
                If lint_BarStyle > 0 AndAlso gint_GanttNoSymbol = 0 Then
                    ' The start symbol is sized to 2/3 of the bar height and centered horizontally
                    ' on the bar's left edge, at the same top. It is shown only when the style is
                    ' above 0 and symbols are not disabled.
                    picstart.Item(TBIndex).Height = TwipsToPixelsY(PixelsToTwipsY(.Height) * 2 / 3)
                    picstart.Item(TBIndex).Width = TwipsToPixelsX(PixelsToTwipsY(.Height) * 2 / 3)

                    picstart.Item(TBIndex).SetBounds(TwipsToPixelsX(PixelsToTwipsX(pic_blocco.Item(TBIndex).Left) - PixelsToTwipsX(picstart.Item(TBIndex).Width) * 0.5), pic_blocco.Item(TBIndex).Top, 0, 0, System.Windows.Forms.BoundsSpecified.Location)
                    picstart.Item(TBIndex).BringToFront()
                    FormeIni(lint_BarStyle, TBIndex, BarIdx)
                End If
            End With
            ' The block remembers the applied bar ID. The final Invalidate makes the block repaint
            ' with its new style.
            MatBlocks(TBIndex).IDbar = MyBar
        End If
        If BarIdx = 0 Then
            TbBarStyle = 0
        Else
            TbBarStyle = MyBar
        End If
        pic_blocco.Item(TBIndex).Invalidate()
    End Function
    ''' <summary>
    ''' Used while painting. It repeats TbBarStyle's layout and then draws the fill and text onto
    ''' e.Graphics. It returns MyBar, or 0 when the bar ID is unknown.
    ''' </summary>
    Private Function TbBarStylePaint(ByRef TBIndex As Short, ByRef MyBar As Short, ByRef e As System.Windows.Forms.PaintEventArgs) As Short
        Dim BarIdx As Short
        Dim BrushColor As New SolidBrush(pic_blocco.Item(TBIndex).BackColor)
        ' Create pen.
        Dim Blackpen As New Pen(pic_blocco.Item(TBIndex).BackColor)
        Dim Spessore As Single
        Dim Altezza As Single
        Dim Width As Single
        Dim Height As Single
        ' Set gradient rectangle.
        Dim NewRectF As RectangleF

        Dim GradientBrush As LinearGradientBrush

        Dim sizF As New SizeF
        Dim Fon As New Font(Me.Font, FontStyle.Regular)
        ' The text brush and Fon are captured before the style is applied below, so the text uses
        ' the control's previous fore color and font. The temporary font built from Me.Font is
        ' disposed at once and replaced by this reference, which is not disposed.
        Dim MyStringBrush As New SolidBrush(pic_blocco.Item(TBIndex).ForeColor)
        Fon.Dispose()
        Fon = pic_blocco.Item(TBIndex).Font
        BarIdx = BarIndex(MyBar)
        If BarIdx > 0 Then
            With pic_blocco.Item(TBIndex)
                .ForeColor = ColorTranslator.FromOle(MatBarre(BarIdx).ForeColor)
                .BackColor = ColorTranslator.FromOle(MatBarre(BarIdx).BackColor)
                .Font = FontChangeName(.Font, MatBarre(BarIdx).Font)
                .Font = FontChangeSize(.Font, MatBarre(BarIdx).FontSize)
                .Height = TwipsToPixelsY(PixelsToTwipsY(lbl_risorse.Item(ResIndex(MatBlocks(TBIndex).IDres)).Height) * MatBarre(BarIdx).BarSize * 0.01)
                If MatBarre(BarIdx).BarStyle > 0 AndAlso gint_GanttNoSymbol = 0 Then
                    picstart.Item(TBIndex).Height = TwipsToPixelsY(PixelsToTwipsY(.Height) * 2 / 3)
                    picstart.Item(TBIndex).Width = TwipsToPixelsX(PixelsToTwipsY(.Height) * 2 / 3)

                    picstart.Item(TBIndex).SetBounds(TwipsToPixelsX(PixelsToTwipsX(pic_blocco.Item(TBIndex).Left) - PixelsToTwipsX(picstart.Item(TBIndex).Width) * 0.5), pic_blocco.Item(TBIndex).Top, 0, 0, System.Windows.Forms.BoundsSpecified.Location)
                    picstart.Item(TBIndex).BringToFront()
                End If

                ' When gradient mode is set to 1, the client area is filled top to bottom from the
                ' bar's back color to white.
                If gint_GanttGrad = 1 Then
                    Spessore = 0
                    Altezza = 0

                    Width = .ClientRectangle.Width
                    Height = .ClientRectangle.Height


                    ' Set gradient rectangle.
                    NewRectF = New RectangleF(Spessore, Altezza, Width, Height)

                    ' Set gradient brush.
                    GradientBrush = New LinearGradientBrush( _
                      NewRectF, _
                      ColorTranslator.FromOle(MatBarre(BarIdx).BackColor), _
                      Color.White, _
                      LinearGradientMode.Vertical)



                    ' Fill rectangle.
                    e.Graphics.FillRectangle(GradientBrush, NewRectF)
                    GradientBrush.Dispose()
                End If
                'NON VIENE GESTITO CON L'OGGETTO MATERIALE E IMPIANTO
                If MatBarre(BarIdx).FillStyle > 0 And MatBarre(BarIdx).FillStyle < 53 Then

                    ' Set hatch brush.

                    Dim BrushHatch As HatchBrush = New HatchBrush(CType(MatBarre(BarIdx).FillStyle, System.Drawing.Drawing2D.HatchStyle), ColorTranslator.FromOle(MatBarre(BarIdx).Fillcolor), pic_blocco.Item(TBIndex).BackColor)
                    Blackpen.Color = pic_blocco.Item(TBIndex).BackColor

                    Spessore = 0
                    Altezza = 0

                    Width = .ClientRectangle.Width
                    Height = .ClientRectangle.Height

                    e.Graphics.FillRectangle(BrushHatch, Spessore, Altezza, Width, Height)
                    BrushHatch.Dispose()

                End If
                ' MATERIALI IMPIANTI
                If MatBarre(BarIdx).FillStyle = 60 Then
                    BrushColor.Color = ColorTranslator.FromOle(MatBarre(BarIdx).Fillcolor)
                    Blackpen.Color = pic_blocco.Item(TBIndex).BackColor
                    Spessore = .ClientRectangle.Width * 0.5
                    Altezza = 0

                    Width = .ClientRectangle.Width
                    Height = .ClientRectangle.Height

                    e.Graphics.FillRectangle(BrushColor, Spessore, Altezza, Width, Height)

                End If
                ' MATERIALI IMPIANTI
                If MatBarre(BarIdx).FillStyle = 61 Then
                    BrushColor.Color = ColorTranslator.FromOle(MatBarre(BarIdx).Fillcolor)
                    Blackpen.Color = pic_blocco.Item(TBIndex).BackColor
                    Spessore = 0
                    Altezza = .ClientRectangle.Height * 0.5

                    Width = .ClientRectangle.Width
                    Height = .ClientRectangle.Height

                    e.Graphics.FillRectangle(BrushColor, Spessore, Altezza, Width, Height)

                End If
                ' The text is indented by half the width of "W" in this font. It is placed
                ' vertically at the top, centered, or at the bottom according to Alignment. Any
                ' other Alignment value keeps the previous Altezza.
                sizF = e.Graphics.MeasureString("W", Fon)
                Spessore = sizF.Width * 0.5
                Select Case MatBarre(BarIdx).Alignment
                    Case 0 'top
                        Altezza = 0
                    Case 1 'center
                        Altezza = (.Height * 0.5) - (sizF.Height * 0.5)
                    Case 2 ' bottom
                        Altezza = (.Height - sizF.Height)
                End Select
                ' BarTextID 1 shows the block's TBuser text. Every other value shows Desc.
                Select Case MatBarre(BarIdx).BarTextID
                    Case 1
                        e.Graphics.DrawString(MatBlocks(TBIndex).TBuser, Fon, MyStringBrush, Spessore, Altezza)
                    Case Else

                        e.Graphics.DrawString(MatBlocks(TBIndex).Desc, Fon, MyStringBrush, Spessore, Altezza)

                End Select
                MatBlocks(TBIndex).IDbar = MyBar

            End With

        End If
        ' The solid brushes and the pen are created whether or not a style applied, so they are
        ' disposed on both paths.
        BrushColor.Dispose()
        Blackpen.Dispose()
        MyStringBrush.Dispose()
        If BarIdx = 0 Then
            TbBarStylePaint = 0
        Else
            TbBarStylePaint = MyBar
        End If

    End Function
    ''' <summary>
    ''' This uses the same first-match linear search over MatBlocks by ID. A return of 0 is
    ''' ambiguous with slot 0.
    ''' </summary>
    Public Function TbIndexFromID(ByRef ID As Short) As Short
        Dim RetVAl As Short, myTB As Short, MaxTB As Short
        RetVAl = 0
        MaxTB = UBound(MatBlocks)
        For myTB = 0 To MaxTB
            If MatBlocks(myTB).ID = ID Then
                RetVAl = myTB
                Exit For
            End If
        Next
        TbIndexFromID = RetVAl
    End Function
    ''' <summary>
    ''' This uses the same search as TbIndexFromID, matching Key as an exact string comparison.
    ''' </summary>
    Public Function TbIndexFromKey(ByRef Key As String) As Short
        Dim RetVAl As Short, myTB As Short, MaxTB As Short
        RetVAl = 0
        MaxTB = UBound(MatBlocks)
        For myTB = 0 To MaxTB
            If MatBlocks(myTB).Key = Key Then
                RetVAl = myTB
                Exit For
            End If
        Next
        TbIndexFromKey = RetVAl
    End Function
    Public Function LinkAdd(ByVal TBindexSource As Short, ByRef TBindexTarget As Short) As Short
        Dim lint_TBS As Short, lint_TBT As Short
        Dim MaxLnk As Short
        Dim myLnk As Short
        ' Both arguments are passed through the control's default indexer. If either result is 0,
        ' the function returns 0 and adds no link.
        lint_TBS = Me(TBindexSource)
        lint_TBT = Me(TBindexTarget)

        If lint_TBS = 0 Or lint_TBT = 0 Then
            LinkAdd = 0
            Exit Function
        End If
        myLnk = 0

        LinkAdd = 0
        ' The link is always appended with Flag 0. The same pair added twice produces two entries.
        MaxLnk = UBound(MatLinks) + 1
        ReDim Preserve MatLinks(MaxLnk)
        MatLinks(MaxLnk).IDSource = lint_TBS
        MatLinks(MaxLnk).IDTarget = lint_TBT
        MatLinks(MaxLnk).Flag = 0

        LinkAdd = MaxLnk

    End Function
    Public Function LinkShow(Optional ByRef TBIndex As Short = 0) As Short
        Dim RetVal As Short
        ' SE IN Modalita CALENDARIO  IL LINK 
        'non viene attribuito
        If Me.SchMode = 1 Then Exit Function
        ' The stored link state is read by the Gantt repaint that Invalidate triggers. TBIndex 0
        ' is passed through unchanged, and the function then returns 1 instead of a block index.
        gint_LinkHide = 0
        gint_LinkTB = TBIndex
        pic_gantt.Invalidate()
        If gint_LinkTB > 0 Then
            RetVal = gint_LinkTB
        Else
            RetVal = 1
        End If
        LinkShow = RetVal
    End Function

End Class
