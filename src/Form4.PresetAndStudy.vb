' Configures and drives a link to a device, either a serial port at 57600 baud, 8 data bits, no
' parity and one stop bit, or UDP, chosen by RadioButton1 or RadioButton3. Button4_Click checks
' the chosen link and saves it through Config_write. Button6_Click checks it the same way, runs
' Study to step the device through the commands "W", "000", "G", "b" and "S", and then rereads the
' settings. Button5_Click sends a fixed command sequence over serial only. Before changing
' anything, each handler stops a live link, which it detects from Button2's caption, by calling
' teishi. All dialog texts and that caption check come from msg_String, which LangConfigCHK and
' Lang_set fill from language files.
Imports System.IO.Ports
Imports System.Text
Imports System.IO
Imports System.IO.Compression
Imports System.Threading
Imports System.Net.Sockets
Partial Public Class Form4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Button4_Click and Button6_Click set UDPPortNo, IPAddressText and Port_No from the UDP text
    ''' boxes, and only once every box has passed its checks.
    ''' </summary>
    Dim UDPPortNo As Integer
    Dim IPAddressText As String
    Dim Port_No As Integer
    ''' <summary>
    ''' Holds the language file name most recently passed to Lang_set.
    ''' </summary>
    Dim current_Lang As String

    ''' <summary>
    ''' Any failed check shows a message, focuses the control at fault and returns before
    ''' Config_write, so nothing is saved from a partly valid form.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim COM_System As String
        ' When Button2 shows msg_String(149) the link is live, so it is set back to msg_String(148),
        ' teishi runs and the serial port is closed before new settings are written.
        If Button2.Text = msg_String(149) Then
            Button2.Text = msg_String(148)
            teishi()
            If SerialPort1.IsOpen Then
                SerialPort1.Close()
            End If
        End If
        ' An empty ComboBox1, or one still showing the placeholder msg_String(146), counts as no
        ' port chosen. In this branch the port is only configured, not opened.
        If RadioButton1.Checked = True Then
            If ComboBox1.Text = "" Or ComboBox1.Text = msg_String(146) Then
                MsgBox(msg_String(151), MsgBoxStyle.OkOnly, msg_String(165))
                ComboBox1.Focus()
                Exit Sub 'COMポート名の設定がされていない
            Else
                COM_System = "SERIAL"
                ' Button5_Click and Button6_Click repeat this line setup, so any change to the
                ' serial format has to be made in all three places.
                SerialPort1.PortName = ComboBox1.Text           'COMポートの設定
                SerialPort1.BaudRate = 57600                    'ボーレートの設定
                SerialPort1.Parity = Parity.None
                SerialPort1.DataBits = 8
                SerialPort1.StopBits = StopBits.One
                SerialPort1.Handshake = Handshake.None
                SerialPort1.Encoding = Encoding.UTF8
            End If
        ElseIf RadioButton3.Checked = True Then
            ' Each of the four octet boxes is only tested for being empty. Its content is not
            ' checked for being a number or for its range.
            If TextBox5.Text = "" Then  'IP0
                MsgBox(msg_String(44), MsgBoxStyle.OkOnly, msg_String(77))
                TextBox5.Focus()
                Exit Sub
            End If
            If TextBox6.Text = "" Then  'IP1
                MsgBox(msg_String(44), MsgBoxStyle.OkOnly, msg_String(77))
                TextBox6.Focus()
                Exit Sub
            End If
            If TextBox7.Text = "" Then   'IP2
                MsgBox(msg_String(44), MsgBoxStyle.OkOnly, msg_String(77))
                TextBox7.Focus()
                Exit Sub
            End If
            If TextBox8.Text = "" Then   'IP3
                MsgBox(msg_String(44), MsgBoxStyle.OkOnly, msg_String(77))
                TextBox8.Focus()
                Exit Sub
            End If
            ' The port box is rejected when it is empty, still shows the placeholder
            ' msg_String(150), or is not numeric. VB's Or evaluates all three tests, which is
            ' harmless here.
            If TextBox9.Text = "" Or TextBox9.Text = msg_String(150) Or Not IsNumeric(TextBox9.Text) Then  'IP_Port
                MsgBox(msg_String(151), MsgBoxStyle.OkOnly, msg_String(77))
                TextBox9.Focus()
                Exit Sub
            End If
            If TextBox1.Text = "" Or TextBox1.Text = msg_String(152) Or Not IsNumeric(TextBox1.Text) Then    'UDP_PORT
                MsgBox(msg_String(152), MsgBoxStyle.OkOnly, msg_String(77))
                TextBox1.Focus()
                Exit Sub
            End If
            ' Both port boxes hold numbers here, so the implicit conversions do not throw.
            UDPPortNo = TextBox1.Text
            IPAddressText = TextBox5.Text + "." + TextBox6.Text + "." + TextBox7.Text + "." + TextBox8.Text
            Port_No = TextBox9.Text
            COM_System = "UDP"
        Else
            ' Neither mode radio button is checked, so there is no mode to save.
            MsgBox(msg_String(154), MsgBoxStyle.OkOnly, msg_String(77))
            RadioButton3.Focus()
            Exit Sub 'COMポート名の設定がされていない
        End If
        ' COM_System is always "SERIAL" or "UDP" here, because every path that leaves it unset has
        ' already exited.
        Config_write(COM_System)
        If RadioButton1.Checked = True Then
            SerialPort1.Close()
        ElseIf RadioButton3.Checked = True Then
        End If


    End Sub

    ''' <summary>
    ''' Serial-only: Cancel in the second dialog, or UDP mode, returns before the port is touched.
    ''' Unlike Button4_Click, ComboBox1 is not validated before it becomes the port name.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim i As Integer

        Dim txbuf As String
        Dim s As String

        MsgBox(msg_String(171), MsgBoxStyle.OkOnly, msg_String(172))

        Dim result As Integer = MsgBox(msg_String(173), MsgBoxStyle.OkCancel, msg_String(174))
        If result = MsgBoxResult.Cancel Then
            Exit Sub
        End If




        If RadioButton3.Checked = True Then
            MsgBox(msg_String(175), MsgBoxStyle.OkOnly, msg_String(104))
            Exit Sub
        End If
        ' A live link is stopped as in Button4_Click, but the port is closed only in serial mode
        ' and without an IsOpen check.
        If Button2.Text = msg_String(149) Then
            Button2.Text = msg_String(148)
            teishi()
            If RadioButton1.Checked = True Then
                SerialPort1.Close()
            End If
        End If

        SerialPort1.PortName = ComboBox1.Text           'COMポートの設定
        SerialPort1.BaudRate = 57600               'ボーレートの設定
        SerialPort1.Parity = Parity.None
        SerialPort1.DataBits = 8
        SerialPort1.StopBits = StopBits.One
        SerialPort1.Handshake = Handshake.None
        SerialPort1.Encoding = Encoding.UTF8

        ' Open sits outside any Try, so a missing or busy port raises its exception straight out
        ' of the click handler.
        SerialPort1.Open()       'シリアルポートを開く

        '強制的に1以外を返す
        txbuf = "W"
        ' Each reply from these first sends is stored in Return_X and overwritten without being
        ' checked. Only the replies inside the loop below decide the outcome.
        Return_X = Try_RS232C(txbuf)
        txbuf = "020"
        Return_X = Try_RS232C(txbuf)
        txbuf = "P"
        Return_X = Try_RS232C(txbuf)
        s = "100001010100003010100005005030000030"
        Return_X = Try_RS232C(txbuf)
        txbuf = s
        Return_X = Try_RS232C(txbuf)
        txbuf = "g"
        Return_X = "2"
        Return_X = Try_RS232C(txbuf)
        ' This last string ends with a carriage return, unlike the earlier ones. It is sent once
        ' here and then up to 50 more times in the loop.
        s = "00111281281251250100100400400750800750800000" & vbCr
        txbuf = s
        Return_X = Try_RS232C(txbuf)
        ' A reply made of one to six "1" characters shows message 109, closes the port and ends.
        ' If 50 sends pass without such a reply, the port is closed and message 106 is shown.
        For i = 0 To 49
            Return_X = Try_RS232C(txbuf)
            If Return_X = "1" Or Return_X = "11" Or Return_X = "111" Or Return_X = "1111" Or Return_X = "11111" Or Return_X = "111111" Then
                MsgBox(msg_String(109), MsgBoxStyle.OkOnly, "")           'IDが7以上
                SerialPort1.Close()
                Exit Sub
            End If
        Next
        SerialPort1.Close()


        MsgBox(msg_String(106), MsgBoxStyle.OkOnly, msg_String(107))



    End Sub

    ''' <summary>
    ''' After a Yes, this validates like Button4_Click, with different message texts and without
    ''' focusing the port boxes on failure, then runs Study and Config_read for the same mode.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim COM_System As String
        Dim res As Long
        res = MsgBox(msg_String(176), MsgBoxStyle.YesNo, msg_String(177))
        Select Case res
            Case MsgBoxResult.Yes
                MsgBox(msg_String(178))
            Case MsgBoxResult.No
                Exit Sub
            Case Else

        End Select


        If Button2.Text = msg_String(149) Then
            Button2.Text = msg_String(148)
            teishi()
            If SerialPort1.IsOpen Then
                SerialPort1.Close()
            End If
        End If

        If RadioButton1.Checked = True Then
            If ComboBox1.Text = "" Or ComboBox1.Text = msg_String(146) Then
                MsgBox(msg_String(147), MsgBoxStyle.OkOnly, msg_String(78))
                ComboBox1.Focus()
                Exit Sub 'COMポート名の設定がされていない
            Else
                COM_System = "SERIAL"
                SerialPort1.PortName = ComboBox1.Text           'COMポートの設定
                SerialPort1.BaudRate = 57600                    'ボーレートの設定
                SerialPort1.Parity = Parity.None
                SerialPort1.DataBits = 8
                SerialPort1.StopBits = StopBits.One
                SerialPort1.Handshake = Handshake.None
                SerialPort1.Encoding = Encoding.UTF8
            End If
        ElseIf RadioButton3.Checked = True Then
            If TextBox5.Text = "" Then  'IP0
                MsgBox(msg_String(185), MsgBoxStyle.OkOnly, msg_String(78))
                TextBox5.Focus()
                Exit Sub
            End If
            If TextBox6.Text = "" Then  'IP1
                MsgBox(msg_String(185), MsgBoxStyle.OkOnly, msg_String(78))
                TextBox6.Focus()
                Exit Sub
            End If
            If TextBox7.Text = "" Then   'IP2
                MsgBox(msg_String(185), MsgBoxStyle.OkOnly, msg_String(78))
                TextBox7.Focus()
                Exit Sub
            End If
            If TextBox8.Text = "" Then   'IP3
                MsgBox(msg_String(185), MsgBoxStyle.OkOnly, msg_String(78))
                TextBox8.Focus()
                Exit Sub
            End If
            If TextBox9.Text = "" Or TextBox9.Text = msg_String(150) Or Not IsNumeric(TextBox9.Text) Then  'IP_Port
                MsgBox(msg_String(151), MsgBoxStyle.OkOnly, msg_String(78))
                Exit Sub
            End If
            If TextBox1.Text = "" Or TextBox1.Text = msg_String(152) Or Not IsNumeric(TextBox1.Text) Then    'UDP_PORT
                MsgBox(msg_String(153), MsgBoxStyle.OkOnly, msg_String(78))
                Exit Sub
            End If
            UDPPortNo = TextBox1.Text
            IPAddressText = TextBox5.Text + "." + TextBox6.Text + "." + TextBox7.Text + "." + TextBox8.Text
            Port_No = TextBox9.Text
            COM_System = "UDP"
        Else
            MsgBox(msg_String(154), MsgBoxStyle.OkOnly, msg_String(77))
            RadioButton3.Focus()
            Exit Sub 'COMポート名の設定がされていない
        End If
        ' Study's result is discarded. Config_read below runs whether Study finished, failed or
        ' exited early, and after a successful study Config_read has already run once inside
        ' Study.
        Study(COM_System)


        Config_read(COM_System)
        ' In serial mode this close also covers Study's early failure exit at the "b" step, where
        ' the port is left open.
        If RadioButton1.Checked = True Then
            SerialPort1.Close()
        ElseIf RadioButton3.Checked = True Then
        End If


    End Sub

    ''' <summary>
    ''' Study never assigns its own result, so it returns Nothing. A failed Open is logged and exits
    ''' before any control is hidden. A port that is already open only triggers message 155, and the
    ''' sequence continues on it. The UDP branch opens nothing.
    ''' </summary>
    Public Function Study(ByVal COM_System) As String
        If COM_System = "SERIAL" Then
            Try
                If SerialPort1.IsOpen = False Then
                    SerialPort1.Open()  'シリアルポートが開いていない場合
                Else
                    MsgBox(msg_String(155), MsgBoxStyle.OkOnly, msg_String(43))   'すでにシリアルポートは開かれている
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, msg_String(41), MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Appends one UTF-8 line to System.log in the current working directory, holding
                ' the current time followed by message 179.
                Dim log As New System.IO.StreamWriter(".\System.log", True, System.Text.Encoding.GetEncoding("utf-8"))
                log.Write(System.DateTime.Now + msg_String(179) + ControlChars.CrLf)
                log.Close()
                Exit Function
            End Try
        ElseIf COM_System = "UDP" Then

        End If
        ' Once the port is open, the buttons and radio buttons stay hidden until one of the
        ' finishing branches below shows them again.
        Button1.Visible = False
        Button2.Visible = False
        Button3.Visible = False
        Button4.Visible = False
        Button5.Visible = False
        RadioButton1.Visible = False
        RadioButton3.Visible = False


        Dim txbuf As String

        'えらぶからエラーもどってくるはず

        Return_X = "2"
        ' Return_X is preset to "2" just above, so this loop sends "W" at least once, whatever an
        ' earlier call left in Return_X.
        txbuf = "W"


        ' Only "0" or "1" ends this loop; any other reply resends "W", 60 times at most. A sensor
        ' that does not answer then fails at "b" below.
        cnt = 0
        While Return_X <> "0" And Return_X <> "1" And cnt < 60
            cnt = cnt + 1
            If COM_System = "SERIAL" Then
                Return_X = Try_RS232C(txbuf)
            ElseIf COM_System = "UDP" Then
                Return_X = Try_UDP(txbuf)
            End If
        End While

        '0か1が返ってきたら終了

        '書き込み準備
        txbuf = "000"
        '返ってきた応答は無視
        Return_X = "2"


        ' "000" is resent until the reply is "0", "1" or "111", 60 times at most.
        cnt = 0
        ' The "2" preset above forces at least one "000" send. The ending reply is not checked
        ' afterwards, so the sequence moves on to "G" even after 60 failed tries.
        While Return_X <> "0" And Return_X <> "111" And Return_X <> "1" And cnt < 60
            cnt = cnt + 1
            If COM_System = "SERIAL" Then
                Return_X = Try_RS232C(txbuf)
            ElseIf COM_System = "UDP" Then
                Return_X = Try_UDP(txbuf)
            End If
        End While

        '書き込みスタート
        txbuf = "G"
        ' "G" is sent once, and its reply is overwritten with "2" straight away, so it never
        ' affects the steps that follow.
        If COM_System = "SERIAL" Then
            Return_X = Try_RS232C(txbuf)
        ElseIf COM_System = "UDP" Then
            Return_X = Try_UDP(txbuf)
        End If
        Return_X = "2"


        ' While the reply is exactly "2", "b" is resent once a second with no count limit. The
        ' calling thread waits for as long as the device keeps answering "2".
        txbuf = "b"
        If COM_System = "SERIAL" Then
            Return_X = Try_RS232C(txbuf)
        ElseIf COM_System = "UDP" Then
            Return_X = Try_UDP(txbuf)
        End If
        While Return_X = "2"

            If COM_System = "SERIAL" Then
                Return_X = Try_RS232C(txbuf)
            ElseIf COM_System = "UDP" Then
                Return_X = Try_UDP(txbuf)
            End If
            System.Threading.Thread.Sleep(1000) '時間待ち
        End While
        ' Only "3", "1" or "4" lets the sequence go on to "S". Any other reply, such as "0" or an
        ' empty one, restores the controls, shows message 180 and exits with the serial port still
        ' open.
        If Return_X = "3" Or Return_X = "1" Or Return_X = "4" Then
            '4が来たら、フラグクリアして、始めからやり直し、2がきたらそこでやり直し（次の周回）
        Else
            Button1.Visible = True
            Button2.Visible = True
            Button3.Visible = True
            Button4.Visible = True
            Button5.Visible = True
            RadioButton1.Visible = True
            RadioButton3.Visible = True
            MsgBox(msg_String(180), MsgBoxStyle.OkOnly, msg_String(181))
            Exit Function
        End If
        ' Resetting to "2" makes the "S" loop send at least once, even when "b" was answered with
        ' "1", which would otherwise end that loop at once.
        Return_X = "2"
        ' "S" is resent until the reply is "0" or "1", 60 times at most.
        cnt = 0
        While (Return_X <> "0" And Return_X <> "1" And cnt < 60)
            cnt = cnt + 1
            txbuf = "S"
            If COM_System = "SERIAL" Then
                Return_X = Try_RS232C(txbuf)
            ElseIf COM_System = "UDP" Then
                Return_X = Try_UDP(txbuf)
            End If
        End While
        ' Any reply but "1" restores the controls and shows message 180; "1" closes the port,
        ' rereads the settings and shows message 183.
        If Return_X <> "1" Then
            Button1.Visible = True
            Button2.Visible = True
            Button3.Visible = True
            Button4.Visible = True
            Button5.Visible = True
            RadioButton1.Visible = True
            RadioButton3.Visible = True
            MsgBox(msg_String(180), MsgBoxStyle.OkOnly, msg_String(181))

        Else
            ' Waits half a second before closing the port after the device has confirmed "S".
            System.Threading.Thread.Sleep(500)
            If COM_System = "SERIAL" Then
                Try
                    If SerialPort1.IsOpen = True Then
                        SerialPort1.Close()
                    Else
                        ' If the port is already closed, message 66 is shown and the success path
                        ' still goes on to Config_read.
                        MsgBox(msg_String(66), MsgBoxStyle.OkOnly, msg_String(43))
                    End If
                Catch ex As Exception
                    'ロギング
                    MessageBox.Show(ex.Message, msg_String(41), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Dim log As New System.IO.StreamWriter(".\System.log", True, System.Text.Encoding.GetEncoding("utf-8"))
                    log.Write(System.DateTime.Now + msg_String(182) + ControlChars.CrLf)
                    log.Close()
                    Exit Function
                End Try
            End If


            ' Rereads the settings for the same mode. Button6_Click calls Config_read again after
            ' Study returns.
            Config_read(COM_System)
            Button1.Visible = True
            Button2.Visible = True
            Button3.Visible = True
            Button4.Visible = True
            Button5.Visible = True
            RadioButton1.Visible = True
            RadioButton3.Visible = True
            MsgBox(msg_String(183), MsgBoxStyle.OkOnly, msg_String(184))

        End If


    End Function

    ''' <summary>
    ''' Reads the current language choice from currentlang.txt in the working directory and loads
    ''' that language's texts through Lang_set.
    ''' </summary>
    Function LangConfigCHK()
        Dim FileName, temp As String

        Dim sr As New System.IO.StreamReader(".\currentlang.txt", _
                System.Text.Encoding.UTF8)

        Dim language() As String
        Dim languageA() As String
        Dim line As String = String.Empty
        'ファイルを読み込む
        temp = sr.ReadLine()
        ' With "CurretLANG:" removed, the first line is split on commas, and its second field
        ' names the language file, e.g. "CurretLANG:A,B.txt" gives "B.txt". A first line without a
        ' comma makes language(1) throw, and an empty file leaves temp as Nothing, so Replace
        ' throws.
        temp = temp.Replace("CurretLANG:", "")
        language = temp.Split(",")


        ' line starts as an empty string rather than Nothing, so the loop is entered. It then
        ' reads until an empty line or the end of the file, because VB's = treats Nothing from
        ' ReadLine as equal to "".
        While IsNothing(line) = False
            line = sr.ReadLine()
            If line = "" Or line = vbCrLf Then
                Exit While
            End If
            languageA = line.Split(",")
            FileName = languageA(0)


        End While

        sr.Close()
        Lang_set(language(1))
    End Function

    ''' <summary>
    ''' Loads LANG\filename and stores line n in msg_String(n), starting at 1, so index 0 is never
    ''' written. Messages are numbered by line order, so inserting a line shifts every later message
    ''' number used by this form. Returns 0.
    ''' </summary>
    Function Lang_set(ByVal filename As String)

        Dim line As String
        Dim counter As Integer

        current_Lang = filename
        Dim sr As New System.IO.StreamReader(".\LANG\" + filename, System.Text.Encoding.UTF8)
        'ファイルを読み込む
        counter = 1
        ' Peek returns -1 only at the end of the stream, so every line, including blank ones,
        ' takes a slot.
        While sr.Peek() >= 0 '文字数チェック
            line = sr.ReadLine()
            ' Mid(line, 10) drops the first nine characters, e.g. "123456789Text" gives "Text"; a
            ' line shorter than ten characters gives "".
            msg_String(counter) = Mid(line, 10)
            counter = counter + 1
        End While
        sr.Close()


        Return (0)
    End Function

End Class
