' Reads a controller's settings over either a serial port or UDP and shows them on the form.
' Button3_Click checks the connection inputs, sets up SerialPort1 or the UDP address fields, and
' then calls Config_read. Config_read sends a fixed command sequence through Try_RS232C or Try_UDP
' and polls until it gets a 64-character reply to "p" and an 88-character reply to "M". It then
' slices those replies into text boxes and sliders. Replies pass through the form-level Return_X
' field, which config_read_err also overwrites; steps are appended to configlog.txt through logput
' and failures to System.log, and each TrackBar mirrors a text box in half steps from 0 to 10.
Imports System.IO
Imports System.Text
Imports System.IO.Ports
Imports System.Threading

Partial Public Class Form4
    Inherits System.Windows.Forms.Form

    '-----------------------------------------------------------------------------
    ' 関数名   : Config_read
    ' 機能概要 : 設定読込
    ' 返値     : String
    ' 機能説明 :
    ' 備考     : なし
    '-----------------------------------------------------------------------------
    Public Function Config_read(COM_System) As String
        ' COM_System is untyped and compared with "SERIAL" and "UDP". The "p" loop sends through
        ' Try_UDP for any value other than "SERIAL". No path has a Return statement, so the
        ' function yields Nothing; progress shows only on the form and in the logs.
        Dim Set_Cmd As String
        Dim dec_set As Single
        Dim int_set As Single

        logput(System.DateTime.Now + "," + msg_String(186) + ",")

        If COM_System = "SERIAL" Then
            Try
                ' Open is called only when the port is closed. If it is already open, a message is
                ' shown and reading continues on that open port.
                With SerialPort1 '紐づけたコントロール名をいれる
                    '接続していなければ接続
                    If .IsOpen = False Then

                        .Open()

                    Else
                        MsgBox(msg_String(155), , msg_String(43))
                    End If
                End With

            Catch ex As Exception
                ' When opening fails, the function returns before any command is sent, so the form
                ' keeps its previous values.
                MessageBox.Show(ex.Message, msg_String(104), MessageBoxButtons.OK, MessageBoxIcon.Error)
                'Ethanetログ保存

                Dim sw8 As New IO.StreamWriter(".\System.log", True, System.Text.Encoding.GetEncoding("utf-8"))
                sw8.Write(System.DateTime.Now + msg_String(156) + vbCrLf)
                sw8.Close()
                Exit Function

            End Try
        ElseIf COM_System = "UDP" Then

        End If


        ' "2" primes the shared reply so it matches neither "0" nor "1" before the first reply
        ' arrives.
        Return_X = "2"
        Set_Cmd = "0"

        If COM_System = "SERIAL" Then
            Return_X = Try_RS232C(Set_Cmd)
        ElseIf COM_System = "UDP" Then
            Return_X = Try_UDP(Set_Cmd)
        End If
        logput(System.DateTime.Now + "," + Return_X + ", Config_read ," + Set_Cmd)

        ' The reply to "W020" is neither logged nor checked; the next send overwrites it.
        Set_Cmd = "W020"
        Return_X = "2"

        If COM_System = "SERIAL" Then
            Return_X = Try_RS232C(Set_Cmd)
        ElseIf COM_System = "UDP" Then
            Return_X = Try_UDP(Set_Cmd)
        End If

        Set_Cmd = "020"
        Return_X = "2"

        If COM_System = "SERIAL" Then
            Return_X = Try_RS232C(Set_Cmd)
        ElseIf COM_System = "UDP" Then
            Return_X = Try_UDP(Set_Cmd)
        End If

        '応答があるまで待つ
        While (Return_X <> "0" And Return_X <> "1")
            ' The body ends by forcing Return_X to "0", so the loop runs at most once. It runs
            ' only when the first "020" reply is neither "0" nor "1"; then it re-sends "020", logs
            ' the reply and sends "0".
            If COM_System = "SERIAL" Then
                Return_X = Try_RS232C(Set_Cmd)
            ElseIf COM_System = "UDP" Then
                Return_X = Try_UDP(Set_Cmd)
            End If
            logput(System.DateTime.Now + "," + Return_X + ", Config_read ," + Set_Cmd)
            If COM_System = "SERIAL" Then
                Return_X = Try_RS232C("0")
            ElseIf COM_System = "UDP" Then
                Return_X = Try_UDP("0")
            End If

            Return_X = "0"

        End While

        Return_X = "2"
        Set_Cmd = "p"

        ' cnt is a form-level counter. Visual Basic names ignore case, so the Cnt used for the "M"
        ' loop is the same variable and is reset there.
        cnt = 0

        While (Return_X.Length <> 64)

            ' A reply of any other length, including an empty one, counts as a failed try. The
            ' 121st pass gives up before sending, so "p" goes out at most 120 times.
            cnt = cnt + 1

            If cnt > 120 Then

                MsgBox(msg_String(157) + "120", , msg_String(158))
                logput(System.DateTime.Now + "," + Return_X + ", Config_read ," + Set_Cmd)

                '異常終了
                Dim sw8 As New IO.StreamWriter(".\Err.ini", True, System.Text.Encoding.GetEncoding("utf-8"))
                ' The last unusable reply is appended raw to Err.ini, then a failure line goes to
                ' System.log.
                sw8.Write(Return_X + vbCrLf)
                sw8.Close()
                'Ethanetログ保存
                sw8 = New IO.StreamWriter(".\System.log", True, System.Text.Encoding.GetEncoding("utf-8"))
                sw8.Write(System.DateTime.Now + msg_String(159) + vbCrLf)
                sw8.Close()
                If COM_System = "SERIAL" Then
                    SerialPort1.Close()
                End If

                Exit Function

            End If

            If COM_System = "SERIAL" Then
                Return_X = Try_RS232C(Set_Cmd)
            Else
                Return_X = Try_UDP(Set_Cmd)
            End If
            logput(System.DateTime.Now + "," + Return_X + ", Config_read ," + Set_Cmd)
            ' For serial, the reply to "0" is discarded, so Return_X keeps the "p" reply that the
            ' loop tests. For UDP, Return_X takes the reply to "0", and that reply is what the
            ' loop condition checks next.
            If Return_X.Length <> 64 Then

                If COM_System = "SERIAL" Then
                    Try_RS232C("0")
                ElseIf COM_System = "UDP" Then
                    Return_X = Try_UDP("0")
                End If
            End If

        End While


        If Return_X.Length = 64 Then
            ' Three-digit decimal fields start at offsets 3, 6, 12, 15, 21, 24, 27 and 61, and
            ' four-digit hex fields run from 30 to 50 in steps of 4. Offsets 0–2, 9–11, 18–20 and
            ' 54–60 are not read. CInt drops leading zeros, so "075" shows as "75"; a non-digit
            ' throws InvalidCastException, which nothing here catches.
            TextBox10.Text = CInt(Return_X.Substring(3, 3))
            TextBox11.Text = CInt(Return_X.Substring(6, 3))
            TextBox15.Text = CInt(Return_X.Substring(12, 3))
            TextBox19.Text = CInt(Return_X.Substring(15, 3))
            TextBox23.Text = CInt(Return_X.Substring(21, 3))
            TextBox27.Text = CInt(Return_X.Substring(24, 3))
            TextBox31.Text = CInt(Return_X.Substring(27, 3))
            ' hex_change turns a field such as "01F4" into "500".
            TextBox25.Text = hex_change(Return_X.Substring(30, 4))
            TextBox29.Text = hex_change(Return_X.Substring(34, 4))
            TextBox3.Text = hex_change(Return_X.Substring(38, 4))
            TextBox13.Text = hex_change(Return_X.Substring(42, 4))
            TextBox17.Text = hex_change(Return_X.Substring(46, 4))
            TextBox21.Text = hex_change(Return_X.Substring(50, 4))
            TextBox32.Text = CInt(Return_X.Substring(61, 3))


        End If


        ' "M" is sent once before the loop, so a correct first reply skips the retries.
        Return_X = "2"
        Set_Cmd = "M"

        If COM_System = "SERIAL" Then
            Return_X = Try_RS232C(Set_Cmd)
        ElseIf COM_System = "UDP" Then
            Return_X = Try_UDP(Set_Cmd)
        End If
        logput(System.DateTime.Now + "," + Return_X + ", Config_read ," + Set_Cmd)


        Cnt = 0
        ' Each retry sends "0", then "M", logs the reply and sleeps 500 ms. With up to 120 retries
        ' that is a minute or more of blocking on the thread that clicked the button.
        While (Return_X.Length <> 88)

            Cnt = Cnt + 1
            If Cnt > 120 Then
                MsgBox(msg_String(157), , msg_String(158))
                'Ethanetログ保存
                Dim sw8 As New IO.StreamWriter(".\System.log", True, System.Text.Encoding.GetEncoding("utf-8"))
                sw8.Write(System.DateTime.Now + msg_String(185) + vbCrLf)
                sw8.Close()
                SerialPort1.Close()
                Exit Function
            End If

            If COM_System = "SERIAL" Then
                Return_X = Try_RS232C("0")
            ElseIf COM_System = "UDP" Then
                Return_X = Try_UDP("0")
            End If

            If COM_System = "SERIAL" Then
                Return_X = Try_RS232C(Set_Cmd)
            ElseIf COM_System = "UDP" Then
                Return_X = Try_UDP(Set_Cmd)
            End If
            logput(System.DateTime.Now + "," + Return_X + ", Config_read ," + Set_Cmd)

            Threading.Thread.Sleep(500)

        End While

        If Return_X.Length = 88 Then

            ' Worked example: characters 45–46 "04", character 47 "1" and character 49 "5" give 4
            ' + 1.5 = 5.5, so the box shows "5.5". Character 48 is skipped.
            int_set = CSng(Return_X.Substring(45, 2))
            dec_set = CSng(Return_X.Substring(47, 1) + "." + Return_X.Substring(49, 1))
            TextBox24.Text = CStr(int_set + dec_set)

            ' A value above 10 calls config_read_err and returns. The boxes already filled keep
            ' their new text, the out-of-range text stays in its box, and this slider and the
            ' remaining ones are not set.
            If CDbl(TextBox24.Text) > 10 Then
                config_read_err(COM_System)
                Exit Function
            End If

            ' The slider counts half steps, so 5.5 becomes 11. Value is set after the range check,
            ' so it stays within the slider's 0 to 20. Setting Value in code raises no Scroll
            ' event, so the text box is not rewritten.
            TrackBar5.Value = CInt(CSng(TextBox24.Text) * 2)

            int_set = CSng(Return_X.Substring(51, 2))
            dec_set = CSng(Return_X.Substring(53, 1) + "." + Return_X.Substring(55, 1))
            TextBox28.Text = CStr(int_set + dec_set)

            If CDbl(TextBox28.Text) > 10 Then
                config_read_err(COM_System)
                Exit Function
            End If

            TrackBar6.Value = CInt(CSng(TextBox28.Text) * 2)

            ' Doubling the first field, adding the second divided by 50 and halving the sum
            ' amounts to first + second / 100. Worked example: "005" and "050" give (10 + 1) / 2 =
            ' 5.5.
            int_set = Integer.Parse(Return_X.Substring(57, 3)) * 2
            dec_set = CSng(Integer.Parse(Return_X.Substring(60, 3)) / 50)
            TextBox4.Text = CStr((int_set + dec_set) / 2)

            If CDbl(TextBox4.Text) > 10 Then
                config_read_err(COM_System)
                Exit Function
            End If

            TrackBar1.Value = CInt(CSng(TextBox4.Text) * 2)

            ' Same three-digit pair layout as offsets 57/60, repeated at 63/66, 69/72 and 75/78
            ' for TextBox16, TextBox12 and TextBox20.
            int_set = Integer.Parse(Return_X.Substring(63, 3)) * 2
            dec_set = CSng(Integer.Parse(Return_X.Substring(66, 3)) / 50)
            TextBox16.Text = CStr((int_set + dec_set) / 2)

            If CDbl(TextBox16.Text) > 10 Then
                config_read_err(COM_System)
                Exit Function
            End If

            TrackBar3.Value = CInt(CSng(TextBox16.Text) * 2)

            int_set = Integer.Parse(Return_X.Substring(69, 3)) * 2
            dec_set = CSng(Integer.Parse(Return_X.Substring(72, 3)) / 50)
            TextBox12.Text = CStr((int_set + dec_set) / 2)

            If CDbl(TextBox12.Text) > 10 Then
                config_read_err(COM_System)
                Exit Function
            End If

            TrackBar2.Value = CInt(CSng(TextBox12.Text) * 2)

            int_set = Integer.Parse(Return_X.Substring(75, 3)) * 2
            dec_set = CSng(Integer.Parse(Return_X.Substring(78, 3)) / 50)
            TextBox20.Text = CStr((int_set + dec_set) / 2)

            If CDbl(TextBox20.Text) > 10 Then
                config_read_err(COM_System)
                Exit Function
            End If

            TrackBar4.Value = CInt(CSng(TextBox20.Text) * 2)

        End If

        ' Pauses one second before closing the serial port. This runs only when every value passed
        ' its range check.
        Threading.Thread.Sleep(1000)

        If COM_System = "SERIAL" Then
            Try

                With SerialPort1 '紐づけたコントロール名をいれる
                    ' If the port is already closed here, a message is shown instead of closing
                    ' it.
                    If .IsOpen = True Then

                        .Close()

                    Else
                        MsgBox(msg_String(66), , msg_String(43))
                    End If
                End With

            Catch ex As Exception
                ' If closing fails, the failure is logged to System.log and the final "end" log
                ' entry is skipped.
                MessageBox.Show(ex.Message, msg_String(41), MessageBoxButtons.OK, MessageBoxIcon.Error)
                'Ethanetログ保存
                Dim sw8 As New IO.StreamWriter(".\System.log", True, System.Text.Encoding.GetEncoding("utf-8"))
                sw8.Write(System.DateTime.Now + msg_String(92) + vbCrLf)
                sw8.Close()
                Exit Function
            End Try
        ElseIf COM_System = "UDP" Then

        End If
        ' Reached only when both replies were read and every checked value was 10 or less.
        logput(System.DateTime.Now + "," + msg_String(161) + ",")
    End Function
    '-----------------------------------------------------------------------------
    ' 関数名   : logput
    ' 機能概要 : ログ出力
    ' 返値     : なし
    ' 機能説明 :
    ' 備考     : なし
    '-----------------------------------------------------------------------------
    Public Sub logput(ByVal mes As String)
        ' Callers usually start mes with their own timestamp, so each line carries two timestamps.
        ' The file is opened, appended to and closed on every call, and the relative path resolves
        ' against the current working directory.
        Dim sw9 As New IO.StreamWriter(".\configlog.txt", True, System.Text.Encoding.GetEncoding("utf-8"))
        sw9.Write(System.DateTime.Now + " , " + mes + vbCrLf)
        sw9.Close()

    End Sub
    '-----------------------------------------------------------------------------
    ' 関数名   : hex_change
    ' 機能概要 : 16進数を整数に変換
    ' 返値     : String
    ' 機能説明 :
    ' 備考     : なし
    '-----------------------------------------------------------------------------
    Public Function hex_change(ByVal hex) As String
        ' The first four characters are weighted 4096, 256, 16 and 1. For example, "01F4" gives 0
        ' + 256 + 240 + 4 = 500. The parameter is untyped, so Substring is late-bound, and a
        ' string shorter than four characters throws. The Integer sum is converted to String on
        ' return.
        Dim hex1, hex2, hex3, hex4 As String
        Dim h11, h12, h13, h14 As Integer
        Dim int_set As Integer

        hex1 = CStr(hex.Substring(0, 1))
        hex2 = CStr(hex.Substring(1, 1))
        hex3 = CStr(hex.Substring(2, 1))
        hex4 = CStr(hex.Substring(3, 1))

        h11 = hex_int(hex1)
        h12 = hex_int(hex2)
        h13 = hex_int(hex3)
        h14 = hex_int(hex4)

        h11 = h11 * 4096
        h12 = h12 * 256
        h13 = h13 * 16

        int_set = h11 + h12 + h13 + h14

        Return int_set
    End Function
    '-----------------------------------------------------------------------------
    ' 関数名   : hex_int
    ' 機能概要 : 16進数1文字を整数に変換
    ' 返値     : Integer
    '-----------------------------------------------------------------------------
    Public Function hex_int(ByVal hex As String) As Integer
        ' Base-16 conversion accepts 0–9 and A–F in either case; any other character throws
        ' FormatException.
        Return Convert.ToInt32(hex, 16)
    End Function
    '-----------------------------------------------------------------------------
    ' 関数名   : Data_conv
    ' 機能概要 : ゲイン値を10倍した3桁の文字列に変換 ("7.5" → "075")
    ' 返値     : String
    '-----------------------------------------------------------------------------
    Public Function Data_conv(ByVal gain As String) As String
        ' CInt rounds halves to even, so "0.25" gives 2.5, then 2, then "002". Values of 100 or
        ' more produce more than three digits, as "100" gives "1000".
        Return Format(CInt(CDbl(gain) * 10), "000")
    End Function
    '-----------------------------------------------------------------------------
    ' 関数名   : config_read_err
    ' 機能概要 : 設定読込エラー処理
    ' 返値     : Object
    ' 機能説明 :
    ' 備考     : なし
    '-----------------------------------------------------------------------------
    Public Function config_read_err(ByVal COM_System)

        ' Shows the error, sends "u", and for serial closes the port. It then blocks the calling
        ' thread for 25 seconds. The "u" reply overwrites the shared Return_X, and the function
        ' returns Nothing.
        MsgBox(msg_String(162), , msg_String(89))

        Dim Set_Cmd As String
        Set_Cmd = "u"

        If COM_System = "SERIAL" Then
            Return_X = Try_RS232C(Set_Cmd)
            SerialPort1.Close()
        ElseIf COM_System = "UDP" Then
            Return_X = Try_UDP(Set_Cmd)

        End If
        Threading.Thread.Sleep(25000)
    End Function
    ' シリルボタンクリック時
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim COM_System As String

        ' When Button2 shows msg_String(149), its label is switched to msg_String(148), teishi is
        ' called and the serial port is closed before reading begins.
        If Button2.Text = msg_String(149) Then


            Button2.Text = msg_String(148)

            teishi()

            'SerialPort1が開いていればClose
            If SerialPort1.IsOpen Then

                SerialPort1.Close()
            End If

        End If


        If RadioButton1.Checked = True Then
            If ComboBox1.Text = "" Or ComboBox1.Text = msg_String(146) Then
                MsgBox(msg_String(147), , msg_String(78))
                ComboBox1.Focus()
                Exit Sub
            End If
            COM_System = "SERIAL"

            ' These line settings (57600 baud, 8 data bits, no parity, one stop bit, no handshake)
            ' are fixed and must match the device.
            SerialPort1.PortName = ComboBox1.Text
            SerialPort1.BaudRate = 57600
            SerialPort1.Parity = Parity.None
            SerialPort1.DataBits = 8
            SerialPort1.StopBits = StopBits.One
            SerialPort1.Handshake = Handshake.None
            SerialPort1.Encoding = Encoding.UTF8


        ElseIf RadioButton3.Checked = True Then
            ' The four address boxes are checked only for being non-empty, not for being numeric
            ' or in range, before they are joined with dots below.
            If TextBox5.Text = "" Then
                MsgBox(msg_String(185), , msg_String(78))
                TextBox5.Focus()
                Exit Sub
            End If

            If TextBox6.Text = "" Then
                MsgBox(msg_String(185), , msg_String(78))
                TextBox6.Focus()
                Exit Sub
            End If

            If TextBox7.Text = "" Then
                MsgBox(msg_String(185), , msg_String(78))
                TextBox7.Focus()
                Exit Sub
            End If

            If TextBox8.Text = "" Then
                MsgBox(msg_String(185), , msg_String(78))
                TextBox8.Focus()
                Exit Sub
            End If

            ' IsNumeric also accepts decimals such as "1.5", which CInt later rounds to 2 for
            ' Port_No.
            If TextBox9.Text = "" Or TextBox9.Text = msg_String(150) Or Not IsNumeric(TextBox9.Text) Then
                MsgBox(msg_String(151), , msg_String(78))
                TextBox9.Focus()
                Exit Sub
            End If

            If TextBox1.Text = "" Or TextBox1.Text = msg_String(152) Or Not IsNumeric(TextBox1.Text) Then
                MsgBox(msg_String(153), , msg_String(78))
                TextBox1.Focus()
                Exit Sub
            Else
                ' The empty, placeholder and non-numeric cases are caught above.
                UDPPortNo = CInt(TextBox1.Text)
            End If


            IPAddressText = TextBox5.Text + "." + TextBox6.Text + "." + TextBox7.Text + "." + TextBox8.Text

            Port_No = CInt(TextBox9.Text)
            COM_System = "UDP"

        Else
            MsgBox(msg_String(163), , msg_String(78))
            RadioButton3.Focus()
            Exit Sub

        End If
        '開ける

        Config_read(COM_System)

        ' The serial port is closed again after Config_read, which already closes it on most of
        ' its own paths.
        If RadioButton1.Checked = True Then
            SerialPort1.Close()
        ElseIf RadioButton3.Checked = True Then

        End If
    End Sub
    Private Sub trackBar1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        ' The slider counts half steps, so a slider value of 11 shows as "5.5".
        TextBox4.Text = CStr(TrackBar1.Value / 2)
    End Sub

    Private Sub TextBox4_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If TextBox4.Text = "" Then
            Exit Sub
        End If
        ' Non-numeric text makes CSng throw. Out-of-range text gets a message and leaves both the
        ' text and the slider as they were.
        If CSng(TextBox4.Text) > 10 Or CSng(TextBox4.Text) < 0 Then
            MsgBox(msg_String(164), , "err")
            Exit Sub
        End If

        ' Text that is not a half step is rounded on the slider only. For example, "7.3" gives
        ' 14.6, then 15, so the slider shows 7.5 while the box keeps 7.3.
        TrackBar1.Value = CInt(CDbl(TextBox4.Text) * 2)

    End Sub

    Private Sub trackBar2_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar2.Scroll
        TextBox12.Text = CStr(TrackBar2.Value / 2)
    End Sub

    Private Sub TextBox12_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If TextBox12.Text = "" Then
            Exit Sub
        End If
        If CSng(TextBox12.Text) > 10 Or CSng(TextBox12.Text) < 0 Then
            MsgBox(msg_String(164), , "err")
            Exit Sub
        End If

        ' Same checks and mapping as TextBox4, applied to TrackBar2.
        TrackBar2.Value = CInt(CDbl(TextBox12.Text) * 2)

    End Sub

    Private Sub trackBar3_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar3.Scroll
        TextBox16.Text = CStr(TrackBar3.Value / 2)
    End Sub

    Private Sub TextBox16_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If TextBox16.Text = "" Then
            Exit Sub
        End If
        If CSng(TextBox16.Text) > 10 Or CSng(TextBox16.Text) < 0 Then
            MsgBox(msg_String(164), , "err")
            Exit Sub
        End If

        ' Same checks and mapping as TextBox4, applied to TrackBar3.
        TrackBar3.Value = CInt(CDbl(TextBox16.Text) * 2)

    End Sub

    Private Sub trackBar4_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar4.Scroll
        TextBox20.Text = CStr(TrackBar4.Value / 2)
    End Sub

    Private Sub TextBox20_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If TextBox20.Text = "" Then
            Exit Sub
        End If
        If CSng(TextBox20.Text) > 10 Or CSng(TextBox20.Text) < 0 Then
            MsgBox(msg_String(164), , "err")
            Exit Sub
        End If

        ' Same checks and mapping as TextBox4, applied to TrackBar4.
        TrackBar4.Value = CInt(CDbl(TextBox20.Text) * 2)


    End Sub

    Private Sub trackBar5_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar5.Scroll
        TextBox24.Text = CStr(TrackBar5.Value / 2)
    End Sub

    Private Sub TextBox24_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)

        If TextBox24.Text = "" Then
            Exit Sub
        End If
        If CSng(TextBox24.Text) > 10 Or CSng(TextBox24.Text) < 0 Then
            MsgBox(msg_String(164), , "err")
            Exit Sub
        End If

        ' CInt rounds halves to even. For example, "5.25" gives 10.5, then 10, so the slider sits
        ' at 5.0.
        TrackBar5.Value = CInt(CDbl(TextBox24.Text) * 2)

    End Sub

    Private Sub trackBar6_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar6.Scroll
        TextBox28.Text = CStr(TrackBar6.Value / 2)
    End Sub

    Private Sub TextBox28_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)

        If TextBox28.Text = "" Then
            Exit Sub
        End If
        If CSng(TextBox28.Text) > 10 Or CSng(TextBox28.Text) < 0 Then
            MsgBox(msg_String(164), , "err")
            Exit Sub
        End If

        ' The 0 to 10 check keeps the doubled value inside the slider's 0 to 20 range.
        TrackBar6.Value = CInt(CDbl(TextBox28.Text) * 2)

    End Sub

End Class
