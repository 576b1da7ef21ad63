<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class Mainform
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
	Public WithEvents Kal_Start As System.Windows.Forms.Button
	Public WithEvents Kal_Abbruch As System.Windows.Forms.Button
	Public WithEvents Kal_Weiter As System.Windows.Forms.Button
	Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents UPM As System.Windows.Forms.Label
    Public WithEvents L_MaxBar As System.Windows.Forms.Label
    Public WithEvents L_MinBar As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Kal_Start = New System.Windows.Forms.Button
        Me.Kal_Abbruch = New System.Windows.Forms.Button
        Me.Kal_Weiter = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.UPM = New System.Windows.Forms.Label
        Me.L_MaxBar = New System.Windows.Forms.Label
        Me.L_MinBar = New System.Windows.Forms.Label
        Me.ComboCOMPorts = New System.Windows.Forms.ComboBox
        Me.SerialPort = New System.IO.Ports.SerialPort(Me.components)
        Me.Button_Connect = New System.Windows.Forms.Button
        Me.Anzeige = New System.Windows.Forms.PictureBox
        Me.ComboFiles = New System.Windows.Forms.ComboBox
        Me.Button_Save = New System.Windows.Forms.Button
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.ChNormY = New System.Windows.Forms.CheckBox
        Me.ChNormX = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Anzeige2 = New System.Windows.Forms.PictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.HDep = New System.Windows.Forms.NumericUpDown
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.ChProtokol = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Time_Stream = New System.Windows.Forms.Timer(Me.components)
        Me.AnzUmin = New System.Windows.Forms.PictureBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        CType(Me.Anzeige, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Anzeige2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HDep, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.AnzUmin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Kal_Start
        '
        Me.Kal_Start.BackColor = System.Drawing.SystemColors.Control
        Me.Kal_Start.Cursor = System.Windows.Forms.Cursors.Default
        Me.Kal_Start.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Kal_Start.Location = New System.Drawing.Point(221, 285)
        Me.Kal_Start.Name = "Kal_Start"
        Me.Kal_Start.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Kal_Start.Size = New System.Drawing.Size(177, 48)
        Me.Kal_Start.TabIndex = 25
        Me.Kal_Start.Text = "Kalibrierung"
        Me.Kal_Start.UseVisualStyleBackColor = False
        '
        'Kal_Abbruch
        '
        Me.Kal_Abbruch.BackColor = System.Drawing.SystemColors.Control
        Me.Kal_Abbruch.Cursor = System.Windows.Forms.Cursors.Default
        Me.Kal_Abbruch.Enabled = False
        Me.Kal_Abbruch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Kal_Abbruch.Location = New System.Drawing.Point(118, 285)
        Me.Kal_Abbruch.Name = "Kal_Abbruch"
        Me.Kal_Abbruch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Kal_Abbruch.Size = New System.Drawing.Size(97, 48)
        Me.Kal_Abbruch.TabIndex = 24
        Me.Kal_Abbruch.Text = "Abbruch"
        Me.Kal_Abbruch.UseVisualStyleBackColor = False
        Me.Kal_Abbruch.Visible = False
        '
        'Kal_Weiter
        '
        Me.Kal_Weiter.BackColor = System.Drawing.SystemColors.Control
        Me.Kal_Weiter.Cursor = System.Windows.Forms.Cursors.Default
        Me.Kal_Weiter.Enabled = False
        Me.Kal_Weiter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Kal_Weiter.Location = New System.Drawing.Point(15, 285)
        Me.Kal_Weiter.Name = "Kal_Weiter"
        Me.Kal_Weiter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Kal_Weiter.Size = New System.Drawing.Size(97, 48)
        Me.Kal_Weiter.TabIndex = 23
        Me.Kal_Weiter.Text = "Weiter"
        Me.Kal_Weiter.UseVisualStyleBackColor = False
        Me.Kal_Weiter.Visible = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(582, 323)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(30, 15)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "bar"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(686, 313)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(58, 25)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "/Min"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'UPM
        '
        Me.UPM.BackColor = System.Drawing.SystemColors.Control
        Me.UPM.Cursor = System.Windows.Forms.Cursors.Default
        Me.UPM.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UPM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UPM.Location = New System.Drawing.Point(622, 313)
        Me.UPM.Name = "UPM"
        Me.UPM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UPM.Size = New System.Drawing.Size(67, 25)
        Me.UPM.TabIndex = 14
        Me.UPM.Text = "0000"
        Me.UPM.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'L_MaxBar
        '
        Me.L_MaxBar.BackColor = System.Drawing.SystemColors.Control
        Me.L_MaxBar.Cursor = System.Windows.Forms.Cursors.Default
        Me.L_MaxBar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L_MaxBar.Location = New System.Drawing.Point(-3, 14)
        Me.L_MaxBar.Name = "L_MaxBar"
        Me.L_MaxBar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L_MaxBar.Size = New System.Drawing.Size(35, 14)
        Me.L_MaxBar.TabIndex = 13
        Me.L_MaxBar.Text = "0.00"
        Me.L_MaxBar.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_MinBar
        '
        Me.L_MinBar.BackColor = System.Drawing.SystemColors.Control
        Me.L_MinBar.Cursor = System.Windows.Forms.Cursors.Default
        Me.L_MinBar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L_MinBar.Location = New System.Drawing.Point(-3, 239)
        Me.L_MinBar.Name = "L_MinBar"
        Me.L_MinBar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.L_MinBar.Size = New System.Drawing.Size(35, 14)
        Me.L_MinBar.TabIndex = 10
        Me.L_MinBar.Text = "0.00"
        Me.L_MinBar.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ComboCOMPorts
        '
        Me.ComboCOMPorts.FormattingEnabled = True
        Me.ComboCOMPorts.Location = New System.Drawing.Point(9, 17)
        Me.ComboCOMPorts.Name = "ComboCOMPorts"
        Me.ComboCOMPorts.Size = New System.Drawing.Size(103, 21)
        Me.ComboCOMPorts.TabIndex = 28
        '
        'Button_Connect
        '
        Me.Button_Connect.Location = New System.Drawing.Point(9, 65)
        Me.Button_Connect.Name = "Button_Connect"
        Me.Button_Connect.Size = New System.Drawing.Size(103, 32)
        Me.Button_Connect.TabIndex = 34
        Me.Button_Connect.Text = "Start"
        Me.Button_Connect.UseVisualStyleBackColor = True
        '
        'Anzeige
        '
        Me.Anzeige.BackColor = System.Drawing.Color.White
        Me.Anzeige.Location = New System.Drawing.Point(37, 14)
        Me.Anzeige.Name = "Anzeige"
        Me.Anzeige.Size = New System.Drawing.Size(413, 239)
        Me.Anzeige.TabIndex = 35
        Me.Anzeige.TabStop = False
        '
        'ComboFiles
        '
        Me.ComboFiles.FormattingEnabled = True
        Me.ComboFiles.Location = New System.Drawing.Point(9, 18)
        Me.ComboFiles.Name = "ComboFiles"
        Me.ComboFiles.Size = New System.Drawing.Size(103, 21)
        Me.ComboFiles.TabIndex = 36
        '
        'Button_Save
        '
        Me.Button_Save.Location = New System.Drawing.Point(9, 49)
        Me.Button_Save.Name = "Button_Save"
        Me.Button_Save.Size = New System.Drawing.Size(103, 33)
        Me.Button_Save.TabIndex = 38
        Me.Button_Save.Text = "Save"
        Me.Button_Save.UseVisualStyleBackColor = True
        '
        'ChNormY
        '
        Me.ChNormY.AutoSize = True
        Me.ChNormY.Location = New System.Drawing.Point(257, 262)
        Me.ChNormY.Name = "ChNormY"
        Me.ChNormY.Size = New System.Drawing.Size(101, 17)
        Me.ChNormY.TabIndex = 39
        Me.ChNormY.Text = "Auto-Skalierung"
        Me.ChNormY.UseVisualStyleBackColor = True
        '
        'ChNormX
        '
        Me.ChNormX.AutoSize = True
        Me.ChNormX.Location = New System.Drawing.Point(132, 262)
        Me.ChNormX.Name = "ChNormX"
        Me.ChNormX.Size = New System.Drawing.Size(119, 17)
        Me.ChNormX.TabIndex = 40
        Me.ChNormX.Text = "Phasen-Normierung"
        Me.ChNormX.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(4, 253)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(30, 15)
        Me.Label1.TabIndex = 41
        Me.Label1.Text = "bar"
        '
        'Anzeige2
        '
        Me.Anzeige2.BackColor = System.Drawing.Color.White
        Me.Anzeige2.Location = New System.Drawing.Point(492, 14)
        Me.Anzeige2.Name = "Anzeige2"
        Me.Anzeige2.Size = New System.Drawing.Size(80, 303)
        Me.Anzeige2.TabIndex = 42
        Me.Anzeige2.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(572, 282)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 13)
        Me.Label2.TabIndex = 43
        Me.Label2.Text = "-- -0,9"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(572, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 13)
        Me.Label3.TabIndex = 43
        Me.Label3.Text = "-- 0,1"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(572, 34)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(31, 13)
        Me.Label5.TabIndex = 44
        Me.Label5.Text = "-- 0,0"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(572, 62)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(34, 13)
        Me.Label7.TabIndex = 45
        Me.Label7.Text = "-- -0,1"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(572, 89)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(34, 13)
        Me.Label8.TabIndex = 46
        Me.Label8.Text = "-- -0,2"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(572, 117)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(34, 13)
        Me.Label9.TabIndex = 47
        Me.Label9.Text = "-- -0,3"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(572, 144)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(34, 13)
        Me.Label10.TabIndex = 48
        Me.Label10.Text = "-- -0,4"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(572, 172)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(34, 13)
        Me.Label11.TabIndex = 49
        Me.Label11.Text = "-- -0,5"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(572, 199)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(34, 13)
        Me.Label12.TabIndex = 50
        Me.Label12.Text = "-- -0,6"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(572, 227)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(34, 13)
        Me.Label13.TabIndex = 51
        Me.Label13.Text = "-- -0,7"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(572, 254)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(34, 13)
        Me.Label14.TabIndex = 52
        Me.Label14.Text = "-- -0,8"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(462, 182)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(30, 15)
        Me.Label16.TabIndex = 54
        Me.Label16.Text = "Min"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(461, 157)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(30, 15)
        Me.Label17.TabIndex = 55
        Me.Label17.Text = "Avg"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.SystemColors.Control
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(462, 132)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(30, 15)
        Me.Label18.TabIndex = 56
        Me.Label18.Text = "Max"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.Color.Red
        Me.Label15.Location = New System.Drawing.Point(498, 320)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(10, 16)
        Me.Label15.TabIndex = 57
        Me.Label15.Text = "1"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(558, 320)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(10, 16)
        Me.Label19.TabIndex = 58
        Me.Label19.Text = "4"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.SystemColors.Control
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label20.Location = New System.Drawing.Point(538, 320)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(10, 16)
        Me.Label20.TabIndex = 59
        Me.Label20.Text = "3"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.SystemColors.Control
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(518, 320)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(10, 16)
        Me.Label21.TabIndex = 60
        Me.Label21.Text = "2"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HDep
        '
        Me.HDep.Location = New System.Drawing.Point(417, 311)
        Me.HDep.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.HDep.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.HDep.Name = "HDep"
        Me.HDep.Size = New System.Drawing.Size(48, 20)
        Me.HDep.TabIndex = 61
        Me.HDep.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(421, 280)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(39, 13)
        Me.Label22.TabIndex = 62
        Me.Label22.Text = "History"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(424, 295)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(31, 13)
        Me.Label23.TabIndex = 63
        Me.Label23.Text = "Tiefe"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(572, 309)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(34, 13)
        Me.Label24.TabIndex = 64
        Me.Label24.Text = "-- -1,0"
        '
        'ChProtokol
        '
        Me.ChProtokol.AutoSize = True
        Me.ChProtokol.Location = New System.Drawing.Point(9, 44)
        Me.ChProtokol.Name = "ChProtokol"
        Me.ChProtokol.Size = New System.Drawing.Size(90, 17)
        Me.ChProtokol.TabIndex = 65
        Me.ChProtokol.Text = "Protokollieren"
        Me.ChProtokol.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ChProtokol)
        Me.GroupBox1.Controls.Add(Me.Button_Connect)
        Me.GroupBox1.Controls.Add(Me.ComboCOMPorts)
        Me.GroupBox1.Location = New System.Drawing.Point(619, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(124, 110)
        Me.GroupBox1.TabIndex = 66
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Stream"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ComboFiles)
        Me.GroupBox2.Controls.Add(Me.Button_Save)
        Me.GroupBox2.Location = New System.Drawing.Point(619, 132)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(123, 95)
        Me.GroupBox2.TabIndex = 67
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Frame"
        '
        'Time_Stream
        '
        '
        'AnzUmin
        '
        Me.AnzUmin.BackColor = System.Drawing.Color.White
        Me.AnzUmin.Location = New System.Drawing.Point(619, 295)
        Me.AnzUmin.Name = "AnzUmin"
        Me.AnzUmin.Size = New System.Drawing.Size(121, 15)
        Me.AnzUmin.TabIndex = 68
        Me.AnzUmin.TabStop = False
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(630, 275)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(19, 13)
        Me.Label25.TabIndex = 69
        Me.Label25.Text = "10"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(710, 275)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(19, 13)
        Me.Label27.TabIndex = 71
        Me.Label27.Text = "14"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(671, 275)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(19, 13)
        Me.Label28.TabIndex = 72
        Me.Label28.Text = "12"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(664, 259)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(30, 13)
        Me.Label26.TabIndex = 73
        Me.Label26.Text = "x100"
        '
        'Mainform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(752, 345)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.AnzUmin)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.HDep)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Anzeige2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ChNormX)
        Me.Controls.Add(Me.ChNormY)
        Me.Controls.Add(Me.Anzeige)
        Me.Controls.Add(Me.Kal_Start)
        Me.Controls.Add(Me.Kal_Abbruch)
        Me.Controls.Add(Me.Kal_Weiter)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.UPM)
        Me.Controls.Add(Me.L_MaxBar)
        Me.Controls.Add(Me.L_MinBar)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "Mainform"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Syncrontester"
        CType(Me.Anzeige, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Anzeige2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HDep, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.AnzUmin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

	End Sub
#End Region 
    Friend WithEvents ComboCOMPorts As System.Windows.Forms.ComboBox
    Friend WithEvents SerialPort As System.IO.Ports.SerialPort
    Friend WithEvents Button_Connect As System.Windows.Forms.Button
    Friend WithEvents Anzeige As System.Windows.Forms.PictureBox
    Friend WithEvents ComboFiles As System.Windows.Forms.ComboBox
    Friend WithEvents Button_Save As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ChNormY As System.Windows.Forms.CheckBox
    Friend WithEvents ChNormX As System.Windows.Forms.CheckBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Anzeige2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents HDep As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents ChProtokol As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Time_Stream As System.Windows.Forms.Timer
    Friend WithEvents AnzUmin As System.Windows.Forms.PictureBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
End Class
