' A form that configures a WiFi interface over a serial port with AT commands, scans for networks
' and reads the interface's MAC address. Form1_Load fills the port list, sets the line to 57600
' baud 8N1 and builds 22 rows of read-only result boxes. openPort sends "+++" and expects a reply
' starting with "a" before any command is sent. Incoming bytes always land in TextData and, while
' confirmKeepData is set, are appended to Buffer on the UI thread. The scan and MAC buttons clear
' Buffer, send one command and start a timer whose tick parses Buffer, sends AT+ENTM and clears
' the flag.
Imports System.IO.Ports
Imports System.Threading

Public Class Form1
    ''' <summary>
    ''' Five parallel arrays with indices 0 to 21: the same index in each array is one display row,
    ''' and Form1_Load creates every box.
    ''' </summary>
    Dim MacAddressTxtBoxArr(0 To 21) As TextBox
    Dim ChannelTxtBoxArr(0 To 21) As TextBox
    Dim SSIDTxtBoxArr(0 To 21) As TextBox
    Dim SecurityTxtBoxArr(0 To 21) As TextBox
    Dim SignalTxtBoxArr(0 To 21) As TextBox
    Private comPorts As Array
    ''' <summary>
    ''' ssid, auth, encry and password are the parts of the AT+WSKEY and AT+WSSSID commands;
    ''' setSecurityBuffer overwrites the defaults set in Form1_Load before each write.
    ''' </summary>
    Private ssid As String
    Private auth As String
    Private encry As String
    Private password As String
    Private dataError As Boolean = False
    Private inputData As String = ""
    Public Event DataReceived As SerialDataReceivedEventHandler
    ''' <summary>
    ''' ReDim in the handler sizes this to byteToRead + 1 elements, since a VB bound is the upper
    ''' index, so the last element is never filled.
    ''' </summary>
    Private ReceivedData(1024) As Byte
    ''' <summary>
    ''' Hex dump of the latest batch only, two upper-case digits and a space per byte.
    ''' </summary>
    Private RawData As String = ""
    ''' <summary>
    ''' Holds only the latest batch; openPort tests its first character for the handshake reply.
    ''' </summary>
    Private TextData As String = ""
    ''' <summary>
    ''' Set only after a successful handshake and cleared after AT+ENTM or a close, so the next
    ''' command runs openPort again.
    ''' </summary>
    Private isOpenPort As Boolean = False
    ''' <summary>
    ''' While true, each received batch is appended to Buffer; the scan and MAC buttons set it and
    ''' their timer ticks clear it.
    ''' </summary>
    Private confirmKeepData As Boolean = False
    Private Buffer As String
    ''' <summary>
    ''' Reads the waiting bytes one at a time and maps each to one character with Chr, resetting
    ''' both strings first. It runs on the serial port's thread, or on the polling thread under
    ''' Mono, so Buffer is only changed through Invoke on the UI thread, where the timer ticks read
    ''' it.
    ''' </summary>
    Private Sub SerialPort1_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        Dim byteToRead As Integer = SerialPort1.BytesToRead
        ReDim ReceivedData(byteToRead)
        RawData = ""
        TextData = ""

        For i = 0 To byteToRead - 1
            SerialPort1.Read(ReceivedData, i, 1)
            TextData = TextData + Chr(ReceivedData(i))
            ' Hex gives no leading zero, so 5 becomes "05 " and 171 stays "AB ".
            If Len(Hex(ReceivedData(i))) = 1 Then
                RawData = RawData & "0" & Hex(ReceivedData(i)) & " "
            Else
                RawData = RawData & Hex(ReceivedData(i)) & " "
            End If

        Next
        If confirmKeepData = True Then
            ' Invoke blocks this thread until DoUpdate has run, so TextData cannot be replaced by
            ' this handler before it is appended.
            Me.Invoke(New EventHandler(AddressOf DoUpdate))
        End If
 
    End Sub
    Private Sub DoUpdate()
        Buffer = Buffer + TextData
    End Sub
    ''' <summary>
    ''' Checks the port every 10 ms until the form is disposed and runs the handler itself when
    ''' bytes are waiting.
    ''' </summary>
    Private Sub pollSerialPort()
        Do Until IsDisposed
            Try
                If SerialPort1.IsOpen AndAlso SerialPort1.BytesToRead > 0 Then
                    ' The handler never reads its event arguments, so Nothing is passed.
                    SerialPort1_DataReceived(SerialPort1, Nothing)
                End If
            Catch ex As Exception
                ' The port may close, or the form go, between the check and the read.
            End Try
            Thread.Sleep(10)
        Loop
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        comPorts = SerialPort.GetPortNames()
        Dim Port As String = ""
        Dim i As Integer
        For i = 0 To UBound(comPorts)
            Port = comPorts(i)
            ' A name whose last character is a lowercase "c" is listed without it, so "COM3c"
            ' shows as "COM3".
            If Port.Substring(Port.Length - 1, 1) = "c" Then
                Port = Port.Substring(0, Port.Length - 1)
            End If
            portNameComboBox.Items.Add(Port)
        Next
        ' With no serial ports the list and "Serial Port" stay empty, and openPort takes the name
        ' that is typed there.
        If portNameComboBox.Items.Count > 0 Then portNameComboBox.Text = portNameComboBox.Items(0)

        With SerialPort1
            If portNameComboBox.Text <> "" Then .PortName = portNameComboBox.Text
            .BaudRate = 57600  'must be same baud rate as printer
            .Parity = IO.Ports.Parity.None
            .DataBits = 8
            .StopBits = IO.Ports.StopBits.One
            .Handshake = IO.Ports.Handshake.None
            .RtsEnable = False
            ' The encoding applies only to strings sent with Write; incoming bytes are read raw
            ' and converted with Chr.
            .Encoding = System.Text.Encoding.Default
        End With
        ' Mono's SerialPort never raises DataReceived, so there a background loop calls the
        ' handler while bytes wait on the open port.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then
            Dim monoReader As New Thread(AddressOf pollSerialPort)
            monoReader.IsBackground = True
            monoReader.Start()
        End If

        ' Rows are 19 pixels apart from top 18, so row 21 sits at 21 * 19 + 18 = 417.
        Dim rowSpacing As Integer = 19
        Dim x As Integer = 0
        For x = 0 To 21
            MacAddressTxtBoxArr(x) = New TextBox
            MacAddressTxtBoxArr(x).Top = x * rowSpacing + 18
            ' Columns start at 290, 408, 453, 596 and 749, each three pixels past the previous
            ' box's right edge (290 + 115 + 3 = 408).
            MacAddressTxtBoxArr(x).Left = 290
            MacAddressTxtBoxArr(x).Width = 115
            MacAddressTxtBoxArr(x).Font = New System.Drawing.Font("MS Gothic", 8, Drawing.FontStyle.Regular)
            MacAddressTxtBoxArr(x).ReadOnly = True
            MacAddressTxtBoxArr(x).BackColor = Drawing.Color.White
            MacAddressTxtBoxArr(x).Cursor = Cursors.Arrow
            MacAddressTxtBoxArr(x).TextAlign = HorizontalAlignment.Center
            Me.Controls.Add(MacAddressTxtBoxArr(x))

            ChannelTxtBoxArr(x) = New TextBox
            ChannelTxtBoxArr(x).Top = x * rowSpacing + 18
            ChannelTxtBoxArr(x).Left = 408
            ChannelTxtBoxArr(x).Width = 42
            ChannelTxtBoxArr(x).Font = New System.Drawing.Font("MS Gothic", 8, Drawing.FontStyle.Regular)
            ChannelTxtBoxArr(x).ReadOnly = True
            ChannelTxtBoxArr(x).BackColor = Drawing.Color.White
            ChannelTxtBoxArr(x).Cursor = Cursors.Arrow
            ChannelTxtBoxArr(x).TextAlign = HorizontalAlignment.Center
            Me.Controls.Add(ChannelTxtBoxArr(x))

            SSIDTxtBoxArr(x) = New TextBox
            SSIDTxtBoxArr(x).Top = x * rowSpacing + 18
            SSIDTxtBoxArr(x).Left = 453
            SSIDTxtBoxArr(x).Width = 140
            SSIDTxtBoxArr(x).Font = New System.Drawing.Font("MS Gothic", 8, Drawing.FontStyle.Regular)
            SSIDTxtBoxArr(x).ReadOnly = True
            SSIDTxtBoxArr(x).BackColor = Drawing.Color.White
            SSIDTxtBoxArr(x).Cursor = Cursors.PanWest
            Me.Controls.Add(SSIDTxtBoxArr(x))
            ' Only the SSID boxes react to the mouse: a click copies the network name into
            ' ssidTextBox and hovering turns the box yellow until the mouse leaves.
            AddHandler SSIDTxtBoxArr(x).Click, AddressOf doCopySSID
            AddHandler SSIDTxtBoxArr(x).MouseEnter, AddressOf doChangeColor
            AddHandler SSIDTxtBoxArr(x).MouseLeave, AddressOf doChangeColorBack

            SecurityTxtBoxArr(x) = New TextBox
            SecurityTxtBoxArr(x).Top = x * rowSpacing + 18
            SecurityTxtBoxArr(x).Left = 596
            SecurityTxtBoxArr(x).Width = 150
            SecurityTxtBoxArr(x).Font = New System.Drawing.Font("MS Gothic", 8, Drawing.FontStyle.Regular)
            SecurityTxtBoxArr(x).ReadOnly = True
            SecurityTxtBoxArr(x).BackColor = Drawing.Color.White
            SecurityTxtBoxArr(x).Cursor = Cursors.Arrow
            Me.Controls.Add(SecurityTxtBoxArr(x))

            SignalTxtBoxArr(x) = New TextBox
            SignalTxtBoxArr(x).Top = x * rowSpacing + 18
            SignalTxtBoxArr(x).Left = 749
            SignalTxtBoxArr(x).Width = 60
            SignalTxtBoxArr(x).Font = New System.Drawing.Font("MS Gothic", 8, Drawing.FontStyle.Regular)
            SignalTxtBoxArr(x).TextAlign = HorizontalAlignment.Center
            SignalTxtBoxArr(x).ReadOnly = True
            SignalTxtBoxArr(x).BackColor = Drawing.Color.White
            SignalTxtBoxArr(x).Cursor = Cursors.Arrow
            Me.Controls.Add(SignalTxtBoxArr(x))
        Next

        ssid = ssidTextBox.Text
        auth = "WPAPSK"
        encry = "TKIP"
        password = ""

    End Sub
    Protected Sub doCopySSID(ByVal sender As Object, ByVal e As EventArgs)
        ssidTextBox.Text = DirectCast(sender, TextBox).Text
    End Sub
    Protected Sub doChangeColor(ByVal sender As Object, ByVal e As EventArgs)
        DirectCast(sender, TextBox).BackColor = Drawing.Color.Yellow
    End Sub
    Protected Sub doChangeColorBack(ByVal sender As Object, ByVal e As EventArgs)
        DirectCast(sender, TextBox).BackColor = Drawing.Color.White
    End Sub

    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        If SerialPort1.IsOpen Then
            ' AT+ENTM is the command every scan and MAC read also ends with, sent here before the
            ' port closes.
            SerialPort1.Write("AT+ENTM" + vbCrLf)
            SerialPort1.Close()
            isOpenPort = False
        End If
    End Sub
    ''' <summary>
    ''' Opens the port if needed, then runs the handshake, leaving isOpenPort true only on success.
    ''' With no reply TextData is empty, so Substring throws and the catch reports "Port Error" and
    ''' closes the port.
    ''' </summary>
    Private Sub openPort()
        Try
            If Not SerialPort1.IsOpen Then
                ' PortName can only be set while the port is closed, which is why it is inside
                ' this check.
                SerialPort1.PortName = portNameComboBox.Text
                SerialPort1.WriteTimeout = 10000
                SerialPort1.ReadTimeout = 10000
                SerialPort1.Open()
                ReleasePortButton.Enabled = True
                portNameComboBox.Enabled = False
            End If
            SerialPort1.Write("+++")
            ' The handler fills TextData on its own thread before any Invoke, so the reply can
            ' arrive while the UI thread sleeps here.
            System.Threading.Thread.Sleep(500)
            Dim checkChar As String = TextData.Substring(0, 1)
            If checkChar = "a" Then
                SerialPort1.Write("a")
                isOpenPort = True
                System.Threading.Thread.Sleep(500)
            Else
                MsgBox("Printer not found")
                SerialPort1.Close()
                ReleasePortButton.Enabled = False
                portNameComboBox.Enabled = True
                Return
            End If

        Catch ex As Exception
            MsgBox("Port Error")
            SerialPort1.Close()
            ReleasePortButton.Enabled = False
            portNameComboBox.Enabled = True
        End Try

    End Sub
    ''' <summary>
    ''' Maps the combo boxes onto the command parts. WEP becomes "WEP-H" for encoding index 0 and
    ''' "WEP-A" for index 1; with NONE the password is empty even when a key was typed.
    ''' </summary>
    Private Sub setSecurityBuffer()
        ssid = ssidTextBox.Text
        auth = SecurityModeComboBox.SelectedItem
        If EncryptionModeComboBox.SelectedItem = "WEP" And EncodingComboBox.SelectedIndex = 0 Then
            encry = "WEP-H"
        ElseIf EncryptionModeComboBox.SelectedItem = "WEP" And EncodingComboBox.SelectedIndex = 1 Then
            encry = "WEP-A"
        Else
            encry = EncryptionModeComboBox.SelectedItem
        End If
        If EncryptionModeComboBox.SelectedItem = "NONE" Then
            password = ""
        Else
            password = KeyTextBox.Text
        End If
    End Sub
    ''' <summary>
    ''' Validates, then sends the SSID and key commands and AT+Z, closing the port afterwards. The
    ''' sleeps add up to 12 seconds on the UI thread, during which the form does not repaint or
    ''' react.
    ''' </summary>
    Private Sub writeAndResetButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles writeAndResetButton.Click
        setSecurityBuffer()

        If ssid.Length = 0 Then
            dataError = True
            MsgBox("SSID cannot be empty")
        ElseIf EncryptionModeComboBox.SelectedItem <> "NONE" And KeyTextBox.Text = "" Then
            dataError = True
            MsgBox("Key or Password cannot be empty")
        Else
            dataError = False
        End If

        ' With SSID "Home", security item WPAPSK, encryption TKIP and key "secret", the commands
        ' are "AT+WSSSID=Home" and "AT+WSKEY=WPAPSK,TKIP,secret", each followed by CR LF.
        Dim sendSSID As String = "AT+WSSSID=" + ssid + vbCrLf
        Dim sendSecurity As String = "AT+WSKEY=" + auth + "," + encry + "," + password + vbCrLf
        If dataError = False Then
            Try
                writeProgressBar.Minimum = 0
                writeProgressBar.Maximum = 6
                ' Starting from 0, the six increments in this block end exactly at Maximum 6
                ' before the bar is reset.
                writeProgressBar.Value += 1
                If Not isOpenPort Then
                    openPort()
                End If
                SerialPort1.Write(sendSSID)
                System.Threading.Thread.Sleep(2000)
                writeProgressBar.Value += 1
                SerialPort1.Write(sendSecurity)
                System.Threading.Thread.Sleep(2000)
                writeProgressBar.Value += 1
                SerialPort1.Write("AT+Z" + vbCrLf)
                System.Threading.Thread.Sleep(1000)
                ' The port is closed after AT+Z without AT+ENTM, and isOpenPort is cleared so the
                ' next command handshakes again.
                SerialPort1.Close()
                ReleasePortButton.Enabled = False
                portNameComboBox.Enabled = True
                isOpenPort = False
                System.Threading.Thread.Sleep(1000)
                writeProgressBar.Value += 1
                System.Threading.Thread.Sleep(2000)
                writeProgressBar.Value += 1
                System.Threading.Thread.Sleep(2000)
                writeProgressBar.Value += 1
                System.Threading.Thread.Sleep(2000)
                writeProgressBar.Value = 0
                MsgBox("Success, the data has been written to the WiFi interface")
            Catch ex As Exception
                MsgBox("Write Fail !!!")
                SerialPort1.Close()
                isOpenPort = False
                ReleasePortButton.Enabled = False
                portNameComboBox.Enabled = True
                writeProgressBar.Value = 0
            End Try
        End If
    End Sub


    Private Sub scanWiFiButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles scanWiFiButton.Click
        ' All 22 rows are cleared first, so rows beyond a shorter new result stay empty.
        For x = 0 To 21
            MacAddressTxtBoxArr(x).Text = ""
            ChannelTxtBoxArr(x).Text = ""
            SSIDTxtBoxArr(x).Text = ""
            SecurityTxtBoxArr(x).Text = ""
            SignalTxtBoxArr(x).Text = ""
        Next
        If Not isOpenPort Then
            openPort()
        End If
       
        ' Buffer is cleared only after openPort, so the handshake reply is not part of the scan
        ' text.
        confirmKeepData = True
        Buffer = ""

        Try
            SerialPort1.Write("AT+WSCAN" + vbCrLf)
            ' WiFiScanTimer_Tick does the parsing; Timer2 only advances the bar from 1 toward 10.
            WiFiScanTimer.Enabled = True
            writeProgressBar.Minimum = 0
            writeProgressBar.Maximum = 10
            writeProgressBar.Value = 1
            Timer2.Enabled = True
        Catch ex As Exception
            If SerialPort1.IsOpen = True Then
                SerialPort1.Write("AT+ENTM" + vbCrLf)
                isOpenPort = False
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Ends command mode, stops the progress timer and parses Buffer into the display rows. Any
    ''' exception, such as a line shorter than three characters met before the header, shows the
    ''' error message instead.
    ''' </summary>
    Private Sub WiFiScanTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WiFiScanTimer.Tick
        Dim checkChar As String, sidx As Integer, lastLine As Long, lastField As Long
        Dim lineIndex As Integer
        Dim fields(1, 1) As String
        SerialPort1.Write("AT+ENTM" + vbCrLf)
        isOpenPort = False
        Timer2.Enabled = False
        writeProgressBar.Value = 0
        Dim rdata() As String
        Dim rSplit() As String
        Dim i As Integer
        Dim j As Integer

        rdata = Buffer.Split(vbLf)
        Try
            lastLine = UBound(rdata)
            For lineIndex = 0 To lastLine
                ' The header is the first line whose second and third characters are "Ch"; data
                ' starts on the next line. If none matches, sidx stays 0 and every line is treated
                ' as data.
                checkChar = rdata(lineIndex).Substring(1, 2)
                If checkChar = "Ch" Then
                    sidx = lineIndex + 1
                    Exit For
                End If
            Next
            lastField = 8
            ReDim fields(lastLine, lastField)
            For i = sidx To lastLine
                ' Each line yields up to nine comma-separated fields; when a line has fewer,
                ' reading past its last part throws and ends that line, leaving the remaining
                ' fields empty. A trailing empty line after the final LF thus becomes a blank row.
                rSplit = rdata(i).Split(",")
                For j = 0 To lastField
                    Try
                        fields(i, j) = rSplit(j)
                    Catch ex As Exception
                        Exit For
                    End Try
                Next
            Next
            ' Only 22 display rows exist, so a longer list shows its first 22 lines.
            For n = 0 To Math.Min(lastLine - sidx, 21)

                ' Field 0 is shown as the channel, 1 as SSID, 2 as MAC address, 3 as security and
                ' 4 as signal; fields 5 to 8 are parsed but not shown.
                MacAddressTxtBoxArr(n).Text = fields(n + sidx, 2)
                ChannelTxtBoxArr(n).Text = fields(n + sidx, 0)
                SSIDTxtBoxArr(n).Text = fields(n + sidx, 1)
                SecurityTxtBoxArr(n).Text = fields(n + sidx, 3)
                SignalTxtBoxArr(n).Text = fields(n + sidx, 4)
            Next
        Catch ex As Exception
            MsgBox("Error !!!, Please try again")
        End Try
        confirmKeepData = False
        ' Disabling the timer here makes it fire once per scan.
        WiFiScanTimer.Enabled = False
    End Sub


    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        writeProgressBar.Value += 1
    End Sub

    Private Sub ReleasePortButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReleasePortButton.Click
        If SerialPort1.IsOpen Then
            Try
                SerialPort1.Close()
                ReleasePortButton.Enabled = False
                portNameComboBox.Enabled = True
            Catch ex As Exception
                MsgBox("Error Close Port")
            End Try
        End If
    End Sub

    Private Sub SecurityModeComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SecurityModeComboBox.SelectedIndexChanged
        ' Changing the Items list and SelectedIndex raises
        ' EncryptionModeComboBox_SelectedIndexChanged, which can override the Enabled state set
        ' just before: for Open, NONE is selected and the encoding box is disabled again.
        If SecurityModeComboBox.SelectedIndex = 0 Then  'Open
            EncodingComboBox.Enabled = True

            EncryptionModeComboBox.Items.Clear()
            EncryptionModeComboBox.Items.Add("NONE")
            EncryptionModeComboBox.Items.Add("WEP")
            EncryptionModeComboBox.SelectedIndex = 0
            If EncodingComboBox.SelectedIndex = 0 Then
                KeyLabel.Text = "Key (10 or 26 HEX)"
            Else
                KeyLabel.Text = "Key (5 or 13 ASCII)"
            End If
        ElseIf SecurityModeComboBox.SelectedIndex = 1 Then  'Shared
            EncodingComboBox.Enabled = True

            EncryptionModeComboBox.Items.Clear()
            EncryptionModeComboBox.Items.Add("WEP")
            EncryptionModeComboBox.SelectedIndex = 0
            If EncodingComboBox.SelectedIndex = 0 Then
                KeyLabel.Text = "Key (10 or 26 HEX)"
            Else
                KeyLabel.Text = "Key (5 or 13 ASCII)"
            End If
        ElseIf SecurityModeComboBox.SelectedIndex = 2 Or SecurityModeComboBox.SelectedIndex = 3 Then  '2 = WPAPSK, 3 = WPA2PSK
            EncodingComboBox.Enabled = False

            EncryptionModeComboBox.Items.Clear()
            EncryptionModeComboBox.Items.Add("TKIP")
            EncryptionModeComboBox.Items.Add("AES")
            EncryptionModeComboBox.SelectedIndex = 0

            KeyLabel.Text = "Pass Phrase"
        End If
    End Sub

    Private Sub EncryptionModeComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EncryptionModeComboBox.SelectedIndexChanged
        ' With Items just cleared, SelectedItem is Nothing, which compares as an empty string, so
        ' the Else branch runs until an item is selected.
        If EncryptionModeComboBox.SelectedItem = "NONE" Then
            KeyTextBox.Enabled = False
            showKeyCheckBox.Enabled = False
            EncodingComboBox.Enabled = False

        ElseIf EncryptionModeComboBox.SelectedItem = "TKIP" Or EncryptionModeComboBox.SelectedItem = "AES" Then
            KeyTextBox.Enabled = True
            showKeyCheckBox.Enabled = True
            EncodingComboBox.Enabled = False
        Else
            KeyTextBox.Enabled = True
            showKeyCheckBox.Enabled = True
            EncodingComboBox.Enabled = True

        End If

    End Sub

    Private Sub showKeyCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles showKeyCheckBox.CheckedChanged
        If showKeyCheckBox.Checked Then
            ' Nothing converts to the null character, which makes the box show its text unmasked.
            KeyTextBox.PasswordChar = Nothing
        Else
            KeyTextBox.PasswordChar = "*"
        End If
    End Sub

    
    Private Sub EncodingComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EncodingComboBox.SelectedIndexChanged
        If EncodingComboBox.SelectedIndex = 0 Then
            KeyLabel.Text = "Key (10 or 26 HEX)"
        Else
            KeyLabel.Text = "Key (5 or 13 ASCII)"
        End If
    End Sub

    ''' <summary>
    ''' Same sequence as the scan button with AT+WMAC; ReadTimer_Tick does the parsing and the bar
    ''' is set full at once.
    ''' </summary>
    Private Sub ReadMacButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReadMacButton.Click
        ShowMacTextBox.Text = ""
        If Not isOpenPort Then
            openPort()
        End If
        confirmKeepData = True
        Buffer = ""
        Try
            SerialPort1.Write("AT+WMAC" + vbCrLf)
            ReadTimer.Enabled = True
            writeProgressBar.Minimum = 0
            writeProgressBar.Maximum = 1
            writeProgressBar.Value = 1
        Catch ex As Exception
            If SerialPort1.IsOpen = True Then
                SerialPort1.Write("AT+ENTM" + vbCrLf)
                isOpenPort = False
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The reply line follows the first line whose first seven characters are "AT+WMAC"; a shorter
    ''' line met first throws and shows the error.
    ''' </summary>
    Private Sub ReadTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReadTimer.Tick
        SerialPort1.Write("AT+ENTM" + vbCrLf)
        isOpenPort = False
        writeProgressBar.Value = 0
        Dim rdata As String()
        Dim rSplit() As String
        Dim i As Integer, checkChar As String, sidx As Integer, lastLine As Long
        Dim field1 As String, field2 As String, field3 As String, field4 As String, field5 As String, field6 As String

        rdata = Buffer.Split(vbLf)
        Try
            lastLine = UBound(rdata)
            For i = 0 To lastLine
                checkChar = rdata(i).Substring(0, 7)
                If checkChar = "AT+WMAC" Then
                    sidx = i + 1
                    Exit For
                End If
            Next
            ' Skips the reply's first five characters, cuts at the first null character and reads
            ' 12 characters as six pairs, so "001122AABBCC" becomes "00:11:22:AA:BB:CC". Fewer
            ' than 12 characters throw into the catch.
            rSplit = rdata(sidx).Substring(5).Split(Chr(0))
            field1 = rSplit(0).Substring(0, 2)
            field2 = rSplit(0).Substring(2, 2)
            field3 = rSplit(0).Substring(4, 2)
            field4 = rSplit(0).Substring(6, 2)
            field5 = rSplit(0).Substring(8, 2)
            field6 = rSplit(0).Substring(10, 2)
            ShowMacTextBox.Text = field1 & ":" & field2 & ":" & field3 & ":" & field4 & ":" & field5 & ":" & field6

        Catch ex As Exception
            ReadTimer.Enabled = False
            MsgBox("Error !!!, Please try again")
        End Try
        confirmKeepData = False
        ReadTimer.Enabled = False
    End Sub
End Class
