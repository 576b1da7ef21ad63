<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class Kalibrierung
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
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents T_Kalibwert As System.Windows.Forms.TextBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.T_Kalibwert = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'Text1
        '
        Me.Text1.Location = New System.Drawing.Point(12, 12)
        Me.Text1.Multiline = True
        Me.Text1.Name = "Text1"
        Me.Text1.ReadOnly = True
        Me.Text1.Size = New System.Drawing.Size(460, 200)
        Me.Text1.TabIndex = 0
        Me.Text1.TabStop = False
        '
        'T_Kalibwert
        '
        Me.T_Kalibwert.Location = New System.Drawing.Point(12, 222)
        Me.T_Kalibwert.Name = "T_Kalibwert"
        Me.T_Kalibwert.Size = New System.Drawing.Size(100, 20)
        Me.T_Kalibwert.TabIndex = 1
        Me.T_Kalibwert.Visible = False
        '
        'Kalibrierung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 254)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.T_Kalibwert)
        Me.Location = New System.Drawing.Point(4, 400)
        Me.Name = "Kalibrierung"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Kalibrierung"
        Me.ResumeLayout(False)
        Me.PerformLayout()

	End Sub
#End Region 
End Class
