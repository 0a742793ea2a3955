Imports System.Reflection

''' <summary>One test for each thing a user does, through MainForm as the program starts it.</summary>
Public Class UserActionTests

    <Fact>
    Public Sub StartShowsTheMainFormWithItsResources()
        Dim App As New DetectorUpdate.My.MyApplication()
        ' OnCreateMainForm and the MainForm property are not public, so reflection calls the one
        ' and reads the other, as the application framework would at start-up.
        GetType(DetectorUpdate.My.MyApplication).GetMethod("OnCreateMainForm", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(App, Nothing)
        Dim Created As Object = GetType(DetectorUpdate.My.MyApplication).GetProperty("MainForm", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(App)
        Assert.IsType(Of DetectorUpdate.MainForm)(Created)
        Assert.True(App.SaveMySettingsOnExit)

        Dim Form As DetectorUpdate.MainForm = NewForm()
        ' The form must have nine tabs, and each listed label must mention Detect Device.
        Assert.Equal(9, Form.TabControl1.TabPages.Count)
        For Each Label As Label In {Form.Label1, Form.Label3, Form.Label4, Form.Label5, Form.Label6, Form.Label7, Form.Label8, Form.Label9}
            Assert.Contains("Detect Device", Label.Text)
        Next
        For Each Picture As PictureBox In {Form.PictureBox1, Form.PictureBox3, Form.PictureBox8, Form.PictureBox17}
            Assert.NotNull(Picture.Image)
        Next
        Assert.NotNull(Form.Icon)
        ' The status strip must show "Version: " followed by at least a major.minor number.
        Assert.Matches("^Version: \d+\.\d+", Form.TSSLabelVer.Text)
        Assert.True(Form.Visible)
        Form.Close()
    End Sub

    <Fact>
    Public Sub FirstStartInstallsTheDriversOnOk()
        Dim Folder As String = Environment.CurrentDirectory
        ' The form starts from Root/stubs as its working directory. Finally restores the old one,
        ' so later tests are not affected even if an assert fails.
        Environment.CurrentDirectory = Path.Combine(Root, "stubs")
        Try
            ' Cancel answers the first box. The failure box that follows gets the default OK, and
            ' both driver flags must stay False.
            Answer(DialogResult.Cancel)
            Dim Form As DetectorUpdate.MainForm = NewForm(DriversInstalled:=False)
            Assert.Equal(2, Messages.Count)
            Assert.StartsWith("The USB drivers required to be installed", Messages(0))
            Assert.StartsWith("USB driver installation software failed!", Messages(1))
            Assert.False(DetectorUpdate.My.MySettings.Default.FTDI_Installed Or DetectorUpdate.My.MySettings.Default.Silab_Installed)
            Assert.True(Form.Visible)
            Form.Close()

            ' NewForm clears both flags again, and this time OK on the first box must leave only
            ' that one message and set both flags.
            Answer(DialogResult.OK)
            Form = NewForm(DriversInstalled:=False)
            Assert.Equal(1, Messages.Count)
            Assert.True(DetectorUpdate.My.MySettings.Default.FTDI_Installed And DetectorUpdate.My.MySettings.Default.Silab_Installed)
            Assert.True(Form.Visible)
            Form.Close()
        Finally
            Environment.CurrentDirectory = Folder
        End Try
    End Sub
    <Fact>
    Public Sub SelectFileAcceptsAGoodFile()
        Dim Form As DetectorUpdate.MainForm = NewForm()
        ' Three blocks for brand model 11 with different device types, sizes and versions;
        ' selecting them must raise no message.
        Dim FileName As String = UpdateFile({11, 1, 2, 2, 70, 1000}, {11, 3, 2, 3, 70, 300}, {11, 2, 2, 1, 5, 40})
        SelectFile(Form, FileName)
        Assert.Empty(Messages)
        Assert.Equal(FileName, Form.LabelFileName.Text)
        Assert.True(Form.ButtonCheckPorts.Enabled)
        Form.Close()
    End Sub

    <Fact>
    Public Sub DetectDeviceFindsTheNewPort()
        Dim Form As DetectorUpdate.MainForm = NewForm()
        SelectFile(Form, UpdateFile({11, 1, 2, 2, 70, 1000}, {11, 3, 2, 3, 70, 300}))
        ' Each unit runs minor 60 against minor 70 in the file. Unit "11,1,2,2,60,256" has
        ' revision 2, major 2 and minor 60, which the message must show as V2.60 HW2.
        Using Detector As New Detector(1, "11,1,2,2,60,256", "11,3,2,3,60,128")
            Answer()
            Form.ButtonCheckPorts.PerformClick()
            Assert.Equal(1, Messages.Count)
            Assert.StartsWith("Detection successful.", Messages(0))
            Assert.Contains("Simplex Plus System Unit V2.60 HW2", Messages(0))
            Assert.Contains("Simplex Plus Detector Unit V3.60 HW2", Messages(0))
            Assert.Equal("Detected (/dev/ttyUSB1)", Form.LabelPort.Text)
            Assert.True(Form.ButtonProceed.Enabled)
        End Using
        Form.Close()
    End Sub

    <Fact>
    Public Sub StartUpdateSendsEveryPayloadByte()
        Dim Form As DetectorUpdate.MainForm = NewForm()
        SelectFile(Form, UpdateFile({11, 1, 2, 2, 70, 1000}, {11, 3, 2, 3, 70, 300}))
        Using Detector As New Detector(2, "11,1,2,2,60,256", "11,3,2,3,60,128")
            Answer()
            Form.ButtonCheckPorts.PerformClick()
            Form.CheckBoxQuit.Checked = False
            Form.ButtonProceed.PerformClick()
            Assert.Equal("Update complete!", Messages.Last())
            ' Each unit's file must hold exactly its block's payload, with no bytes lost or added
            ' between pieces.
            Assert.Equal(Payload(1, 1000), Detector.Received(1))
            Assert.Equal(Payload(3, 300), Detector.Received(3))
            ' Each unit must be erased exactly once, type 1 before type 3, and three jump commands
            ' must reach type 1.
            Assert.Equal({"type 1: command &H4C, 0 data bytes", "type 3: command &H4C, 0 data bytes"}, Detector.Lines("&H4C"))
            Assert.Equal(3, Detector.Lines("type 1: command &H54").Length)
            Assert.Equal("100 %", Form.LabelPercent.Text)
        End Using
        Form.Close()
    End Sub
End Class
