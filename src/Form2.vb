Imports System.IO
Imports System.Text

Public Class Form2

    ''' <summary>
    ''' Shows what config.txt holds. The lines are read in the same order as Form1.kaishi reads
    ''' them, because the file is read by position.
    ''' </summary>
    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '分・秒の選択肢（0～59）
        For Each cb As ComboBox In New ComboBox() {ComboBox1, ComboBox4, ComboBox7, ComboBox8, ComboBox2, ComboBox5, _
                                                   ComboBox3, ComboBox6, ComboBox9, ComboBox11, ComboBox10, ComboBox12}
            ' Each of the twelve minute and second boxes gets 60 choices, "0" to "59". Loading
            ' config.txt later sets Text directly, so a stored value outside this list is still
            ' shown.
            For i As Integer = 0 To 59
                ' ToString adds no leading zero, so 5 appears as "5", not "05".
                cb.Items.Add(i.ToString)
            Next
        Next
        'COMポートの選択肢
        ComboBox13.Items.AddRange(IO.Ports.SerialPort.GetPortNames())

        ' COM is checked before the file is read because the Select below has no Case Else. Any
        ' value other than "IP" or "UDP", including an empty one, leaves COM selected.
        RadioButtonCOM.Checked = True
        ' The path is relative to the working directory. A missing file makes the constructor
        ' throw, and Load stops before any field is filled.
        Dim cfs As New StreamReader(".\config.txt", Encoding.GetEncoding("utf-8"))
        '通信方法（COM、IP、UDP以外はCOMとして扱われる）
        Select Case ReadValue(cfs, "COM-IP")
            ' Only an exact match changes the selection. For example, " IP" with a leading space
            ' keeps COM.
            Case "IP"
                RadioButtonIP.Checked = True
            Case "UDP"
                RadioButtonUDP.Checked = True
        End Select
        ' The saved port name is shown even when it is not among the ports GetPortNames found.
        ComboBox13.Text = ReadValue(cfs, "COMPORT")
        TextBoxIPAddress.Text = ReadValue(cfs, "IPADDRESS")
        TextBoxPortNo.Text = ReadValue(cfs, "PORTNO")
        TextBoxUDPPortNo.Text = ReadValue(cfs, "UDPPORTNO")

        '判定時間と閾値
        ComboBox1.Text = ReadValue(cfs, "RISHO_Min")
        ComboBox4.Text = ReadValue(cfs, "RISHO_Sec")
        ComboBox7.Text = ReadValue(cfs, "CHAKUSHO_Min")
        ComboBox8.Text = ReadValue(cfs, "CHAKUSHO_Sec")
        ComboBox2.Text = ReadValue(cfs, "KOKYU_IJO_Min")
        ComboBox5.Text = ReadValue(cfs, "KOKYU_IJO_Sec")
        TextBox19.Text = ReadValue(cfs, "KOKYU_IJO_Shikii")
        ComboBox3.Text = ReadValue(cfs, "KOKYU_IKA_Min")
        ComboBox6.Text = ReadValue(cfs, "KOKYU_IKA_Sec")
        TextBox18.Text = ReadValue(cfs, "KOKYU_IKA_Shikii")
        ' For the MYAKU pair the threshold line comes before Min and Sec, while for KOKYU it comes
        ' after Sec. Because lines are read by position, this order must match ButtonSave_Click
        ' exactly.
        TextBox20.Text = ReadValue(cfs, "MYAKU_IJO_Shikii")
        ComboBox9.Text = ReadValue(cfs, "MYAKU_IJO_Min")
        ComboBox11.Text = ReadValue(cfs, "MYAKU_IJO_Sec")
        TextBox21.Text = ReadValue(cfs, "MYAKU_IKA_Shikii")
        ComboBox10.Text = ReadValue(cfs, "MYAKU_IKA_Min")
        ComboBox12.Text = ReadValue(cfs, "MYAKU_IKA_Sec")

        'メールの件名と本文（本文の ж は改行に戻す）
        TextBox6.Text = ReadValue(cfs, "RISHO_Mail_Subject")
        ' This reverses OneLine: each ж becomes a CR LF pair. For example, "AжB" shows as "A", a
        ' line break, then "B". A ж typed by the user also becomes a line break after a save and
        ' reload.
        TextBox9.Text = ReadValue(cfs, "RISHO_Mail_msg").Replace("ж", vbCrLf)
        TextBox12.Text = ReadValue(cfs, "CHAKUSHO_Mail_Subject")
        TextBox15.Text = ReadValue(cfs, "CHAKUSHO_Mail_msg").Replace("ж", vbCrLf)
        TextBox7.Text = ReadValue(cfs, "KOKYU_IJO_Mail_Subject")
        TextBox8.Text = ReadValue(cfs, "KOKYU_IJO_Mail_msg").Replace("ж", vbCrLf)
        TextBox13.Text = ReadValue(cfs, "KOKYU_IKA_Mail_Subject")
        TextBox16.Text = ReadValue(cfs, "KOKYU_IKA_Mail_msg").Replace("ж", vbCrLf)
        TextBox10.Text = ReadValue(cfs, "MYAKU_IJO_Mail_Subject")
        TextBox11.Text = ReadValue(cfs, "MYAKU_IJO_Mail_msg").Replace("ж", vbCrLf)
        TextBox14.Text = ReadValue(cfs, "MYAKU_IKA_Mail_Subject")
        TextBox17.Text = ReadValue(cfs, "MYAKU_IKA_Mail_msg").Replace("ж", vbCrLf)

        'メール送信設定
        TextBox2.Text = ReadValue(cfs, "Mail_Port")
        TextBox3.Text = ReadValue(cfs, "Mail_SMTP")
        ' Only the exact text "True" checks the box. "true" or an empty value leaves it unchecked.
        CheckBox1.Checked = (ReadValue(cfs, "Mail_SSL") = "True")
        TextBox5.Text = ReadValue(cfs, "Mail_User")
        TextBox4.Text = ReadValue(cfs, "Mail_Password")
        TextBox22.Text = ReadValue(cfs, "Mail_From")
        TextBox23.Text = ReadValue(cfs, "Mail_to")
        TextBox24.Text = ReadValue(cfs, "Mail_CC1")
        TextBox25.Text = ReadValue(cfs, "Mail_CC2")
        ' Only "1" checks the box. Anything else, such as "0" or "", leaves it unchecked.
        CheckBoxMailCancel.Checked = (ReadValue(cfs, "MailCancel_flg") = "1")
        ' By this point 43 lines have been read, the same count ButtonSave_Click writes. Any lines
        ' after the 43rd are ignored.
        cfs.Close()
    End Sub

    ''' <summary>
    ''' Reads the next line and strips its key, as kaishi does.
    ''' </summary>
    Private Function ReadValue(ByVal cfs As StreamReader, ByVal key As String) As String
        ' ReadLine returns Nothing at end of file, so a file shorter than 43 lines throws
        ' NullReferenceException here. Replace strips every occurrence of the key, not only a
        ' prefix. "COMPORT:COM3" gives "COM3", but a line carrying a different key is returned
        ' whole, key included.
        Return cfs.ReadLine().Replace(key + ":", "")
    End Function

    ''' <summary>
    ''' Turns every line break of a mail body into ж, so the body stays on one line of the file.
    ''' </summary>
    Private Function OneLine(ByVal body As String) As String
        ' CR LF is replaced first so each pair becomes one ж, not two. Lone CR or LF are handled
        ' after. For example, "a" CR LF "b" LF "c" gives "aжbжc".
        Return body.Replace(vbCrLf, "ж").Replace(vbCr, "ж").Replace(vbLf, "ж")
    End Function

    ''' <summary>
    ''' Writes config.txt back with the same keys in the same order. The values are not checked
    ''' here; Form1 parses the numbers when monitoring starts.
    ''' </summary>
    Private Sub ButtonSave_Click(sender As Object, e As EventArgs) Handles ButtonSave.Click
        '通信方法
        Dim ComIp As String = "COM"
        ' IP is tested before UDP, and COM stays when neither is checked. The result is always one
        ' of the three values the load step recognises.
        If RadioButtonIP.Checked Then
            ComIp = "IP"
        ElseIf RadioButtonUDP.Checked Then
            ComIp = "UDP"
        End If
        'メール送信停止
        Dim CancelFlg As String = "0"
        ' "1" and "0" are the only values written, which matches the "1" test in Form2_Load.
        If CheckBoxMailCancel.Checked Then
            CancelFlg = "1"
        End If

        ' False overwrites the whole file instead of appending. The file is written with the same
        ' UTF-8 encoding the load step reads it with.
        Dim ofs As New StreamWriter(".\config.txt", False, Encoding.GetEncoding("utf-8"))
        ' Each line ends with an explicit CR LF, which is where ReadLine splits when the file is
        ' loaded.
        ofs.Write("COM-IP:" + ComIp + vbCrLf)
        ' Only mail bodies pass through OneLine. Any other value containing a line break would
        ' shift every later line read by position.
        ofs.Write("COMPORT:" + ComboBox13.Text + vbCrLf)
        ofs.Write("IPADDRESS:" + TextBoxIPAddress.Text + vbCrLf)
        ofs.Write("PORTNO:" + TextBoxPortNo.Text + vbCrLf)
        ofs.Write("UDPPORTNO:" + TextBoxUDPPortNo.Text + vbCrLf)
        ofs.Write("RISHO_Min:" + ComboBox1.Text + vbCrLf)
        ofs.Write("RISHO_Sec:" + ComboBox4.Text + vbCrLf)
        ofs.Write("CHAKUSHO_Min:" + ComboBox7.Text + vbCrLf)
        ofs.Write("CHAKUSHO_Sec:" + ComboBox8.Text + vbCrLf)
        ofs.Write("KOKYU_IJO_Min:" + ComboBox2.Text + vbCrLf)
        ofs.Write("KOKYU_IJO_Sec:" + ComboBox5.Text + vbCrLf)
        ofs.Write("KOKYU_IJO_Shikii:" + TextBox19.Text + vbCrLf)
        ofs.Write("KOKYU_IKA_Min:" + ComboBox3.Text + vbCrLf)
        ofs.Write("KOKYU_IKA_Sec:" + ComboBox6.Text + vbCrLf)
        ofs.Write("KOKYU_IKA_Shikii:" + TextBox18.Text + vbCrLf)
        ofs.Write("MYAKU_IJO_Shikii:" + TextBox20.Text + vbCrLf)
        ofs.Write("MYAKU_IJO_Min:" + ComboBox9.Text + vbCrLf)
        ofs.Write("MYAKU_IJO_Sec:" + ComboBox11.Text + vbCrLf)
        ofs.Write("MYAKU_IKA_Shikii:" + TextBox21.Text + vbCrLf)
        ofs.Write("MYAKU_IKA_Min:" + ComboBox10.Text + vbCrLf)
        ofs.Write("MYAKU_IKA_Sec:" + ComboBox12.Text + vbCrLf)
        ofs.Write("RISHO_Mail_Subject:" + TextBox6.Text + vbCrLf)
        ofs.Write("RISHO_Mail_msg:" + OneLine(TextBox9.Text) + vbCrLf)
        ofs.Write("CHAKUSHO_Mail_Subject:" + TextBox12.Text + vbCrLf)
        ofs.Write("CHAKUSHO_Mail_msg:" + OneLine(TextBox15.Text) + vbCrLf)
        ofs.Write("KOKYU_IJO_Mail_Subject:" + TextBox7.Text + vbCrLf)
        ofs.Write("KOKYU_IJO_Mail_msg:" + OneLine(TextBox8.Text) + vbCrLf)
        ofs.Write("KOKYU_IKA_Mail_Subject:" + TextBox13.Text + vbCrLf)
        ofs.Write("KOKYU_IKA_Mail_msg:" + OneLine(TextBox16.Text) + vbCrLf)
        ofs.Write("MYAKU_IJO_Mail_Subject:" + TextBox10.Text + vbCrLf)
        ofs.Write("MYAKU_IJO_Mail_msg:" + OneLine(TextBox11.Text) + vbCrLf)
        ofs.Write("MYAKU_IKA_Mail_Subject:" + TextBox14.Text + vbCrLf)
        ofs.Write("MYAKU_IKA_Mail_msg:" + OneLine(TextBox17.Text) + vbCrLf)
        ofs.Write("Mail_Port:" + TextBox2.Text + vbCrLf)
        ofs.Write("Mail_SMTP:" + TextBox3.Text + vbCrLf)
        ofs.Write("Mail_SSL:" + CheckBox1.Checked.ToString + vbCrLf)    ' "True" / "False"
        ofs.Write("Mail_User:" + TextBox5.Text + vbCrLf)
        ofs.Write("Mail_Password:" + TextBox4.Text + vbCrLf)
        ofs.Write("Mail_From:" + TextBox22.Text + vbCrLf)
        ofs.Write("Mail_to:" + TextBox23.Text + vbCrLf)
        ofs.Write("Mail_CC1:" + TextBox24.Text + vbCrLf)
        ofs.Write("Mail_CC2:" + TextBox25.Text + vbCrLf)
        ' This is the 43rd and last line, matching the number of ReadValue calls in Form2_Load.
        ofs.Write("MailCancel_flg:" + CancelFlg + vbCrLf)
        ' Closing flushes the buffered text to disk, so the file is complete only after this call.
        ' No confirmation is shown and the form stays open.
        ofs.Close()
    End Sub

    '閉じる
    Private Sub ButtonClose_Click(sender As Object, e As EventArgs) Handles ButtonClose.Click
        ' Closing writes nothing, so edits not saved with ButtonSave are lost.
        Me.Close()
    End Sub

    'センサー設定画面を開く
    Private Sub ButtonSensor_Click(sender As Object, e As EventArgs) Handles ButtonSensor.Click
        ' Form4 is the VB default instance, so while it is open, repeated clicks show the same
        ' form rather than new ones.
        Form4.Show()
    End Sub

End Class
