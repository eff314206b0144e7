' Device stand-in: not the DQ pressure devices themselves, but a small simulation of a serial loop
' of them, so that SydeLix's DQSerialIO has something to talk to on Linux.
'
' Usage: mono DeviceStandIn.exe LINK DEVICES...
' It opens a pseudo-terminal and links it as LINK (e.g. COM1 in the folder the program runs in).
' DEVICES is a list of words, or names of files holding such words: a two-digit ID starts a new
' device, NAME=VALUE sets one of its parameters and "continuous" makes it send readings unasked
' until MD=0 is written to it. "slow" sends every answer a character at a time, as a slow line
' does, and "lossy" loses every other command on the loop, the first among them.
'
' The protocol is the one DQSerialIO writes and parses: a command "*<id>00<cmd>" CRLF travels
' the loop; the device with that ID answers "*00<id>..." CRLF in its place, a command to ID 99
' is answered by every device and then comes back itself, and a command that no device takes
' comes back unanswered.
Imports System.Collections.Generic
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Threading

Module Program

    Private Class Device
        Public ID As String
        ' Every device answers VR with its firmware version.
        Public Parameters As New Dictionary(Of String, String) From {{"VR", "1.00"}}
        Public Continuous As Boolean

        Public Function Value(ByVal name As String) As Double
            Dim result As Double
            If Parameters.ContainsKey(name) Then Double.TryParse(Parameters(name), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, result)
            Return result
        End Function

        ''' <summary>A pressure reading: the sensed raw pressure RAW through the device's PA and PM.</summary>
        Public Function Reading() As String
            Return (Value("PA") + Value("PM") * Value("RAW")).ToString("0.00000", Globalization.CultureInfo.InvariantCulture)
        End Function

        ''' <summary>The lines this device answers to a command addressed to it, or Nothing.</summary>
        Public Function Answer(ByVal command As String) As String
            Dim head As String = "*00" & ID
            Dim name As String = command
            If command.StartsWith("EW") AndAlso command.Length > 7 AndAlso command.Contains("=") Then
                Dim assignment As String = command.Substring(7)
                name = assignment.Substring(0, assignment.IndexOf("="c))
                Parameters(name) = assignment.Substring(name.Length + 1)
                If name = "MD" AndAlso Value("MD") = 0 Then Continuous = False
            End If
            If Array.IndexOf({"E1", "E3", "E5", "P1", "P3", "Q1", "Q3", "RH", "TT"}, command.ToUpper()) >= 0 Then
                Return head & Reading() & vbCrLf
            End If
            If command.StartsWith("IF") AndAlso IsNumeric(command.Substring(2)) Then
                Dim columns As Integer = Math.Max(1, CInt(command.Substring(2)))
                Dim listing As New StringBuilder
                Dim names As New List(Of String)(Parameters.Keys)
                For i As Integer = 0 To names.Count - 1
                    listing.Append(names(i).PadRight(3) & "=" & Parameters(names(i)).PadRight(14))
                    If (i + 1) Mod columns = 0 OrElse i = names.Count - 1 Then listing.Append(vbCrLf)
                Next
                Return listing.ToString()
            End If
            If Parameters.ContainsKey(name) Then Return head & name & "=" & Parameters(name) & vbCrLf
            Return Nothing
        End Function
    End Class

    <DllImport("libc")> Private Function grantpt(ByVal fd As Integer) As Integer
    End Function
    <DllImport("libc")> Private Function unlockpt(ByVal fd As Integer) As Integer
    End Function
    <DllImport("libc")> Private Function ptsname(ByVal fd As Integer) As IntPtr
    End Function
    <DllImport("libc", SetLastError:=True)> Private Function open(ByVal path As String, ByVal flags As Integer) As Integer
    End Function
    <DllImport("libc")> Private Function tcgetattr(ByVal fd As Integer, ByVal termios() As Byte) As Integer
    End Function
    <DllImport("libc")> Private Sub cfmakeraw(ByVal termios() As Byte)
    End Sub
    <DllImport("libc")> Private Function tcsetattr(ByVal fd As Integer, ByVal actions As Integer, ByVal termios() As Byte) As Integer
    End Function
    <DllImport("libc", SetLastError:=True)> Private Function read(ByVal fd As Integer, ByVal buffer() As Byte, ByVal count As IntPtr) As IntPtr
    End Function
    <DllImport("libc", SetLastError:=True)> Private Function write(ByVal fd As Integer, ByVal buffer() As Byte, ByVal count As IntPtr) As IntPtr
    End Function
    <DllImport("libc")> Private Function unlink(ByVal path As String) As Integer
    End Function
    <DllImport("libc", SetLastError:=True)> Private Function symlink(ByVal target As String, ByVal link As String) As Integer
    End Function

    Private Const O_RDWR As Integer = 2
    Private Const O_NOCTTY As Integer = &H100
    Private Const O_NONBLOCK As Integer = &H800

    Private ReadOnly devices As New List(Of Device)
    Private ReadOnly writeLock As New Object
    Private master As Integer
    Private slow As Boolean
    Private lossy As Boolean

    Private Sub Send(ByVal text As String)
        Dim bytes() As Byte = Encoding.GetEncoding(28591).GetBytes(text)
        SyncLock writeLock
            If Not slow Then
                write(master, bytes, New IntPtr(bytes.Length))
                Return
            End If
            For Each character In bytes
                write(master, {character}, New IntPtr(1))
                Thread.Sleep(5)
            Next
        End SyncLock
    End Sub

    ''' <summary>Passes one command around the loop and returns what comes back to the host.</summary>
    Private Function PassAroundLoop(ByVal line As String) As String
        If line.Length < 5 OrElse line(0) <> "*"c Then Return line & vbCrLf
        Dim target As String = line.Substring(1, 2)
        Dim command As String = line.Substring(5)
        Dim answers As New StringBuilder
        For Each device In devices
            If target = "99" OrElse target = device.ID Then
                Dim answer As String = device.Answer(command)
                If answer IsNot Nothing Then
                    answers.Append(answer)
                    If target <> "99" Then Return answers.ToString()
                End If
            End If
        Next
        Return answers.ToString() & line & vbCrLf
    End Function

    Sub Main(ByVal args() As String)
        If args.Length < 1 Then
            Console.Error.WriteLine("usage: DeviceStandIn LINK DEVICES...")
            Environment.Exit(2)
        End If
        For Each word In args.Skip(1).SelectMany(Function(a) If(File.Exists(a), File.ReadAllText(a).Split({" "c, vbTab(0), vbCr(0), vbLf(0)}, StringSplitOptions.RemoveEmptyEntries), {a}))
            If word.Length = 2 AndAlso IsNumeric(word) Then
                devices.Add(New Device With {.ID = word})
            ElseIf word = "slow" Then
                slow = True
            ElseIf word = "lossy" Then
                lossy = True
            ElseIf word = "continuous" Then
                devices.Last().Continuous = True
            ElseIf word.Contains("=") Then
                devices.Last().Parameters(word.Substring(0, word.IndexOf("="c))) = word.Substring(word.IndexOf("="c) + 1)
            End If
        Next

        ' Non-blocking: what a full line buffer cannot take is lost, as on a wire.
        master = open("/dev/ptmx", O_RDWR Or O_NOCTTY Or O_NONBLOCK)
        If master < 0 OrElse grantpt(master) <> 0 OrElse unlockpt(master) <> 0 Then
            Console.Error.WriteLine("DeviceStandIn: no pseudo-terminal")
            Environment.Exit(1)
        End If
        Dim slaveName As String = Marshal.PtrToStringAnsi(ptsname(master))
        ' The stand-in keeps the terminal's other end open and raw, so that it keeps its settings
        ' and the master never reads end-of-file while the program has the port closed.
        Dim slave As Integer = open(slaveName, O_RDWR Or O_NOCTTY Or O_NONBLOCK)
        Dim termios(255) As Byte
        tcgetattr(slave, termios)
        cfmakeraw(termios)
        tcsetattr(slave, 0, termios)
        unlink(args(0))
        symlink(slaveName, args(0))
        Console.WriteLine("DeviceStandIn: " & devices.Count & " device(s) on " & args(0) & " -> " & slaveName)

        Dim streamer As New Thread(Sub()
                                       Do
                                           For Each device In devices.Where(Function(d) d.Continuous).ToList()
                                               Send("*00" & device.ID & device.Reading() & vbCrLf)
                                           Next
                                           Thread.Sleep(100)
                                       Loop
                                   End Sub) With {.IsBackground = True}
        streamer.Start()

        Dim buffer(1023) As Byte
        Dim pending As String = ""
        Dim lost As Boolean
        Do
            Dim count As Integer = read(master, buffer, New IntPtr(buffer.Length)).ToInt32()
            If count <= 0 Then
                Thread.Sleep(20)
                Continue Do
            End If
            pending &= Encoding.GetEncoding(28591).GetString(buffer, 0, count)
            Do While pending.Contains(vbLf)
                Dim line As String = pending.Substring(0, pending.IndexOf(vbLf)).TrimEnd(vbCr(0))
                pending = pending.Substring(pending.IndexOf(vbLf) + 1)
                lost = lossy And Not lost
                If Not lost Then Send(PassAroundLoop(line))
            Loop
        Loop
    End Sub

End Module
