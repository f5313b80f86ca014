' Edits the registration code stored under ScNet/Settings/Run: Load shows it on a centred form,
' and OK saves it, keeps its first ten characters in gstr_sdk and calls controlla2.
Option Strict Off
Option Explicit On
Friend Class frm_register
	Inherits System.Windows.Forms.Form
	
	Private Sub cmd_ok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmd_ok.Click
		gstr_sdk = Microsoft.VisualBasic.Left(txt_psw.Text, 10)
		SaveSetting("ScNet", "Settings", "Run", txt_psw.Text)
		controlla2()
		Me.Close()
	End Sub
	
	Private Sub frm_register_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' The form sits a third of the way down the screen, so a 1080-pixel screen and a 300-pixel
		' form give a Top of 260.
		Top = CInt(Compatibility.VB6.TwipsToPixelsY((Compatibility.VB6.PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height) - Compatibility.VB6.PixelsToTwipsY(Height)) / 3))
		Left = CInt(Compatibility.VB6.TwipsToPixelsX((Compatibility.VB6.PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) - Compatibility.VB6.PixelsToTwipsX(Width)) / 2))
		
		lbl_id2.Text = gstr_user
		' Shows "demo" until a code has been saved.
		txt_psw.Text = GetSetting("ScNet", "Settings", "Run", "demo")
		Me.KeyPreview = True
	End Sub
End Class
