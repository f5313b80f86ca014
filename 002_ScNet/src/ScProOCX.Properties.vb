' Exposes the control's public and private properties as thin wrappers over shared state held in
' the rest of the class. The arrays MatBlocks, MatRisorse, MatBarre and MatNonWork hold the
' records, and indexed properties read or write single fields of them. Settings are kept in
' g-prefixed fields, and most setters raise a matching change event. Some setters also redraw:
' finestra, Zoom(0), PanelRefresh, ResRefresh or TbBarStyle. Most of these redraws are skipped
' while flag_noupdate is True, so a caller can set several values and redraw once. CalRefreshPaint
' paints the calendar strip from the Paint handler's Graphics.
Imports Microsoft.VisualBasic.PowerPacks
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.Drawing.Drawing2D
Imports Microsoft.Win32.Registry

Partial Public Class ScProOCX
    Inherits System.Windows.Forms.ContainerControl

#Region "Prog"

    ''' <summary>
    ''' Paints the calendar strip in the given style and returns 1 if the style is known, else 0.
    ''' The background is cleared first so no earlier frame shows through the gradients. Then the
    ''' calendario helpers draw on the same Graphics. mystyle is passed ByRef but is only read here.
    ''' </summary>
    Private Function CalRefreshPaint(ByRef mystyle As Short, ByRef e As System.Windows.Forms.PaintEventArgs) As Short

        e.Graphics.Clear(pic_calendarioP.BackColor)

        Dim ris As Short
        ' The top rectangle runs from -Height/2 to Height/2. Only its lower half is visible, so
        ' the strip goes from a half-white blend at the top edge to pure BackColor at the middle.
        Dim RectangleS As New RectangleF(0, -pic_calendarioP.Height / 2, pic_calendarioP.Width, pic_calendarioP.Height)
        ' The bottom rectangle mirrors the top one, from Height/2 to 3*Height/2. The visible band
        ' is therefore darkest, at pure BackColor, along the middle line and lighter toward both
        ' edges.
        Dim RectangleE As New RectangleF(0, pic_calendarioP.Height / 2, pic_calendarioP.Width, pic_calendarioP.Height)
        Dim BrushS, BrushE As LinearGradientBrush
        BrushS = New LinearGradientBrush(RectangleS, Color.White, pic_calendarioP.BackColor, LinearGradientMode.Vertical)
        BrushE = New LinearGradientBrush(RectangleE, pic_calendarioP.BackColor, Color.White, LinearGradientMode.Vertical)
        e.Graphics.FillRectangle(BrushS, RectangleS)
        e.Graphics.FillRectangle(BrushE, RectangleE)
        ' Both brushes are disposed once the fills are done; each Paint call creates new ones.
        BrushS.Dispose()
        BrushE.Dispose()


        ' Styles 0 and 1 share the S and P drawing and differ only in the third pass, M or W.
        ' CalStyle records the style that was actually drawn.
        Select Case mystyle

            Case 0
                calendarioS(mystyle, e)
                calendarioP(mystyle, e)
                calendarioM(mystyle, e)
                ris = 1
                CalStyle = mystyle
            Case 1
                calendarioS(mystyle, e)
                calendarioP(mystyle, e)
                calendarioW(mystyle, e)
                ris = 1
                CalStyle = mystyle

            ' An unknown style draws only the gradient background, resets CalStyle to 0 and
            ' returns 0 so the caller can detect it.
            Case Else
                ris = 0
                CalStyle = 0
        End Select
        Return ris
    End Function

#End Region

    ''' <summary>
    ''' This is the default property, so the control can be indexed directly to get a block's ID.
    ''' </summary>
    Default Public Property TbID(ByVal Index As Short) As Short
        Get
            'retrieve values
            On Error Resume Next
            TbID = MatBlocks(Index).ID
            On Error GoTo 0
        End Get

        Set(ByVal Value As Short)
            MatBlocks(Index).ID = Value
        End Set
    End Property

    Public Property TbKey(ByVal Index As Short) As String

        Get
            TbKey = MatBlocks(Index).Key
        End Get

        Set(ByVal Value As String)
            MatBlocks(Index).Key = Value
        End Set
    End Property

    Public Property TbDesc(ByVal Index As Short) As String

        Get
            TbDesc = MatBlocks(Index).Desc
        End Get

        Set(ByVal Value As String)
            MatBlocks(Index).Desc = Value
            ' The bar style is reapplied only when SchMode is 0, so in other modes the bar does
            ' not reflect the new description until some other path restyles it.
            If SchMode = 0 Then TbBarStyle(Index, MatBlocks(Index).IDbar)

        End Set
    End Property

    Public Property TBgroup(ByVal Index As Short) As Short

        Get
            TBgroup = MatBlocks(Index).TBgroup
        End Get

        Set(ByVal Value As Short)
            MatBlocks(Index).TBgroup = Value
        End Set
    End Property


    Public Property TBuser(ByVal Index As Short) As String

        Get
            TBuser = MatBlocks(Index).TBuser
        End Get

        Set(ByVal Value As String)
            MatBlocks(Index).TBuser = Value
            ' Same rule as TbDesc: the user change is shown on the bar only while SchMode is 0.
            If SchMode = 0 Then TbBarStyle(Index, MatBlocks(Index).IDbar)
        End Set
    End Property


    Public Property TbLocked(ByVal Index As Short) As Date

        Get
            TbLocked = MatBlocks(Index).TbLocked
        End Get

        Set(ByVal Value As Date)
            MatBlocks(Index).TbLocked = Value
        End Set
    End Property


    Public Property TBbook(ByVal Index As Short) As Date

        Get
            TBbook = MatBlocks(Index).TBbook
        End Get

        Set(ByVal Value As Date)
            MatBlocks(Index).TBbook = Value
        End Set
    End Property

    Public Property TBsetup(ByVal Index As Short) As String

        Get
            TBsetup = MatBlocks(Index).TBsetup
        End Get

        Set(ByVal Value As String)
            MatBlocks(Index).TBsetup = Value
        End Set
    End Property

    Public Property TBlevel(ByVal Index As Short) As Short

        Get
            TBlevel = MatBlocks(Index).TBlevel
        End Get

        Set(ByVal Value As Short)
            MatBlocks(Index).TBlevel = Value
        End Set
    End Property

    Public Property TBurgency(ByVal Index As Short) As Short

        Get
            TBurgency = MatBlocks(Index).TBurgency
        End Get

        Set(ByVal Value As Short)
            MatBlocks(Index).TBurgency = Value
        End Set
    End Property

    Public Property TBParam1(ByVal Index As Short) As Short

        Get
            TBParam1 = MatBlocks(Index).TBParam1
        End Get

        Set(ByVal Value As Short)
            MatBlocks(Index).TBParam1 = Value
        End Set
    End Property

    Public Property TBParam2(ByVal Index As Short) As Short

        Get
            TBParam2 = MatBlocks(Index).TBParam2
        End Get

        Set(ByVal Value As Short)
            MatBlocks(Index).TBParam2 = Value
        End Set
    End Property

    Public Property TBResLock(ByVal Index As Short) As Short

        Get
            TBResLock = MatBlocks(Index).TBResLock
        End Get

        Set(ByVal Value As Short)
            MatBlocks(Index).TBResLock = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the upper bound of MatBlocks, which is the highest valid index and not a count of
    ''' blocks.
    ''' </summary>
    ReadOnly Property TbMax() As Short

        Get
            TbMax = UBound(MatBlocks)
        End Get

    End Property

    Public ReadOnly Property TbRes(ByVal Index As Short) As Short

        Get
            TbRes = MatBlocks(Index).IDres
        End Get

    End Property
    Public ReadOnly Property TBbeg(ByVal Index As Short) As Date

        Get
            TBbeg = MatBlocks(Index).TBbeg
        End Get

    End Property
    ''' <summary>
    ''' The public name TbAva reads and writes the TBdis field of the block record.
    ''' </summary>
    Public Property TbAva(ByVal Index As Short) As Date

        Get
            TbAva = MatBlocks(Index).TBdis
        End Get

        Set(ByVal Value As Date)
            MatBlocks(Index).TBdis = Value
        End Set
    End Property

    Public Property TBend(ByVal Index As Short) As Date

        Get
            TBend = MatBlocks(Index).TBend
        End Get

        Set(ByVal Value As Date)
            MatBlocks(Index).TBend = Value
        End Set
    End Property

    ''' <summary>
    ''' Computed end, not stored: start plus the working duration, the non-working time and TBavv,
    ''' all in hours, converted to minutes, plus 0.01 minute. For example, a block with TBdur 2,
    ''' TBnw 0.5 and TBavv 0 ends 150.01 minutes after TBbeg.
    ''' </summary>
    Public ReadOnly Property TbRealEnd(ByVal Index As Short) As Date

        Get
            TbRealEnd = DateAdd(DateInterval.Minute, (MatBlocks(Index).TBdur + MatBlocks(Index).TBnw + MatBlocks(Index).TBavv) * 60 + 0.01, MatBlocks(Index).TBbeg)
        End Get

    End Property

    Public Property TBdur(ByVal Index As Short) As Single

        Get
            TBdur = MatBlocks(Index).TBdur
        End Get

        Set(ByVal Value As Single)

            MatBlocks(Index).TBdur = Value
            ' The bar width follows the new duration plus the current TBnw. Int drops partial
            ' minutes before scaling. For example, 2.5 hours is 150 minutes; divided by a
            ' gsng_zoom*gsng_mp of 0.5 that gives 300 pixels.
            ' Changing TBnw or TBend through other paths does not resize the bar here.
            pic_blocco(Index).Width = Int((MatBlocks(Index).TBdur + MatBlocks(Index).TBnw) * 60) / (gsng_zoom * gsng_mp)

        End Set
    End Property

    ''' <summary>
    ''' Duration including non-working time, in hours. For example, TBdur 3 with TBnw 1 gives 4, the
    ''' same sum the TBdur setter uses to size the bar.
    ''' </summary>
    Public ReadOnly Property TbRealDur(ByVal Index As Short) As Single

        Get
            TbRealDur = (MatBlocks(Index).TBdur + MatBlocks(Index).TBnw)
        End Get

    End Property

    Public Property TBoverlap(ByVal Index As Short) As Single

        Get
            TBoverlap = MatBlocks(Index).TBoverlap
        End Get

        Set(ByVal Value As Single)
            MatBlocks(Index).TBoverlap = Value
        End Set
    End Property

    ''' <summary>
    ''' Unlike TbDesc and TBuser, changing the bar always restyles the block, whatever SchMode is.
    ''' </summary>
    Public Property TbBar(ByVal Index As Short) As Short

        Get
            TbBar = MatBlocks(Index).IDbar
        End Get

        Set(ByVal Value As Short)
            MatBlocks(Index).IDbar = Value
            TbBarStyle(Index, MatBlocks(Index).IDbar)

        End Set
    End Property

    ''' <summary>
    ''' Like TbMax, this and BarMax return array upper bounds, not counts.
    ''' </summary>
    ReadOnly Property NwMax() As Short

        Get
            NwMax = UBound(MatNonWork)
        End Get

    End Property

    ReadOnly Property BarMax() As Short

        Get
            BarMax = UBound(MatBarre)
        End Get

    End Property

    Public ReadOnly Property BarDesc(ByVal Index As Short) As String

        Get
            BarDesc = MatBarre(Index).Desc
        End Get

    End Property

    Public Property BarFillColor(ByVal Index As Short) As Integer

        Get
            BarFillColor = MatBarre(Index).Fillcolor
        End Get

        Set(ByVal Value As Integer)
            MatBarre(Index).Fillcolor = Value
        End Set
    End Property

