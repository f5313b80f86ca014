Option Strict Off
Option Explicit On
''' <summary>
''' Print frame: GanttPrint puts the picture of the chart in pic_stampa and prints this form.
''' </summary>
Friend Class frm_stampa
	Inherits System.Windows.Forms.Form
End Class
