Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmHELP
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
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents txtHELP As System.Windows.Forms.TextBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHELP))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtHELP = New System.Windows.Forms.TextBox
        Me.txtISTO = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'txtHELP
        '
        Me.txtHELP.AcceptsReturn = True
        Me.txtHELP.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.txtHELP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHELP.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtHELP.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtHELP.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.txtHELP.Location = New System.Drawing.Point(0, 0)
        Me.txtHELP.MaxLength = 0
        Me.txtHELP.Multiline = True
        Me.txtHELP.Name = "txtHELP"
        Me.txtHELP.ReadOnly = True
        Me.txtHELP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtHELP.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtHELP.Size = New System.Drawing.Size(593, 445)
        Me.txtHELP.TabIndex = 0
        Me.txtHELP.Text = resources.GetString("txtHELP.Text")
        Me.txtHELP.Visible = False
        '
        'txtISTO
        '
        Me.txtISTO.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtISTO.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtISTO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.txtISTO.Location = New System.Drawing.Point(0, 0)
        Me.txtISTO.Multiline = True
        Me.txtISTO.Name = "txtISTO"
        Me.txtISTO.ReadOnly = True
        Me.txtISTO.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtISTO.Size = New System.Drawing.Size(593, 445)
        Me.txtISTO.TabIndex = 0
        Me.txtISTO.Text = resources.GetString("txtISTO.Text")
        Me.txtISTO.Visible = False
        '
        'frmHELP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(594, 446)
        Me.Controls.Add(Me.txtISTO)
        Me.Controls.Add(Me.txtHELP)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(78, 105)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmHELP"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtISTO As System.Windows.Forms.TextBox
#End Region 
End Class
