<System.Runtime.InteropServices.ProgId("ScProOCX_NET.ScProOCX")> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.Drawing.ToolboxBitmap(GetType(ScProOCX), "ScProOCX.ToolboxBitmap")> _
Partial Class ScProOCX
    Inherits System.Windows.Forms.ContainerControl

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents pic_tooltip As System.Windows.Forms.PictureBox
    Friend WithEvents txt_tooltip As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbl_framing As System.Windows.Forms.Panel
    Friend WithEvents pic_unlock As System.Windows.Forms.PictureBox
    Friend WithEvents pic_lock As System.Windows.Forms.PictureBox
    Friend WithEvents line_Timer As System.Windows.Forms.Timer
    Friend WithEvents Cmd_V As System.Windows.Forms.Button
    Friend WithEvents cmd_su As System.Windows.Forms.Button
    Friend WithEvents cmd_giu As System.Windows.Forms.Button
    Friend WithEvents pic_Vscroll As System.Windows.Forms.Panel
    Friend WithEvents cmd_H As System.Windows.Forms.Button
    Friend WithEvents cmd_sin As System.Windows.Forms.Button
    Friend WithEvents cmd_des As System.Windows.Forms.Button
    Friend WithEvents pic_Hscroll As System.Windows.Forms.Panel
    Friend WithEvents _lbl_risorse_0 As System.Windows.Forms.Label
    Friend WithEvents pic_risorse As System.Windows.Forms.Panel
    Friend WithEvents pic_sfondoRis As System.Windows.Forms.PictureBox
    Friend WithEvents pic_calendarioP As System.Windows.Forms.PictureBox
    Friend WithEvents pic_calendario As System.Windows.Forms.Panel
    Friend WithEvents picvirtualeS As System.Windows.Forms.PictureBox
    Friend WithEvents pic_virtuale As System.Windows.Forms.PictureBox
    Friend WithEvents _pic_link_0 As System.Windows.Forms.PictureBox
    Friend WithEvents _picstart_0 As System.Windows.Forms.PictureBox
    Friend WithEvents _pic_NW_0 As System.Windows.Forms.PictureBox
    Friend WithEvents _picstartB_0 As System.Windows.Forms.PictureBox
    Friend WithEvents _pic_blocco_0 As System.Windows.Forms.PictureBox
    Friend WithEvents line_time As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents pic_gantt As System.Windows.Forms.Panel
    Friend WithEvents cmd_info As System.Windows.Forms.Button
    Friend WithEvents cmd_clear As System.Windows.Forms.Button
    Friend WithEvents cmd_print As System.Windows.Forms.Button
    Friend WithEvents cmd_lock As System.Windows.Forms.Button
    Friend WithEvents cmd_save As System.Windows.Forms.Button
    Friend WithEvents cmd_zoomin As System.Windows.Forms.Button
    Friend WithEvents cmd_zoomout As System.Windows.Forms.Button
    Friend WithEvents cmd_open As System.Windows.Forms.Button
    Friend WithEvents lbl_scpro As System.Windows.Forms.Label
    Friend WithEvents pic_sfondoris2 As System.Windows.Forms.Panel
    Friend WithEvents pic_sfondocal As System.Windows.Forms.PictureBox
    Friend WithEvents pic_main As System.Windows.Forms.Panel
    Friend WithEvents lbl_risorse As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Friend WithEvents pic_NW As Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray
    Friend WithEvents pic_blocco As Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray
    Friend WithEvents picstart As Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray
    Friend WithEvents picstartB As Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray
    Friend WithEvents pic_link As Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer

    Public Event ToolTipStartChange As ToolTipStartChangeEventHandler
    Public Event ResFontChange As ResFontChangeEventHandler
    Public Event SchUrgencyChange As SchUrgencyChangeEventHandler
    Public Event ResAlignmentChange As ResAlignmentChangeEventHandler
    Public Event GanttIniChange As GanttIniChangeEventHandler
    Public Event GanttGradChange As GanttGradChangeEventHandler
    Public Event GanttPanelChange As GanttPanelChangeEventHandler
    Public Event GanttBalanceChange As GanttBalanceChangeEventHandler
    Public Event SchLevelChange As SchLevelChangeEventHandler
    Public Event ToolTipEndChange As ToolTipEndChangeEventHandler
    Public Event GanttNoSymbolChange As GanttNoSymbolChangeEventHandler
    Public Event GanttTbLimitChange As GanttTbLimitChangeEventHandler
    Public Event GanttWinChange As GanttWinChangeEventHandler
    Public Event CalForecolorChange As CalForecolorChangeEventHandler
    Public Event SchSetupChange As SchSetupChangeEventHandler
    Public Event GanttZoomChange As GanttZoomChangeEventHandler
    Public Event ToolTipUserChange As ToolTipUserChangeEventHandler
    Public Event CalStyleChange As CalStyleChangeEventHandler
    Public Event GanttDropInChange As GanttDropInChangeEventHandler
    Public Event NwModeChange As NwModeChangeEventHandler
    Public Event GanttToolTipChange As GanttToolTipChangeEventHandler
    Public Event CalBackcolorChange As CalBackcolorChangeEventHandler
    Public Event GanttLinkChange As GanttLinkChangeEventHandler
    Public Event GanttModeChange As GanttModeChangeEventHandler
    Public Event ToolTipBeforeChange As ToolTipBeforeChangeEventHandler
    Public Event GanttLockChange As GanttLockChangeEventHandler
    Public Event CalFontChange As CalFontChangeEventHandler
    Public Event SchEndChange As SchEndChangeEventHandler
    Public Event ResForecolorChange As ResForecolorChangeEventHandler
    Public Event GanttDropModeChange As GanttDropModeChangeEventHandler
    Public Event ToolTipAfterChange As ToolTipAfterChangeEventHandler
    Public Event GanttDayLineChange As GanttDayLineChangeEventHandler
    Public Event GanttScrollModeChange As GanttScrollModeChangeEventHandler
    Public Event GanttDayLineColorChange As GanttDayLineColorChangeEventHandler
    Public Event ResBackcolorChange As ResBackcolorChangeEventHandler
    Public Event GanttTimeLineChange As GanttTimeLineChangeEventHandler
    Public Event ToolTipDescChange As ToolTipDescChangeEventHandler
    Public Event ResWidthChange As ResWidthChangeEventHandler
    Public Event GanttBackcolorChange As GanttBackcolorChangeEventHandler
    Public Event GanttOcxBackcolorChange As GanttOcxBackcolorChangeEventHandler
    Public Event ResHeightChange As ResHeightChangeEventHandler
    Public Event GanttMultiChange As GanttMultiChangeEventHandler
    Public Event ToolTipTitleChange As ToolTipTitleChangeEventHandler
    Public Event NwBackcolorChange As NwBackcolorChangeEventHandler
    Public Event SchBookChange As SchBookChangeEventHandler
    Public Event ToolTipDurChange As ToolTipDurChangeEventHandler

    Private gint_LinkHide As Short
    Private gint_LinkTB As Short
    Private gdat_GanttIni As Date
    Private glng_passoR As Integer
    Private glng_passoC As Integer
    Private gsng_zoom As Single
    Private gsng_mp As Single
    Private glng_GanttWin As Integer
    Private gint_GanttZoom As Short
    Private gint_GanttMode As Short
    Private gint_NwMode As Short
    Private gint_GanttBalance As Short
    Private gint_GanttMulti As Short
    Private gint_GanttLink As Short
    Private gint_GanttTimeLine As Short
    Private gint_GanttDayLine As Short
    Private glng_GanttDayLineColor As System.Drawing.Color
    Private gint_GanttLock As Short
    Private gint_GanttToolTip As Short
    Private gstr_ToolTipTitle As String
    Private gstr_ToolTipDesc As String
    Private gstr_ToolTipUser As String
    Private gstr_ToolTipStart As String
    Private gstr_ToolTipEnd As String
    Private gstr_ToolTipDur As String
    Private gstr_ToolTipBefore As String
    Private gstr_ToolTipAfter As String
    Private gint_GanttPanel As Short
    Private gint_GanttDropMode As Short
    Private gint_GanttNoSymbol As Short
    Private gint_GanttGrad As Short
    Private gstr_GanttLastError As String
    Private gint_GanttDropIn As Short
    Private gint_GanttScrollMode As Short
    Private gsng_GanttX As Single
    Private gsng_GanttY As Single
    Private gint_ganttresindex As Short
    Private gint_button As Short
    Private flag_noupdate As Short
    Private gint_drop As Short
    Private gint_SchEnd As Short
    Private gint_SchBook As Short
    Private gint_SchSetup As Short
    Private gint_SchUrgency As Short
    Private gint_SchLevel As Short
    Private gint_SchMode As Short
    Private gint_CalStyle As Short
    Private gsng_calX As Single
    Private gdat_GanttRef As Date
    Private MatRisorse() As Modulo1.Resources
    Private glng_RisH As Integer
    Private glng_RisW As Integer
    Private MatBlocks() As Modulo1.Blocks
    Private gsng_X As Single
    Private gsng_Y As Single
    Private MatBarre() As Modulo1.Bars
    Private MatNonWork() As Modulo1.NonWork
    Private MatLinks() As Modulo1.Links
    Private gint_H As Short
    Private gsng_H As Single
    Private gint_V As Short
    Private gsng_V As Single
    Private gint_curindex As Short

    Public Event TbDblClick As TbDblClickEventHandler
    Public Event TbClick As TbClickEventHandler
    Public Event TbBeforeDrag As TbBeforeDragEventHandler
    Public Event TbBeforeDrop As TbBeforeDropEventHandler
    Public Event TbAfterDrop As TbAfterDropEventHandler
    Public Event GanttClick As GanttClickEventHandler
    Public Event GanttDblClick As GanttDblClickEventHandler
    Public Event GanttOpenClick As GanttOpenClickEventHandler
    Public Event GanttSaveClick As GanttSaveClickEventHandler
    Public Event CalClick As CalClickEventHandler
    Public Event CalDblClick As CalDblClickEventHandler
    Public Event ResDblClick As ResDblClickEventHandler
    Public Event ResClick As ResClickEventHandler
    Public Event NwDblClick As NwDblClickEventHandler
    Public Event NwClick As NwClickEventHandler
    Public Event LinkDblClick As LinkDblClickEventHandler
    Public Event LinkClick As LinkClickEventHandler

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        UserControl_ArrayReset()
        Modulo1.Main()
        InitializeComponent()
        UserControl_Initialize()
        UserControl_Default()
        UserControl_Aggiorna()
        GanttResize()
    End Sub

    'UserControl1 esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub
End Class
