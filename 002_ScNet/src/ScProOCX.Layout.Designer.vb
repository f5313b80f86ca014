Partial Class ScProOCX
    Inherits System.Windows.Forms.ContainerControl

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ScProOCX))
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.pic_tooltip = New System.Windows.Forms.PictureBox
        Me.txt_tooltip = New System.Windows.Forms.TextBox
        Me.lbl_framing = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.pic_unlock = New System.Windows.Forms.PictureBox
        Me.pic_lock = New System.Windows.Forms.PictureBox
        Me.line_Timer = New System.Windows.Forms.Timer(Me.components)
        Me.pic_Vscroll = New System.Windows.Forms.Panel
        Me.Cmd_V = New System.Windows.Forms.Button
        Me.cmd_su = New System.Windows.Forms.Button
        Me.cmd_giu = New System.Windows.Forms.Button
        Me.pic_Hscroll = New System.Windows.Forms.Panel
        Me.cmd_H = New System.Windows.Forms.Button
        Me.cmd_sin = New System.Windows.Forms.Button
        Me.cmd_des = New System.Windows.Forms.Button
        Me.pic_main = New System.Windows.Forms.Panel
        Me.pic_risorse = New System.Windows.Forms.Panel
        Me._lbl_risorse_0 = New System.Windows.Forms.Label
        Me.pic_sfondoRis = New System.Windows.Forms.PictureBox
        Me.pic_calendario = New System.Windows.Forms.Panel
        Me.pic_calendarioP = New System.Windows.Forms.PictureBox
        Me.pic_gantt = New System.Windows.Forms.Panel
        Me.picvirtualeS = New System.Windows.Forms.PictureBox
        Me.pic_virtuale = New System.Windows.Forms.PictureBox
        Me._pic_link_0 = New System.Windows.Forms.PictureBox
        Me._picstart_0 = New System.Windows.Forms.PictureBox
        Me._pic_NW_0 = New System.Windows.Forms.PictureBox
        Me._picstartB_0 = New System.Windows.Forms.PictureBox
        Me._pic_blocco_0 = New System.Windows.Forms.PictureBox
        Me.line_time = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.pic_sfondoris2 = New System.Windows.Forms.Panel
        Me.cmd_info = New System.Windows.Forms.Button
        Me.cmd_clear = New System.Windows.Forms.Button
        Me.cmd_print = New System.Windows.Forms.Button
        Me.cmd_lock = New System.Windows.Forms.Button
        Me.cmd_save = New System.Windows.Forms.Button
        Me.cmd_zoomin = New System.Windows.Forms.Button
        Me.cmd_zoomout = New System.Windows.Forms.Button
        Me.cmd_open = New System.Windows.Forms.Button
        Me.lbl_scpro = New System.Windows.Forms.Label
        Me.pic_sfondocal = New System.Windows.Forms.PictureBox
        Me.lbl_risorse = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.pic_NW = New Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray(Me.components)
        Me.pic_blocco = New Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray(Me.components)
        Me.picstart = New Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray(Me.components)
        Me.picstartB = New Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray(Me.components)
        Me.pic_link = New Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray(Me.components)
        Me.lbl_framing.SuspendLayout()
        Me.pic_Vscroll.SuspendLayout()
        Me.pic_Hscroll.SuspendLayout()
        Me.pic_main.SuspendLayout()
        Me.pic_risorse.SuspendLayout()
        Me.pic_calendario.SuspendLayout()
        Me.pic_gantt.SuspendLayout()
        Me.pic_sfondoris2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        CType(Me.lbl_risorse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_NW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_blocco, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picstart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picstartB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_link, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'ScProOCX
        '
        Me.ClientSize = New System.Drawing.Size(763, 396)
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ScProOCX"
        '
        'pic_tooltip
        '
        Me.pic_tooltip.Font = New System.Drawing.Font("Arial Black", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pic_tooltip.Size = New System.Drawing.Size(105, 25)
        Me.pic_tooltip.Location = New System.Drawing.Point(584, 216)
        Me.pic_tooltip.TabIndex = 36
        Me.pic_tooltip.Visible = False
        Me.pic_tooltip.Dock = System.Windows.Forms.DockStyle.None
        Me.pic_tooltip.BackColor = System.Drawing.SystemColors.Control
        Me.pic_tooltip.CausesValidation = True
        Me.pic_tooltip.Enabled = True
        Me.pic_tooltip.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pic_tooltip.Cursor = System.Windows.Forms.Cursors.Default
        Me.pic_tooltip.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pic_tooltip.TabStop = True
        Me.pic_tooltip.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
        Me.pic_tooltip.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pic_tooltip.Name = "pic_tooltip"
        '
        'txt_tooltip
        '
        Me.txt_tooltip.AutoSize = False
        Me.txt_tooltip.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_tooltip.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_tooltip.Size = New System.Drawing.Size(177, 25)
        Me.txt_tooltip.Location = New System.Drawing.Point(568, 184)
        Me.txt_tooltip.ReadOnly = True
        Me.txt_tooltip.Multiline = True
        Me.txt_tooltip.TabIndex = 35
        Me.txt_tooltip.Visible = False
        Me.txt_tooltip.AcceptsReturn = True
        Me.txt_tooltip.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txt_tooltip.CausesValidation = True
        Me.txt_tooltip.Enabled = True
        Me.txt_tooltip.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_tooltip.HideSelection = True
        Me.txt_tooltip.MaxLength = 0
        Me.txt_tooltip.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt_tooltip.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txt_tooltip.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txt_tooltip.TabStop = True
        Me.txt_tooltip.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_tooltip.Name = "txt_tooltip"
        '
        'lbl_framing
        '
        Me.lbl_framing.BackColor = System.Drawing.Color.Yellow
        Me.lbl_framing.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lbl_framing.Size = New System.Drawing.Size(89, 33)
        Me.lbl_framing.Location = New System.Drawing.Point(576, 112)
        Me.lbl_framing.TabIndex = 31
        Me.lbl_framing.Visible = False
        Me.lbl_framing.Dock = System.Windows.Forms.DockStyle.None
        Me.lbl_framing.CausesValidation = True
        Me.lbl_framing.Enabled = True
        Me.lbl_framing.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_framing.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_framing.TabStop = True
        Me.lbl_framing.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_framing.Name = "lbl_framing"
        '
        'Label1
        '
        Me.Label1.Text = "Loading page..."
        Me.Label1.Size = New System.Drawing.Size(105, 25)
        Me.Label1.Location = New System.Drawing.Point(5, 5)
        Me.Label1.TabIndex = 32
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Enabled = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.UseMnemonic = True
        Me.Label1.Visible = True
        Me.Label1.AutoSize = False
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label1.Name = "Label1"
        '
        'pic_unlock
        '
        Me.pic_unlock.Size = New System.Drawing.Size(25, 25)
        Me.pic_unlock.Location = New System.Drawing.Point(656, 0)
        Me.pic_unlock.Image = CType(resources.GetObject("pic_unlock.Image"), System.Drawing.Image)
        Me.pic_unlock.TabIndex = 25
        Me.pic_unlock.Visible = False
        Me.pic_unlock.Dock = System.Windows.Forms.DockStyle.None
        Me.pic_unlock.BackColor = System.Drawing.SystemColors.Control
        Me.pic_unlock.CausesValidation = True
        Me.pic_unlock.Enabled = True
        Me.pic_unlock.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pic_unlock.Cursor = System.Windows.Forms.Cursors.Default
        Me.pic_unlock.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pic_unlock.TabStop = True
        Me.pic_unlock.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
        Me.pic_unlock.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pic_unlock.Name = "pic_unlock"
        '
        'pic_lock
        '
        Me.pic_lock.Size = New System.Drawing.Size(25, 25)
        Me.pic_lock.Location = New System.Drawing.Point(616, 0)
        Me.pic_lock.Image = CType(resources.GetObject("pic_lock.Image"), System.Drawing.Image)
        Me.pic_lock.TabIndex = 24
        Me.pic_lock.Visible = False
        Me.pic_lock.Dock = System.Windows.Forms.DockStyle.None
        Me.pic_lock.BackColor = System.Drawing.SystemColors.Control
        Me.pic_lock.CausesValidation = True
        Me.pic_lock.Enabled = True
        Me.pic_lock.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pic_lock.Cursor = System.Windows.Forms.Cursors.Default
        Me.pic_lock.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pic_lock.TabStop = True
        Me.pic_lock.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
        Me.pic_lock.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pic_lock.Name = "pic_lock"
        '
        'line_Timer
        '
        Me.line_Timer.Interval = 60000
        Me.line_Timer.Enabled = True
        '
        'pic_Vscroll
        '
        Me.pic_Vscroll.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pic_Vscroll.Size = New System.Drawing.Size(20, 337)
        Me.pic_Vscroll.Location = New System.Drawing.Point(536, 0)
        Me.pic_Vscroll.TabIndex = 18
        Me.pic_Vscroll.Dock = System.Windows.Forms.DockStyle.None
        Me.pic_Vscroll.BackColor = System.Drawing.SystemColors.Control
        Me.pic_Vscroll.CausesValidation = True
        Me.pic_Vscroll.Enabled = True
        Me.pic_Vscroll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pic_Vscroll.Cursor = System.Windows.Forms.Cursors.Default
        Me.pic_Vscroll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pic_Vscroll.TabStop = True
        Me.pic_Vscroll.Visible = True
        Me.pic_Vscroll.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pic_Vscroll.Name = "pic_Vscroll"
        '
        'Cmd_V
        '
        Me.Cmd_V.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Cmd_V.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cmd_V.Size = New System.Drawing.Size(17, 34)
        Me.Cmd_V.Location = New System.Drawing.Point(0, 16)
        Me.Cmd_V.Image = CType(resources.GetObject("Cmd_V.Image"), System.Drawing.Image)
        Me.Cmd_V.TabIndex = 30
        Me.Cmd_V.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_V.CausesValidation = True
        Me.Cmd_V.Enabled = True
        Me.Cmd_V.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_V.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_V.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_V.TabStop = True
        Me.Cmd_V.Name = "Cmd_V"
        '
        'cmd_su
        '
        Me.cmd_su.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmd_su.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_su.Size = New System.Drawing.Size(17, 17)
        Me.cmd_su.Location = New System.Drawing.Point(0, 0)
        Me.cmd_su.Image = CType(resources.GetObject("cmd_su.Image"), System.Drawing.Image)
        Me.cmd_su.TabIndex = 20
        Me.cmd_su.TabStop = False
        Me.cmd_su.BackColor = System.Drawing.SystemColors.Control
        Me.cmd_su.CausesValidation = True
        Me.cmd_su.Enabled = True
        Me.cmd_su.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd_su.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd_su.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd_su.Name = "cmd_su"
        '
        'cmd_giu
        '
        Me.cmd_giu.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmd_giu.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_giu.Size = New System.Drawing.Size(17, 17)
        Me.cmd_giu.Location = New System.Drawing.Point(0, 316)
        Me.cmd_giu.Image = CType(resources.GetObject("cmd_giu.Image"), System.Drawing.Image)
        Me.cmd_giu.TabIndex = 19
        Me.cmd_giu.TabStop = False
        Me.cmd_giu.BackColor = System.Drawing.SystemColors.Control
        Me.cmd_giu.CausesValidation = True
        Me.cmd_giu.Enabled = True
        Me.cmd_giu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd_giu.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd_giu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd_giu.Name = "cmd_giu"
        '
        'pic_Hscroll
        '
        Me.pic_Hscroll.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pic_Hscroll.Size = New System.Drawing.Size(529, 20)
        Me.pic_Hscroll.Location = New System.Drawing.Point(0, 344)
        Me.pic_Hscroll.TabIndex = 15
        Me.pic_Hscroll.Dock = System.Windows.Forms.DockStyle.None
        Me.pic_Hscroll.BackColor = System.Drawing.SystemColors.Control
        Me.pic_Hscroll.CausesValidation = True
        Me.pic_Hscroll.Enabled = True
        Me.pic_Hscroll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pic_Hscroll.Cursor = System.Windows.Forms.Cursors.Default
        Me.pic_Hscroll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pic_Hscroll.TabStop = True
        Me.pic_Hscroll.Visible = True
        Me.pic_Hscroll.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pic_Hscroll.Name = "pic_Hscroll"
        '
        'cmd_H
        '
        Me.cmd_H.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmd_H.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_H.Size = New System.Drawing.Size(34, 17)
        Me.cmd_H.Location = New System.Drawing.Point(17, 0)
        Me.cmd_H.Image = CType(resources.GetObject("cmd_H.Image"), System.Drawing.Image)
        Me.cmd_H.TabIndex = 28
        Me.cmd_H.BackColor = System.Drawing.SystemColors.Control
        Me.cmd_H.CausesValidation = True
        Me.cmd_H.Enabled = True
        Me.cmd_H.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd_H.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd_H.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd_H.TabStop = True
        Me.cmd_H.Name = "cmd_H"
        '
        'cmd_sin
        '
        Me.cmd_sin.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmd_sin.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_sin.Size = New System.Drawing.Size(17, 17)
        Me.cmd_sin.Location = New System.Drawing.Point(0, 0)
        Me.cmd_sin.Image = CType(resources.GetObject("cmd_sin.Image"), System.Drawing.Image)
        Me.cmd_sin.TabIndex = 17
        Me.cmd_sin.BackColor = System.Drawing.SystemColors.Control
        Me.cmd_sin.CausesValidation = True
        Me.cmd_sin.Enabled = True
        Me.cmd_sin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd_sin.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd_sin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd_sin.TabStop = True
        Me.cmd_sin.Name = "cmd_sin"
        '
        'cmd_des
        '
        Me.cmd_des.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmd_des.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_des.Size = New System.Drawing.Size(17, 17)
        Me.cmd_des.Location = New System.Drawing.Point(508, 0)
        Me.cmd_des.Image = CType(resources.GetObject("cmd_des.Image"), System.Drawing.Image)
        Me.cmd_des.TabIndex = 16
        Me.cmd_des.BackColor = System.Drawing.SystemColors.Control
        Me.cmd_des.CausesValidation = True
        Me.cmd_des.Enabled = True
        Me.cmd_des.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd_des.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd_des.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd_des.TabStop = True
        Me.cmd_des.Name = "cmd_des"
        '
        'pic_main
        '
        Me.pic_main.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pic_main.Size = New System.Drawing.Size(529, 337)
        Me.pic_main.Location = New System.Drawing.Point(0, 0)
        Me.pic_main.TabIndex = 0
        Me.pic_main.Dock = System.Windows.Forms.DockStyle.None
        Me.pic_main.BackColor = System.Drawing.SystemColors.Control
        Me.pic_main.CausesValidation = True
        Me.pic_main.Enabled = True
        Me.pic_main.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pic_main.Cursor = System.Windows.Forms.Cursors.Default
        Me.pic_main.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pic_main.TabStop = True
        Me.pic_main.Visible = True
        Me.pic_main.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pic_main.Name = "pic_main"
        '
        'pic_risorse
        '
        Me.pic_risorse.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pic_risorse.Size = New System.Drawing.Size(97, 249)
        Me.pic_risorse.Location = New System.Drawing.Point(0, 72)
        Me.pic_risorse.TabIndex = 11
        Me.pic_risorse.Dock = System.Windows.Forms.DockStyle.None
        Me.pic_risorse.BackColor = System.Drawing.SystemColors.Control
        Me.pic_risorse.CausesValidation = True
        Me.pic_risorse.Enabled = True
        Me.pic_risorse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pic_risorse.Cursor = System.Windows.Forms.Cursors.Default
        Me.pic_risorse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pic_risorse.TabStop = True
        Me.pic_risorse.Visible = True
        Me.pic_risorse.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pic_risorse.Name = "pic_risorse"
        '
        '_lbl_risorse_0
        '
        Me._lbl_risorse_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._lbl_risorse_0.Text = "Resource"
        Me._lbl_risorse_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbl_risorse_0.ForeColor = System.Drawing.Color.White
        Me._lbl_risorse_0.Size = New System.Drawing.Size(97, 36)
        Me._lbl_risorse_0.Location = New System.Drawing.Point(0, 0)
        Me._lbl_risorse_0.TabIndex = 12
        Me._lbl_risorse_0.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._lbl_risorse_0.Enabled = True
        Me._lbl_risorse_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbl_risorse_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbl_risorse_0.UseMnemonic = True
        Me._lbl_risorse_0.Visible = True
        Me._lbl_risorse_0.AutoSize = False
        Me._lbl_risorse_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lbl_risorse_0.Name = "_lbl_risorse_0"
        '
        'pic_sfondoRis
        '
        Me.pic_sfondoRis.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pic_sfondoRis.ForeColor = System.Drawing.SystemColors.WindowText
        Me.pic_sfondoRis.Size = New System.Drawing.Size(97, 265)
        Me.pic_sfondoRis.Location = New System.Drawing.Point(0, 72)
        Me.pic_sfondoRis.TabIndex = 14
        Me.pic_sfondoRis.Dock = System.Windows.Forms.DockStyle.None
        Me.pic_sfondoRis.BackColor = System.Drawing.SystemColors.Control
        Me.pic_sfondoRis.CausesValidation = True
        Me.pic_sfondoRis.Enabled = True
        Me.pic_sfondoRis.Cursor = System.Windows.Forms.Cursors.Default
        Me.pic_sfondoRis.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pic_sfondoRis.TabStop = True
        Me.pic_sfondoRis.Visible = True
        Me.pic_sfondoRis.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
        Me.pic_sfondoRis.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.pic_sfondoRis.Name = "pic_sfondoRis"
        '
        'pic_calendario
        '
        Me.pic_calendario.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pic_calendario.Size = New System.Drawing.Size(417, 72)
        Me.pic_calendario.Location = New System.Drawing.Point(96, 0)
        Me.pic_calendario.TabIndex = 10
        Me.pic_calendario.Dock = System.Windows.Forms.DockStyle.None
        Me.pic_calendario.BackColor = System.Drawing.SystemColors.Control
        Me.pic_calendario.CausesValidation = True
        Me.pic_calendario.Enabled = True
        Me.pic_calendario.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pic_calendario.Cursor = System.Windows.Forms.Cursors.Default
        Me.pic_calendario.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pic_calendario.TabStop = True
        Me.pic_calendario.Visible = True
        Me.pic_calendario.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pic_calendario.Name = "pic_calendario"
        '
        'pic_calendarioP
        '
        Me.pic_calendarioP.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.pic_calendarioP.ForeColor = System.Drawing.Color.White
        Me.pic_calendarioP.Size = New System.Drawing.Size(417, 70)
        Me.pic_calendarioP.Location = New System.Drawing.Point(0, 0)
        Me.pic_calendarioP.TabIndex = 21
        Me.pic_calendarioP.Dock = System.Windows.Forms.DockStyle.None
        Me.pic_calendarioP.CausesValidation = True
        Me.pic_calendarioP.Enabled = True
        Me.pic_calendarioP.Cursor = System.Windows.Forms.Cursors.Default
        Me.pic_calendarioP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pic_calendarioP.TabStop = True
        Me.pic_calendarioP.Visible = True
        Me.pic_calendarioP.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
        Me.pic_calendarioP.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.pic_calendarioP.Name = "pic_calendarioP"
        '
        'pic_gantt
        '
        Me.pic_gantt.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pic_gantt.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pic_gantt.Size = New System.Drawing.Size(417, 249)
        Me.pic_gantt.Location = New System.Drawing.Point(96, 72)
        Me.pic_gantt.TabIndex = 9
        Me.pic_gantt.Dock = System.Windows.Forms.DockStyle.None
        Me.pic_gantt.CausesValidation = True
        Me.pic_gantt.Enabled = True
        Me.pic_gantt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pic_gantt.Cursor = System.Windows.Forms.Cursors.Default
        Me.pic_gantt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pic_gantt.TabStop = True
        Me.pic_gantt.Visible = True
        Me.pic_gantt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pic_gantt.Name = "pic_gantt"
        '
        'picvirtualeS
        '
        Me.picvirtualeS.BackColor = System.Drawing.SystemColors.Window
        Me.picvirtualeS.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picvirtualeS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picvirtualeS.Size = New System.Drawing.Size(33, 41)
        Me.picvirtualeS.Location = New System.Drawing.Point(304, 200)
        Me.picvirtualeS.TabIndex = 34
        Me.picvirtualeS.Tag = "Blocco"
        Me.picvirtualeS.Visible = False
        Me.picvirtualeS.Dock = System.Windows.Forms.DockStyle.None
        Me.picvirtualeS.CausesValidation = True
        Me.picvirtualeS.Enabled = True
        Me.picvirtualeS.Cursor = System.Windows.Forms.Cursors.Default
        Me.picvirtualeS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picvirtualeS.TabStop = True
        Me.picvirtualeS.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
        Me.picvirtualeS.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.picvirtualeS.Name = "picvirtualeS"
        '
        'pic_virtuale
        '
        Me.pic_virtuale.BackColor = System.Drawing.SystemColors.Window
        Me.pic_virtuale.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pic_virtuale.ForeColor = System.Drawing.SystemColors.WindowText
        Me.pic_virtuale.Size = New System.Drawing.Size(65, 41)
        Me.pic_virtuale.Location = New System.Drawing.Point(344, 200)
        Me.pic_virtuale.TabIndex = 33
        Me.pic_virtuale.Tag = "Virtuale"
        Me.pic_virtuale.Visible = False
        Me.pic_virtuale.Dock = System.Windows.Forms.DockStyle.None
        Me.pic_virtuale.CausesValidation = True
        Me.pic_virtuale.Enabled = True
        Me.pic_virtuale.Cursor = System.Windows.Forms.Cursors.Default
        Me.pic_virtuale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pic_virtuale.TabStop = True
        Me.pic_virtuale.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
        Me.pic_virtuale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic_virtuale.Name = "pic_virtuale"
        '
        '_pic_link_0
        '
        Me._pic_link_0.BackColor = System.Drawing.Color.Red
        Me._pic_link_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._pic_link_0.ForeColor = System.Drawing.Color.Red
        Me._pic_link_0.Size = New System.Drawing.Size(33, 41)
        Me._pic_link_0.Location = New System.Drawing.Point(72, 96)
        Me._pic_link_0.TabIndex = 29
        Me._pic_link_0.Tag = "Blocco"
        Me._pic_link_0.Visible = False
        Me._pic_link_0.Dock = System.Windows.Forms.DockStyle.None
        Me._pic_link_0.CausesValidation = True
        Me._pic_link_0.Enabled = True
        Me._pic_link_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._pic_link_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._pic_link_0.TabStop = True
        Me._pic_link_0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
        Me._pic_link_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._pic_link_0.Name = "_pic_link_0"
        '
        '_picstart_0
        '
        Me._picstart_0.BackColor = System.Drawing.SystemColors.Window
        Me._picstart_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._picstart_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._picstart_0.Size = New System.Drawing.Size(33, 41)
        Me._picstart_0.Location = New System.Drawing.Point(144, 48)
        Me._picstart_0.TabIndex = 27
        Me._picstart_0.Tag = "Blocco"
        Me._picstart_0.Visible = False
        Me._picstart_0.Dock = System.Windows.Forms.DockStyle.None
        Me._picstart_0.CausesValidation = True
        Me._picstart_0.Enabled = True
        Me._picstart_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._picstart_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._picstart_0.TabStop = True
        Me._picstart_0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
        Me._picstart_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._picstart_0.Name = "_picstart_0"
        '
        '_pic_NW_0
        '
        Me._pic_NW_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._pic_NW_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._pic_NW_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._pic_NW_0.Size = New System.Drawing.Size(65, 41)
        Me._pic_NW_0.Location = New System.Drawing.Point(176, 120)
        Me._pic_NW_0.TabIndex = 22
        Me._pic_NW_0.Tag = "Blocco"
        Me.ToolTip1.SetToolTip(Me._pic_NW_0, "blocco")
        Me._pic_NW_0.Visible = False
        Me._pic_NW_0.Dock = System.Windows.Forms.DockStyle.None
        Me._pic_NW_0.CausesValidation = True
        Me._pic_NW_0.Enabled = True
        Me._pic_NW_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._pic_NW_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._pic_NW_0.TabStop = True
        Me._pic_NW_0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
        Me._pic_NW_0.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._pic_NW_0.Name = "_pic_NW_0"
        '
        '_picstartB_0
        '
        Me._picstartB_0.Size = New System.Drawing.Size(33, 40)
        Me._picstartB_0.Location = New System.Drawing.Point(296, 48)
        Me._picstartB_0.Tag = "Blocco"
        Me._picstartB_0.Visible = False
        Me._picstartB_0.Enabled = True
        Me._picstartB_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._picstartB_0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
        Me._picstartB_0.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._picstartB_0.Name = "_picstartB_0"
        '
        '_pic_blocco_0
        '
        Me._pic_blocco_0.Size = New System.Drawing.Size(65, 41)
        Me._pic_blocco_0.Location = New System.Drawing.Point(176, 48)
        Me._pic_blocco_0.Tag = "0"
        Me._pic_blocco_0.Visible = False
        Me._pic_blocco_0.Enabled = True
        Me._pic_blocco_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._pic_blocco_0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
        Me._pic_blocco_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._pic_blocco_0.Name = "_pic_blocco_0"
        '
        'line_time
        '
        Me.line_time.BorderColor = System.Drawing.Color.Red
        Me.line_time.X1 = 112
        Me.line_time.X2 = 112
        Me.line_time.Y1 = 8
        Me.line_time.Y2 = 192
        Me.line_time.BorderStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Me.line_time.BorderWidth = 1
        Me.line_time.Visible = True
        Me.line_time.Name = "line_time"
        '
        'pic_sfondoris2
        '
        Me.pic_sfondoris2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pic_sfondoris2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.pic_sfondoris2.Size = New System.Drawing.Size(97, 73)
        Me.pic_sfondoris2.Location = New System.Drawing.Point(0, 0)
        Me.pic_sfondoris2.TabIndex = 8
        Me.pic_sfondoris2.Dock = System.Windows.Forms.DockStyle.None
        Me.pic_sfondoris2.BackColor = System.Drawing.SystemColors.Control
        Me.pic_sfondoris2.CausesValidation = True
        Me.pic_sfondoris2.Enabled = True
        Me.pic_sfondoris2.Cursor = System.Windows.Forms.Cursors.Default
        Me.pic_sfondoris2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pic_sfondoris2.TabStop = True
        Me.pic_sfondoris2.Visible = True
        Me.pic_sfondoris2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.pic_sfondoris2.Name = "pic_sfondoris2"
        '
        'cmd_info
        '
        Me.cmd_info.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmd_info.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_info.Size = New System.Drawing.Size(24, 24)
        Me.cmd_info.Location = New System.Drawing.Point(72, 48)
        Me.cmd_info.Image = CType(resources.GetObject("cmd_info.Image"), System.Drawing.Image)
        Me.cmd_info.TabIndex = 26
        Me.cmd_info.Tag = "1"
        Me.ToolTip1.SetToolTip(Me.cmd_info, "About ScPro...")
        Me.cmd_info.BackColor = System.Drawing.SystemColors.Control
        Me.cmd_info.CausesValidation = True
        Me.cmd_info.Enabled = True
        Me.cmd_info.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd_info.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd_info.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd_info.TabStop = True
        Me.cmd_info.Name = "cmd_info"
        '
        'cmd_clear
        '
        Me.cmd_clear.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmd_clear.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_clear.Size = New System.Drawing.Size(24, 24)
        Me.cmd_clear.Location = New System.Drawing.Point(72, 24)
        Me.cmd_clear.Image = CType(resources.GetObject("cmd_clear.Image"), System.Drawing.Image)
        Me.cmd_clear.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.cmd_clear, "Clear Gantt")
        Me.cmd_clear.BackColor = System.Drawing.SystemColors.Control
        Me.cmd_clear.CausesValidation = True
        Me.cmd_clear.Enabled = True
        Me.cmd_clear.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd_clear.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd_clear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd_clear.TabStop = True
        Me.cmd_clear.Name = "cmd_clear"
        '
        'cmd_print
        '
        Me.cmd_print.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmd_print.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_print.Size = New System.Drawing.Size(24, 24)
        Me.cmd_print.Location = New System.Drawing.Point(48, 48)
        Me.cmd_print.Image = CType(resources.GetObject("cmd_print.Image"), System.Drawing.Image)
        Me.cmd_print.TabIndex = 7
        Me.cmd_print.Tag = "1"
        Me.ToolTip1.SetToolTip(Me.cmd_print, "Print window")
        Me.cmd_print.BackColor = System.Drawing.SystemColors.Control
        Me.cmd_print.CausesValidation = True
        Me.cmd_print.Enabled = True
        Me.cmd_print.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd_print.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd_print.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd_print.TabStop = True
        Me.cmd_print.Name = "cmd_print"
        '
        'cmd_lock
        '
        Me.cmd_lock.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmd_lock.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_lock.Size = New System.Drawing.Size(24, 24)
        Me.cmd_lock.Location = New System.Drawing.Point(48, 24)
        Me.cmd_lock.Image = CType(resources.GetObject("cmd_lock.Image"), System.Drawing.Image)
        Me.cmd_lock.TabIndex = 3
        Me.cmd_lock.Tag = "1"
        Me.ToolTip1.SetToolTip(Me.cmd_lock, "Unlock blocks")
        Me.cmd_lock.BackColor = System.Drawing.SystemColors.Control
        Me.cmd_lock.CausesValidation = True
        Me.cmd_lock.Enabled = True
        Me.cmd_lock.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd_lock.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd_lock.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd_lock.TabStop = True
        Me.cmd_lock.Name = "cmd_lock"
        '
        'cmd_save
        '
        Me.cmd_save.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmd_save.Enabled = False
        Me.cmd_save.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_save.Size = New System.Drawing.Size(24, 24)
        Me.cmd_save.Location = New System.Drawing.Point(24, 24)
        Me.cmd_save.Image = CType(resources.GetObject("cmd_save.Image"), System.Drawing.Image)
        Me.cmd_save.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.cmd_save, "Save")
        Me.cmd_save.BackColor = System.Drawing.SystemColors.Control
        Me.cmd_save.CausesValidation = True
        Me.cmd_save.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd_save.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd_save.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd_save.TabStop = True
        Me.cmd_save.Name = "cmd_save"
        '
        'cmd_zoomin
        '
        Me.cmd_zoomin.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmd_zoomin.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_zoomin.Size = New System.Drawing.Size(24, 24)
        Me.cmd_zoomin.Location = New System.Drawing.Point(0, 48)
        Me.cmd_zoomin.Image = CType(resources.GetObject("cmd_zoomin.Image"), System.Drawing.Image)
        Me.cmd_zoomin.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.cmd_zoomin, "Zoom in")
        Me.cmd_zoomin.BackColor = System.Drawing.SystemColors.Control
        Me.cmd_zoomin.CausesValidation = True
        Me.cmd_zoomin.Enabled = True
        Me.cmd_zoomin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd_zoomin.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd_zoomin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd_zoomin.TabStop = True
        Me.cmd_zoomin.Name = "cmd_zoomin"
        '
        'cmd_zoomout
        '
        Me.cmd_zoomout.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmd_zoomout.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_zoomout.Size = New System.Drawing.Size(24, 24)
        Me.cmd_zoomout.Location = New System.Drawing.Point(24, 48)
        Me.cmd_zoomout.Image = CType(resources.GetObject("cmd_zoomout.Image"), System.Drawing.Image)
        Me.cmd_zoomout.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.cmd_zoomout, "Zoom out")
        Me.cmd_zoomout.BackColor = System.Drawing.SystemColors.Control
        Me.cmd_zoomout.CausesValidation = True
        Me.cmd_zoomout.Enabled = True
        Me.cmd_zoomout.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd_zoomout.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd_zoomout.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd_zoomout.TabStop = True
        Me.cmd_zoomout.Name = "cmd_zoomout"
        '
        'cmd_open
        '
        Me.cmd_open.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmd_open.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_open.Size = New System.Drawing.Size(24, 24)
        Me.cmd_open.Location = New System.Drawing.Point(0, 24)
        Me.cmd_open.Image = CType(resources.GetObject("cmd_open.Image"), System.Drawing.Image)
        Me.cmd_open.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cmd_open, "Open")
        Me.cmd_open.BackColor = System.Drawing.SystemColors.Control
        Me.cmd_open.CausesValidation = True
        Me.cmd_open.Enabled = True
        Me.cmd_open.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd_open.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd_open.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd_open.TabStop = True
        Me.cmd_open.Name = "cmd_open"
        '
        'lbl_scpro
        '
        Me.lbl_scpro.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lbl_scpro.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbl_scpro.Text = "ScNet"
        Me.lbl_scpro.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_scpro.ForeColor = System.Drawing.Color.White
        Me.lbl_scpro.Size = New System.Drawing.Size(97, 22)
        Me.lbl_scpro.Location = New System.Drawing.Point(0, 0)
        Me.lbl_scpro.TabIndex = 23
        Me.ToolTip1.SetToolTip(Me.lbl_scpro, "ScPro.ocx by Example Software")
        Me.lbl_scpro.Enabled = True
        Me.lbl_scpro.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_scpro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_scpro.UseMnemonic = True
        Me.lbl_scpro.Visible = True
        Me.lbl_scpro.AutoSize = False
        Me.lbl_scpro.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_scpro.Name = "lbl_scpro"
        '
        'pic_sfondocal
        '
        Me.pic_sfondocal.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pic_sfondocal.ForeColor = System.Drawing.SystemColors.WindowText
        Me.pic_sfondocal.Size = New System.Drawing.Size(529, 64)
        Me.pic_sfondocal.Location = New System.Drawing.Point(0, 0)
        Me.pic_sfondocal.TabIndex = 13
        Me.pic_sfondocal.Dock = System.Windows.Forms.DockStyle.None
        Me.pic_sfondocal.BackColor = System.Drawing.SystemColors.Control
        Me.pic_sfondocal.CausesValidation = True
        Me.pic_sfondocal.Enabled = True
        Me.pic_sfondocal.Cursor = System.Windows.Forms.Cursors.Default
        Me.pic_sfondocal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pic_sfondocal.TabStop = True
        Me.pic_sfondocal.Visible = False
        Me.pic_sfondocal.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
        Me.pic_sfondocal.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.pic_sfondocal.Name = "pic_sfondocal"
        '
        'ScProOCX
        '
        Me.Controls.Add(Me.pic_tooltip)
        Me.Controls.Add(Me.txt_tooltip)
        Me.Controls.Add(Me.lbl_framing)
        Me.Controls.Add(Me.pic_unlock)
        Me.Controls.Add(Me.pic_lock)
        Me.Controls.Add(Me.pic_Vscroll)
        Me.Controls.Add(Me.pic_Hscroll)
        Me.Controls.Add(Me.pic_main)
        Me.lbl_framing.Controls.Add(Me.Label1)
        Me.pic_Vscroll.Controls.Add(Me.Cmd_V)
        Me.pic_Vscroll.Controls.Add(Me.cmd_su)
        Me.pic_Vscroll.Controls.Add(Me.cmd_giu)
        Me.pic_Hscroll.Controls.Add(Me.cmd_H)
        Me.pic_Hscroll.Controls.Add(Me.cmd_sin)
        Me.pic_Hscroll.Controls.Add(Me.cmd_des)
        Me.pic_main.Controls.Add(Me.pic_risorse)
        Me.pic_main.Controls.Add(Me.pic_sfondoRis)
        Me.pic_main.Controls.Add(Me.pic_calendario)
        Me.pic_main.Controls.Add(Me.pic_gantt)
        Me.pic_main.Controls.Add(Me.pic_sfondoris2)
        Me.pic_main.Controls.Add(Me.pic_sfondocal)
        Me.pic_risorse.Controls.Add(Me._lbl_risorse_0)
        Me.pic_calendario.Controls.Add(Me.pic_calendarioP)
        Me.pic_gantt.Controls.Add(Me.picvirtualeS)
        Me.pic_gantt.Controls.Add(Me.pic_virtuale)
        Me.pic_gantt.Controls.Add(Me._pic_link_0)
        Me.pic_gantt.Controls.Add(Me._picstart_0)
        Me.pic_gantt.Controls.Add(Me._pic_NW_0)
        Me.pic_gantt.Controls.Add(Me._picstartB_0)
        Me.pic_gantt.Controls.Add(Me._pic_blocco_0)
        Me.ShapeContainer1.Shapes.Add(Me.line_time)
        Me.pic_gantt.Controls.Add(Me.ShapeContainer1)
        Me.pic_sfondoris2.Controls.Add(Me.cmd_info)
        Me.pic_sfondoris2.Controls.Add(Me.cmd_clear)
        Me.pic_sfondoris2.Controls.Add(Me.cmd_print)
        Me.pic_sfondoris2.Controls.Add(Me.cmd_lock)
        Me.pic_sfondoris2.Controls.Add(Me.cmd_save)
        Me.pic_sfondoris2.Controls.Add(Me.cmd_zoomin)
        Me.pic_sfondoris2.Controls.Add(Me.cmd_zoomout)
        Me.pic_sfondoris2.Controls.Add(Me.cmd_open)
        Me.pic_sfondoris2.Controls.Add(Me.lbl_scpro)
        Me.lbl_risorse.SetIndex(Me._lbl_risorse_0, CType(0, Short))
        Me.pic_NW.SetIndex(Me._pic_NW_0, CType(0, Short))
        Me.pic_blocco.SetIndex(Me._pic_blocco_0, CType(0, Short))
        Me.picstart.SetIndex(Me._picstart_0, CType(0, Short))
        Me.picstartB.SetIndex(Me._picstartB_0, CType(0, Short))
        Me.pic_link.SetIndex(Me._pic_link_0, CType(0, Short))
        CType(Me.pic_link, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picstartB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picstart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_blocco, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_NW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbl_risorse, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lbl_framing.ResumeLayout(False)
        Me.pic_Vscroll.ResumeLayout(False)
        Me.pic_Hscroll.ResumeLayout(False)
        Me.pic_main.ResumeLayout(False)
        Me.pic_risorse.ResumeLayout(False)
        Me.pic_calendario.ResumeLayout(False)
        Me.pic_gantt.ResumeLayout(False)
        Me.pic_sfondoris2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
