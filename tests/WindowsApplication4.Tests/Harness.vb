Imports System.Diagnostics
Imports System.IO
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Text
Imports System.Threading

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs each test body on its own UI thread, in a fresh working folder that holds the program's
''' run-time files, with the sensor stand-in, socat and an SMTP server on loopback where asked.
''' </summary>
Public Module Harness
    Public Const SensorPort As Integer = 50300
    Public Const LocalUdpPort As Integer = 50301
    Public Const Form4UdpPort As Integer = 50302
    Public Const SmtpPort As Integer = 50325

    ''' <summary>"title|text" of every message box the closer answered, in order.</summary>
    Public Boxes As New List(Of String)
    Public Folder As String
    Private ReadOnly Started As New List(Of Process)
    Private ReadOnly Devices As New List(Of UdpClient)
    Private Mail As New StringBuilder

    ''' <summary>
    ''' The one UI thread of the test run: Mono's WinForms synchronization context posts every
    ''' worker's reports to the first thread that made one, so all bodies run on that thread.
    ''' </summary>
    Private ReadOnly Work As New System.Collections.Concurrent.BlockingCollection(Of Action)
    Private ReadOnly UiThread As Thread = StartUiThread()
    Private UiFailure As Exception

    Private Function StartUiThread() As Thread
        Dim t As New Thread(Sub()
                                Try
                                    ' As Application.Run does, so the workers report to this thread.
                                    SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
                                    For Each job In Work.GetConsumingEnumerable()
                                        job()
                                    Next
                                Catch ex As Exception
                                    ' The test host ends such a thread without a word; Run reports it.
                                    UiFailure = ex
                                End Try
                            End Sub) With {.IsBackground = True}
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Return t
    End Function

    ''' <summary>Runs body on the UI thread in a new working folder; rethrows what it throws.</summary>
    Public Sub Run(body As Action)
        Folder = Path.Combine(Path.GetTempPath(), "wa4-" & Guid.NewGuid().ToString("N"))
        Dim bin As String = AppDomain.CurrentDomain.BaseDirectory
        Directory.CreateDirectory(Path.Combine(Folder, "LANG"))
        For Each f In {"config.txt", "currentlang.txt", "strings.wav", "LANG/Japanese.txt", "LANG/English.txt"}
            File.Copy(Path.Combine(bin, f), Path.Combine(Folder, f))
        Next
        Environment.CurrentDirectory = Folder
        Boxes.Clear()
        SyncLock Mail
            Mail.Clear()
        End SyncLock
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEventSlim()
        Work.Add(Sub()
                     Dim closer As New System.Windows.Forms.Timer With {.Interval = 100}
                     AddHandler closer.Tick, AddressOf CloseBoxes
                     closer.Start()
                     Try
                         body()
                     Catch ex As Exception
                         failure = ex
                     Finally
                         ' A failed test leaves no monitoring running into the next one.
                         For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(AddressOf Busy).ToList()
                             If TypeOf f Is WindowsApplication4.Form1 Then CType(f, WindowsApplication4.Form1).Button2.PerformClick()
                             If TypeOf f Is WindowsApplication4.Form4 Then CType(f, WindowsApplication4.Form4).teishi()
                         Next
                         Pump(Function() Not Application.OpenForms.Cast(Of Form)().Any(AddressOf Busy), 5)
                         closer.Dispose()
                         For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                             f.Dispose()
                         Next
                         done.Set()
                     End Try
                 End Sub)
        While Not done.Wait(1000)
            If Not UiThread.IsAlive Then Throw New Exception("the UI thread ended: " & UiFailure?.ToString())
        End While
        For Each p In Started
            If Not p.HasExited Then p.Kill()
            p.WaitForExit()
        Next
        Started.Clear()
        For Each d In Devices
            d.Close()
        Next
        Devices.Clear()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>Whether one of the form's workers still runs.</summary>
    Private Function Busy(f As Form) As Boolean
        Dim main = TryCast(f, WindowsApplication4.Form1)
        If main IsNot Nothing Then Return main.BackgroundWorker1.IsBusy OrElse main.BackgroundWorker2.IsBusy OrElse main.BackgroundWorker3.IsBusy
        Dim setup = TryCast(f, WindowsApplication4.Form4)
        Return setup IsNot Nothing AndAlso (setup.BackgroundWorker1.IsBusy OrElse setup.BackgroundWorker2.IsBusy)
    End Function

    ''' <summary>Answers every open message box with its first button (OK or Yes).</summary>
    Private Sub CloseBoxes(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                Boxes.Add(f.Text & "|" & Field(f, "msgbox_text"))
                CType(Field(f, "buttons"), Button())(0).PerformClick()
            End If
        Next
    End Sub

    ''' <summary>Pumps the UI thread until done() holds or the time runs out; returns done().</summary>
    Public Function Pump(done As Func(Of Boolean), Optional seconds As Double = 20) As Boolean
        Dim limit As DateTime = DateTime.Now.AddSeconds(seconds)
        While Not done() AndAlso DateTime.Now < limit
            Application.DoEvents()
            Thread.Sleep(20)
        End While
        Return done()
    End Function

    Public Function Field(target As Object, name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
    End Function

    Public Sub SetField(target As Object, name As String, value As Object)
        target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(target, value)
    End Sub

    Public Function Invoke(target As Object, name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(target, args)
    End Function

    ''' <summary>The text of entry n of a LANG file, as the forms show it.</summary>
    Public Function Lang(n As Integer, Optional langFile As String = "Japanese.txt") As String
        Return Mid(File.ReadAllLines(Path.Combine(Folder, "LANG", langFile))(n - 1), 13)
    End Function

    Public Function Saw(n As Integer) As Boolean
        Return Boxes.Any(Function(b) b.EndsWith("|" & Lang(n)))
    End Function

    ''' <summary>Sets config.txt values by key; the other lines stay as shipped.</summary>
    Public Sub Config(ParamArray pairs() As String)
        Dim lines = File.ReadAllLines("config.txt")
        For i = 0 To pairs.Length - 1 Step 2
            Dim key As String = pairs(i) & ":"
            Dim n As Integer = Array.FindIndex(lines, Function(l) l.StartsWith(key))
            lines(n) = key & pairs(i + 1)
        Next
        File.WriteAllLines("config.txt", lines)
    End Sub

    ''' <summary>The test's own link and times: stand-in ports, mail server and the given link.</summary>
    Public Sub LinkConfig(link As String, ParamArray pairs() As String)
        Config("COM-IP", link, "COMPORT", Path.Combine(Folder, "A"), "IPADDRESS", "127.0.0.1",
               "PORTNO", SensorPort.ToString(), "UDPPORTNO", LocalUdpPort.ToString(),
               "Mail_Port", SmtpPort.ToString(), "Mail_SMTP", "127.0.0.1")
        Config(pairs)
    End Sub

    ''' <summary>A 31-character reading: bed state, pulse, breath and six channel levels.</summary>
    Public Function Reading(bed As String, pulse As Integer, breath As Integer) As String
        Return bed & pulse.ToString("000") & breath.ToString("000") & "01F4000A0100020003000400"
    End Function

    ''' <summary>Starts socat's pty pair A-B in the folder and the stand-in on B with these readings.</summary>
    Public Sub Sensor(ParamArray readings() As String)
        File.WriteAllLines(Path.Combine(Folder, "readings.txt"), readings)
        Dim a As String = Path.Combine(Folder, "A"), b As String = Path.Combine(Folder, "B")
        Start("socat", "pty,raw,echo=0,link=" & a & " pty,raw,echo=0,link=" & b)
        If Not Pump(Function() File.Exists(a) AndAlso File.Exists(b), 10) Then Throw New Exception("socat made no pty pair")
        Dim stub As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SensorStub.exe")
        Start("mono", """" & stub & """ " & SensorPort & " " & b & " readings.txt")
        If Not Pump(Function() Answers(SensorPort), 20) Then Throw New Exception("the stand-in did not start")
    End Sub

    ''' <summary>
    ''' A UDP device of the test's own on 127.0.0.1:port: each datagram gets reply(command) back,
    ''' or nothing where that is Nothing.
    ''' </summary>
    Public Sub Device(port As Integer, reply As Func(Of String, String))
        Dim udp As New UdpClient(New Net.IPEndPoint(Net.IPAddress.Loopback, port))
        Devices.Add(udp)
        Dim t As New Thread(Sub()
                                Try
                                    Do
                                        Dim from As Net.IPEndPoint = Nothing
                                        Dim answer As String = reply(Encoding.ASCII.GetString(udp.Receive(from)))
                                        If answer IsNot Nothing Then udp.Send(Encoding.ASCII.GetBytes(answer), answer.Length, from)
                                    Loop
                                Catch ex As Exception
                                    ' Closed at the end of the test.
                                End Try
                            End Sub) With {.IsBackground = True}
        t.Start()
    End Sub

    ''' <summary>Starts Python's SMTP debugging server on loopback; Mails() is what it printed.</summary>
    Public Sub SmtpServer()
        Dim p = Start("python3", "-u -m smtpd -n -c DebuggingServer 127.0.0.1:" & SmtpPort, True)
        AddHandler p.OutputDataReceived, Sub(s, e)
                                             SyncLock Mail
                                                 Mail.AppendLine(e.Data)
                                             End SyncLock
                                         End Sub
        p.BeginOutputReadLine()
        If Not Pump(Function() Answers(SmtpPort), 20) Then Throw New Exception("the SMTP server did not start")
    End Sub

    ''' <summary>What the mail server printed: each line of each mail as a Python bytes literal.</summary>
    Public Function Mails() As String
        SyncLock Mail
            Return Mail.ToString()
        End SyncLock
    End Function

    ''' <summary>How many mails with this subject the server got.</summary>
    Public Function Mailed(subject As String) As Integer
        Dim line As String = "b'Subject: " & subject & "'"
        Return (Mails().Length - Mails().Replace(line, "").Length) \ line.Length
    End Function

    Private Function Answers(port As Integer) As Boolean
        Try
            Using c As New TcpClient("127.0.0.1", port)
                Return True
            End Using
        Catch ex As SocketException
            Return False
        End Try
    End Function

    Private Function Start(exe As String, args As String, Optional output As Boolean = False) As Process
        Dim info As New ProcessStartInfo(exe, args) With {.UseShellExecute = False, .RedirectStandardOutput = output, .WorkingDirectory = Folder}
        Dim p = Process.Start(info)
        Started.Add(p)
        Return p
    End Function

    ''' <summary>Form1 as the program starts it: created and shown, its load run.</summary>
    Public Function MainForm() As WindowsApplication4.Form1
        Dim f As New WindowsApplication4.Form1()
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Leaves Form1 by its exit button, which closes log.txt; returns the log.</summary>
    Public Function ExitAndLog(f As WindowsApplication4.Form1) As String
        f.Button3.PerformClick()
        Return File.ReadAllText("log.txt")
    End Function
End Module