#Region "Tooltips"

    ''' <summary>
    ''' The tooltip properties only store text and raise their change event. Nothing is redrawn
    ''' here, so handlers of those events decide when the text is used.
    ''' </summary>
    Public Property ToolTipTitle() As String

        Get
            Return gstr_ToolTipTitle
        End Get

        Set(ByVal Value As String)
            gstr_ToolTipTitle = Value
            RaiseEvent ToolTipTitleChange()

        End Set
    End Property

    Public Property ToolTipDesc() As String

        Get
            Return gstr_ToolTipDesc
        End Get

        Set(ByVal Value As String)
            gstr_ToolTipDesc = Value
            RaiseEvent ToolTipDescChange()
        End Set
    End Property

    Public Property ToolTipUser() As String

        Get
            Return gstr_ToolTipUser
        End Get

        Set(ByVal Value As String)
            gstr_ToolTipUser = Value
            RaiseEvent ToolTipUserChange()
        End Set
    End Property

    Public Property ToolTipStart() As String

        Get
            Return gstr_ToolTipStart
        End Get

        Set(ByVal Value As String)
            gstr_ToolTipStart = Value
            RaiseEvent ToolTipStartChange()
        End Set
    End Property


    Public Property ToolTipEnd() As String

        Get
            Return gstr_ToolTipEnd
        End Get

        Set(ByVal Value As String)
            gstr_ToolTipEnd = Value
            RaiseEvent ToolTipEndChange()
        End Set
    End Property


    Public Property ToolTipBefore() As String

        Get
            Return gstr_ToolTipBefore
        End Get

        Set(ByVal Value As String)
            gstr_ToolTipBefore = Value
            RaiseEvent ToolTipBeforeChange()
        End Set
    End Property

    Public Property ToolTipAfter() As String

        Get
            Return gstr_ToolTipAfter
        End Get

        Set(ByVal Value As String)
            gstr_ToolTipAfter = Value
            RaiseEvent ToolTipAfterChange()
        End Set
    End Property

    Public Property ToolTipDur() As String

        Get
            Return gstr_ToolTipDur
        End Get

        Set(ByVal Value As String)
            gstr_ToolTipDur = Value
            RaiseEvent ToolTipDurChange()
        End Set
    End Property

