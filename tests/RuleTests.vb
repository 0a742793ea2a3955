''' <summary>The file, configuration, detection and update rules under those actions, with their error paths.</summary>
Public Class RuleTests

    <Fact>
    Public Sub FileChecksRefuseBadFiles()
        Dim Form As DetectorUpdate.MainForm = NewForm()
        ' The good file is one block for brand model 5, device type 1: a 32-byte header (2-byte
        ' marker, two 4-byte values, five 2-byte fields, 12 zero bytes) and then 64 payload bytes,
        ' so 96 bytes in all.
        Dim Good As Byte() = File.ReadAllBytes(UpdateFile({5, 1, 2, 1, 0, 64}))
        Dim WrongDescriptor As Byte() = Good.ToArray()
        ' BinaryWriter writes the &H9221 marker little-endian, so byte 0 holds its low byte;
        ' zeroing it breaks only the marker.
        WrongDescriptor(0) = 0
        ' Keys differ only by trailing spaces because a Dictionary needs distinct keys, and Trim
        ' gives back the expected message. Nothing stands for a missing file and {} for an empty
        ' one. New Byte(30) is 31 bytes, one less than a block header. The last four cases are one
        ' byte short, five stray bytes past the end, and 101 blocks with no payload.
        Dim Cases As New Dictionary(Of String, Byte()) From {
            {"Unable to open the file", Nothing},
            {"Unable to open the file ", {}},
            {"File too large", New Byte(10000000) {}},
            {"File too small", New Byte(30) {}},
            {"Incorrect file structure", WrongDescriptor},
            {"Incorrect file structure ", Good.Take(Good.Length - 1).ToArray()},
            {"Incorrect file structure   ", Good.Concat(New Byte(4) {}).ToArray()},
            {"Incorrect file structure  ", File.ReadAllBytes(UpdateFile(Enumerable.Repeat({5, 1, 2, 1, 0, 0}, 101).ToArray()))}}
        For Each Bad As KeyValuePair(Of String, Byte()) In Cases
            Dim FileName As String = Path.Combine(Work, "bad.bin")
            ' Deleting first is what makes the Nothing case a missing file rather than the
            ' previous case's file.
            File.Delete(FileName)
            If Bad.Value IsNot Nothing Then File.WriteAllBytes(FileName, Bad.Value)
            ' Resets Messages, and with no answers queued every message box is closed with OK.
            Answer()
            Assert.False(CBool(Form.ReadBinFile(FileName)))
            ' Each bad file must raise exactly one message box, with exactly that text.
            Assert.Equal({Bad.Key.Trim()}, Messages)
        Next
        Form.Close()
    End Sub

    ''' <summary>Detects the units on a new port against the file's blocks; returns the message.</summary>
    Function Detect(ByVal Form As DetectorUpdate.MainForm, ByVal N As Integer, ByVal Units As String(), ByVal ParamArray Blocks As Integer()()) As String
        SelectFile(Form, UpdateFile(Blocks))
        Using New Detector(N, Units)
            Answer()
            Form.ButtonCheckPorts.PerformClick()
        End Using
        Return Messages.Single()
    End Function

    <Fact>
    Public Sub ConfigurationCheckMatchesUnitsToBlocks()
        Dim Form As DetectorUpdate.MainForm = NewForm()
        ' The unit reports brand model 5 but the file's block is for 11. The expected text starts
        ' with "2." exactly as the program shows it.
        Assert.StartsWith("2.Connection established, but at least one of target devices does not match", Detect(Form, 3, {"5,1,2,1,0,64"}, {11, 1, 2, 1, 0, 64}))
        Assert.False(Form.ButtonProceed.Enabled)
        ' The revisions differ: the unit reports 2 and the file's block has 3.
        Assert.StartsWith("Connection established, but the revision of target device is not supported", Detect(Form, 4, {"5,1,2,1,0,64"}, {5, 1, 3, 1, 0, 64}))
        Assert.StartsWith("Connection established, but at least one of target devices are about to be downgraded", Detect(Form, 5, {"5,1,2,1,7,64"}, {5, 1, 2, 1, 5, 64}))
        Assert.True(Form.ButtonProceed.Enabled)
        ' Brand model 11 takes a file revision of 2 for a unit at revision 1.
        Assert.StartsWith("Detection successful.", Detect(Form, 6, {"11,1,1,1,0,64"}, {11, 1, 2, 1, 0, 64}))
        ' Brand models 13 to 15 take a detector unit (type 3) whatever its revision, on the first detection.
        Form.Close()
        Form = NewForm()
        Assert.StartsWith("Detection successful.", Detect(Form, 7, {"13,3,2,1,0,64"}, {13, 3, 1, 1, 0, 64}))
        Form.Close()
    End Sub

    <Fact>
    Public Sub DetectionProbesEveryPortWhenNoneIsNew()
        Using New Detector(8)
            Dim Form As DetectorUpdate.MainForm = NewForm()
            SelectFile(Form, UpdateFile({5, 1, 2, 1, 0, 64}))
            Dim Before As String = Form.LabelPort.Text
            Answer()
            Form.ButtonCheckPorts.PerformClick()
            Assert.StartsWith("Could not establish a connection.", Messages.Single())
            Assert.Equal(Before, Form.LabelPort.Text)
            Form.Close()
        End Using
        ' This unit is also plugged before the form starts, yet it must be found on /dev/ttyUSB9.
        Using New Detector(9, "5,1,2,1,0,64")
            Dim Form As DetectorUpdate.MainForm = NewForm()
            SelectFile(Form, UpdateFile({5, 1, 2, 1, 0, 64}))
            Answer()
            Form.ButtonCheckPorts.PerformClick()
            Assert.StartsWith("Detection successful.", Messages.Single())
            Assert.Equal("Detected (/dev/ttyUSB9)", Form.LabelPort.Text)
            Form.Close()
        End Using
    End Sub

    <Fact>
    Public Sub UpdateSendsBlocksOfTheDeviceSizeWithoutEraseOrJumpAndCannotBeClosed()
        Dim Form As DetectorUpdate.MainForm = NewForm()
        Dim Refused As Integer = 0
        ' Counts the close attempts that this handler sees already cancelled.
        AddHandler Form.FormClosing, Sub(s, e) If e.Cancel Then Refused += 1
        SelectFile(Form, UpdateFile({5, 1, 2, 1, 0, 600}, {5, 2, 2, 1, 0, 100}))
        ' Both units take blocks smaller than their payloads, 16 against 600 bytes and 128 against
        ' 100 bytes.
        Using Detector As New Detector(10, "5,1,2,1,0,16", "5,2,2,1,0,128")
            Answer()
            Form.ButtonCheckPorts.PerformClick()
            Form.CheckBoxQuit.Checked = False
            Using Closer As New Timer With {.Interval = 5}
                ' The timer tries to close the form whenever the progress label shows the update
                ' is running.
                AddHandler Closer.Tick, Sub(s, e) If Form.LabelProgress.Text = "Progress started, please wait" Then Form.Close()
                Closer.Start()
                Form.ButtonProceed.PerformClick()
            End Using
            Assert.Equal("Update complete!", Messages.Last())
            Assert.Equal(Payload(1, 600), Detector.Received(1))
            Assert.Equal(Payload(2, 100), Detector.Received(2))
            ' 600 bytes in 16-byte pieces makes 37 full data commands (592 bytes) and one of 8.
            ' Type 2's 100 bytes fit in one 128-byte piece.
            Assert.Equal(Enumerable.Repeat("type 1: command &HA2, 16 data bytes", 37).Concat({"type 1: command &HA2, 8 data bytes"}), Detector.Lines("type 1: command &HA2"))
            Assert.Equal({"type 2: command &HA2, 100 data bytes"}, Detector.Lines("type 2: command &HA2"))
            Assert.Empty(Detector.Lines("&H4C").Concat(Detector.Lines("&H54")).Concat(Detector.Lines("bootloader")))
        End Using
        ' At least one close during the update must have been refused. After the update, Close
        ' must succeed and dispose the form.
        Assert.True(Refused > 0)
        Assert.False(Form.IsDisposed)
        Form.Close()
        Assert.True(Form.IsDisposed)
    End Sub
End Class
