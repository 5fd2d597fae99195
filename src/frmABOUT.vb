Option Strict Off
Option Explicit On
''' <summary>
''' The about box: the logo, the program's name and its version.
''' </summary>
Friend Class frmABOUT

	Private Sub frmABOUT_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		lblVERS.Text = "Версия " & My.Application.Info.Version.ToString
	End Sub

End Class