#End Region

#Region "Gantt"

    Public Property GanttBackcolor() As Color

        Get
            Return pic_gantt.BackColor
        End Get

        Set(ByVal Value As Color)
            ' Each Gantt setter assigns the value, then raises its event, then redraws if allowed.
            ' Event handlers therefore already see the new value.
            pic_gantt.BackColor = Value
            RaiseEvent GanttBackcolorChange()
            If flag_noupdate = False Then finestra()
        End Set
    End Property

    ''' <summary>
    ''' Colours both the outer container and the resource background panel in one call. No
    ''' event-driven redraw follows, so the colour shows at the next natural repaint.
    ''' </summary>
    Public Property GanttOcxBackcolor() As Color

        Get
            Return pic_main.BackColor
        End Get

        Set(ByVal Value As Color)
            pic_main.BackColor = Value
            pic_sfondoRis.BackColor = Value
            RaiseEvent GanttOcxBackcolorChange()

        End Set
    End Property

    Public Property GanttWin() As Short

        Get
            Return glng_GanttWin
        End Get

        Set(ByVal Value As Short)
            glng_GanttWin = Value
            RaiseEvent GanttWinChange()
            If flag_noupdate = False Then finestra()
        End Set

    End Property

    Public Property GanttLock() As Short

        Get
            Return gint_GanttLock
        End Get

        Set(ByVal Value As Short)
            ' Only the value 1 locks the chart by disabling drag-and-drop on pic_gantt. Any other
            ' value, including 2 or negative numbers, re-enables dropping.
            gint_GanttLock = Value
            RaiseEvent GanttLockChange()
            If gint_GanttLock = 1 Then
                pic_gantt.AllowDrop = False
            Else
                pic_gantt.AllowDrop = True
            End If

        End Set
    End Property

    Public Property GanttIni() As Date

        Get
            Return gdat_GanttIni
        End Get

        Set(ByVal Value As Date)
            gdat_GanttIni = Value
            ' Setting the start date also resets the reference date used by GanttFrameStart and
            ' GanttFrameEnd, so the visible frame is computed from the new start.
            gdat_GanttRef = gdat_GanttIni
            RaiseEvent GanttIniChange()
            If flag_noupdate = False Then finestra()
        End Set
    End Property

    ReadOnly Property GanttFrameEnd() As Date

        Get
            ' The reference date counts as unset while it equals #1/1/2000#, and GanttIni is used
            ' instead. The offset is the visible right edge in pixels times gsng_zoom*gsng_mp, in
            ' minutes. For example, with pic_gantt.Left at -200 px, pic_main 600 px wide and a
            ' factor of 0.5, the end is 400 minutes after the reference date.
            GanttFrameEnd = DateAdd(DateInterval.Minute, CSng(-pic_gantt.Left + pic_main.Width) * (gsng_zoom * gsng_mp), If(gdat_GanttRef <> #1/1/2000#, gdat_GanttRef, gdat_GanttIni))
        End Get

    End Property

    ''' <summary>
    ''' Computes the date at the visible left edge of the chart, just right of the resource column.
    ''' For example, with pic_gantt.Left at -200 px, pic_risorse at Left 0 and 100 px wide, and a
    ''' factor of 0.5, the start is (200+100)*0.5 = 150 minutes after the reference date.
    ''' </summary>
    ReadOnly Property GanttFrameStart() As Date

        Get
            GanttFrameStart = DateAdd(DateInterval.Minute, CSng(-pic_gantt.Left + pic_risorse.Width + pic_risorse.Left) * (gsng_zoom * gsng_mp), If(gdat_GanttRef <> #1/1/2000#, gdat_GanttRef, gdat_GanttIni))
        End Get

    End Property

    Public Property GanttZoom() As Short

        Get
            Return gint_GanttZoom
        End Get

        Set(ByVal Value As Short)
            gint_GanttZoom = Value
            RaiseEvent GanttZoomChange()
            ' The zoom level becomes a power-of-two scale: level 0 gives 1, level 1 gives 0.5 and
            ' level -1 gives 2. Multiplied by gsng_mp, this gives the minutes per pixel used by
            ' the bar widths and frame dates. Each step up halves the minutes per pixel and so
            ' doubles the bar widths.
            gsng_zoom = (2 ^ (-gint_GanttZoom))
            ' gsng_zoom is updated even when flag_noupdate is set. A later Zoom call or redraw
            ' will therefore use the new scale.
            If flag_noupdate = False Then Zoom(0)
        End Set
    End Property

    Public Property GanttMode() As Short

        Get
            Return gint_GanttMode
        End Get

        Set(ByVal Value As Short)
            gint_GanttMode = Value
            RaiseEvent GanttModeChange()
        End Set
    End Property

    Public Property GanttBalance() As Short

        Get
            Return gint_GanttBalance
        End Get

        Set(ByVal Value As Short)
            gint_GanttBalance = Value
            RaiseEvent GanttBalanceChange()
        End Set
    End Property

    Public Property GanttMulti() As Short

        Get
            Return gint_GanttMulti
        End Get

        Set(ByVal Value As Short)
            gint_GanttMulti = Value
            RaiseEvent GanttMultiChange()
        End Set
    End Property

    Public Property GanttLink() As Short

        Get
            Return gint_GanttLink
        End Get

        Set(ByVal Value As Short)
            gint_GanttLink = Value
            RaiseEvent GanttLinkChange()
        End Set
    End Property

    Public Property GanttToolTip() As Short

        Get
            Return gint_GanttToolTip
        End Get

        Set(ByVal Value As Short)
            gint_GanttToolTip = Value
            RaiseEvent GanttToolTipChange()
        End Set
    End Property

    Public Property GanttNoSymbol() As Short

        Get
            Return gint_GanttNoSymbol
        End Get

        Set(ByVal Value As Short)
            gint_GanttNoSymbol = Value
            RaiseEvent GanttNoSymbolChange()
        End Set
    End Property

    Public Property GanttGrad() As Short

        Get
            Return gint_GanttGrad
        End Get

        Set(ByVal Value As Short)
            gint_GanttGrad = Value
            RaiseEvent GanttGradChange()
        End Set
    End Property

    Public Property GanttDropMode() As Short

        Get
            Return gint_GanttDropMode
        End Get

        Set(ByVal Value As Short)
            gint_GanttDropMode = Value
            RaiseEvent GanttDropModeChange()
        End Set
    End Property

    Public Property GanttDropIn() As Short

        Get
            Return gint_GanttDropIn
        End Get

        Set(ByVal Value As Short)
            gint_GanttDropIn = Value
            RaiseEvent GanttDropInChange()
        End Set
    End Property

    Public Property GanttScrollMode() As Short

        Get
            Return gint_GanttScrollMode
        End Get

        Set(ByVal Value As Short)
            gint_GanttScrollMode = Value
            If gint_GanttScrollMode < 0 Then gint_GanttScrollMode = 0
            If gint_GanttScrollMode > 0 Then gint_GanttScrollMode = 0
            RaiseEvent GanttScrollModeChange()
        End Set
    End Property

    Public Property GanttPanel() As Short

        Get
            Return gint_GanttPanel
        End Get

        Set(ByVal Value As Short)
            gint_GanttPanel = Value
            RaiseEvent GanttPanelChange()
            ' The panel layout is rebuilt right away unless flag_noupdate is set.
            If flag_noupdate = False Then PanelRefresh()

        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the caption of lbl_scpro directly. No event is raised.
    ''' </summary>
    Public Property GanttDesc() As String

        Get
            Return lbl_scpro.Text
        End Get

        Set(ByVal Value As String)
            lbl_scpro.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Plain storage for the last error text, with no change event.
    ''' </summary>
    Public Property GanttLastError() As String

        Get
            Return gstr_GanttLastError
        End Get

        Set(ByVal Value As String)
            gstr_GanttLastError = Value

        End Set
    End Property

    Public Property GanttTimeLine() As Short

        Get
            Return gint_GanttTimeLine
        End Get

        Set(ByVal Value As Short)
            gint_GanttTimeLine = Value
            RaiseEvent GanttTimeLineChange()
        End Set
    End Property

    ''' <summary>
    ''' Private wrapper whose backing field is gint_profile. Setting it still raises the public
    ''' GanttTbLimitChange event.
    ''' </summary>
    Private Property GanttTbLimit() As Short

        Get
            Return gint_profile
        End Get

        Set(ByVal Value As Short)
            gint_profile = Value
            RaiseEvent GanttTbLimitChange()
        End Set
    End Property

    ''' <summary>
    ''' Read-only view of gint_ganttresindex, which is set elsewhere in the class.
    ''' </summary>
    ReadOnly Property GanttResIndex() As Short

        Get
            Return gint_ganttresindex
        End Get

    End Property


    Public Property GanttDayLine() As Short

        Get
            Return gint_GanttDayLine
        End Get

        Set(ByVal Value As Short)
            gint_GanttDayLine = Value
            RaiseEvent GanttDayLineChange()

        End Set
    End Property

    Public Property GanttDayLineColor() As Color

        Get
            Return glng_GanttDayLineColor
        End Get

        Set(ByVal Value As Color)
            glng_GanttDayLineColor = Value
            RaiseEvent GanttDayLineColorChange()

        End Set
    End Property

#End Region
#Region "Scheduling"

    ''' <summary>
    ''' The Sch setters clamp negative values to 0 but have no upper limit. The event is raised
    ''' after clamping, so handlers see the stored value.
    ''' </summary>
    Public Property SchEnd() As Short

        Get
            Return gint_SchEnd
        End Get

        Set(ByVal Value As Short)
            gint_SchEnd = Value
            If gint_SchEnd < 0 Then gint_SchEnd = 0
            RaiseEvent SchEndChange()
        End Set
    End Property

    Public Property SchBook() As Short

        Get
            Return gint_SchBook
        End Get

        Set(ByVal Value As Short)
            gint_SchBook = Value
            If gint_SchBook < 0 Then gint_SchBook = 0
            RaiseEvent SchBookChange()
        End Set
    End Property

    Public Property SchSetup() As Short

        Get
            Return gint_SchSetup
        End Get

        Set(ByVal Value As Short)
            gint_SchSetup = Value
            If gint_SchSetup < 0 Then gint_SchSetup = 0
            RaiseEvent SchSetupChange()
        End Set
    End Property

    Public Property SchUrgency() As Short

        Get
            Return gint_SchUrgency
        End Get

        Set(ByVal Value As Short)
            gint_SchUrgency = Value
            If gint_SchUrgency < 0 Then gint_SchUrgency = 0
            RaiseEvent SchUrgencyChange()
        End Set
    End Property


    Public Property SchLevel() As Short

        Get
            Return gint_SchLevel
        End Get

        Set(ByVal Value As Short)
            gint_SchLevel = Value
            If gint_SchLevel < 0 Then gint_SchLevel = 0
            RaiseEvent SchLevelChange()
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other Sch settings, SchMode raises no event. Its value gates the bar restyling
    ''' done by the TbDesc and TBuser setters.
    ''' </summary>
    Public Property SchMode() As Short

        Get
            Return gint_SchMode
        End Get

        Set(ByVal Value As Short)
            gint_SchMode = Value
        End Set
    End Property

#End Region
#Region "Resources"


    ''' <summary>
    ''' The resource appearance properties read and write lbl_risorse(0), which serves as the
    ''' template for the resource labels. Other labels pick up the change only through whatever
    ''' copies from it.
    ''' </summary>
    Public Property ResForecolor() As Color

        Get
            Return lbl_risorse(0).ForeColor
        End Get

        Set(ByVal Value As Color)
            lbl_risorse(0).ForeColor = Value
            RaiseEvent ResForecolorChange()

        End Set
    End Property

    Public Property ResBackcolor() As Color

        Get
            Return lbl_risorse(0).BackColor
        End Get

        Set(ByVal Value As Color)
            lbl_risorse(0).BackColor = Value
            RaiseEvent ResBackcolorChange()
        End Set
    End Property

    Public Property ResHeight() As Short

        Get
            ' The value is exposed in twips and stored in pixels. The getter converts pixels to
            ' twips and the setter converts back.
            Return PixelsToTwipsY(lbl_risorse(0).Height)
        End Get

        Set(ByVal Value As Short)
            ' The height changes only while MatRisorse has upper bound 0. After resources are
            ' added, the assignment is silently ignored and neither the event nor ResRefresh runs.
            If UBound(MatRisorse) = 0 Then
                lbl_risorse(0).Height = TwipsToPixelsY(Value)
                RaiseEvent ResHeightChange()
                ResRefresh()
            End If
        End Set
    End Property

    Public Property ResWidth() As Short

        Get
            Return PixelsToTwipsX(lbl_risorse(0).Width)
        End Get

        Set(ByVal Value As Short)
            ' Same rule as ResHeight. The description label lbl_scpro gets the same width so the
            ' header stays aligned with the resource column.
            If UBound(MatRisorse) = 0 Then
                lbl_risorse(0).Width = TwipsToPixelsX(Value)
                lbl_scpro.Width = TwipsToPixelsX(Value)
                RaiseEvent ResWidthChange()
                ResRefresh()
            End If
        End Set
    End Property

    Public Property ResAlignment() As Short

        Get
            Return lbl_risorse(0).TextAlign
        End Get

        Set(ByVal Value As Short)
            lbl_risorse(0).TextAlign = Value
            RaiseEvent ResAlignmentChange()
        End Set
    End Property

    Public Property ResFont() As Font

        Get
            Return lbl_risorse(0).Font
        End Get

        Set(ByVal Value As Font)
            lbl_risorse(0).Font = Value
            RaiseEvent ResFontChange()
        End Set
    End Property

    Public ReadOnly Property ResID(ByVal Index As Short) As Short

        Get
            ResID = MatRisorse(Index).ID
        End Get

    End Property

    Public Property ResKey(ByVal Index As Short) As String

        Get
            ResKey = MatRisorse(Index).Key
        End Get
        Set(ByVal Value As String)
            MatRisorse(Index).Key = Value
        End Set

    End Property

    Public Property ResDesc(ByVal Index As Short) As String

        Get
            ' The getter reads the label text, not MatRisorse(Index).Desc. The setter writes both,
            ' so the two stay in step only when changed through this property.
            ResDesc = lbl_risorse(Index).Text
        End Get

        Set(ByVal Value As String)
            MatRisorse(Index).Desc = Value
            lbl_risorse(Index).Text = Value
        End Set

    End Property

    Public ReadOnly Property ResMax() As Short

        Get
            ResMax = UBound(MatRisorse)
        End Get

    End Property

    Public ReadOnly Property ResGroup(ByVal Index As Short) As String

        Get
            ResGroup = MatRisorse(Index).Group
        End Get

    End Property

    Public Property ResPrimaryDur(ByVal Index As Short) As Single

        Get
            ResPrimaryDur = MatRisorse(Index).PrimaryDur
        End Get

        Set(ByVal Value As Single)
            MatRisorse(Index).PrimaryDur = Value
        End Set
    End Property

    Public Property ResSecondaryDur(ByVal Index As Short) As Single

        Get
            ResSecondaryDur = MatRisorse(Index).SecondaryDur
        End Get

        Set(ByVal Value As Single)
            MatRisorse(Index).SecondaryDur = Value
        End Set
    End Property


    Public Property ResEff(ByVal Index As Short) As Short

        Get
            ResEff = MatRisorse(Index).ResEff
        End Get

        Set(ByVal Value As Short)
            ' Efficiency is kept at 1 or more, so values such as 0 or -3 are stored as 1.
            If Value < 1 Then Value = 1
            MatRisorse(Index).ResEff = Value
        End Set
    End Property

    Public Property ResMode(ByVal Index As Short) As Short

        Get
            ResMode = MatRisorse(Index).ResMode
        End Get

        Set(ByVal Value As Short)
            MatRisorse(Index).ResMode = Value
        End Set
    End Property

#End Region
#Region "NonWork"

    ''' <summary>
    ''' The non-working period records are read-only here and are indexed from 0 to NwMax. An index
    ''' outside that range raises an error, because, unlike TbID, these getters have no error guard.
    ''' </summary>
    Public ReadOnly Property NwBeg(ByVal Index As Short) As Date

        Get
            NwBeg = MatNonWork(Index).NwBeg
        End Get
    End Property

    Public ReadOnly Property NwDur(ByVal Index As Short) As Single

        Get
            NwDur = MatNonWork(Index).NwDur
        End Get
    End Property

    Public ReadOnly Property NwRes(ByVal Index As Short) As Short

        Get
            NwRes = MatNonWork(Index).NwRes
        End Get
    End Property

    Public ReadOnly Property NwType(ByVal Index As Short) As Short

        Get
            NwType = MatNonWork(Index).NwType
        End Get
    End Property

    Public ReadOnly Property NwUser(ByVal Index As Short) As String

        Get
            NwUser = MatNonWork(Index).NwUser
        End Get
    End Property

#End Region

End Class
