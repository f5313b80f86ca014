<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_register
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
	Public WithEvents cmd_ok As System.Windows.Forms.Button
	Public WithEvents txt_psw As System.Windows.Forms.TextBox
	Public WithEvents lbl_psw As System.Windows.Forms.Label
	Public WithEvents lbl_ID As System.Windows.Forms.Label
	Public WithEvents lbl_id2 As System.Windows.Forms.Label
	Public WithEvents lbl_avviso As System.Windows.Forms.Label
	Public WithEvents fra_psw As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frm_register))
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cmd_ok = New System.Windows.Forms.Button
		Me.fra_psw = New System.Windows.Forms.GroupBox
		Me.txt_psw = New System.Windows.Forms.TextBox
		Me.lbl_psw = New System.Windows.Forms.Label
		Me.lbl_ID = New System.Windows.Forms.Label
		Me.lbl_id2 = New System.Windows.Forms.Label
		Me.lbl_avviso = New System.Windows.Forms.Label
		Me.fra_psw.SuspendLayout()
		Me.SuspendLayout()
		Me.ToolTip1.Active = True
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Text = "Register"
		Me.ClientSize = New System.Drawing.Size(351, 214)
		Me.Location = New System.Drawing.Point(73, 99)
		Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Icon = CType(resources.GetObject("frm_register.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ControlBox = True
		Me.Enabled = True
		Me.KeyPreview = False
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = True
		Me.HelpButton = False
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		Me.Name = "frm_register"
		Me.cmd_ok.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.CancelButton = Me.cmd_ok
		Me.cmd_ok.Text = "OK"
		Me.AcceptButton = Me.cmd_ok
		Me.cmd_ok.Size = New System.Drawing.Size(84, 23)
		Me.cmd_ok.Location = New System.Drawing.Point(136, 176)
		Me.cmd_ok.TabIndex = 6
		Me.cmd_ok.BackColor = System.Drawing.SystemColors.Control
		Me.cmd_ok.CausesValidation = True
		Me.cmd_ok.Enabled = True
		Me.cmd_ok.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmd_ok.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmd_ok.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmd_ok.TabStop = True
		Me.cmd_ok.Name = "cmd_ok"
		Me.fra_psw.Size = New System.Drawing.Size(337, 161)
		Me.fra_psw.Location = New System.Drawing.Point(8, 8)
		Me.fra_psw.TabIndex = 0
		Me.fra_psw.BackColor = System.Drawing.SystemColors.Control
		Me.fra_psw.Enabled = True
		Me.fra_psw.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fra_psw.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fra_psw.Visible = True
		Me.fra_psw.Padding = New System.Windows.Forms.Padding(0)
		Me.fra_psw.Name = "fra_psw"
		Me.txt_psw.AutoSize = False
		Me.txt_psw.BackColor = System.Drawing.Color.White
		Me.txt_psw.Size = New System.Drawing.Size(217, 19)
		Me.txt_psw.Location = New System.Drawing.Point(112, 48)
		Me.txt_psw.MaxLength = 20
		Me.txt_psw.TabIndex = 1
		Me.txt_psw.Tag = "4"
		Me.txt_psw.AcceptsReturn = True
		Me.txt_psw.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txt_psw.CausesValidation = True
		Me.txt_psw.Enabled = True
		Me.txt_psw.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txt_psw.HideSelection = True
		Me.txt_psw.ReadOnly = False
		Me.txt_psw.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txt_psw.Multiline = False
		Me.txt_psw.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txt_psw.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.txt_psw.TabStop = True
		Me.txt_psw.Visible = True
		Me.txt_psw.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txt_psw.Name = "txt_psw"
		Me.lbl_psw.Text = "Licence code"
		Me.lbl_psw.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lbl_psw.Size = New System.Drawing.Size(105, 20)
		Me.lbl_psw.Location = New System.Drawing.Point(8, 48)
		Me.lbl_psw.TabIndex = 5
		Me.lbl_psw.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.lbl_psw.BackColor = System.Drawing.SystemColors.Control
		Me.lbl_psw.Enabled = True
		Me.lbl_psw.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbl_psw.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbl_psw.UseMnemonic = True
		Me.lbl_psw.Visible = True
		Me.lbl_psw.AutoSize = False
		Me.lbl_psw.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.lbl_psw.Name = "lbl_psw"
		Me.lbl_ID.Text = "Serial number"
		Me.lbl_ID.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_ID.ForeColor = System.Drawing.Color.Red
		Me.lbl_ID.Size = New System.Drawing.Size(97, 20)
		Me.lbl_ID.Location = New System.Drawing.Point(8, 24)
		Me.lbl_ID.TabIndex = 4
		Me.lbl_ID.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.lbl_ID.BackColor = System.Drawing.SystemColors.Control
		Me.lbl_ID.Enabled = True
		Me.lbl_ID.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbl_ID.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbl_ID.UseMnemonic = True
		Me.lbl_ID.Visible = True
		Me.lbl_ID.AutoSize = False
		Me.lbl_ID.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.lbl_ID.Name = "lbl_ID"
		Me.lbl_id2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_id2.ForeColor = System.Drawing.Color.Red
		Me.lbl_id2.Size = New System.Drawing.Size(217, 20)
		Me.lbl_id2.Location = New System.Drawing.Point(112, 24)
		Me.lbl_id2.TabIndex = 3
		Me.lbl_id2.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.lbl_id2.BackColor = System.Drawing.SystemColors.Control
		Me.lbl_id2.Enabled = True
		Me.lbl_id2.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbl_id2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbl_id2.UseMnemonic = True
		Me.lbl_id2.Visible = True
		Me.lbl_id2.AutoSize = False
		Me.lbl_id2.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.lbl_id2.Name = "lbl_id2"
		Me.lbl_avviso.BackColor = System.Drawing.Color.White
		Me.lbl_avviso.Text = "To get your licence code you must order the full version."
		Me.lbl_avviso.ForeColor = System.Drawing.Color.Red
		Me.lbl_avviso.Size = New System.Drawing.Size(321, 65)
		Me.lbl_avviso.Location = New System.Drawing.Point(8, 80)
		Me.lbl_avviso.TabIndex = 2
		Me.lbl_avviso.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.lbl_avviso.Enabled = True
		Me.lbl_avviso.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbl_avviso.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbl_avviso.UseMnemonic = True
		Me.lbl_avviso.Visible = True
		Me.lbl_avviso.AutoSize = False
		Me.lbl_avviso.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbl_avviso.Name = "lbl_avviso"
		Me.Controls.Add(cmd_ok)
		Me.Controls.Add(fra_psw)
		Me.fra_psw.Controls.Add(txt_psw)
		Me.fra_psw.Controls.Add(lbl_psw)
		Me.fra_psw.Controls.Add(lbl_ID)
		Me.fra_psw.Controls.Add(lbl_id2)
		Me.fra_psw.Controls.Add(lbl_avviso)
		Me.fra_psw.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region
End Class
