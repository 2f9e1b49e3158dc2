' Collects setting and gain values from the form's text boxes, pads them to three-character fields
' and sends them to a device over either a serial port or UDP as a fixed sequence of commands.
' Config_write checks the inputs through Check_String2, opens the serial port when needed, then
' sends W, 020, the P settings string, M, g and S. Each step except P repeats its command until it
' gets an accepted reply; P is sent once and must be answered with 1. The P string is saved to
' Err.ini; the 88-character reply to M is decoded and joined with converted text box contents,
' saved to gain.ini and sent with both g and S. The class-level Return_X and cnt carry the latest
' reply and the retry count between these steps.
Partial Public Class Form4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the last reply from Try_RS232C or Try_UDP; each retrying step first seeds it with "2"
    ''' so its wait loop runs at least once.
    ''' </summary>
    Dim Return_X As String
    ''' <summary>
    ''' Retry counter shared by the wait loops; each loop resets it to 0 and gives up once it passes
    ''' 60.
    ''' </summary>
    Dim cnt As Integer
    ''' <summary>
    ''' Message texts indexed by number, 0 to 250, used for every prompt and title shown here.
    ''' </summary>
    Dim msg_String(250) As String

    ''' <summary>
    ''' A COM_System other than "SERIAL" or "UDP" opens no port and sends nothing, so Return_X stays
    ''' "2" and the W loop ends after 61 passes with the timeout message. The function returns "0"
    ''' when a gain box is empty and otherwise ends without setting a return value.
    ''' </summary>
    Public Function Config_write(COM_System) As String
        Dim HWval0, HWval1, HWval2, HWval3, HWval4, HWval_G1, HWval_G2, Value As String
        Dim Set_Cmd As String
        logput(Date.Now & ", Config_Write開始 ,")
        'チェック
        Dim Check As String
        Dim HWC_RV, HWT_RV, ST_P_RV, ST_S_RV, LI_P_RV, LI_S_RV, G1_RV, G2_RV As String
        ' Fields are checked in a fixed order (TextBox23, 27, 10, 11, 15, 19); the first empty one
        ' gets focus and stops the write before anything is sent. Check_String2 signals empty with
        ' "0", which a non-empty input never returns because padding makes it at least three
        ' characters.
        Check = Check_String2(TextBox23.Text)
        If Check = "0" Then
            TextBox23.Focus()
            Exit Function
        Else
            ST_S_RV = Check
            Check = Check_String2(TextBox27.Text)
            If Check = "0" Then
                TextBox27.Focus()
                Exit Function
            Else
                ST_P_RV = Check
                Check = Check_String2(TextBox10.Text)
                If Check = "0" Then
                    TextBox10.Focus()
                    Exit Function
                Else
                    LI_S_RV = Check
                    Check = Check_String2(TextBox11.Text)
                    If Check = "0" Then
                        TextBox11.Focus()
                        Exit Function
                    Else
                        LI_P_RV = Check
                        Check = Check_String2(TextBox15.Text)
                        If Check = "0" Then
                            TextBox15.Focus()
                            Exit Function
                        Else
                            HWT_RV = Check
                            Check = Check_String2(TextBox19.Text)
                            If Check = "0" Then
                                TextBox19.Focus()
                                Exit Function
                            Else
                                HWC_RV = Check
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' The two gain boxes are checked here without Check_String2, and an empty one returns "0"
        ' to the caller.
        If TextBox32.Text = "" Then
            MsgBox(msg_String(165), vbOKOnly, msg_String(78))
            TextBox32.Focus()
            Return (0)
        Else
            ' One character gets two zeros, two characters get one and three stay, e.g. "7" becomes
            ' "007" and "42" becomes "042".
            Select Case TextBox32.Text.Length - 1
                Case 0
                    G2_RV = "00" & TextBox32.Text
                Case 1
                    G2_RV = "0" & TextBox32.Text
                Case 2
                    G2_RV = TextBox32.Text
            End Select
        End If

        If TextBox31.Text = "" Then
            MsgBox(msg_String(165), vbOKOnly, msg_String(78))
            TextBox31.Focus()
            Return (0)
        Else
            ' TextBox31 is padded the same way as TextBox32 and becomes G1_RV, which goes ahead of
            ' G2_RV in the P string.
            Select Case TextBox31.Text.Length - 1
                Case 0
                    G1_RV = "00" & TextBox31.Text
                Case 1
                    G1_RV = "0" & TextBox31.Text
                Case 2
                    G1_RV = TextBox31.Text
            End Select
        End If

        'シリアル通信確認
        If COM_System = "SERIAL" Then
            Try
                ' A port that is already open only raises a message, and the write goes on using
                ' it.
                If SerialPort1.IsOpen = False Then
                    SerialPort1.Open()
                Else
                    MsgBox(msg_String(155), vbOKOnly, msg_String(43))
                End If
            Catch ex As Exception
                '通信エラーの場合
                MessageBox.Show(ex.Message, msg_String(41), MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' When opening fails, the error is appended to System.log and nothing is sent to
                ' the device.
                Dim log1 As New System.IO.StreamWriter( _
               ".\System.log", True, System.Text.Encoding.GetEncoding("utf-8"))
                log1.Write(Date.Now & msg_String(166) & vbNewLine)
                log1.Close()
                Exit Function
            End Try
        ElseIf COM_System = "UDP" Then
            'UDPなら特に何もしない
        End If

        Return_X = "2"
        ' The steps W, 020, P, M, g and S run in this order; each starts only after the one before
        ' has left its loop.
        Set_Cmd = "W"
        ' The loop ends when the reply is "0" or "1"; after 60 other replies the write gives up, as
        ' the M loop below does.
        cnt = 0
        While Return_X <> "0" And Return_X <> "1"
            cnt = cnt + 1
            If cnt > 60 Then
                MsgBox(msg_String(157), vbOKOnly, msg_String(158))
                Exit Function
            End If
            Select Case COM_System
                Case "SERIAL"
                    Return_X = Try_RS232C(Set_Cmd)
                Case "UDP"
                    Return_X = Try_UDP(Set_Cmd)
            End Select
            ' Every reply is logged together with the command that produced it.
            logput(Date.Now & "," & Return_X & ", Config_Write ," & Set_Cmd)
        End While
        'コンフィグWならば、何もなかった事を示す「020」に書き込む
        Set_Cmd = "020"
        Return_X = "2"
        ' Besides "0" and "1", the replies "11" and "111" also end this step, with the same cap.
        cnt = 0
        While Return_X <> "0" And Return_X <> "111" And Return_X <> "1" And Return_X <> "11"
            cnt = cnt + 1
            If cnt > 60 Then
                MsgBox(msg_String(157), vbOKOnly, msg_String(158))
                Exit Function
            End If
            Select Case COM_System
                Case "SERIAL"
                    Return_X = Try_RS232C(Set_Cmd)
                Case "UDP"
                    Return_X = Try_UDP(Set_Cmd)
            End Select
            logput(Date.Now & "," & Return_X & ", Config_Write ," & Set_Cmd)
        End While

        ' With every field three characters, e.g. LI_S_RV "050", the string is twelve
        ' three-character groups, 36 characters; the three "100" groups and the "000" group are
        ' fixed, G1_RV sits just before "000" and G2_RV just after it.
        Value = "100" & LI_S_RV & LI_P_RV & "100" & HWT_RV & HWC_RV & "100" & ST_S_RV & ST_P_RV & G1_RV & "000" & G2_RV
        ' Unlike the other steps, P is sent only once, with no retry.
        Set_Cmd = "P" & Value
        'シリアル
        Return_X = "2"
        Select Case COM_System
            Case "SERIAL"
                Return_X = Try_RS232C(Set_Cmd)
            Case "UDP"
                Return_X = Try_UDP(Set_Cmd)
        End Select
        cnt = 0
        ' Only a reply equal to 1 goes on to save Err.ini and read back with M; any other reply
        ' shows the error and ends the write here.
        If Return_X <> 1 Then
            MsgBox(msg_String(167), vbCritical, )
            logput(Date.Now & "," & Return_X & ", Config_Write ," & Set_Cmd)
        Else
            '取得した結果をHWファイルとgain.iniファイルに保存
            Dim log2 As New System.IO.StreamWriter( _
            ".\Err.ini", False, System.Text.Encoding.GetEncoding("utf-8"))
            log2.Write(Value & vbNewLine)
            log2.Close()
            logput(Date.Now & "," & Return_X & ", Config_Write ," & Set_Cmd)

            Set_Cmd = "M"
            Select Case COM_System
                Case "SERIAL"
                    Return_X = Try_RS232C(Set_Cmd)
                Case "UDP"
                    Return_X = Try_UDP(Set_Cmd)
            End Select
            logput(Date.Now & "," & Return_X & ", Config_Write ," & Set_Cmd)
            cnt = 0

            ' M is resent every 500 ms until the reply is exactly 88 characters; after 60 failed
            ' retries the serial port is closed before giving up.
            While Return_X.Length <> 88
                cnt = cnt + 1
                If cnt > 60 Then
                    MsgBox(msg_String(157), vbOKOnly, msg_String(158))
                    logput(Date.Now & "," & Return_X & ", Config_Write ," & Set_Cmd)
                    Select Case COM_System
                        Case "SERIAL"
                            SerialPort1.Close()
                        Case "UDP"

                    End Select
                    Exit Function
                End If
                Select Case COM_System
                    Case "SERIAL"
                        Return_X = Try_RS232C(Set_Cmd)
                    Case "UDP"
                        Return_X = Try_UDP(Set_Cmd)
                End Select
                logput(Date.Now & "," & Return_X & ", Config_Write ," & Set_Cmd)
                Threading.Thread.Sleep(500)
            End While
            logput(Date.Now & "," & Return_X & ", Config_Write ," & Set_Cmd)

            If Return_X.Length = 88 Then
                '数字前の0を取り払う処理を追加
                Dim temp1, temp2, temp3 As Integer
                temp1 = Integer.Parse(Return_X.Substring(9, 6))
                'HW0を計算
                temp1 = Return_X.Substring(9, 1)
                temp2 = Return_X.Substring(11, 1)
                temp3 = Return_X.Substring(13, 1)
                ' Integer arithmetic drops leading zeros: digits "0", "4", "5" give 0*100+4*10+5 =
                ' 45, stored as "45", so HW0 to HW3 can be shorter than three characters.
                HWval0 = temp1 * 100 + temp2 * 10 + temp3

                'HW1を計算
                temp1 = Return_X.Substring(15, 1)
                temp2 = Return_X.Substring(17, 1)
                temp3 = Return_X.Substring(19, 1)
                HWval1 = temp1 * 100 + temp2 * 10 + temp3

                'HW2を計算
                temp1 = Return_X.Substring(21, 1)
                temp2 = Return_X.Substring(23, 1)
                temp3 = Return_X.Substring(25, 1)
                HWval2 = temp1 * 100 + temp2 * 10 + temp3

                'HW3を計算
                temp1 = Return_X.Substring(27, 1)
                temp2 = Return_X.Substring(29, 1)
                temp3 = Return_X.Substring(31, 1)
                HWval3 = temp1 * 100 + temp2 * 10 + temp3

                'HW4を計算
                temp1 = Return_X.Substring(33, 1)
                temp2 = Return_X.Substring(35, 1)
                temp3 = Return_X.Substring(37, 1)
                ' HW4 and G1 are joined as text instead, so the same digits "0", "4", "5" stay
                ' "045".
                HWval4 = temp1.ToString() & temp2.ToString() & temp3.ToString()

                'G1を計算
                temp1 = Return_X.Substring(39, 1)
                temp2 = Return_X.Substring(41, 1)
                temp3 = Return_X.Substring(43, 1)
                HWval_G1 = temp1.ToString() & temp2.ToString() & temp3.ToString()
            End If
            ' Six more text boxes (TextBox24, 28, 4, 12, 16, 20) are passed through Data_conv and
            ' appended after the decoded reply values; HWval_G2 and Value are reused to hold two
            ' of them.
            Dim tempst0, templi0, templi1, tempst1 As String
            tempst0 = TextBox24.Text
            tempst1 = TextBox28.Text
            templi0 = TextBox4.Text
            templi1 = TextBox12.Text
            HWval_G2 = TextBox16.Text
            Value = TextBox20.Text
            tempst0 = Data_conv(tempst0)
            tempst1 = Data_conv(tempst1)
            templi0 = Data_conv(templi0)
            HWval_G2 = Data_conv(HWval_G2)
            templi1 = Data_conv(templi1)
            Value = Data_conv(Value)

            cnt = 0
            ' The order is fixed: "0011", the six values from the M reply, then the converted
            ' boxes as tempst0, tempst1, templi0, HWval_G2, templi1, Value, then "0000" and a
            ' carriage return.
            Value = "0011" & HWval0 & HWval1 & HWval2 & HWval3 & HWval4 & HWval_G1 & tempst0 & tempst1 & templi0 & HWval_G2 & templi1 & Value & "0000" & vbCr

            ' gain.ini is overwritten with the same string that g and S send, plus a new line
            ' after its carriage return.
            Dim log3 As New System.IO.StreamWriter( _
            ".\gain.ini", False, System.Text.Encoding.GetEncoding("utf-8"))
            log3.Write(Value & vbNewLine)
            log3.Close()

            ' g and S carry this same string; only the leading letter differs.
            Set_Cmd = "g" & Value
            Return_X = "2"
            ' Only "1", "11" or "111" ends the loop; after 60 other replies the write gives up.
            While Return_X <> "1" And Return_X <> "11" And Return_X <> "111"
                cnt = cnt + 1
                If cnt > 60 Then
                    MsgBox(msg_String(157), vbOKOnly, msg_String(158))
                    Exit Function
                End If
                Select Case COM_System
                    Case "SERIAL"
                        Return_X = Try_RS232C(Set_Cmd)
                    Case "UDP"
                        Return_X = Try_UDP(Set_Cmd)
                End Select
                logput(Date.Now & "," & Return_X & ", Config_Write ," & Set_Cmd)
                Threading.Thread.Sleep(500)
                ' After a rejected reply a "0" is sent and Return_X is forced to "0", so the loop
                ' retries whatever the "0" command answered.
                If Return_X <> "1" And Return_X <> "11" And Return_X <> "111" Then
                    Select Case COM_System
                        Case "SERIAL"
                            Return_X = Try_RS232C("0")
                        Case "UDP"
                            Return_X = Try_UDP("0")
                    End Select
                    Return_X = "0"
                End If
            End While
            ' Pauses 500 ms between the g and S steps.
            Threading.Thread.Sleep(500)

            Set_Cmd = "S" & Value
            'ゲイン値書き込みを行う
            Return_X = "2"
            ' Same retry rule as the g loop: 60 tries at most, and a "0" is sent after each
            ' rejected reply.
            cnt = 0
            While Return_X <> "1" And Return_X <> "11" And Return_X <> "111"
                cnt = cnt + 1
                If cnt > 60 Then
                    MsgBox(msg_String(157), vbOKOnly, msg_String(158))
                    Exit Function
                End If
                Select Case COM_System
                    Case "SERIAL"
                        Return_X = Try_RS232C(Set_Cmd)
                    Case "UDP"
                        Return_X = Try_UDP(Set_Cmd)
                End Select
                logput(Date.Now & "," & Return_X & ", Config_Write ," & Set_Cmd)
                Threading.Thread.Sleep(500)
                If Return_X <> "1" And Return_X <> "11" And Return_X <> "111" Then
                    Select Case COM_System
                        Case "SERIAL"
                            Return_X = Try_RS232C("0")
                        Case "UDP"
                            Return_X = Try_UDP("0")
                    End Select
                    Return_X = "0"
                End If
            End While

            'シリアル通信確認
            If COM_System = "SERIAL" Then
                ' Closing the port is the last step on success; a port that is already closed only
                ' raises a message.
                Try
                    If SerialPort1.IsOpen = True Then
                        SerialPort1.Close()
                    Else
                        MsgBox(msg_String(155), vbOKOnly, msg_String(43))
                    End If
                Catch ex As Exception
                    '通信エラーの場合
                    MessageBox.Show(ex.Message, msg_String(41), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    MsgBox(msg_String(43), vbYesNoCancel, msg_String(93))
                    ' A failure while closing is appended to System.log and skips the final
                    ' success message.
                    Dim log4 As New System.IO.StreamWriter( _
                   ".\System.log", True, System.Text.Encoding.GetEncoding("utf-8"))
                    log4.Write(Date.Now & msg_String(168) & vbNewLine)
                    log4.Close()
                    Exit Function
                End Try
            ElseIf COM_System = "UDP" Then
                'UDPなら特に何もしない
            End If

            logput(Date.Now & ", Config_Write終了 ,")
            ' Reached only when P was answered with 1, M returned 88 characters and both g and S
            ' got an accepted reply.
            MsgBox(msg_String(169), vbOKOnly, msg_String(170))
        End If
    End Function
    ''' <summary>
    ''' Pads to three characters but puts a single character in the middle: "5" becomes "050", "25"
    ''' becomes "025", and "10" alone becomes "100" rather than "010". Empty input shows a message
    ''' and returns "0"; inputs of three or more characters pass unchanged.
    ''' </summary>
    Public Function Check_String(String_Input) As String
        If String_Input = "" Then
            MsgBox(msg_String(165), vbOKOnly, msg_String(90))
            Return "0"
        Else
            If String_Input <> "10" Then
                If String_Input.Length = 1 Then
                    Check_String = "0" + String_Input + "0"
                ElseIf String_Input.Length = 2 Then
                    Check_String = "0" + String_Input
                Else
                    Check_String = String_Input
                End If
            Else
                Check_String = String_Input + "0"
            End If

        End If
    End Function
    ''' <summary>
    ''' Pads on the left to three characters, so "5" becomes "005" and "12" becomes "012"; longer
    ''' inputs pass unchanged. Empty input shows a message and returns "0", which Config_write
    ''' treats as a failed check.
    ''' </summary>
    Public Function Check_String2(String_Input) As String
        If String_Input = "" Then
            MsgBox(msg_String(165), vbOKOnly, msg_String(90))
            Return "0"
        End If
        If String_Input.Length = 1 Then
            Check_String2 = "00" + String_Input
        ElseIf String_Input.Length = 2 Then
            Check_String2 = "0" + String_Input
        Else
            Check_String2 = String_Input
        End If
    End Function

End Class
