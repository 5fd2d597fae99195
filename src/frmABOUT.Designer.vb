Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmABOUT
	Inherits System.Windows.Forms.Form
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
	Friend WithEvents picLOGO As System.Windows.Forms.PictureBox
	Friend WithEvents lblNAME As System.Windows.Forms.Label
	Friend WithEvents lblVERS As System.Windows.Forms.Label
	Friend WithEvents cmdOK As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.picLOGO = New System.Windows.Forms.PictureBox
        Me.lblNAME = New System.Windows.Forms.Label
        Me.lblVERS = New System.Windows.Forms.Label
        Me.cmdOK = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'picLOGO
        '
        Me.picLOGO.Image = My.Resources.ewlogo
        Me.picLOGO.Location = New System.Drawing.Point(12, 12)
        Me.picLOGO.Name = "picLOGO"
        Me.picLOGO.Size = New System.Drawing.Size(64, 64)
        '
        'lblNAME
        '
        Me.lblNAME.Location = New System.Drawing.Point(88, 12)
        Me.lblNAME.Name = "lblNAME"
        Me.lblNAME.Size = New System.Drawing.Size(240, 20)
        Me.lblNAME.Text = "'editext' - Простой текстовый редактор"
        '
        'lblVERS
        '
        Me.lblVERS.Location = New System.Drawing.Point(88, 40)
        Me.lblVERS.Name = "lblVERS"
        Me.lblVERS.Size = New System.Drawing.Size(240, 20)
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(253, 88)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "OK"
        '
        'frmABOUT
        '
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdOK
        Me.ClientSize = New System.Drawing.Size(340, 123)
        Me.Controls.Add(Me.picLOGO)
        Me.Controls.Add(Me.lblNAME)
        Me.Controls.Add(Me.lblVERS)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmABOUT"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "О программе"
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
