<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請勿使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.portNameComboBox = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.writeAndResetButton = New System.Windows.Forms.Button()
        Me.writeProgressBar = New System.Windows.Forms.ProgressBar()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.scanWiFiButton = New System.Windows.Forms.Button()
        Me.WiFiScanTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ReleasePortButton = New System.Windows.Forms.Button()
        Me.EncodingComboBox = New System.Windows.Forms.ComboBox()
        Me.showKeyCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ssidTextBox = New System.Windows.Forms.TextBox()
        Me.KeyTextBox = New System.Windows.Forms.TextBox()
        Me.KeyLabel = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.EncryptionModeComboBox = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SecurityModeComboBox = New System.Windows.Forms.ComboBox()
        Me.ReadMacButton = New System.Windows.Forms.Button()
        Me.ShowMacTextBox = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ReadTimer = New System.Windows.Forms.Timer(Me.components)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SerialPort1
        '
        '
        'portNameComboBox
        '
        Me.portNameComboBox.FormattingEnabled = True
        Me.portNameComboBox.Location = New System.Drawing.Point(70, 195)
        Me.portNameComboBox.Name = "portNameComboBox"
        Me.portNameComboBox.Size = New System.Drawing.Size(108, 21)
        Me.portNameComboBox.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 199)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(55, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Serial Port"
        '
        'writeAndResetButton
        '
        Me.writeAndResetButton.Location = New System.Drawing.Point(5, 280)
        Me.writeAndResetButton.Name = "writeAndResetButton"
        Me.writeAndResetButton.Size = New System.Drawing.Size(273, 45)
        Me.writeAndResetButton.TabIndex = 9
        Me.writeAndResetButton.Text = "Save WiFi Settings to Printer"
        Me.writeAndResetButton.UseVisualStyleBackColor = True
        '
        'writeProgressBar
        '
        Me.writeProgressBar.Location = New System.Drawing.Point(5, 425)
        Me.writeProgressBar.Name = "writeProgressBar"
        Me.writeProgressBar.Size = New System.Drawing.Size(273, 22)
        Me.writeProgressBar.TabIndex = 10
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.Logo
        Me.PictureBox1.Location = New System.Drawing.Point(196, 4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(82, 44)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 11
        Me.PictureBox1.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(8, 456)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(270, 13)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "Copyright 2012 GalraTro Technology Ltd.        Ver.2.2.0"
        '
        'scanWiFiButton
        '
        Me.scanWiFiButton.Location = New System.Drawing.Point(5, 342)
        Me.scanWiFiButton.Name = "scanWiFiButton"
        Me.scanWiFiButton.Size = New System.Drawing.Size(273, 45)
        Me.scanWiFiButton.TabIndex = 13
        Me.scanWiFiButton.Text = "Scan WiFi Access Point"
        Me.scanWiFiButton.UseVisualStyleBackColor = True
        '
        'WiFiScanTimer
        '
        Me.WiFiScanTimer.Interval = 10000
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(403, 4)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 13)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "Channel"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(504, 4)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(36, 13)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "SSID"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(310, 4)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 13)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "Mac Address"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(748, 4)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(63, 13)
        Me.Label12.TabIndex = 18
        Me.Label12.Text = "Signal (%)"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(649, 4)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(53, 13)
        Me.Label13.TabIndex = 19
        Me.Label13.Text = "Security"
        '
        'ReleasePortButton
        '
        Me.ReleasePortButton.Enabled = False
        Me.ReleasePortButton.Location = New System.Drawing.Point(186, 195)
        Me.ReleasePortButton.Name = "ReleasePortButton"
        Me.ReleasePortButton.Size = New System.Drawing.Size(92, 23)
        Me.ReleasePortButton.TabIndex = 20
        Me.ReleasePortButton.Text = "Release Port"
        Me.ReleasePortButton.UseVisualStyleBackColor = True
        '
        'EncodingComboBox
        '
        Me.EncodingComboBox.FormattingEnabled = True
        Me.EncodingComboBox.Items.AddRange(New Object() {"Hex", "ASCII"})
        Me.EncodingComboBox.Location = New System.Drawing.Point(213, 152)
        Me.EncodingComboBox.Name = "EncodingComboBox"
        Me.EncodingComboBox.Size = New System.Drawing.Size(65, 21)
        Me.EncodingComboBox.TabIndex = 5
        Me.EncodingComboBox.Text = "Hex"
        '
        'showKeyCheckBox
        '
        Me.showKeyCheckBox.AutoSize = True
        Me.showKeyCheckBox.Location = New System.Drawing.Point(117, 132)
        Me.showKeyCheckBox.Name = "showKeyCheckBox"
        Me.showKeyCheckBox.Size = New System.Drawing.Size(74, 17)
        Me.showKeyCheckBox.TabIndex = 3
        Me.showKeyCheckBox.Text = "Show Key"
        Me.showKeyCheckBox.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "SSID"
        '
        'ssidTextBox
        '
        Me.ssidTextBox.Location = New System.Drawing.Point(51, 20)
        Me.ssidTextBox.Name = "ssidTextBox"
        Me.ssidTextBox.Size = New System.Drawing.Size(127, 20)
        Me.ssidTextBox.TabIndex = 0
        '
        'KeyTextBox
        '
        Me.KeyTextBox.Location = New System.Drawing.Point(11, 152)
        Me.KeyTextBox.Name = "KeyTextBox"
        Me.KeyTextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.KeyTextBox.Size = New System.Drawing.Size(196, 20)
        Me.KeyTextBox.TabIndex = 4
        '
        'KeyLabel
        '
        Me.KeyLabel.AutoSize = True
        Me.KeyLabel.Location = New System.Drawing.Point(8, 133)
        Me.KeyLabel.Name = "KeyLabel"
        Me.KeyLabel.Size = New System.Drawing.Size(98, 13)
        Me.KeyLabel.TabIndex = 6
        Me.KeyLabel.Text = "Key (10 or 26 HEX)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 95)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Encryption Type"
        '
        'EncryptionModeComboBox
        '
        Me.EncryptionModeComboBox.FormattingEnabled = True
        Me.EncryptionModeComboBox.Location = New System.Drawing.Point(98, 92)
        Me.EncryptionModeComboBox.Name = "EncryptionModeComboBox"
        Me.EncryptionModeComboBox.Size = New System.Drawing.Size(80, 21)
        Me.EncryptionModeComboBox.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 59)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(75, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Security Mode"
        '
        'SecurityModeComboBox
        '
        Me.SecurityModeComboBox.FormattingEnabled = True
        Me.SecurityModeComboBox.Items.AddRange(New Object() {"OPEN", "SHARED", "WPAPSK", "WPA2PSK"})
        Me.SecurityModeComboBox.Location = New System.Drawing.Point(89, 56)
        Me.SecurityModeComboBox.Name = "SecurityModeComboBox"
        Me.SecurityModeComboBox.Size = New System.Drawing.Size(89, 21)
        Me.SecurityModeComboBox.TabIndex = 1
        Me.SecurityModeComboBox.Text = "OPEN"
        '
        'ReadMacButton
        '
        Me.ReadMacButton.Location = New System.Drawing.Point(186, 237)
        Me.ReadMacButton.Name = "ReadMacButton"
        Me.ReadMacButton.Size = New System.Drawing.Size(92, 21)
        Me.ReadMacButton.TabIndex = 26
        Me.ReadMacButton.Text = "Read MAC"
        Me.ReadMacButton.UseVisualStyleBackColor = True
        '
        'ShowMacTextBox
        '
        Me.ShowMacTextBox.BackColor = System.Drawing.Color.White
        Me.ShowMacTextBox.Location = New System.Drawing.Point(69, 238)
        Me.ShowMacTextBox.Name = "ShowMacTextBox"
        Me.ShowMacTextBox.ReadOnly = True
        Me.ShowMacTextBox.Size = New System.Drawing.Size(109, 20)
        Me.ShowMacTextBox.TabIndex = 25
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 241)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 13)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "WiFi MAC"
        '
        'ReadTimer
        '
        Me.ReadTimer.Interval = 1500
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(812, 478)
        Me.Controls.Add(Me.ReadMacButton)
        Me.Controls.Add(Me.ShowMacTextBox)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.EncodingComboBox)
        Me.Controls.Add(Me.ReleasePortButton)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.showKeyCheckBox)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ssidTextBox)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.KeyTextBox)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.KeyLabel)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.scanWiFiButton)
        Me.Controls.Add(Me.writeProgressBar)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.portNameComboBox)
        Me.Controls.Add(Me.EncryptionModeComboBox)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.SecurityModeComboBox)
        Me.Controls.Add(Me.writeAndResetButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.Text = "Star WiFi Interface Card Utility"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents portNameComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents writeAndResetButton As System.Windows.Forms.Button
    Friend WithEvents writeProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents scanWiFiButton As System.Windows.Forms.Button
    Friend WithEvents WiFiScanTimer As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ReleasePortButton As System.Windows.Forms.Button
    Friend WithEvents EncodingComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents showKeyCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ssidTextBox As System.Windows.Forms.TextBox
    Friend WithEvents KeyTextBox As System.Windows.Forms.TextBox
    Friend WithEvents KeyLabel As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents EncryptionModeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents SecurityModeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ReadMacButton As System.Windows.Forms.Button
    Friend WithEvents ShowMacTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ReadTimer As System.Windows.Forms.Timer

End Class
