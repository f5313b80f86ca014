Option Strict Off
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmAbout
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents Picture1 As System.Windows.Forms.PictureBox
	Public WithEvents lblDescription As System.Windows.Forms.TextBox
	Public WithEvents lblVersion As System.Windows.Forms.Label
	Public WithEvents lblTitle As System.Windows.Forms.Label
    Public WithEvents picIcon As System.Windows.Forms.Panel
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmd_register As System.Windows.Forms.Button
    Public WithEvents lblDisclaimer As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAbout))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.picIcon = New System.Windows.Forms.Panel()
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.lblDescription = New System.Windows.Forms.TextBox()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmd_register = New System.Windows.Forms.Button()
        Me.lblDisclaimer = New System.Windows.Forms.Label()
        Me.picIcon.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        '
        'frmAbout
        '
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Text = "About"
        Me.ClientSize = New System.Drawing.Size(404, 305)
        Me.Location = New System.Drawing.Point(156, 129)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("frmAbout.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ControlBox = True
        Me.Enabled = True
        Me.KeyPreview = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "frmAbout"
        '
        'picIcon
        '
        Me.picIcon.BackColor = System.Drawing.Color.FromARGB(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.picIcon.Size = New System.Drawing.Size(388, 220)
        Me.picIcon.Location = New System.Drawing.Point(8, 8)
        Me.picIcon.TabIndex = 1
        Me.picIcon.Dock = System.Windows.Forms.DockStyle.None
        Me.picIcon.CausesValidation = True
        Me.picIcon.Enabled = True
        Me.picIcon.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picIcon.Cursor = System.Windows.Forms.Cursors.Default
        Me.picIcon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picIcon.TabStop = True
        Me.picIcon.Visible = True
        Me.picIcon.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picIcon.Name = "picIcon"
        '
        'Picture1
        '
        Me.Picture1.Size = New System.Drawing.Size(370, 65)
        Me.Picture1.Location = New System.Drawing.Point(8, 16)
        Me.Picture1.Image = CType(resources.GetObject("Picture1.Image"), System.Drawing.Image)
        Me.Picture1.TabIndex = 7
        Me.Picture1.Dock = System.Windows.Forms.DockStyle.None
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.CausesValidation = True
        Me.Picture1.Enabled = True
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.TabStop = True
        Me.Picture1.Visible = True
        Me.Picture1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Name = "Picture1"
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = False
        Me.lblDescription.Size = New System.Drawing.Size(370, 89)
        Me.lblDescription.Location = New System.Drawing.Point(8, 120)
        Me.lblDescription.ReadOnly = True
        Me.lblDescription.Multiline = True
        Me.lblDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.lblDescription.TabIndex = 6
        Me.lblDescription.Text = "Text1"
        Me.lblDescription.AcceptsReturn = True
        Me.lblDescription.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.lblDescription.BackColor = System.Drawing.SystemColors.Window
        Me.lblDescription.CausesValidation = True
        Me.lblDescription.Enabled = True
        Me.lblDescription.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDescription.HideSelection = True
        Me.lblDescription.MaxLength = 0
        Me.lblDescription.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDescription.TabStop = True
        Me.lblDescription.Visible = True
        Me.lblDescription.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDescription.Name = "lblDescription"
        '
        'lblVersion
        '
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblVersion.BackColor = System.Drawing.Color.FromARGB(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblVersion.Text = "Versione"
        Me.lblVersion.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.Size = New System.Drawing.Size(233, 15)
        Me.lblVersion.Location = New System.Drawing.Point(136, 96)
        Me.lblVersion.TabIndex = 5
        Me.lblVersion.Enabled = True
        Me.lblVersion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVersion.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblVersion.UseMnemonic = True
        Me.lblVersion.Visible = True
        Me.lblVersion.AutoSize = False
        Me.lblVersion.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblVersion.Name = "lblVersion"
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.FromARGB(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTitle.Text = "Titolo applicazione"
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.Black
        Me.lblTitle.Size = New System.Drawing.Size(121, 16)
        Me.lblTitle.Location = New System.Drawing.Point(8, 96)
        Me.lblTitle.TabIndex = 4
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblTitle.Enabled = True
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle.UseMnemonic = True
        Me.lblTitle.Visible = True
        Me.lblTitle.AutoSize = False
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblTitle.Name = "lblTitle"
        '
        'cmdOK
        '
        Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CancelButton = Me.cmdOK
        Me.cmdOK.Text = "OK"
        Me.AcceptButton = Me.cmdOK
        Me.cmdOK.Size = New System.Drawing.Size(84, 23)
        Me.cmdOK.Location = New System.Drawing.Point(283, 247)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.CausesValidation = True
        Me.cmdOK.Enabled = True
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.TabStop = True
        Me.cmdOK.Name = "cmdOK"
        '
        'cmd_register
        '
        Me.cmd_register.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmd_register.Text = "Register..."
        Me.cmd_register.Size = New System.Drawing.Size(83, 23)
        Me.cmd_register.Location = New System.Drawing.Point(284, 277)
        Me.cmd_register.TabIndex = 2
        Me.cmd_register.BackColor = System.Drawing.SystemColors.Control
        Me.cmd_register.CausesValidation = True
        Me.cmd_register.Enabled = True
        Me.cmd_register.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd_register.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd_register.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd_register.TabStop = True
        Me.cmd_register.Name = "cmd_register"
        '
        'lblDisclaimer
        '
        Me.lblDisclaimer.ForeColor = System.Drawing.Color.Black
        Me.lblDisclaimer.Size = New System.Drawing.Size(226, 55)
        Me.lblDisclaimer.Location = New System.Drawing.Point(41, 247)
        Me.lblDisclaimer.TabIndex = 3
        Me.lblDisclaimer.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblDisclaimer.BackColor = System.Drawing.SystemColors.Control
        Me.lblDisclaimer.Enabled = True
        Me.lblDisclaimer.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDisclaimer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDisclaimer.UseMnemonic = True
        Me.lblDisclaimer.Visible = True
        Me.lblDisclaimer.AutoSize = False
        Me.lblDisclaimer.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblDisclaimer.Name = "lblDisclaimer"
        '
        'frmAbout
        '
        Me.Controls.Add(picIcon)
        Me.Controls.Add(cmdOK)
        Me.Controls.Add(cmd_register)
        Me.Controls.Add(lblDisclaimer)
        Me.picIcon.Controls.Add(Picture1)
        Me.picIcon.Controls.Add(lblDescription)
        Me.picIcon.Controls.Add(lblVersion)
        Me.picIcon.Controls.Add(lblTitle)
        Me.picIcon.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
#End Region 
End Class
