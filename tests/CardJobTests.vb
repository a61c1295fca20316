''' <summary>
''' Drives Form1 against a card process that CardSession starts on its own pseudo-terminal. Each
''' test sets form fields, clicks a button and then checks three things: the message boxes the
''' session's timer captured, the lines the card printed, and form fields. Tests call
''' CardSession.WaitFor before asserting, because it pumps the form's messages until the condition
''' holds or 20 seconds pass. Each session sits in a Using block so the card process is killed and
''' its temp files are deleted even when an assertion fails.
''' </summary>
Public Class CardJobTests
    <Theory>
    <InlineData("Office", 3, 1, 0, "secret", "Success, the data has been written to the WiFi interface", "saved SSID=Office KEY=WPA2PSK,AES,secret")>
    <InlineData("Office", 1, 0, 1, "abcde", "Success, the data has been written to the WiFi interface", "saved SSID=Office KEY=SHARED,WEP-A,abcde")>
    <InlineData("", 3, 1, 0, "secret", "SSID cannot be empty", Nothing)>
    <InlineData("Office", 3, 1, 0, "", "Key or Password cannot be empty", Nothing)>
    Public Sub SaveWiFiSettingsSendsThemToTheCard(ssid As String, mode As Integer, encryption As Integer, encoding As Integer, key As String, message As String, saved As String)
        Using run As New CardSession()
            ' In the data rows, mode 3 with encryption 1 and encoding 0 must save
            ' "WPA2PSK,AES,secret", and mode 1 with encryption 0 and encoding 1 must save
            ' "SHARED,WEP-A,abcde". An empty SSID or key must only produce its message.
            run.Form.ssidTextBox.Text = ssid
            run.Form.SecurityModeComboBox.SelectedIndex = mode
            run.Form.EncryptionModeComboBox.SelectedIndex = encryption
            run.Form.EncodingComboBox.SelectedIndex = encoding
            run.Form.KeyTextBox.Text = key
            run.Form.writeAndResetButton.PerformClick()
            ' The timer in CardSession closes each message box and records its text, so a non-zero
            ' count means a box has appeared and been closed.
            Assert.True(CardSession.WaitFor(Function() run.Messages.Count > 0))
            Assert.Equal({message}, run.Messages)
            If saved Is Nothing Then
                ' For rejected input the card's output must be exactly its start line, which
                ' proves no command reached it.
                Assert.Equal({"card on " + run.Port}, run.Printed())
            Else
                ' Contains is used because the card also prints every command it ran before the
                ' saved line.
                Assert.Contains(saved, run.Printed())
            End If
        End Using
    End Sub

    <Fact>
    Public Sub SaveThatFailsAfterTheHandshakeStartsANewSessionNextTime()
        Using run As New CardSession()
            run.Form.ssidTextBox.Text = "Office"
            run.Form.SecurityModeComboBox.SelectedIndex = 3
            run.Form.KeyTextBox.Text = "secret"
            ' The card goes once it has the SSID, so the key's write after it fails.
            Threading.Tasks.Task.Run(Sub()
                                         ' The 20000 ms limit keeps this task from spinning
                                         ' forever if the SSID command never appears.
                                         Threading.SpinWait.SpinUntil(Function() run.Printed().Contains("AT+WSSSID=Office"), 20000)
                                         run.Card.Kill()
                                     End Sub)
            run.Form.writeAndResetButton.PerformClick()
            ' With the card killed, this read must open the port again and fail, so the second
            ' message is "Port Error" after "Write Fail !!!".
            run.Form.ReadMacButton.PerformClick()
            Assert.True(CardSession.WaitFor(Function() run.Messages.Count > 1))
            Assert.Equal({"Write Fail !!!", "Port Error"}, run.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ReadMacShowsTheCardsAddress()
        Using run As New CardSession()
            run.Form.ReadMacButton.PerformClick()
            Assert.True(CardSession.WaitFor(Function() run.Form.ShowMacTextBox.Text <> ""))
            ' The card was started with "001122AABBCC", and the form shows it split into
            ' colon-separated pairs.
            Assert.Equal("00:11:22:AA:BB:CC", run.Form.ShowMacTextBox.Text)
            Assert.Empty(run.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ReadMacOnAMissingPortSaysPortError()
        Using run As New CardSession()
            ' No file is created at this ".missing" path, so opening the port fails.
            run.Form.portNameComboBox.Text = run.Port + ".missing"
            run.Form.ReadMacButton.PerformClick()
            Assert.True(CardSession.WaitFor(Function() run.Messages.Count > 0))
            Assert.Equal({"Port Error"}, run.Messages)
            ' The port box must stay enabled after the failure so another port can be chosen.
            Assert.True(run.Form.portNameComboBox.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ScanFillsARowPerAccessPointAndCopiesAClickedSSID()
        ' Each scan line reads channel, SSID, MAC, security, signal, while the form's row cells
        ' are ordered MAC, channel, SSID, security, signal.
        Using run As New CardSession("1,Office,00:11:22:33:44:01,WPA2PSK/AES,90" & vbLf & "6,Lobby,00:11:22:33:44:02,OPEN/NONE,55" & vbLf & "11,Lab,00:11:22:33:44:03,WPAPSK/TKIP,20" & vbLf)
            run.Form.scanWiFiButton.PerformClick()
            Dim rows = CardSession.ScanRows(run.Form)
            ' The wait is on the SSID cell of the third row, the last point in the scan file.
            Assert.True(CardSession.WaitFor(Function() rows(2)(2).Text <> ""))
            Assert.Equal({"00:11:22:33:44:01", "1", "Office", "WPA2PSK/AES", "90"}, rows(0).Select(Function(cell) cell.Text.Trim()))
            Assert.Equal({"00:11:22:33:44:02", "6", "Lobby", "OPEN/NONE", "55"}, rows(1).Select(Function(cell) cell.Text.Trim()))
            Assert.Equal({"00:11:22:33:44:03", "11", "Lab", "WPAPSK/TKIP", "20"}, rows(2).Select(Function(cell) cell.Text.Trim()))
            Assert.Empty(run.Messages)
            ' OnClick is protected, so reflection raises Click on the second row's SSID cell,
            ' which must copy "Lobby" into the SSID box.
            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(rows(1)(2), {EventArgs.Empty})
            Assert.Equal("Lobby", run.Form.ssidTextBox.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ReleasePortClosesThePort()
        Using run As New CardSession()
            run.Form.ReadMacButton.PerformClick()
            Assert.True(CardSession.WaitFor(Function() run.Form.ShowMacTextBox.Text <> ""))
            run.Form.ReleasePortButton.PerformClick()
            ' The port must be closed as soon as the click returns; there is no WaitFor here.
            Assert.False(run.Form.SerialPort1.IsOpen)
            Assert.True(run.Form.portNameComboBox.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ClosingTheWindowLeavesCommandMode()
        Using run As New CardSession()
            run.Form.ReadMacButton.PerformClick()
            run.Form.Close()
            Assert.True(CardSession.WaitFor(Function() run.Printed().Contains("AT+ENTM")))
            ' Closing the form must send AT+ENTM, and the exact list shows nothing else reached
            ' the card between AT+WMAC and it.
            Assert.Equal({"card on " + run.Port, "AT+WMAC", "AT+ENTM"}, run.Printed())
        End Using
    End Sub
End Class
