' Stand-in for the detector: plays one or more units of a metal detector's bootloader on a serial
' line (one end of a socat pseudo-terminal pair), answering the 4-byte commands that MainForm.vb
' writes at 115200 baud. Usage:
'     mono Detector.exe PORT FOLDER UNIT [UNIT ...]
' Each UNIT is brandmodel,devicetype,revision,major,minor,blocksize. The data bytes each unit
' receives go to FOLDER/unit<devicetype>.bin, emptied at the start and on erase. A command for a
' device type that no unit has gets no answer.
Imports System.IO
Imports System.IO.Ports

Module Detector
    Const CODE_JumpToApplication As Integer = &H54
    Const CODE_EnterBootloader As Integer = &HFA
    Const CODE_DevErase As Integer = &H4C
    Const CODE_DevID As Integer = &H81
    Const CODE_Data As Integer = &HA2
    Const CODE_ack As Integer = &H91

    Dim ThePort As SerialPort
    Dim Units As New List(Of Integer())
    Dim Folder As String

    Sub Main(ByVal Args As String())
        Folder = Args(1)
        For Each UnitText As String In Args.Skip(2)
            Dim Unit As Integer() = UnitText.Split(","c).Select(Function(Field) CInt(Field)).ToArray()
            Units.Add(Unit)
            File.WriteAllBytes(UnitFile(Unit), New Byte() {})
        Next
        ThePort = New SerialPort(Args(0), 115200)
        ThePort.Open()
        Console.WriteLine("Detector on " & Args(0) & " with " & Units.Count & " unit(s)")
        Do
            Dim Command As Byte() = ReadBytes(4)
            If Command.All(Function(Value) Value = CODE_EnterBootloader) Then
                Console.WriteLine("enter bootloader")
                Reply(CODE_ack)
                Continue Do
            End If
            ' Device type 0 is the first unit: the one that answers at detection.
            Dim Unit As Integer() = Units.FirstOrDefault(Function(U) Command(0) = 0 Or U(1) = Command(0))
            Dim Data As Byte() = {}
            If Command(1) = CODE_Data Then Data = ReadBytes(Command(2) * 256 + Command(3))
            Console.WriteLine("type " & Command(0) & ": command &H" & Hex(Command(1)) & ", " & Data.Length & " data bytes" & If(Unit Is Nothing, ", no such unit", ""))
            If Unit Is Nothing Then Continue Do
            Select Case Command(1)
                Case CODE_DevID
                    Reply(Unit(0), Unit(1), Unit(2), Unit(3), Unit(4), Unit(5) \ 256, Unit(5) Mod 256, CODE_ack)
                Case CODE_DevErase
                    File.WriteAllBytes(UnitFile(Unit), New Byte() {})
                    Reply(CODE_ack, 0, 0)
                Case CODE_Data
                    Using Stream As New FileStream(UnitFile(Unit), FileMode.Append)
                        Stream.Write(Data, 0, Data.Length)
                    End Using
                    Reply(CODE_ack)
                Case CODE_JumpToApplication
                    Reply(CODE_ack)
            End Select
        Loop
    End Sub

    Function UnitFile(ByVal Unit As Integer()) As String
        Return Path.Combine(Folder, "unit" & Unit(1) & ".bin")
    End Function

    Function ReadBytes(ByVal Count As Integer) As Byte()
        Dim Buffer(Count - 1) As Byte
        Dim Done As Integer = 0
        While Done < Count
            Done += ThePort.Read(Buffer, Done, Count - Done)
        End While
        Return Buffer
    End Function

    Sub Reply(ByVal ParamArray Values As Integer())
        ThePort.Write(Values.Select(Function(Value) CByte(Value)).ToArray(), 0, Values.Length)
    End Sub
End Module
