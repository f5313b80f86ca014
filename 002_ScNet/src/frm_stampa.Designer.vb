<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frm_stampa
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		'Under Mono the picture box takes its picture's size at once only when its window exists.
		Dim pictureWindow As IntPtr = Me.pic_stampa.Handle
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
	Public WithEvents pic_stampa As System.Windows.Forms.PictureBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.pic_stampa = New System.Windows.Forms.PictureBox
		Me.SuspendLayout()
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Text = "Print"
		Me.BackColor = System.Drawing.Color.White
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Location = New System.Drawing.Point(0, 0)
		Me.Name = "frm_stampa"
		Me.pic_stampa.Location = New System.Drawing.Point(0, 0)
		Me.pic_stampa.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		Me.pic_stampa.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.pic_stampa.Name = "pic_stampa"
		Me.Controls.Add(pic_stampa)
		Me.ResumeLayout(False)
	End Sub
#End Region
End Class
