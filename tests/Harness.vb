Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: update files, dialogs answered by a timer, and the detector stand-in from
''' stubs/ plugged in as the README's second command does.
''' </summary>
Module Harness
    Public ReadOnly Root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))
    Public ReadOnly Work As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "detectorupdate-tests")).FullName
    Public Messages As New List(Of String)
    Dim Answers As Queue(Of Object)
    Dim WithEvents Ticker As Timer

    ''' <summary>
    ''' The dialogs that open from now on are answered in order: a DialogResult for a message box
    ''' (OK once none is left), a path for the file dialog. Their texts gather in Messages.
    ''' </summary>
    Sub Answer(ParamArray Given As Object())
        Messages.Clear()
        Answers = New Queue(Of Object)(Given)
        If Ticker IsNot Nothing Then Ticker.Dispose()
        Ticker = New Timer With {.Interval = 30}
        Ticker.Start()
    End Sub

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        For Each Dialog As Form In Application.OpenForms.Cast(Of Form).ToList()
            Dim Text As FieldInfo = Dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim Controls As List(Of Control) = AllControls(Dialog)
            If Text IsNot Nothing Then
                Messages.Add(CStr(Text.GetValue(Dialog)))
                If Messages.Count > 20 Then Environment.FailFast("A message box keeps coming back: " & Messages.Last())
                Dialog.DialogResult = If(Answers.Count > 0, CType(Answers.Dequeue(), DialogResult), DialogResult.OK)
            ElseIf Controls.OfType(Of ComboBox).Any() AndAlso Controls.OfType(Of Button).Any(Function(B) B.Text = "Open") Then
                Controls.OfType(Of ComboBox).First(Function(C) C.DropDownStyle <> ComboBoxStyle.DropDownList).Text = CStr(Answers.Dequeue())
                Controls.OfType(Of Button).First(Function(B) B.Text = "Open").PerformClick()
            End If
        Next
    End Sub

    Function AllControls(ByVal Parent As Control) As List(Of Control)
        Dim Found As New List(Of Control)
        For Each Child As Control In Parent.Controls
            Found.Add(Child)
            Found.AddRange(AllControls(Child))
        Next
        Return Found
    End Function

    ''' <summary>A main form as the program shows it, with the driver flags given.</summary>
    Function NewForm(Optional ByVal DriversInstalled As Boolean = True) As DetectorUpdate.MainForm
        DetectorUpdate.My.MySettings.Default.FTDI_Installed = DriversInstalled
        DetectorUpdate.My.MySettings.Default.Silab_Installed = DriversInstalled
        Dim Form As New DetectorUpdate.MainForm()
        Form.Show()
        For i As Integer = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Next
        Return Form
    End Function

    ''' <summary>Payload bytes of a block for the given device type.</summary>
    Function Payload(ByVal DeviceType As Integer, ByVal Size As Integer) As Byte()
        Return Enumerable.Range(0, Size).Select(Function(i) CByte((i * 7 + DeviceType * 31) Mod 256)).ToArray()
    End Function

    ''' <summary>
    ''' An update file with one block for each of brand model, device type, revision, major, minor
    ''' and payload size.
    ''' </summary>
    Function UpdateFile(ByVal ParamArray Blocks As Integer()()) As String
        Dim FileName As String = Path.Combine(Work, "update.bin")
        Using Writer As New BinaryWriter(File.Create(FileName))
            For Each Block As Integer() In Blocks
                Writer.Write(CUShort(&H9221))
                Writer.Write(CUInt(Block(5)))
                Writer.Write(0UI)
                For Each Field As Integer In Block.Take(5)
                    Writer.Write(CUShort(Field))
                Next
                Writer.Write(New Byte(11) {})
                Writer.Write(Payload(Block(1), Block(5)))
            Next
        End Using
        Return FileName
    End Function

    ''' <summary>Selects the file by the Select File button and its dialog.</summary>
    Sub SelectFile(ByVal Form As DetectorUpdate.MainForm, ByVal FileName As String)
        Answer(FileName)
        Form.ButtonSelectFile.PerformClick()
    End Sub

    ''' <summary>
    ''' The detector stand-in, linked as /dev/ttyUSB(N) with units given as brand model, device
    ''' type, revision, major, minor and block size; Dispose unplugs it.
    ''' </summary>
    Class Detector
        Implements IDisposable
        ReadOnly Plug As Process
        ReadOnly Link As String
        Public ReadOnly Log As New List(Of String)

        Sub New(ByVal N As Integer, ByVal ParamArray Units As String())
            Link = "/dev/ttyUSB" & N
            Plug = Process.Start(New ProcessStartInfo("bash", String.Join(" ", {Path.Combine(Root, "stubs", "plug-detector.sh"), CStr(N), Work}.Concat(Units))) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            AddHandler Plug.OutputDataReceived, Sub(s, e) If e.Data IsNot Nothing Then SyncLock Log : Log.Add(e.Data) : End SyncLock
            Plug.BeginOutputReadLine()
            Dim Started As DateTime = DateTime.Now
            While Not Log.Any(Function(Line) Line.StartsWith("Detector on"))
                If DateTime.Now - Started > TimeSpan.FromSeconds(60) Then Throw New TimeoutException("The detector stand-in did not start")
                Threading.Thread.Sleep(50)
            End While
        End Sub

        ''' <summary>The bytes that the unit of this device type received.</summary>
        Function Received(ByVal DeviceType As Integer) As Byte()
            Return File.ReadAllBytes(Path.Combine(Work, "unit" & DeviceType & ".bin"))
        End Function

        ''' <summary>The stand-in's log lines that contain the text.</summary>
        Function Lines(ByVal Text As String) As String()
            SyncLock Log
                Return Log.Where(Function(Line) Line.Contains(Text)).ToArray()
            End SyncLock
        End Function

        Sub Dispose() Implements IDisposable.Dispose
            Process.Start("kill", "-TERM " & Plug.Id).WaitForExit()
            Plug.WaitForExit()
            While File.Exists(Link) Or Directory.Exists(Link)
                Threading.Thread.Sleep(50)
            End While
        End Sub
    End Class
End Module
