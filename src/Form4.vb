' Runs a live trace from a device reached either over a serial port or over UDP, and plots each
' reading on a grid in PictureBox1. Button2 checks the chosen link, starts BackgroundWorker1
' (serial) or BackgroundWorker2 (UDP) and redraws the grid; pressing it again, or Button1, calls
' teishi to cancel and wait before the port is closed. Each worker sends W020 once, then sends 4
' every 50 ms, stores the reply in Return_X and calls ReportProgress. The ProgressChanged handler,
' on the UI thread, reads Return_X and draws one red segment onward from the point kept in x_after
' and y_after.
Imports System.Threading
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Text
Imports System.Drawing
Imports System.Net.Sockets
Imports Microsoft.Win32
Imports System.IO.Ports

Partial Public Class Form4
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox30 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox31 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox32 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox33 As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents TextBox35 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox34 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TextBox38 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox36 As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextBox39 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox37 As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    ''' <summary>
    ''' The trace's last segment: the _before pair is where it started and the _after pair where it
    ''' ended, so the next reading draws on from the _after point.
    ''' </summary>
    Dim x_before As Integer
    Dim y_before As Integer
    Dim x_after As Integer
    Dim y_after As Integer

    ''' <summary>
    ''' Stops any running worker before closing the port, so no worker is left reading or writing a
    ''' closed SerialPort1; the form then closes.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        teishi()
        If RadioButton1.Checked = True Then
            SerialPort1.Close()
        End If

        Me.Close()

    End Sub

    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        LangConfigCHK()


        visibleset()


        ' Load runs once per form instance, so each LostFocus handler is attached once; attaching
        ' it again would make it run twice per event.
        AddHandler TextBox4.LostFocus, AddressOf Me.TextBox4_LostFocus
        AddHandler TextBox12.LostFocus, AddressOf Me.TextBox12_LostFocus
        AddHandler TextBox16.LostFocus, AddressOf Me.TextBox16_LostFocus
        AddHandler TextBox20.LostFocus, AddressOf Me.TextBox20_LostFocus
        AddHandler TextBox24.LostFocus, AddressOf Me.TextBox24_LostFocus
        AddHandler TextBox28.LostFocus, AddressOf Me.TextBox28_LostFocus
        Dim g As Graphics = PictureBox1.CreateGraphics() '作成

        ' For the first run after load, the first segment goes from (0, 2) to (10, y of the first
        ' reading); later runs go on from wherever the last trace ended.
        x_before = 1
        y_before = 1
        x_after = 0
        y_after = 2

    End Sub

    ''' <summary>
    ''' RadioButton1 chooses serial and RadioButton3 UDP; with neither checked the click only shows
    ''' msg_String(154). The button caption holds the run state: msg_String(148) starts a run and
    ''' switches it to msg_String(149), while any other caption stops the run.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If RadioButton1.Checked = True Then

            ' An empty combo or the msg_String(146) text leaves no usable name for
            ' SerialPort1.PortName, so nothing starts.
            If ComboBox1.Text = "" Or ComboBox1.Text = msg_String(146) Then 'USBの選択が無い場合


                MsgBox(msg_String(147), , msg_String(78))

                Exit Sub

            End If

            If Button2.Text = msg_String(148) Then


                Button2.Text = msg_String(149)
                cnt = 0

                ' The port is opened inside the worker, not here, after SERIAL_TSUSHIN has set its
                ' parameters.
                SERIAL_TSUSHIN()


            Else


                Button2.Text = msg_String(148)
                cnt = 0
                ' teishi returns once the worker has ended, so the port is closed after its last use.
                teishi()
                If RadioButton1.Checked = True Then
                    SerialPort1.Close()
                End If
                Exit Sub


            End If

        ElseIf RadioButton3.Checked = True Then
            ' Each of the four address boxes must be non-empty; their content is not checked
            ' further before being joined with dots below.
            If TextBox5.Text = "" Then
                MsgBox(msg_String(185), , msg_String(78))
                Exit Sub
            End If
            If TextBox6.Text = "" Then
                MsgBox(msg_String(185), , msg_String(78))
                Exit Sub
            End If
            If TextBox7.Text = "" Then
                MsgBox(msg_String(185), , msg_String(78))
                Exit Sub
            End If
            If TextBox8.Text = "" Then
                MsgBox(msg_String(185), , msg_String(78))
                Exit Sub
            End If
            ' TextBox9 holds the remote port and TextBox1 the local port Try_UDP binds to; both
            ' must be numeric and differ from the msg_String(150) and msg_String(152) texts.
            If TextBox9.Text = "" Or TextBox9.Text = msg_String(150) Or Not IsNumeric(TextBox9.Text) Then
                MsgBox(msg_String(151), , msg_String(78))
                Exit Sub
            End If
            If TextBox1.Text = "" Or TextBox1.Text = msg_String(152) Or Not IsNumeric(TextBox1.Text) Then
                MsgBox(msg_String(153), , msg_String(78))
                Exit Sub
            End If
            UDPPortNo = TextBox1.Text
            IPAddressText = TextBox5.Text & "." & TextBox6.Text & "." & TextBox7.Text & "." & TextBox8.Text
            Port_No = TextBox9.Text

            If Button2.Text = msg_String(148) Then

                Button2.Text = msg_String(149)
                cnt = 0
                UDP_TSUSHIN()


            Else


                Button2.Text = msg_String(148)
                cnt = 0
                teishi()
                ' A serial run started before the UDP option was chosen is closed too.
                If SerialPort1.IsOpen Then
                    SerialPort1.Close()
                End If
                Exit Sub

            End If

        Else
            MsgBox(msg_String(154), , msg_String(78))
            Exit Sub
        End If

        ' Me.Refresh repaints the form and PictureBox1, erasing any trace drawn with
        ' CreateGraphics in an earlier run, before the grid is drawn again. Such drawing is not
        ' kept, so any later repaint also wipes grid and trace.
        Dim g As Graphics = PictureBox1.CreateGraphics() '作成
        Me.Refresh()

        ' An 850 by 800 frame, with rows every 80 px (20 beats each at 4 px a beat) and columns
        ' every 120 px.
        g.DrawLine(System.Drawing.Pens.Black, 0, 0, 850, 0)
        g.DrawLine(System.Drawing.Pens.Black, 850, 0, 850, 800)
        g.DrawLine(System.Drawing.Pens.Black, 0, 0, 0, 800)
        g.DrawLine(System.Drawing.Pens.Black, 0, 800, 850, 800)

        g.DrawLine(System.Drawing.Pens.Black, 0, 80, 850, 80)

        g.DrawLine(System.Drawing.Pens.Black, 0, 160, 850, 160)
        g.DrawLine(System.Drawing.Pens.Black, 0, 240, 850, 240)
        g.DrawLine(System.Drawing.Pens.Black, 0, 320, 850, 320)
        g.DrawLine(System.Drawing.Pens.Black, 0, 400, 850, 400)
        g.DrawLine(System.Drawing.Pens.Black, 0, 480, 850, 480)
        g.DrawLine(System.Drawing.Pens.Black, 0, 560, 850, 560)
        g.DrawLine(System.Drawing.Pens.Black, 0, 640, 850, 640)
        g.DrawLine(System.Drawing.Pens.Black, 0, 720, 850, 720)
        g.DrawLine(System.Drawing.Pens.Black, 120, 0, 120, 800)
        g.DrawLine(System.Drawing.Pens.Black, 240, 0, 240, 800)
        g.DrawLine(System.Drawing.Pens.Black, 360, 0, 360, 800)
        g.DrawLine(System.Drawing.Pens.Black, 480, 0, 480, 800)
        g.DrawLine(System.Drawing.Pens.Black, 600, 0, 600, 800)
        g.DrawLine(System.Drawing.Pens.Black, 720, 0, 720, 800)
        g.DrawLine(System.Drawing.Pens.Black, 840, 0, 840, 800)
        g.DrawLine(System.Drawing.Pens.Black, 960, 0, 960, 800)
        g.DrawLine(System.Drawing.Pens.Black, 1080, 0, 1080, 800)
        ' The Graphics from CreateGraphics holds a device context, so it is disposed as soon as
        ' drawing ends.
        g.Dispose()

    End Sub
    ''' <summary>
    ''' Requests cancellation, then waits until the workers have ended, so no worker is inside a
    ''' read or write when this returns. The form is disabled meanwhile, so no click starts one.
    ''' </summary>
    Public Function teishi()

        ' CancelAsync only sets CancellationPending; each DoWork loop sees it on its next pass,
        ' after any serial poll or UDP wait in progress, so a stop can take more than a second.
        If BackgroundWorker1.IsBusy Then

            BackgroundWorker1.CancelAsync()
        End If

        If BackgroundWorker2.IsBusy Then

            BackgroundWorker2.CancelAsync()
        End If
        ' DoEvents keeps the UI thread pumping messages while waiting; IsBusy turns false only
        ' when the worker's completion is delivered on this thread, so a wait that blocked the
        ' thread would never end.
        Do While BackgroundWorker1.IsBusy Or BackgroundWorker2.IsBusy
            Me.Enabled = False
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        Me.Enabled = True


    End Function
    ''' <summary>
    ''' Sends com as text and returns Try_Read's result. A write error is shown and the read still
    ''' runs, so the caller gets whatever the buffer holds or the msg_String(42) text. Replies to p
    ''' and M get an extra 50 ms before polling starts; W020 and 4 are polled at once.
    ''' </summary>
    Public Function Try_RS232C(ByVal com) As String
        Dim str As String
        str = com


        Try

            SerialPort1.Write(str)
        Catch ex As Exception

            MsgBox(ex.Message)
        End Try

        If com = "p" Or com = "M" Then

            Thread.Sleep(50)

        End If
        Return Try_Read()
    End Function
    Public Function SERIAL_TSUSHIN()

        ' Fixed 57600 baud, 8 data bits, no parity, one stop bit, no handshake; PortName can only
        ' be set while the port is closed, which is why this runs before the worker opens it.
        SerialPort1.PortName = ComboBox1.Text    '通信ポート名を設定する
        SerialPort1.BaudRate = 57600    '通信速度の設定 
        SerialPort1.Parity = IO.Ports.Parity.None    'パリティチェック
        SerialPort1.DataBits = 8    'データビット長
        SerialPort1.StopBits = IO.Ports.StopBits.One    'ストップビット長 
        SerialPort1.Handshake = IO.Ports.Handshake.None    'ハンドシェイク
        SerialPort1.Encoding = System.Text.Encoding.UTF8    'エンコーディング

        ' Both flags must be set before RunWorkerAsync: ReportProgress throws without the first
        ' and CancelAsync throws without the second.
        BackgroundWorker1.WorkerReportsProgress = True
        BackgroundWorker1.WorkerSupportsCancellation = True

        BackgroundWorker1.RunWorkerAsync()

    End Function
    Public Function UDP_TSUSHIN()


        ' Same flags as the serial worker, needed by ReportProgress and by teishi's CancelAsync.
        BackgroundWorker2.WorkerReportsProgress = True
        BackgroundWorker2.WorkerSupportsCancellation = True

        BackgroundWorker2.RunWorkerAsync()

    End Function

    ''' <summary>
    ''' Polls the receive buffer up to 100 times, 10 ms apart, so about 1 s at most. Returns the
    ''' first non-empty chunk, which may hold only part of a reply. A read error is shown once and
    ''' returns "".
    ''' </summary>
    Public Function Try_Read() As String

        For i = 0 To 99
            Try
                Dim ret As String = SerialPort1.ReadExisting() 'シリアルポートの受信バッファにある文字を返す。

                If ret <> "" Then
                    Return ret
                End If
            Catch ex As Exception 'シリアルポートが開かれていないときなどに例外がスローされる。
                MsgBox(ex.Message)
                Return ""
            End Try
            ' On the last pass the msg_String(42) text is returned, so a silent device yields that
            ' text rather than an empty string; ProgressChanged draws nothing for it unless it is
            ' 31 characters long.
            If i = 99 Then
                Return msg_String(42)
            End If
            Threading.Thread.Sleep(10)
        Next


        Return msg_String(43)
    End Function
    ''' <summary>
    ''' Form1.Try_UDP with Form4's ports. Every message waits for its reply, "000" too, 1 s at most;
    ''' with no reply by then it returns the msg_String(42) text.
    ''' </summary>
    Public Function Try_UDP(ByVal sendMsg) As String
        Dim enc As System.Text.Encoding = System.Text.Encoding.ASCII
        ' A new socket is bound to the local port for each message and closed after, so a reply
        ' arriving after the 1 s timeout is lost. If the port is already held, the constructor
        ' throws outside the Try and the worker ends with that error.
        Dim udpc As New UdpClient(UDPPortNo)
        Dim destep As Net.IPEndPoint = Nothing
        Dim arrByteWrite() As Byte = enc.GetBytes(sendMsg)
        Dim strResReadData As String = msg_String(42)

        udpc.Client.ReceiveTimeout = 1000
        udpc.Send(arrByteWrite, arrByteWrite.Length, IPAddressText, Port_No)
        Try
            ' Only a SocketException, such as the receive timeout, is caught; it leaves the
            ' msg_String(42) text in place.
            strResReadData = enc.GetString(udpc.Receive(destep))
        Catch ex As SocketException
        End Try
        udpc.Close()
        Return strResReadData
    End Function
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork


        Try

            ' If the port is already open a message is shown and the run carries on with the open
            ' port.
            If SerialPort1.IsOpen = False Then
                SerialPort1.Open() 'ポートが開いてない場合、オープンする
            Else
                MsgBox(msg_String(44), , msg_String(43))

            End If

        Catch ex As Exception
            ' On open failure the worker ends without sending; Button2's caption stays
            ' msg_String(149), so the next click takes the stop branch.
            System.Windows.Forms.MessageBox.Show(ex.Message, msg_String(43), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        Dim Com As String
        Com = "W020"
        Return_X = Try_RS232C(Com)

        ' This cnt is local and never changes, so the loop ends only through the cancellation
        ' check.
        Dim cnt As Integer = 0
        Do Until cnt = 1
            If BackgroundWorker1.CancellationPending = True Then
                e.Cancel = True
                Exit Sub
            End If
            Com = "4"
            Return_X = Try_RS232C(Com)


            ' ReportProgress hands Return_X to the UI thread; with the 50 ms sleep below, points
            ' come about every 50 ms plus the reply time.
            BackgroundWorker1.ReportProgress(0)

            Thread.Sleep(50)
        Loop


    End Sub

    ''' <summary>
    ''' UDP twin of BackgroundWorker1_DoWork.
    ''' </summary>
    Private Sub BackgroundWorker2_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        ' Any exception thrown by Try_UDP ends this loop and reaches the completion handler below
        ' as e.Error.
        Return_X = Try_UDP("W020")
        Do
            If BackgroundWorker2.CancellationPending = True Then
                e.Cancel = True
                Exit Sub
            End If
            Return_X = Try_UDP("4")
            BackgroundWorker2.ReportProgress(0)

            Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>
    ''' Only the UDP worker has this handler; a cancelled run has e.Error set to Nothing, so
    ''' stopping shows nothing.
    ''' </summary>
    Private Sub BackgroundWorker2_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        ' 例外が発生していたら
        If Not e.Error Is Nothing Then
            MsgBox(e.Error.Message, , msg_String(93))
        End If
    End Sub

    ''' <summary>
    ''' Draws the next piece of the live trace over the grid when Return_X is a 31-character
    ''' reading: y from its pulse (characters 2 to 4), 4 px a beat up from the grid's bottom at 800,
    ''' x on 10 px steps, back to 0 past the grid's 850. Other replies draw nothing.
    ''' </summary>
    Private Sub BackgroundWorker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged, BackgroundWorker2.ProgressChanged
        ' A worked reading: if characters 2 to 4 are 072, y is 800 - 72*4 = 512; a value of 200
        ' puts y at 0, the top edge, and larger values draw above the grid.
        If Return_X.Length <> 31 Then
            Exit Sub
        End If
        ' Wrap: once x has reached 850 the next segment starts at (0, last y) and ends at (10, new
        ' y), drawing over the earlier trace without clearing it.
        If x_after >= 850 Then
            x_after = 0
        End If
        x_before = x_after
        y_before = y_after
        x_after = x_after + 10
        y_after = 800 - CInt(Return_X.Substring(1, 3)) * 4

        Dim g As Graphics = PictureBox1.CreateGraphics()
        g.DrawLine(System.Drawing.Pens.Red, x_before, y_before, x_after, y_after)
        g.Dispose()
    End Sub



End Class
