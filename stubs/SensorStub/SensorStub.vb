' SensorStub: a stand-in for the bed-side vital-sign sensor, for running and testing the program
' on a machine without the device. It answers the program's commands as
' shared/device-protocol.md lays them out, on all three links at once, one thread each:
'   TCP and UDP on 127.0.0.1:PORT, and the serial line through its end of a socat pty pair.
' The links share one state (readings, the stored P and g values, the study counter) under a lock.
'
'   mono SensorStub.exe PORT SERIALPATH READINGSFILE
'     PORT          TCP and UDP port on 127.0.0.1
'     SERIALPATH    the stand-in's end of the pty pair ("-": no serial line)
'     READINGSFILE  one 31-character reading a line; each "4" moves one line on, the last stays
'
' It prints one line per command received, with its reply, and runs until it is killed.

Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Module Stub

    ' The factory preset, also the values the stand-in starts with.
    Const PresetP As String = "100001010100003010100005005030000030"
    Const PresetG As String = "00111281281251250100100400400750800750800000"

    ReadOnly Gate As New Object()
    Dim Readings As String()
    Dim Current As Integer = -1      ' index of the reading last sent; -1 before the first "4"
    Dim PValue As String = PresetP   ' 36 digits
    Dim GValue As String = PresetG   ' 44 digits
    Dim Pending As String = ""       ' "P" or "g" after the first step of a two-step write
    Dim StudyB As Integer            ' "b" answers "2" while this is above 0; "G" sets it to 2

    Function Main(args As String()) As Integer
        If args.Length <> 3 Then
            Console.Error.WriteLine("usage: mono SensorStub.exe PORT SERIALPATH|- READINGSFILE")
            Return 2
        End If
        Dim port As Integer = Integer.Parse(args(0))
        Dim serialPath As String = args(1)
        Readings = File.ReadAllLines(args(2))
        If Readings.Length = 0 Then
            Console.Error.WriteLine("no readings in " & args(2))
            Return 2
        End If

        ' Both sockets are bound here, so a port in use stops the program at once.
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        Dim udp As UdpClient
        Try
            listener.Start()
            udp = New UdpClient(New IPEndPoint(IPAddress.Loopback, port))
        Catch ex As SocketException
            Console.Error.WriteLine("cannot use 127.0.0.1:" & port & ": " & ex.Message)
            Return 1
        End Try

        Dim threads As New List(Of Thread) From {
            New Thread(Sub() ServeTcp(listener)),
            New Thread(Sub() ServeUdp(udp))
        }
        If serialPath <> "-" Then threads.Add(New Thread(Sub() ServeSerial(serialPath)))
        For Each t In threads
            t.IsBackground = True
            t.Start()
        Next
        Say("sensor stand-in: TCP and UDP on 127.0.0.1:" & port &
            ", serial " & If(serialPath = "-", "none", serialPath) &
            ", " & Readings.Length & " readings from " & args(2))
        Thread.Sleep(Timeout.Infinite)
        Return 0
    End Function

    ''' <summary>The reply to one command, or "0" for anything the protocol does not have.</summary>
    Function Answer(cmd As String) As String
        SyncLock Gate
            Dim step1 As String = Pending
            Pending = ""
            Select Case cmd
                Case "4"
                    If Current < Readings.Length - 1 Then Current += 1
                    Return Readings(Current)
                Case "0" & vbCrLf, "0", "W", "W000", "W020", "020", "000", "3", "u", "S"
                    Return "1"
                Case "G"
                    StudyB = 2
                    Return "1"
                Case "b"
                    If StudyB > 0 Then
                        StudyB -= 1
                        Return "2"
                    End If
                    Return "1"
                Case "p"
                    Return PValue.Substring(0, 30) & Levels() & "0000000" & PValue.Substring(33, 3)
                Case "M"
                    Return MValue()
                Case "P", "g"
                    Pending = cmd
                    Return "1"
            End Select
            ' Writes in one piece: "P" + 36 digits; "g" or "S" + 44 digits + CR.
            If cmd.Length = 37 AndAlso cmd(0) = "P"c AndAlso Digits(cmd.Substring(1), 36) Then
                PValue = cmd.Substring(1)
                Return "1"
            End If
            If cmd.Length = 46 AndAlso (cmd(0) = "g"c OrElse cmd(0) = "S"c) AndAlso IsGPayload(cmd.Substring(1)) Then
                GValue = cmd.Substring(1, 44)
                Return "1"
            End If
            ' The second step of a two-step write; it stays open, so a repeat is taken again.
            If step1 = "P" AndAlso Digits(cmd, 36) Then
                PValue = cmd
                Pending = "P"
                Return "1"
            End If
            If step1 = "g" AndAlso IsGPayload(cmd) Then
                GValue = cmd.Substring(0, 44)
                Pending = "g"
                Return "1"
            End If
            Return "0"
        End SyncLock
    End Function

    ''' <summary>44 digits followed by one CR.</summary>
    Function IsGPayload(s As String) As Boolean
        Return s.Length = 45 AndAlso s(44) = vbCr AndAlso Digits(s.Substring(0, 44), 44)
    End Function

    Function Digits(s As String, n As Integer) As Boolean
        If s.Length <> n Then Return False
        For Each c In s
            If c < "0"c OrElse c > "9"c Then Return False
        Next
        Return True
    End Function

    ''' <summary>The current reading's six channel levels (characters 8-31), 24 characters; the
    ''' first reading before any "4". A wrong-length reading is cut or padded with "0".</summary>
    Function Levels() As String
        Dim r As String = Readings(Math.Max(Current, 0))
        Dim part As String = If(r.Length > 7, r.Substring(7), "")
        If part.Length > 24 Then part = part.Substring(0, 24)
        Return part.PadRight(24, "0"c)
    End Function

    ''' <summary>The 88-character reply to "M", made from the stored g value (0-based positions):
    ''' HW0-HW4 and G1 digit by digit at 9, 11, 13 ... 43; then the six gains (g holds each one
    ''' times ten in 3 digits): the first two as a 2-digit whole part and a tenths digit (45-46 and
    ''' 49, 51-52 and 55), the other four as a 3-digit whole part and 3-digit hundredths (57-62,
    ''' 63-68, 69-74, 75-80). Every other position is "0".</summary>
    Function MValue() As String
        Dim m As Char() = New String("0"c, 88).ToCharArray()
        For f = 0 To 5
            For d = 0 To 2
                m(9 + 6 * f + 2 * d) = GValue(4 + 3 * f + d)
            Next
        Next
        Dim gain(5) As Integer
        For i = 0 To 5
            gain(i) = Integer.Parse(GValue.Substring(22 + 3 * i, 3))
        Next
        Put(m, 45, (gain(0) \ 10).ToString("00"))
        Put(m, 49, (gain(0) Mod 10).ToString("0"))
        Put(m, 51, (gain(1) \ 10).ToString("00"))
        Put(m, 55, (gain(1) Mod 10).ToString("0"))
        For i = 2 To 5
            Dim at As Integer = 57 + 6 * (i - 2)
            Put(m, at, (gain(i) \ 10).ToString("000"))
            Put(m, at + 3, ((gain(i) Mod 10) * 10).ToString("000"))
        Next
        Return New String(m)
    End Function

    Sub Put(m As Char(), at As Integer, s As String)
        s.CopyTo(0, m, at, s.Length)
    End Sub

    Sub Log(link As String, cmd As String, reply As String)
        Say(DateTime.Now.ToString("HH:mm:ss.fff") & " " & link & " " & Show(cmd) &
            " -> " & If(reply Is Nothing, "(no reply)", Show(reply)))
    End Sub

    ' Printing never stops the stand-in, even when nobody reads its output any more.
    Sub Say(text As String)
        Try
            Console.WriteLine(text)
        Catch ex As IOException
        End Try
    End Sub

    Function Show(s As String) As String
        Return """" & s.Replace(vbCr, "\r").Replace(vbLf, "\n") & """"
    End Function

    ''' <summary>One connection at a time, kept open. Each read holds one command, except that
    ''' "000", which gets no reply on TCP, may arrive glued to the next one ("0003").</summary>
    Sub ServeTcp(listener As TcpListener)
        Dim buf(4095) As Byte
        Do
            Try
                Using client = listener.AcceptTcpClient()
                    Dim stream = client.GetStream()
                    Say("TCP connection from " & client.Client.RemoteEndPoint.ToString())
                    Do
                        Dim n As Integer = stream.Read(buf, 0, buf.Length)
                        If n <= 0 Then Exit Do
                        Dim text As String = Encoding.ASCII.GetString(buf, 0, n)
                        Do While text.StartsWith("000")
                            Answer("000")
                            Log("TCP", "000", Nothing)
                            text = text.Substring(3)
                        Loop
                        If text = "" Then Continue Do
                        Dim reply As String = Answer(text)
                        Dim bytes = Encoding.UTF8.GetBytes(reply)
                        stream.Write(bytes, 0, bytes.Length)
                        Log("TCP", text, reply)
                    Loop
                    Say("TCP connection closed")
                End Using
            Catch ex As Exception
                Say("TCP error: " & ex.Message)
            End Try
        Loop
    End Sub

    ''' <summary>Each datagram is one command and gets one reply, sent back to the sender.</summary>
    Sub ServeUdp(udp As UdpClient)
        Do
            Try
                Dim from As IPEndPoint = Nothing
                Dim data = udp.Receive(from)
                Dim cmd As String = Encoding.ASCII.GetString(data)
                Dim reply As String = Answer(cmd)
                Dim bytes = Encoding.UTF8.GetBytes(reply)
                udp.Send(bytes, bytes.Length, from)
                Log("UDP", cmd, reply)
            Catch ex As Exception
                Say("UDP error: " & ex.Message)
            End Try
        Loop
    End Sub

    ''' <summary>The stand-in's end of the pty pair, opened as a plain file. Each read is one
    ''' command, answered in one write at once. The end is opened again, once a second, if it
    ''' fails (the same error is printed only once).</summary>
    Sub ServeSerial(path As String)
        Dim buf(4095) As Byte
        Dim lastError As String = ""
        Do
            Try
                Using pty As New FileStream(path, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite, 1)
                    Say("serial line open: " & path)
                    lastError = ""
                    Do
                        Dim n As Integer = pty.Read(buf, 0, buf.Length)
                        If n <= 0 Then Exit Do
                        Dim cmd As String = Encoding.ASCII.GetString(buf, 0, n)
                        Dim reply As String = Answer(cmd)
                        Dim bytes = Encoding.UTF8.GetBytes(reply)
                        pty.Write(bytes, 0, bytes.Length)
                        pty.Flush()
                        Log("serial", cmd, reply)
                    Loop
                End Using
                Say("serial line closed: " & path)
            Catch ex As Exception
                If ex.Message <> lastError Then Say("serial error: " & ex.Message)
                lastError = ex.Message
            End Try
            Thread.Sleep(1000)
        Loop
    End Sub

End Module
