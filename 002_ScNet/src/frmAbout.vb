' Shows an about dialog that fills its caption, labels and the shared gstr_user value from
' assembly info on load, opens a modal registration form and closes on OK.
Option Strict Off
Option Explicit On
Friend Class frmAbout
	Inherits System.Windows.Forms.Form
	
	
    Private Sub cmd_register_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmd_register.Click

        Dim frm_register As New frm_register
        frm_register.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here once
        ' the modal dialog returns.
        frm_register.Dispose()

    End Sub
	
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		Me.Close()
    End Sub
	
    Private Sub frmAbout_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
        ' Set the form caption
        Me.Text = "About " & My.Application.Info.Title
        ' Joins the name and version parts with no separator, so MyLib at version 2.3 gives
        ' MyLib23, which is shown below as the serial number.
        gstr_user = My.Application.Info.AssemblyName & My.Application.Info.Version.Major & My.Application.Info.Version.Minor

        ' Set the version number label
        lblVersion.Text = "Serial number: " & gstr_user
        ' Set the program title
        lblTitle.Text = My.Application.Info.AssemblyName & " " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor
        lblDisclaimer.Text = "No responsabilities will be taken for direct or indirect damages due to the use or improper use of the ActiveX"

        ' Only a profile of exactly 100 gets the registration prompt; any other value shows the
        ' general description.
        If gint_profile = 100 Then
            lblDescription.Text = "The present is a ShareWare ActiveX: to register click on the corresponding button"
        Else
            lblDescription.Text = "The present is a ShareWare ActiveX designed to build professional scheduling applications"
        End If

    End Sub
End Class
