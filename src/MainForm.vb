' Loads a firmware update file made of several blocks, finds a device on a serial port and streams
' the matching blocks to it. Choosing a file runs ReadBinFile and Check_Headers, which record
' where each block starts in DevIndex. Detection in QueryPorts opens ports, sends ID requests and
' calls CheckConfiguration, which marks the blocks to send in DevToGo and sets UpdateOK. The
' proceed handler then reopens DetectorPort and, for each marked block, identifies the device,
' erases it when needed and sends the data in chunks sized by the device's reply. Every Get_Header
' call overwrites the shared Header_* fields and every ID reply overwrites the SI_* fields, so
' each must be reloaded before use.
Option Explicit On
Imports System.IO.Ports

Public Class MainForm
    Dim SerialPortsLastCount As Integer = 0
    ''' <summary>
    ''' Port name where a device last answered an ID request; empty means none, and PortStatus
    ''' derives PortOK from it.
    ''' </summary>
    Dim DetectorPort As String = ""
    Dim TestSw As String = ""
    ''' <summary>
    ''' Serial port names seen at startup; QueryPorts compares the current list with it to spot a
    ''' newly attached port.
    ''' </summary>
    Dim AllPorts As String() = {}

    ''' <summary>
    ''' FileOK starts True, so Detect Device is usable before any file is chosen, while PortOK
    ''' starts False so Proceed stays disabled until detection succeeds.
    ''' </summary>
    Dim FileOK As Boolean = True
    Dim UpdateOK As Boolean = True
    Dim PortOK As Boolean = False
    ''' <summary>
    ''' Whole update file; TotalBytes is its length and the upper limit for every block offset.
    ''' </summary>
    Dim FileContent() As Byte
    Dim TotalBytes As Integer = 0

    Dim NumberofDevs As Integer = 0
    Dim NumberofTargets As Integer = 0
    ''' <summary>
    ''' DevIndex holds each block's start offset from Check_Headers; DevToGo holds -1 for blocks
    ''' CheckConfiguration selects and 0 for the rest. The 100-block cap in Check_Headers keeps
    ''' indexes inside these 101-element arrays.
    ''' </summary>
    Dim DevIndex(100) As Integer
    Dim DevToGo(100) As Integer
    Dim NumberofActual As Integer
    ''' <summary>
    ''' Type and revision from each block's ID reply, stored at the block's own position during
    ''' CheckConfiguration.
    ''' </summary>
    Dim TargetRev(100) As Integer
    Dim TargetType(100) As Integer

    ''' <summary>
    ''' True while an update runs; FormClosing cancels any close while it is set.
    ''' </summary>
    Dim Busy As Boolean = False

    'Def
    Dim SI_BrandModel As Integer
    ''' <summary>
    ''' Together with SI_BrandModel, these hold the last ID reply parsed by PendIDRequest;
    ''' SI_DataBlockSize sets the chunk size used with SendData.
    ''' </summary>
    Dim SI_DeviceType As Integer
    Dim SI_Revision As Integer
    Dim SI_DataBlockSize As Integer
    Dim SI_VerH As Integer
    Dim SI_VerL As Integer

    ''' <summary>
    ''' Addressed requests carry one of these codes as the second of four bytes; the
    ''' enter-bootloader code is instead repeated in all four bytes, and CODE_ack is the byte
    ''' expected back.
    ''' </summary>
    Const CODE_JumpToApplication As Integer = &H54
    Const CODE_EnterBootloader As Integer = &HFA
    Const CODE_DevErase As Integer = &H4C
    Const CODE_DevID As Integer = &H81
    Const CODE_Data As Integer = &HA2
    Const CODE_ack As Integer = &H91

    ''' <summary>
    ''' Only the first 20 of these 32 bytes are read as fields.
    ''' </summary>
    Const HeaderSize As Integer = 32
    Const TEST As Boolean = False
    ''' <summary>
    ''' Filled by Get_Header for the block read most recently; CheckConfiguration and the proceed
    ''' handler reload them for each block before comparing.
    ''' </summary>
    Dim Header_Descriptor As Integer
    Dim Header_DevDataSize As Integer
    Dim Header_CropSize As Integer
    Dim Header_BrandModel As Integer
    Dim Header_DeviceType As Integer
    Dim Header_Revision As Integer
    Dim Header_Major As Integer
    Dim Header_Minor As Integer
    Dim Header_Encryption As Integer
#Region "GUI PART"


    Private Sub ButtonSelectFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSelectFile.Click
        ' Clearing FileName lets the check below tell a cancelled dialog, which leaves it empty,
        ' from a chosen file.
        TheFile.FileName = ""
        TheFile.DefaultExt = "bin"
        TheFile.Filter = "Binary files (*.bin)|*.bin|All files (*.*)|*.*"
        TheFile.ShowDialog()
        If TheFile.FileName <> "" Then
            ' ReadBinFile has no declared return type, so CBool turns its result into the flag.
            FileOK = CBool(ReadBinFile(TheFile.FileName))
            If FileOK Then
                LabelFileName.Text = TheFile.FileName
            Else
                LabelFileName.Text = ""
            End If
            ' A new file changes which blocks apply, so the old detection is dropped: PortOK
            ' becomes False and Proceed stays disabled until Detect Device runs again.
            DetectorPort = ""
            PortStatus()
        End If

        ButtonProceed.Enabled = FileOK And PortOK And UpdateOK
        ' Detection needs a loaded file because QueryPorts and CheckConfiguration read block
        ' headers.
        ButtonCheckPorts.Enabled = FileOK
    End Sub

    ''' <summary>
    ''' Builds a one-line label from the last ID reply: brand name, unit name, "V" major.minor and
    ''' "HW" revision, with "N/A" for codes outside the tables. For example, brand 99, type 2,
    ''' version 3.5 and revision 2 give "N/A Display Unit V3.5 HW2".
    ''' </summary>
    Public Function AddDeviceListText() As String
        Dim DevString As String = ""

        Select Case SI_BrandModel
            Case 1
                DevString &= "Impact"
            Case 2
                DevString &= "Invenio"
            Case 3
                DevString &= "Anfibio Multi"
            Case 4
                DevString &= "Multi Kruzer"
            Case 5
                DevString &= "Kruzer"
            Case 6
                DevString &= "Gold Kruzer"
            Case 7
                DevString &= "Anfibio 14"
            Case 8
                DevString &= "Anfibio 19"
            Case 9
                DevString &= "TMD-101"
            Case 10
                DevString &= "Simplex Basic"
            Case 11
                DevString &= "Simplex Plus"
            Case 12
                DevString &= "Gold Finder 2000"
            Case 13
                DevString &= "Simplex Ultra"
            Case 14
                DevString &= "Simplex Bt"
            Case 15
                DevString &= "Simplex Lite"
            Case Else
                DevString &= "N/A"
        End Select
        DevString &= " "
        Select Case SI_DeviceType
            Case 1
                DevString &= "System Unit"
            Case 2
                DevString &= "Display Unit"
            Case 3
                DevString &= "Detector Unit"
            Case 4
                DevString &= "Handle Unit"
            Case 5
                DevString &= "Sensor Unit"
            Case Else
                DevString &= "N/A"
        End Select

        DevString &= " V" & CStr(SI_VerH) & "." & CStr(SI_VerL)
        DevString &= " HW" & CStr(SI_Revision)
        AddDeviceListText = DevString
    End Function
    ''' <summary>
    ''' Checks every block of the file against live devices and decides which blocks to send. The
    ''' first loop asks the device type named in each block's header to identify itself, records the
    ''' reply and sets DevToGo; the second loop checks that each recorded target has a selected
    ''' block it fits. One message box reports the outcome.
    ''' </summary>
    Public Function CheckConfiguration() As Boolean
        Dim i As Integer = 0
        Dim TargetFound As Boolean = False
        Dim DisplayString As String = ""
        Dim UpgradeNeeded As Boolean = False
        Dim DowngradeNeeded As Boolean = False


        NumberofTargets = 0
        For i = 0 To NumberofDevs - 1
            Get_Header(DevIndex(i))
            ' Any block whose device type does not answer stops the check; DisplayString then
            ' lists only the devices that answered before it.
            If Not SendIDRequest(Header_DeviceType) Then
                MsgBox("Connection established, but not all target devices are accessible." & vbCrLf & vbCrLf &
                       "Please check if all parts of your equipment is connected." & vbCrLf & vbCrLf &
                       "Detected Device(s)" & vbCrLf & DisplayString, vbCritical)

                CheckConfiguration = False
                Exit Function
            End If

            DisplayString &= AddDeviceListText() & vbCrLf
            UpgradeNeeded = (SI_Revision = 2) And (SI_VerH = Header_Major) And (SI_VerL > Header_Minor)
            ' CInt of True is -1, so a block is selected when the device's revision equals the
            ' file's: device revision 2 against header revision 2 gives -1, against 3 gives 0.
            DevToGo(i) = CInt(SI_Revision = Header_Revision)
            ' For brand model 11, some differing revision pairs are selected as well, e.g. device
            ' revision 1 with header revision 3, or device revision 2 with any header revision
            ' from 5 through 14.
            If SI_BrandModel = 11 Then
                If (SI_Revision = 1) And (Header_Revision >= 2) And (Header_Revision <= 4) Then
                    DevToGo(i) = -1
                End If
                If (SI_Revision = 2) And (Header_Revision >= 5) And (Header_Revision < 10) Then
                    DevToGo(i) = -1
                End If
                If (SI_Revision = 2) And (Header_Revision >= 10) And (Header_Revision < 15) Then
                    DevToGo(i) = -1
                End If
            End If

            ' For brand models 13 to 15, selection follows the device type and the file's brand
            ' model rather than revision.
            If (SI_BrandModel > 12) And (SI_BrandModel < 16) Then
                If SI_DeviceType = 3 Then
                    DevToGo(i) = -1
                Else
                    If (SI_DeviceType = 1) And (SI_BrandModel = Header_BrandModel) Then
                        DevToGo(i) = -1
                    End If
                End If
            End If

            If DevToGo(i) <> 0 Then
                ' A selected block whose brand model differs from the device's aborts detection
                ' and sets UpdateOK False, which keeps Proceed disabled.
                If (SI_BrandModel <> Header_BrandModel) Then
                    UpdateOK = False
                    MsgBox("2.Connection established, but at least one of target devices does not match the target device family." & vbCrLf & vbCrLf &
                                "Please check if you have donwloded the right update for your equipment." & vbCrLf & vbCrLf &
                                "Detected Device(s)" & vbCrLf & DisplayString, vbCritical)
                    CheckConfiguration = False
                    Exit Function
                Else
                    UpdateOK = True
                    If SI_BrandModel = 11 Then
                        UpgradeNeeded = CheckSimplexConfiguration()
                        ' DowngradeNeeded is raised when the device version is newer than the
                        ' header's: device 3.0 against header 2.9, or 2.8 against 2.5.
                        If SI_VerH > Header_Major Then DowngradeNeeded = True
                        If (SI_VerH = Header_Major) And (SI_VerL > Header_Minor) Then DowngradeNeeded = True
                    Else
                        If SI_VerH > Header_Major Then DowngradeNeeded = True
                        If (SI_VerH = Header_Major) And (SI_VerL > Header_Minor) Then DowngradeNeeded = True
                    End If


                End If

            End If
            ' NumberofTargets is reset above and grows once per pass, so it equals i here and
            ' TargetType and TargetRev line up with DevIndex.
            TargetType(NumberofTargets) = SI_DeviceType
            If SI_BrandModel = 11 Then
                TargetRev(NumberofTargets) = SI_Revision
            Else
                TargetRev(NumberofTargets) = SI_Revision
            End If
            NumberofTargets += 1
        Next
        ' For each recorded target, scans the selected blocks for one that fits. The brand branch
        ' is chosen from SI_BrandModel as the last ID reply of the first loop left it, and the
        ' type and revision compared are the ones stored at the block's own position i.
        For j As Integer = 0 To NumberofTargets - 1
            TargetFound = False
            For i = 0 To NumberofDevs - 1
                If DevToGo(i) <> 0 Then
                    Get_Header(DevIndex(i))
                    If SI_BrandModel = 11 Then
                        If (TargetType(i) = Header_DeviceType) And (Header_Revision = 2) Then
                            TargetFound = True
                            Exit For
                        End If
                    ElseIf (SI_BrandModel > 12) And (SI_BrandModel < 16) Then
                        If TargetType(i) = 3 Then
                            TargetFound = True
                            Exit For
                        Else
                            If (TargetType(i) = 1) And (SI_BrandModel = Header_BrandModel) Then
                                TargetFound = True
                                Exit For
                            End If
                        End If
                    Else
                        If (TargetType(i) = Header_DeviceType) And (TargetRev(i) = Header_Revision) Then
                            TargetFound = True
                            Exit For
                        End If
                    End If
                End If
            Next

            ' When no selected block fits, detection ends with a warning.
            If Not TargetFound Then

                MsgBox("Connection established, but the revision of target device is not supported by the update file." & vbCrLf & vbCrLf & "Please check if you have donwloded the right update for your equipment." & vbCrLf & vbCrLf & "Detected Device(s)" & vbCrLf & DisplayString, MsgBoxStyle.Exclamation)
                CheckConfiguration = False
                Exit Function
            End If
        Next
        ' On the downgrade path no return value is assigned, so the function returns False after
        ' the warning.
        If DowngradeNeeded Then
            MsgBox("Connection established, but at least one of target devices are about to be downgraded (Update version is older than that of the device)." & vbCrLf & vbCrLf & "Please do not perform the update if you are not sure about the version differences." & vbCrLf & vbCrLf & "Detected Device(s)" & vbCrLf & DisplayString, MsgBoxStyle.Exclamation)
        Else
            MsgBox("Detection successful." & vbCrLf & vbCrLf & "You may click Start Update button to update your device." & vbCrLf & vbCrLf & "Detected Device(s)" & vbCrLf & DisplayString, MsgBoxStyle.Information)
            CheckConfiguration = True
        End If
    End Function
    ''' <summary>
    ''' Finds the port a device answers on. With InitialCase it only records the current port names
    ''' in AllPorts. Otherwise, if more ports exist than were recorded, it tests only the first
    ''' unrecorded one; if not, it tries every port with every block's header. A reply to an ID
    ''' request sets DetectorPort and runs CheckConfiguration.
    ''' </summary>
    Public Sub QueryPorts(ByVal InitialCase As Boolean)
        Dim i As Integer
        Dim PortFound As Boolean = False
        Dim Port_Name_Check = ""
        Dim PortName_b As String = ""

        DetectorPort = ""

        If InitialCase Then   ' Initialize the array
            If My.Computer.Ports.SerialPortNames.Count = 0 Then Exit Sub
            For Each Port_Name_Check In My.Computer.Ports.SerialPortNames
                ' Grows the array by one element per name, so AllPorts keeps the order of the
                ' system list.
                ReDim Preserve AllPorts(AllPorts.Length)
                AllPorts(AllPorts.Length - 1) = Port_Name_Check
            Next
        Else  'Second and further, check the lenght of the array
            If My.Computer.Ports.SerialPortNames.Count = 0 Then
                MsgBox("USB port not found." & vbCrLf & vbCrLf & "Please be sure that the device is properly connected to your PC.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' AllPorts is not changed after startup, so a port attached later counts as new on
            ' every detection.
            If My.Computer.Ports.SerialPortNames.Count > AllPorts.Length Then 'If a new item is found, lets work with it first
                For Each Port_Name_Check In My.Computer.Ports.SerialPortNames 'Check all outputs if one of them is missing
                    PortFound = False
                    For Each PortName_b In AllPorts 'ok, first let's find the missing one
                        If Port_Name_Check = PortName_b Then      'just found
                            PortFound = True
                            Exit For
                        End If
                    Next
                    ' New port found, let's test it.
                    If Not PortFound Then
                        Try
                            ThePort.PortName = Port_Name_Check
                            ThePort.Open()
                        Catch ex As Exception
                            MsgBox("New USB port found on " & Port_Name_Check & "." & vbCrLf & vbCrLf & "Could not the open USB port. It is strongly advised to remove the device from USB port before running this application, plug it again after the application has started.", MsgBoxStyle.Exclamation)
                            Exit Sub
                        End Try
                        ' Only the first block's header decides whether the enter-bootloader
                        ' packets go out before the ID request.
                        Get_Header(DevIndex(0))

                        If (Header_BrandModel = 10) Or (Header_BrandModel = 11) Or (Header_BrandModel = 13) Or (Header_BrandModel = 14) Or (Header_BrandModel = 15) Then   'SImplex
                            ' The enter-bootloader packet is sent twice and then 250 ms pass
                            ' before the ID request; replies to these packets are not checked.
                            SendSimplexStart(0, CODE_EnterBootloader)
                            SendSimplexStart(0, CODE_EnterBootloader)
                            System.Threading.Thread.Sleep(250)
                        End If

                        Try
                            ' The ID request here is addressed to device type 0, not to the
                            ' header's type.
                            If SendIDRequest(0) Then
                                DetectorPort = Port_Name_Check
                                CheckConfiguration()
                                ThePort.Close()
                                Exit Sub
                            Else
                                ThePort.Close()
                            End If


                        Catch ex As Exception
                            MsgBox("Port error occured", MsgBoxStyle.Exclamation)

                            Exit Sub
                        End Try
                        MsgBox("New USB port found on " & Port_Name_Check & "." & vbCrLf & vbCrLf & "No response has received from that device. It is strongly advised to remove the device from USB port before running this application, plug it again after the application has started.", MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If
                Next
                ' Reached when the port count grew but every current name was already recorded, so
                ' some name must appear more than once.
                MsgBox("Duplicate USB Port Name found. It is suggested to;" & vbCrLf & vbCrLf & "- Remove the USB from your computer" & vbCrLf & "- Restart your comuter" & vbCrLf & "- Run this application WITHOUT connecting the USB cable" & vbCrLf & "- Connect the USB cable to your computer and click ""Detect Device"" again.", vbExclamation)
            Else
                For Each Port_Name_Check In My.Computer.Ports.SerialPortNames
                    ' A failure on one port falls into the empty Catch, and the next port is
                    ' tried.
                    Try
                        ThePort.PortName = Port_Name_Check
                        ThePort.Open()


                        ' Each block's header gets its own attempt, so a file holding several
                        ' brand models still tries bootloader entry for each of them.
                        For i = 0 To NumberofDevs - 1
                            Get_Header(DevIndex(i))

                            If (Header_BrandModel = 10) Or (Header_BrandModel = 11) Or (Header_BrandModel = 13) Or (Header_BrandModel = 14) Or (Header_BrandModel = 15) Then   'SImplex
                                SendSimplexStart(0, CODE_EnterBootloader)
                                SendSimplexStart(0, CODE_EnterBootloader)
                                System.Threading.Thread.Sleep(250)
                            End If


                            If SendIDRequest(0) Then
                                DetectorPort = Port_Name_Check
                                CheckConfiguration()
                                ThePort.Close()

                                Exit Sub
                            End If
                        Next
                        ThePort.Close()

                    Catch ex As Exception

                    End Try
                Next


                ' Reached only when no port answered any ID request.
                MsgBox("Could not establish a connection." & vbCrLf & vbCrLf & "Please be sure that the windows driver is succesfully installed and the detector is properly connected to your PC.", vbCritical)
                Exit Sub
            End If
        End If
    End Sub
    Public Sub PortStatus()
        PortOK = Not (DetectorPort = "")
        If PortOK Then
            LabelPort.Text = "Detected (" & DetectorPort & ")"
        Else
            LabelPort.Text = "Not detected, please connect the detector and click the ""Detect Device"" button."
        End If
    End Sub
    ''' <summary>
    ''' Proceed also needs UpdateOK, which CheckConfiguration set during this detection.
    ''' </summary>
    Private Sub ButtonCheckPorts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCheckPorts.Click
        QueryPorts(False)
        PortStatus()
        ButtonProceed.Enabled = FileOK And PortOK And UpdateOK
    End Sub
    ''' <summary>
    ''' Returns the stored setting flag; with no declared type the result is an Object holding a
    ''' Boolean.
    ''' </summary>
    Public Function Check_FTDI_Installed()


        If My.Settings.FTDI_Installed Then
            Check_FTDI_Installed = True
        Else

            Check_FTDI_Installed = False
        End If
    End Function
    ''' <summary>
    ''' Same as the function above, for the other driver's setting flag.
    ''' </summary>
    Public Function Check_Silab_Installed()

        If My.Settings.Silab_Installed Then
            Check_Silab_Installed = True
        Else

            Check_Silab_Installed = False
        End If
    End Function
    ''' <summary>
    ''' Ends any running driver installer known by one of these three process names; an error from
    ''' Kill, such as lack of rights, is ignored and the scan goes on.
    ''' </summary>
    Public Sub Kill_Active_Driver_Process()
        Dim Processes As Process()
        Processes = Process.GetProcesses
        Dim i As Integer
        For i = 0 To Processes.Length - 1


            Try
            If Processes(i).ProcessName = "CDM21216_Setup" Or
                Processes(i).ProcessName = "CP210xVCPInstaller_x64" Or
                Processes(i).ProcessName = "CP210xVCPInstaller_x86" Then
                Try
                    Processes(i).Kill()
                Catch ex As Exception
                End Try
            End If
            Catch ex As InvalidOperationException ' the process ended during the scan
            End Try
        Next
    End Sub
    ''' <summary>
    ''' True when any running process has exactly this name; ProcessName carries no ".exe" suffix,
    ''' so callers pass the bare name.
    ''' </summary>
    Public Function Check_Driver_Process_Active(ByVal ProcName As String) As Boolean
        Dim Processes As Process()
        Processes = Process.GetProcesses
        Dim i As Integer
        For i = 0 To Processes.Length - 1


            Try
            If Processes(i).ProcessName = ProcName Then
                Return True
            End If
            Catch ex As InvalidOperationException ' the process ended during the scan
            End Try
        Next
        Return False
    End Function
#End Region
#Region "Serial Interface"
    ''' <summary>
    ''' Runs before any file is chosen, so QueryPorts(True) only records port names; PortOK stays
    ''' False and Proceed starts disabled.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        LabelFileName.Text = ""
        LabelProgress.Text = "Not in progress"
        QueryPorts(True)
        PortStatus()
        ButtonProceed.Enabled = FileOK And PortOK
        TSSLabelVer.Text = "Version: " & Application.ProductVersion

    End Sub

    ''' <summary>
    ''' Reads an 8-byte reply: brand model, device type, revision, major and minor version, block
    ''' size high byte then low byte, then an ack. Each read waits up to 500 ms, and a timeout gives
    ''' False.
    ''' </summary>
    Private Function PendIDRequest() As Boolean
        Dim DataBuffer(1) As Byte
        Try
            ThePort.ReadTimeout = 500
            SI_BrandModel = ThePort.ReadByte
            SI_DeviceType = ThePort.ReadByte
            SI_Revision = ThePort.ReadByte
            SI_VerH = ThePort.ReadByte
            SI_VerL = ThePort.ReadByte
            ' The size arrives high byte first and is placed so that ToUInt16 on a little-endian
            ' machine rebuilds it: received bytes 1 then 0 give 256.
            DataBuffer(1) = CByte(ThePort.ReadByte)
            DataBuffer(0) = CByte(ThePort.ReadByte)
            Dim returnvalue As Byte = CByte(ThePort.ReadByte)
            SI_DataBlockSize = BitConverter.ToUInt16(DataBuffer, 0)
            ' Bytes beyond the eight mean the reply has an unexpected shape, so it fails even with
            ' a valid ack; the SI_* fields stay overwritten either way.
            If ThePort.BytesToRead > 0 Then
                PendIDRequest = False
            Else
                PendIDRequest = (returnvalue = CODE_ack)
            End If
        Catch ex As System.TimeoutException
            PendIDRequest = False
        End Try
    End Function
    ''' <summary>
    ''' Waits up to 8 s for the erase reply; it passes only if the first byte is the ack and exactly
    ''' two more bytes are already waiting at that moment.
    ''' </summary>
    Private Function PendErase() As Boolean
        Try
            ThePort.ReadTimeout = 8000
            Dim returnvalue As Byte = CByte(ThePort.ReadByte)
            If ThePort.BytesToRead = 2 Then
                PendErase = (returnvalue = CODE_ack)
            Else
                PendErase = False
            End If
        Catch ex As System.TimeoutException
            PendErase = False
        End Try
    End Function

    ''' <summary>
    ''' Expects one ack byte within 200 ms; any extra byte already waiting makes it fail.
    ''' </summary>
    Private Function PendAck() As Boolean
        Try
            ThePort.ReadTimeout = 200
            Dim returnvalue As Byte
            returnvalue = CByte(ThePort.ReadByte)
            If ThePort.BytesToRead > 0 Then
                PendAck = False
            Else
                PendAck = (returnvalue = CODE_ack)
            End If
        Catch ex As System.TimeoutException
            PendAck = False
        End Try
    End Function
    ''' <summary>
    ''' Starts True and is cleared for the listed device type and version combinations of header
    ''' revisions 1, 2 and 5; any other header revision gives True. For header revision 2 and device
    ''' type 1, version 2.71 gives False and 2.70 gives True.
    ''' </summary>
    Private Function CheckSimplexConfiguration() As Boolean   'If device version older than the code, set upgrade true
        CheckSimplexConfiguration = True
        If Header_Revision = 1 Then
            If (SI_DeviceType = 1) And (SI_VerH <> 2) And (SI_VerL <> 68) Then CheckSimplexConfiguration = False
            If (SI_DeviceType = 3) And (SI_VerH <> 2) And (SI_VerL <> 34) Then CheckSimplexConfiguration = False
        ElseIf Header_Revision = 2 Then
            If (SI_DeviceType = 1) And (SI_VerH = 2) And (SI_VerL > 70) Then CheckSimplexConfiguration = False
            If (SI_DeviceType = 3) And (SI_VerH = 3) And (SI_VerL > 70) Then CheckSimplexConfiguration = False
        ElseIf Header_Revision = 5 Then
            If (SI_DeviceType = 1) And (SI_VerH = 2) And (SI_VerL > 68) Then CheckSimplexConfiguration = False
            If (SI_DeviceType = 3) And (SI_VerH = 3) And (SI_VerL > 76) Then CheckSimplexConfiguration = False

        End If


    End Function
    ''' <summary>
    ''' Clears input, sends the command byte four times and waits 50 ms for any single reply byte;
    ''' returns 1 if a byte came, and False on timeout or error. Only the first four of the five
    ''' array bytes are written.
    ''' </summary>
    Private Function SendSimplexStart(ByVal DevType As Integer, ByVal command As Integer)
        Dim CommandPacket(4) As Byte

        Try
            CommandPacket(0) = CByte(command)
            CommandPacket(1) = CByte(command)
            CommandPacket(2) = CByte(command)
            CommandPacket(3) = CByte(command)
            ThePort.DiscardInBuffer()
            ThePort.Write(CommandPacket, 0, 4)
            ThePort.ReadTimeout = 50
            Dim returnvalue As Byte = CByte(ThePort.ReadByte)
            SendSimplexStart = 1
        Catch ex As Exception
            SendSimplexStart = False
        End Try
    End Function
    ''' <summary>
    ''' Same exchange as SendSimplexStart, but the packet is 1, command, 0, 0 and the wait is 150
    ''' ms.
    ''' </summary>
    Private Function SendSimplexStartApp(ByVal DevType As Integer, ByVal command As Integer)
        Dim CommandPacket(4) As Byte

        Try
            CommandPacket(0) = 1
            CommandPacket(1) = CByte(command)
            CommandPacket(2) = 0
            CommandPacket(3) = 0
            ThePort.DiscardInBuffer()
            ThePort.Write(CommandPacket, 0, 4)
            ThePort.ReadTimeout = 150
            Dim returnvalue As Byte = CByte(ThePort.ReadByte)
            SendSimplexStartApp = 1
        Catch ex As Exception
            SendSimplexStartApp = False
        End Try
    End Function

    ''' <summary>
    ''' Sends DevType, CODE_DevID, 0, 0 and returns PendIDRequest's verdict; input is discarded
    ''' first so the reply check sees only bytes that arrive after this request. Any port error
    ''' gives False.
    ''' </summary>
    Private Function SendIDRequest(ByVal DevType As Integer)
        Dim CommandPacket(4) As Byte

        Try
            CommandPacket(0) = CByte(DevType)
            CommandPacket(1) = CODE_DevID
            CommandPacket(2) = 0
            CommandPacket(3) = 0

            ThePort.DiscardInBuffer()
            ThePort.Write(CommandPacket, 0, 4)
            SendIDRequest = PendIDRequest()
        Catch ex As Exception
            SendIDRequest = False
        End Try
    End Function
    ''' <summary>
    ''' Same packet shape with the erase code; PendErase judges the reply.
    ''' </summary>
    Private Function SendEraseRequest(ByVal DevType As Integer)
        Dim CommandPacket(4) As Byte

        Try
            CommandPacket(0) = CByte(DevType)
            CommandPacket(1) = CODE_DevErase
            CommandPacket(2) = 0
            CommandPacket(3) = 0

            ThePort.DiscardInBuffer()
            ThePort.Write(CommandPacket, 0, 4)
            SendEraseRequest = PendErase()
        Catch ex As Exception
            SendEraseRequest = False
        End Try
    End Function
    ''' <summary>
    ''' Sends DevType, CODE_Data and the length high and low bytes, then DataCnt bytes of
    ''' FileContent starting at Index, then waits for PendAck.
    ''' </summary>
    Private Function SendData(ByVal DevType As Integer, ByVal Index As Integer, ByVal DataCnt As Integer)
        Dim DataLength(1) As Byte
        Dim CommandPacket(4) As Byte
        ' GetBytes on an Integer yields four bytes, lowest first on little-endian machines; only
        ' the low two are sent, so 300 (0x012C) goes out as 0x01 then 0x2C, and counts above 65535
        ' lose their high bits.
        DataLength = BitConverter.GetBytes(DataCnt)

        Try
            ThePort.DiscardInBuffer()
            CommandPacket(0) = CByte(DevType)
            CommandPacket(1) = CODE_Data
            CommandPacket(2) = DataLength(1)
            CommandPacket(3) = DataLength(0)
            ThePort.Write(CommandPacket, 0, 4)
            ThePort.Write(FileContent, Index, DataCnt)

            SendData = PendAck()
        Catch ex As Exception
            SendData = False
        End Try
    End Function
#End Region
#Region "FILE OPERATİONS"
    ''' <summary>
    ''' Header layout at Index: a 2-byte descriptor, a 4-byte data size, a 4-byte crop size, then
    ''' brand model, device type, revision, major and minor as 2 bytes each. These are 20 of the 32
    ''' header bytes, read in machine byte order. It overwrites the shared Header_* fields, so call
    ''' it again before reading them for another block.
    ''' </summary>
    Public Sub Get_Header(ByVal Index As Integer)
        Dim HeaderPTR As Integer = 0
        Header_Descriptor = BitConverter.ToUInt16(FileContent, Index + HeaderPTR)
        HeaderPTR += 2
        ' CInt throws OverflowException when the stored UInt32 is above Integer.MaxValue, and the
        ' exception leaves Get_Header.
        Header_DevDataSize = CInt(BitConverter.ToUInt32(FileContent, Index + HeaderPTR))
        HeaderPTR += 4
        Header_CropSize = CInt(BitConverter.ToUInt32(FileContent, Index + HeaderPTR))
        HeaderPTR += 4
        Header_BrandModel = BitConverter.ToUInt16(FileContent, Index + HeaderPTR)
        HeaderPTR += 2
        Header_DeviceType = BitConverter.ToUInt16(FileContent, Index + HeaderPTR)
        HeaderPTR += 2
        Header_Revision = BitConverter.ToUInt16(FileContent, Index + HeaderPTR)
        HeaderPTR += 2
        Header_Major = BitConverter.ToUInt16(FileContent, Index + HeaderPTR)
        HeaderPTR += 2
        Header_Minor = BitConverter.ToUInt16(FileContent, Index + HeaderPTR)
        HeaderPTR += 2
    End Sub
    ''' <summary>
    ''' Walks the file as consecutive blocks, each a 32-byte header followed by Header_DevDataSize
    ''' data bytes, recording each start in DevIndex. It fails on a 101st block, a wrong descriptor
    ''' or data running past the end. A 300-byte file with sizes 100 and 136 gives blocks at 0 and
    ''' 132, and the next index, 300, ends the loop with True.
    ''' </summary>
    Public Function Check_Headers() As Boolean
        Dim Index As Integer = 0
        NumberofDevs = 0
        Do
            If NumberofDevs >= 100 Then Return False
            ' A leftover shorter than a header can't start another block.
            If Index + HeaderSize > TotalBytes Then Return False
            Get_Header(Index)
            ' Every block must begin with this fixed descriptor value.
            If Header_Descriptor <> &H9221 Then Return False
            If Header_DevDataSize + Index + HeaderSize > TotalBytes Then
                Return False
            Else
                DevIndex(NumberofDevs) = Index
                Index += Header_DevDataSize + HeaderSize
                NumberofDevs += 1
            End If
        Loop While Index < TotalBytes
        Return True
    End Function
    ''' <summary>
    ''' Loads the whole file into FileContent and validates it; any failure shows a message and
    ''' returns False. The size must be at least one header (32 bytes) and at most 10,000,000 bytes.
    ''' </summary>
    Public Function ReadBinFile(ByVal FileName)
        Try
            FileContent = My.Computer.FileSystem.ReadAllBytes(FileName)
            TotalBytes = CInt(My.Computer.FileSystem.GetFileInfo(FileName).Length)
        Catch ex As Exception
            MsgBox("Unable to open the file")
            Return False
        End Try

        If TotalBytes = 0 Then
            MsgBox("Unable to open the file")
            Return False
        End If

        If TotalBytes > 10000000 Then
            MsgBox("File too large")
            Return False
        End If

        If TotalBytes < HeaderSize Then
            MsgBox("File too small")
            Return False
        End If

        If Not Check_Headers() Then
            MsgBox("Incorrect file structure")
            Return False
        End If
        Return True
    End Function
#End Region
    ''' <summary>
    ''' Reopens DetectorPort and, for every block with DevToGo set, reconnects by an ID request to
    ''' the header's device type, erases first for brand models 10, 11 and 13 to 15, then streams
    ''' the block's data in chunks of SI_DataBlockSize. A failed block is recorded and the loop
    ''' moves on to the next.
    ''' </summary>
    Private Sub ButtonProceed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonProceed.Click
        Dim result As Boolean = False
        Dim i As Integer = 0
        Dim CurrentPointer As Integer
        Dim j As Integer
        Dim ErrorMessage As String = ""
        Dim AbortError As Boolean = False
        Dim SuccessFlag As Boolean = False
        Progress.Maximum = TotalBytes
        Try
            ThePort.PortName = DetectorPort
            ThePort.Open()
        Catch ex As Exception
            FileClose(1)
            MsgBox("Port not found")
            Exit Sub
        End Try
        Try
            If Not ThePort.IsOpen Then
                FileClose(1)
                MsgBox("Port not open")
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("Port error occured", MsgBoxStyle.Exclamation)

        End Try
        LabelProgress.Text = "Progress started, please wait"
        ' The UI is locked and Busy set because Application.DoEvents below lets other events run
        ' during the transfer.
        Busy = True
        GroupFile.Enabled = False
        GroupDevice.Enabled = False
        ButtonProceed.Enabled = False
        For j = 0 To NumberofDevs - 1
            If DevToGo(j) <> 0 Then
                Get_Header(DevIndex(j))

                ' The ID reply refreshes SI_DataBlockSize, so each block is chunked by its own
                ' device's size.
                If SendIDRequest(Header_DeviceType) Then
                    result = True
                    If (Header_BrandModel = 10) Or (Header_BrandModel = 11) Or (Header_BrandModel = 13) Or (Header_BrandModel = 14) Or (Header_BrandModel = 15) Then   'SImplex
                        If Not (SendEraseRequest(Header_DeviceType)) Then
                            result = False
                        End If
                    End If
                    If result Then
                        CurrentPointer = DevIndex(j) + HeaderSize
                        ' Sends full chunks that end at or before the block's end; after the loop,
                        ' i is the offset just past the last full chunk sent, or CurrentPointer
                        ' when the block is shorter than one chunk.
                        For i = CurrentPointer To (CurrentPointer + Header_DevDataSize - SI_DataBlockSize - 1) Step SI_DataBlockSize
                            If Not SendData(Header_DeviceType, i, SI_DataBlockSize) Then
                                result = False
                                Exit For
                            Else


                                ' Progress uses the absolute file offset against TotalBytes, so
                                ' the bar spans all blocks of the file.
                                Progress.Value = i
                                LabelPercent.Text = (100 * i \ TotalBytes).ToString() + "%"
                                Application.DoEvents()
                            End If

                        Next

                    End If
                    If result Then
                        ' Sends the tail. With the block at 0, 100 data bytes and 32-byte chunks,
                        ' data starts at 32, the loop sends from 32, 64 and 96, and i ends at 128,
                        ' so 4 bytes go here; with 96 data bytes the loop stops at i = 96 and the
                        ' last full 32 bytes go here. Only an empty block skips this.
                        If (CurrentPointer + Header_DevDataSize - i) > 0 Then
                            result = SendData(Header_DeviceType, i, CurrentPointer + Header_DevDataSize - i)
                        End If
                    End If

                    If result Then
                        SuccessFlag = True
                    Else
                        AbortError = True
                        ErrorMessage = "Update failed while sending data!"
                    End If

                Else
                    AbortError = True
                    ErrorMessage = "Device connection cannot be establised on selected port!"
                End If
            End If
        Next
        ' Uses whichever header Get_Header loaded last, so that block's brand model decides
        ' whether the jump-to-application packet goes out; it is sent three times and the replies
        ' are ignored.
        If (Header_BrandModel = 10) Or (Header_BrandModel = 11) Or (Header_BrandModel = 13) Or (Header_BrandModel = 14) Or (Header_BrandModel = 15) Then   'SImplex

            SendSimplexStartApp(0, CODE_JumpToApplication)
            SendSimplexStartApp(0, CODE_JumpToApplication)
            SendSimplexStartApp(0, CODE_JumpToApplication)
        End If
        Application.DoEvents()
        LabelProgress.Text = "Not in progress"
        Busy = False
        GroupFile.Enabled = True
        GroupDevice.Enabled = True
        LabelPercent.Text = "100 %"
        Progress.Value = TotalBytes
        ButtonProceed.Enabled = FileOK And PortOK And UpdateOK
        FileClose(1)
        Try
            ThePort.Close()
        Catch ex As Exception
        End Try
        Application.DoEvents()

        ' SuccessFlag means at least one block was fully sent and AbortError that at least one
        ' failed; the four combinations give partial failure, total failure, nothing selected, or
        ' success.
        If SuccessFlag And AbortError Then
            ErrorMessage = "Some of the components failed to to be updated." & vbCrLf & vbCrLf & ErrorMessage
        End If
        If (Not SuccessFlag) And AbortError Then
            ErrorMessage = "Update failed" & vbCrLf & vbCrLf & ErrorMessage
        End If

        If (Not SuccessFlag) And (Not AbortError) Then
            MsgBox("No associated device found in the file! Please check if your data file and device set matches.", MsgBoxStyle.Information)
        End If


        If SuccessFlag And (Not AbortError) Then
            MsgBox("Update complete!", MsgBoxStyle.Information)
            If CheckBoxQuit.Checked Then
                ' Exits only after a full success with the quit box checked.
                Application.Exit()
            End If
        Else

            MsgBox(ErrorMessage, vbExclamation)
        End If
        Progress.Value = 0
    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        e.Cancel = Busy
    End Sub


    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub

    ''' <summary>
    ''' While the form is hidden, stops leftover installer processes; if either stored flag is unset
    ''' and the user confirms, it launches each missing installer unless a process with that name is
    ''' already running, and waits for it to finish. The form is shown again at the end.
    ''' </summary>
    Private Sub MainForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        ' Mono raises Shown again on Me.Show() below, so this work runs once per start.
        RemoveHandler Shown, AddressOf MainForm_Shown
        'FORCE INVISIBLE

        Me.Hide()
        Kill_Active_Driver_Process()
        If Not Check_FTDI_Installed() Or Not Check_Silab_Installed() Then
            If MsgBox("The USB drivers required to be installed and it seem currently not installed." & vbCrLf & vbCrLf & "It will be installed first and will continue after the installation if you click OK. You may skip this step by clicking CANCEL if you are incorrectly receiving this message and skip the driver installation." & vbCrLf & vbCrLf & "Please note that, the connection cannot be establised if the driver is not installed properly.", MsgBoxStyle.Information Or MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then

                If Not Check_FTDI_Installed() Then
                    If Not Check_Driver_Process_Active("CDM21216_Setup") Then
                        Dim Proc As System.Diagnostics.Process
                        Try
                            Proc = System.Diagnostics.Process.Start("CDM21216_Setup.exe")
                            ' The flag is set once the installer process starts, before it exits,
                            ' so it records a launch and not the installer's outcome; if Start
                            ' throws, the flag stays unset.
                            My.Settings.FTDI_Installed = True
                            Proc.WaitForExit()
                        Catch ex As Exception
                        End Try
                    End If
                End If

                If Not Check_Silab_Installed() Then
                    Dim SilabDriverName As String
                    ' SilabDriverName is only the process name to look for; the executable to
                    ' launch is picked separately below by OS major version and bitness.
                    If Environment.Is64BitOperatingSystem Then
                        SilabDriverName = "CP210xVCPInstaller_x64"
                    Else
                        SilabDriverName = "CP210xVCPInstaller_x86"
                    End If
                    TestSw = SilabDriverName
                    If Not Check_Driver_Process_Active(SilabDriverName) Then

                        Dim Proc As System.Diagnostics.Process
                        Try
                            ' A Windows major version of 10 or above picks the installers under
                            ' w10u, older versions those under win.
                            If Environment.OSVersion.Version.Major >= 10 Then
                                TestSw &= " Win 10"

                                If Environment.Is64BitOperatingSystem Then
                                    Proc = System.Diagnostics.Process.Start("w10u\\CP210xVCPInstaller_x64.exe")
                                Else
                                    Proc = System.Diagnostics.Process.Start("w10u\\CP210xVCPInstaller_x86.exe")

                                End If
                            Else
                                TestSw &= " Win 7-8.1"

                                If Environment.Is64BitOperatingSystem Then
                                    Proc = System.Diagnostics.Process.Start("win\\CP210xVCPInstaller_x64.exe")
                                Else
                                    Proc = System.Diagnostics.Process.Start("win\\CP210xVCPInstaller_x86.exe")
                                End If
                            End If
                            My.Settings.Silab_Installed = True
                            Proc.WaitForExit()

                        Catch ex As Exception
                        End Try
                    End If

                End If

            End If
            ' Reports from the flags after the installers have run: no message when both are set,
            ' one combined message when neither is, otherwise one message per unset flag.
            If My.Settings.FTDI_Installed And My.Settings.Silab_Installed Then
            ElseIf (Not My.Settings.FTDI_Installed) And (Not My.Settings.Silab_Installed) Then
                MsgBox("USB driver installation software failed! The Detector Update software may not work properly!", MsgBoxStyle.Information)
            Else
                If Not My.Settings.FTDI_Installed Then
                    MsgBox("FTDI driver installation software failed! The Detector Update software may not work properly with detectors using the FTDI driver.", MsgBoxStyle.Information)
                End If
                If Not My.Settings.Silab_Installed Then
                    MsgBox("Silab driver installation software failed! The Detector Update software may not work properly with detectors using the Silab driver.", MsgBoxStyle.Information)
                End If

            End If

        End If

        Me.Show()
    End Sub

End Class
