' Shows either the help text or the version history in one window, chosen by the form's Tag each
' time the form is activated. Closing the form hides both text boxes and clears the caption.
' Escape pressed in either box closes the form.
Option Strict Off
Option Explicit On
Friend Class frmHELP

	Private Sub frmHELP_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		' Tag must be set before the form is shown, because a Nothing Tag makes ToString throw.
		' Any value other than "help" or "isto" leaves the caption and boxes as they were.
		If Tag.ToString = "help" Then
			Text = "Краткое описание редактора (закройте это окно для продолжения работы)"
			txtISTO.Visible = False
			txtHELP.Visible = True
			txtHELP.Focus()
			txtHELP.SelectionLength = 0
		ElseIf Tag.ToString = "isto" Then 
			Text = "История версий редактора (закройте это окно для продолжения работы)"
			txtHELP.Visible = False
			txtISTO.Visible = True
			txtISTO.Focus()
			txtISTO.SelectionLength = 0
		End If
	End Sub
	
	Private Sub frmHELP_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
		txtHELP.Visible = False
		txtISTO.Visible = False
		Text = ""
	End Sub
	
	Private Sub txtHELP_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtHELP.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		If KeyAscii = Keys.Escape Then
			Me.Close()
		End If
	End Sub

    Private Sub txtISTO_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtISTO.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = Keys.Escape Then
            Me.Close()
        End If
    End Sub

End Class
