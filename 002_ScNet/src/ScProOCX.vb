#Region "Imports"

Imports ScLibrary.ScFunctions
Imports ScNetException
Imports ScNetCalendar
Imports ScNetDayInsert
Imports ScNetResource
Imports ScNetModelLib
#End Region

Partial Public Class ScProOCX
    Inherits System.Windows.Forms.ContainerControl

#Region "DLL INSERT"


#End Region
    Private Sub pic_main_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pic_main.Paint
    End Sub

    Private Sub pic_Hscroll_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pic_Hscroll.Paint

    End Sub

    Private Sub pic_sfondoRis_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pic_sfondoRis.Paint
    End Sub

    ''' <summary>
    ''' Shows or hides the task tooltip when Z is pressed, then hands the key on to the base
    ''' processing, so the host's shortcuts and menu keys still work.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        'IMPLEMENTAZIONE TOOLTIP GANTT

        ' keyData carries modifier flags in its high bits, so Ctrl+Z is not Keys.Z. Only a plain
        ' Z with no modifiers will match the test below.

        ' The shortcut works only when the Gantt tooltip setting is exactly 1. Any other value
        ' ignores the key.
        If gint_GanttToolTip = 1 Then
            If keyData = Keys.Z Then
                ' Zero means no task is current, so there is nothing to describe.
                If gint_curindex <> 0 Then
                    ' Rebuilds the tooltip for the current task on every press. Holding the key
                    ' repeats the call.
                    newtooltip(gint_curindex)
                Else
                    ' Pressing Z with no current task hides a tooltip left over from an earlier
                    ' task.
                    txt_tooltip.Visible = False
                End If

            End If


        End If


        'FINE BLOCCO
        ProcessCmdKey = MyBase.ProcessCmdKey(msg, keyData)
    End Function

#Region "EVENT HANDLER"

#End Region

#Region "Event Click Ctrl"

#End Region


End Class
