Imports System.IO.Ports

Public Class FormTests
    <Fact>
    Public Sub StartListsSerialPortsAndTheReadOnlyScanGrid()
        Using form As New Form1
            form.Show()
            ' The port list must equal SerialPort.GetPortNames in the same order.
            Assert.Equal(SerialPort.GetPortNames(), form.portNameComboBox.Items.Cast(Of String)())
            Dim rows = CardSession.ScanRows(form)
            Assert.Equal(22, rows.Length)
            ' Every cell of all 22 rows must be read-only.
            Assert.All(rows.SelectMany(Function(row) row), Sub(cell) Assert.True(cell.ReadOnly))
        End Using
    End Sub

    ''' <summary>
    ''' Declare marshals these Strings as ANSI, and the Long flags matches the native unsigned long
    ''' on 64-bit Linux.
    ''' </summary>
    Private Declare Function unshare Lib "libc" (flags As Integer) As Integer
    Private Declare Function mount Lib "libc" (source As String, target As String, type As String, flags As Long, data As IntPtr) As Integer

    <Fact>
    Public Sub StartWithNoSerialPortsLeavesThePortToType()
        Dim failure As Exception = Nothing
        ' The namespace change is made on a separate thread and only inside its Try, so other
        ' tests are unaffected.
        Dim portless As New Threading.Thread(Sub()
                                                 Try
                                                     ' The form is built before /dev is replaced and
                                                     ' shown after, so the port list is read on Show.
                                                     Using form As New Form1
                                                         ' This thread alone sees an empty /dev, as on a machine with no serial ports:
                                                         ' its own mount namespace (CLONE_NEWNS), kept private (MS_REC Or MS_PRIVATE).
                                                         Assert.Equal(0, unshare(&H20000))
                                                         ' Making "/" private recursively keeps the tmpfs
                                                         ' mount below from propagating to the rest of the
                                                         ' system.
                                                         Assert.Equal(0, mount("none", "/", "", &H44000, IntPtr.Zero))
                                                         ' An empty tmpfs over /dev hides every device node,
                                                         ' so GetPortNames returns no ports.
                                                         Assert.Equal(0, mount("none", "/dev", "tmpfs", 0, IntPtr.Zero))
                                                         form.Show()
                                                         Assert.Empty(form.portNameComboBox.Items)
                                                         Assert.Equal(22, CardSession.ScanRows(form).Length)
                                                     End Using
                                                 Catch ex As Exception
                                                     ' An assertion that fails on this thread cannot fail
                                                     ' the test, so its exception is kept and reported by
                                                     ' Assert.Null after Join.
                                                     failure = ex
                                                 End Try
                                             End Sub)
        portless.Start()
        portless.Join()
        Assert.Null(failure)
    End Sub

    <Theory>
    <InlineData(0, "NONE,WEP", "Key (10 or 26 HEX)", False, False)>
    <InlineData(1, "WEP", "Key (10 or 26 HEX)", True, True)>
    <InlineData(2, "TKIP,AES", "Pass Phrase", True, False)>
    <InlineData(3, "TKIP,AES", "Pass Phrase", True, False)>
    Public Sub SecurityModeFillsEncryptionTypes(mode As Integer, encryptions As String, keyLabel As String, keyEnabled As Boolean, encodingEnabled As Boolean)
        Using form As New Form1
            form.Show()
            ' Since 3 - mode never equals mode, the index always changes twice, so the handler
            ' runs even if the form already starts at the tested mode; for mode 1 it goes 2 then
            ' 1.
            form.SecurityModeComboBox.SelectedIndex = 3 - mode
            form.SecurityModeComboBox.SelectedIndex = mode
            Assert.Equal(encryptions, String.Join(",", form.EncryptionModeComboBox.Items.Cast(Of String)()))
            ' Each mode change must select the first encryption entry.
            Assert.Equal(0, form.EncryptionModeComboBox.SelectedIndex)
            Assert.Equal(keyLabel, form.KeyLabel.Text)
            Assert.Equal(keyEnabled, form.KeyTextBox.Enabled)
            Assert.Equal(keyEnabled, form.showKeyCheckBox.Enabled)
            ' Only mode 1 (WEP) enables the encoding choice, per the data rows.
            Assert.Equal(encodingEnabled, form.EncodingComboBox.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub EncodingSetsTheKeyLabelAndShowKeyUnmasksTheKey()
        Using form As New Form1
            form.Show()
            ' Mode 1 is chosen first because it is the only mode that enables the encoding box.
            form.SecurityModeComboBox.SelectedIndex = 1
            form.EncodingComboBox.SelectedIndex = 1
            Assert.Equal("Key (5 or 13 ASCII)", form.KeyLabel.Text)
            form.EncodingComboBox.SelectedIndex = 0
            Assert.Equal("Key (10 or 26 HEX)", form.KeyLabel.Text)
            form.showKeyCheckBox.Checked = True
            ' A PasswordChar of ChrW(0) shows the key as typed, and "*" masks it again.
            Assert.Equal(ChrW(0), form.KeyTextBox.PasswordChar)
            form.showKeyCheckBox.Checked = False
            Assert.Equal("*"c, form.KeyTextBox.PasswordChar)
        End Using
    End Sub
End Class
