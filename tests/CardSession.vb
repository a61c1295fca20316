<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the WiFi card stand-in on a pseudo-terminal of its own, shows Form1 with the stand-in's
''' path typed into "Serial Port", and closes each message box that the form opens, keeping its
''' text.
''' </summary>
Friend Class CardSession
    Implements IDisposable
    Friend ReadOnly Form As New Form1
    Friend ReadOnly Messages As New List(Of String)
    Friend ReadOnly Port As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly printedLines As New List(Of String)
    Friend ReadOnly Card As Process
    Private WithEvents closer As New Timer With {.Interval = 200, .Enabled = True}

    Sub New(Optional points As String = "")
        File.WriteAllText(Port + ".scan", points)
        Dim script = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/wifi_card.py")
        Card = New Process With {.StartInfo = New ProcessStartInfo("python3", String.Join(" ", script, Port, "001122AABBCC", Port + ".scan")) With {.UseShellExecute = False, .RedirectStandardOutput = True}}
        AddHandler Card.OutputDataReceived, Sub(sender, e)
                                                 SyncLock printedLines
                                                     If e.Data IsNot Nothing Then printedLines.Add(e.Data)
                                                 End SyncLock
                                             End Sub
        Card.Start()
        Card.BeginOutputReadLine()
        Assert.True(WaitFor(Function() Printed.Contains("card on " + Port)))
        Form.Show()
        Form.portNameComboBox.Text = Port
    End Sub

    ''' <summary>What the card has printed so far: each command that it ran and what it saved.</summary>
    Friend Function Printed() As List(Of String)
        SyncLock printedLines
            Return printedLines.ToList()
        End SyncLock
    End Function

    ''' <summary>The 22 rows of five scan cells that Form1_Load adds without names.</summary>
    Friend Shared Function ScanRows(form As Form1) As TextBox()()
        Dim cells = form.Controls.OfType(Of TextBox)().Where(Function(box) box.Name = "").ToArray()
        Return Enumerable.Range(0, cells.Length \ 5).Select(Function(row) cells.Skip(row * 5).Take(5).ToArray()).ToArray()
    End Function

    ''' <summary>Runs the form's messages until the condition holds or the seconds pass.</summary>
    Friend Shared Function WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 20) As Boolean
        Dim deadline = DateTime.Now.AddSeconds(seconds)
        Do Until condition() OrElse DateTime.Now > deadline
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return condition()
    End Function

    Private Sub closer_Tick(sender As Object, e As EventArgs) Handles closer.Tick
        For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) Not TypeOf f Is Form1).ToList()
            Messages.Add(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
            box.Close()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        closer.Dispose()
        Form.Dispose()
        If Not Card.HasExited Then Card.Kill()
        File.Delete(Port)
        File.Delete(Port + ".scan")
    End Sub
End Class
