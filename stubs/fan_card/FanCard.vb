' Stand-in for the eight-channel fan controller card, a device that is not rebuilt. It plays the
' card's side of what fan3 sends and reads, on a pseudo-terminal: run it, type the path it prints
' into fan3's port box. The sensor readings and speeds it reports are its inputs
' (FanCard.exe [NTC adc] [speed] [LM75], or set by a test); what it received stays readable here.
' Mono's SerialPort opens the pseudo-terminal only with ptyshim.so preloaded (ptyshim.c).
Public Class FanCard
    Private Declare Function posix_openpt Lib "libc" (ByVal flags As Integer) As Integer
    Private Declare Function grantpt Lib "libc" (ByVal fd As Integer) As Integer
    Private Declare Function unlockpt Lib "libc" (ByVal fd As Integer) As Integer
    Private Declare Function ptsname Lib "libc" (ByVal fd As Integer) As IntPtr
    Private Declare Function open Lib "libc" (ByVal path As String, ByVal flags As Integer) As Integer
    Private Declare Function fcntl Lib "libc" (ByVal fd As Integer, ByVal cmd As Integer, ByVal arg As Integer) As Integer
    Private Declare Function tcgetattr Lib "libc" (ByVal fd As Integer, ByVal termios As Byte()) As Integer
    Private Declare Sub cfmakeraw Lib "libc" (ByVal termios As Byte())
    Private Declare Function tcsetattr Lib "libc" (ByVal fd As Integer, ByVal actions As Integer, ByVal termios As Byte()) As Integer
    Private Declare Function read Lib "libc" (ByVal fd As Integer, ByVal buf As Byte(), ByVal count As IntPtr) As IntPtr
    Private Declare Function write Lib "libc" (ByVal fd As Integer, ByVal buf As Byte(), ByVal count As IntPtr) As IntPtr
    Private Const O_RDWR = 2, O_NOCTTY = &H100, O_NONBLOCK = &H800, F_SETFL = 4

    ' Command, and its length with parameters and the closing "@" of WriteLine.
    Private Shared ReadOnly lengths As New Dictionary(Of String, Integer) From {
        {"set_ch0", 10}, {"open__afan", 12}, {"close_afan", 12}, {"change_set", 18},
        {"write_data", 1035}, {"save_myset", 11}, {"off_send", 9}, {"auto_send", 10}}

    Public ReadOnly Path As String
    Private ReadOnly master, slave As Integer
    Private ReadOnly received As New List(Of Byte)

    ' Inputs the status frames report.
    Public Uid(7) As Byte
    Public LM75 As Integer
    Public Ntc(7) As Byte
    Public Speeds(7) As Integer
    Public Version() As Byte = {1, 0, 3}

    ' What the card received: levels and on/off of fans 1 to 8, settings, tables, saved copies.
    Public Sending As Boolean = True
    Public Levels(8) As Byte
    Public FanOn(8) As Boolean
    Public Settings(7) As Byte
    Public Tables(1023) As Byte
    Public SavedSettings, SavedTables As Byte()
    Public ReadOnly Commands As New List(Of String)

    Public Sub New()
        master = posix_openpt(O_RDWR Or O_NOCTTY)
        If master < 0 OrElse grantpt(master) <> 0 OrElse unlockpt(master) <> 0 Then
            Throw New IO.IOException("no pseudo-terminal")
        End If
        Path = Runtime.InteropServices.Marshal.PtrToStringAnsi(ptsname(master))
        fcntl(master, F_SETFL, O_NONBLOCK)
        ' The slave stays open in raw mode, so the program may open and close it at will.
        slave = open(Path, O_RDWR Or O_NOCTTY)
        Dim termios(255) As Byte
        tcgetattr(slave, termios)
        cfmakeraw(termios)
        tcsetattr(slave, 0, termios)
        Dim worker As New Threading.Thread(AddressOf Work)
        worker.IsBackground = True
        worker.Start()
    End Sub

    Public Shared Sub Main(ByVal args As String())
        Dim card As New FanCard()
        For i = 0 To 7
            If args.Length > 0 Then card.Ntc(i) = args(0) Else card.Ntc(i) = 128
            If args.Length > 1 Then card.Speeds(i) = args(1) Else card.Speeds(i) = 200
        Next
        If args.Length > 2 Then card.LM75 = args(2) Else card.LM75 = 30
        Console.WriteLine(card.Path)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    Public Function Frame() As Byte()
        Dim f(54) As Byte
        f(0) = &H55
        Array.Copy(Uid, 0, f, 1, 8)
        f(14) = LM75 >> 8
        f(15) = LM75 And 255
        Array.Copy(Ntc, 0, f, 17, 8)
        For i = 0 To 7
            f(26 + i) = Speeds(i) And 255
            f(34 + i) = Speeds(i) >> 8
            f(43 + i) = Levels(i + 1)
        Next
        Array.Copy(Version, 0, f, 52, 3)
        Return f
    End Function

    Public Sub Send(ByVal data As Byte())
        write(master, data, New IntPtr(data.Length))
    End Sub

    Private Sub Work()
        Dim buf(4095) As Byte
        Dim nextFrame = DateTime.Now
        Do
            Dim n = CInt(read(master, buf, New IntPtr(buf.Length)))
            If n > 0 Then
                SyncLock Commands
                    received.AddRange(buf.Take(n))
                    Parse()
                End SyncLock
            End If
            If Sending AndAlso DateTime.Now >= nextFrame Then
                Send(Frame())
                nextFrame = DateTime.Now.AddMilliseconds(500)
            End If
            Threading.Thread.Sleep(2)
        Loop
    End Sub

    Private Sub Parse()
        Do While received.Count > 0
            Dim head = Text.Encoding.ASCII.GetString(received.ToArray(), 0, Math.Min(received.Count, 10))
            Dim name = lengths.Keys.FirstOrDefault(Function(c) head.StartsWith(c, StringComparison.Ordinal))
            If name Is Nothing Then
                ' A command still arriving waits; any other byte (flash's ninth change_set byte) is dropped.
                If lengths.Keys.Any(Function(c) c.StartsWith(head, StringComparison.Ordinal)) Then Exit Do
                received.RemoveAt(0)
                Continue Do
            End If
            If received.Count < lengths(name) Then Exit Do
            Dim data = received.GetRange(name.Length, lengths(name) - name.Length).ToArray()
            received.RemoveRange(0, lengths(name))
            Select Case name
                Case "set_ch0" : Levels(data(0) - 48) = data(1) * 2
                Case "open__afan" : FanOn(data(0)) = True
                Case "close_afan" : FanOn(data(0)) = False
                Case "change_set" : Settings = data
                Case "write_data" : Tables = data.Skip(1).ToArray()
                Case "save_myset"
                    SavedSettings = Settings.Clone()
                    SavedTables = Tables.Clone()
                Case "off_send" : Sending = False
                Case "auto_send" : Sending = True
            End Select
            Commands.Add(name)
            Console.WriteLine(name & " " & String.Join(" ", data.Take(16)) & If(data.Length > 16, " ...", ""))
        Loop
    End Sub
End Class
