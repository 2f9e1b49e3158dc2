Imports System.Environment
Imports System.IO
Imports System.Text
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Media
Imports System.Net.Mail
Imports System.Threading.Thread

''' <summary>
''' Holds every piece of state the monitor uses: configuration copies, the poll state that worker
''' threads write and UI handlers read, and the link objects for the three transports. Worker
''' threads read fields and text box texts directly, and the UI thread fills those boxes in the
''' progress handlers. Changing the order of ReportProgress and the judgment calls therefore changes
''' which reading a judgment sees.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' Opened in append mode for the whole life of the form, and every valid reading adds a line.
    ''' The two exit paths close it, and so does Form1_FormClosed when the window is closed.
    ''' </summary>
    Private Log As New System.IO.StreamWriter(".\log.txt", True, System.Text.Encoding.GetEncoding("utf-8"))
    ''' <summary>
    ''' Plain strings named after controls, filled from config.txt by Form1_Load and again by kaishi
    ''' at every start. They are not bound to the controls with matching names, so TextBox9Text and
    ''' TextBox9.Text, for example, hold unrelated values. Minute and second pairs are later
    ''' combined as minutes * 60 + seconds and compared with counts of passes.
    ''' </summary>
    Dim ComboBox13Text As String
    Dim ComboBox1Text As String
    Dim ComboBox4Text As String
    Dim ComboBox7Text As String
    Dim ComboBox8Text As String
    Dim ComboBox2Text As String
    Dim ComboBox5Text As String
    Dim TextBox19Text As String
    Dim ComboBox3Text As String
    Dim ComboBox6Text As String
    Dim TextBox18Text As String
    Dim TextBox20Text As String
    Dim ComboBox9Text As String
    Dim ComboBox11Text As String
    Dim TextBox21Text As String
    Dim ComboBox10Text As String
    Dim ComboBox12Text As String
    Dim TextBox6Text As String
    Dim TextBox9Text As String
    Dim TextBox12Text As String
    Dim TextBox15Text As String
    Dim TextBox7Text As String
    Dim TextBox8Text As String
    Dim TextBox13Text As String
    Dim TextBox16Text As String
    Dim TextBox10Text As String
    Dim TextBox11Text As String
    Dim TextBox14Text As String
    Dim TextBox17Text As String
    Dim TextBox2Text As String
    Dim TextBox4Text As String
    Dim TextBox22Text As String
    Dim TextBox23Text As String
    Dim TextBox24Text As String
    Dim TextBox3Text As String
    ''' <summary>
    ''' Declared as String, so the True or False assigned in kaishi and Form1_Load is stored as its
    ''' text form, "True" or "False". Mail_Send and Mail_Send_end compare it with True, which VB
    ''' converts back to Boolean.
    ''' </summary>
    Dim CheckBox1Checked As String
    Dim TextBox5Text As String
    Dim TextBox25Text As String
    ''' <summary>
    ''' Alert latches. At 0 the alert may fire. At 1 (or 2 for the at-or-below cases of KoKyu and
    ''' Myaku) its mail has been sent, and the matching Try_*_Mail function returns that value at
    ''' once without checking anything. Start clears all four, the workers set Chakusho_Mail_Flg to
    ''' 1 before their loop, and the risho and chakusho mails clear each other's latch so the two
    ''' alternate.
    ''' </summary>
    Dim Chakusho_Mail_Flg As Integer
    Dim KoKyu_Mail_Flg As Integer
    Dim Myaku_Mail_Flg As Integer
    ''' <summary>
    ''' Holds "RED" or "BLUE". It is set by kaishi, Button2_Click and the mail functions on the
    ''' worker thread, and the next progress handler applies it to the form and to Label1 through
    ''' Label4.
    ''' </summary>
    Dim backcolor_flg As String
    ''' <summary>
    ''' Latest raw reply. It is written by the worker loops and by Timer1_Tick, and parsed by the
    ''' progress handlers and chkUDP; only a 31-character reply is accepted as a reading.
    ''' </summary>
    Dim Return_X As String
    ''' <summary>
    ''' Status text set when a mail alert fires. The next progress handler shows it once in Label6
    ''' and clears it, so the update after that hides Label6 again.
    ''' </summary>
    Dim Mail_Txt As String
    ''' <summary>
    ''' Counts of consecutive "000" values for each reading; any other value resets the count to 0.
    ''' The TCP and UDP handlers use these counts to hold back a "000" value until it has repeated.
    ''' </summary>
    Dim myaku_work As Integer
    Dim kokyu_work As Integer
    ''' <summary>
    ''' IP_FLG selects the transport from the first config line: 0 is serial, 1 is TCP and 2 is UDP.
    ''' teishi also uses it to pick which shutdown steps to run.
    ''' </summary>
    Dim IPAddressText As String
    Dim IP_FLG As Integer
    ''' <summary>
    ''' The worker loops run while this is not 1. teishi sets it to 1, and each worker sets it back
    ''' to 0 just before entering its loop.
    ''' </summary>
    Dim Stopflg As Integer
    ''' <summary>
    ''' One TcpClient and stream serve the whole life of the form. cnt_sck becomes 1 after the first
    ''' connect, so later TCP starts reuse the same connection instead of connecting again.
    ''' </summary>
    Dim objSck As New TcpClient
    Dim objStm As NetworkStream
    Dim cnt_sck As Integer
    Dim Timer_Cnt As Integer
    ''' <summary>
    ''' PortNo is the remote port for both TCP and UDP; UDPPortNo is the local port that each
    ''' Try_UDP call binds.
    ''' </summary>
    Dim PortNo As Integer
    Dim Risho_Mail_Flg As Integer
    Dim UDPPortNo As Integer
    ''' <summary>
    ''' When this is 1, Mail_Send returns without sending. Only kaishi reads it, from the last
    ''' config line, and Mail_Send_end does not check it.
    ''' </summary>
    Dim MailCancel_flg As Integer

    ''' <summary>
    ''' File name, inside the LANG folder, of the language now loaded. Lang_set sets it, and it is
    ''' matched against the second field of the currentlang.txt entries whenever that file is
    ''' rewritten.
    ''' </summary>
    Dim current_Lang As String
    ''' <summary>
    ''' Localized texts copied out of msg_String by visibleset, which assigns msg_20, msg_34 to
    ''' msg_60 and msg_66 to msg_77. Each keeps its entry's text from the fourth character onward.
    ''' </summary>
    Dim msg_1 As String
    Dim msg_2 As String
    Dim msg_3 As String
    Dim msg_4 As String
    Dim msg_5 As String
    Dim msg_6 As String
    Dim msg_7 As String
    Dim msg_8 As String
    Dim msg_9 As String
    Dim msg_10 As String
    Dim msg_11 As String
    Dim msg_12 As String
    Dim msg_13 As String
    Dim msg_14 As String
    Dim msg_15 As String
    Dim msg_16 As String
    Dim msg_18 As String
    Dim msg_19 As String
    Dim msg_20 As String
    Dim msg_21 As String
    Dim msg_22 As String
    Dim msg_23 As String
    Dim msg_24 As String
    Dim msg_25 As String
    Dim msg_26 As String
    Dim msg_27 As String
    Dim msg_28 As String
    Dim msg_29 As String
    Dim msg_30 As String
    Dim msg_31 As String
    Dim msg_32 As String
    Dim msg_33 As String
    Dim msg_34 As String
    Dim msg_35 As String
    Dim msg_36 As String
    Dim msg_37 As String
    Dim msg_38 As String
    Dim msg_39 As String
    Dim msg_40 As String
    Dim msg_41 As String
    Dim msg_42 As String
    Dim msg_43 As String
    Dim msg_44 As String
    Dim msg_45 As String
    Dim msg_46 As String
    Dim msg_47 As String
    Dim msg_48 As String
    Dim msg_49 As String
    Dim msg_50 As String
    Dim msg_51 As String
    Dim msg_52 As String
    Dim msg_53 As String
    Dim msg_54 As String
    Dim msg_55 As String
    Dim msg_56 As String
    Dim msg_57 As String
    Dim msg_58 As String
    Dim msg_59 As String
    Dim msg_60 As String
    Dim msg_61 As String
    Dim msg_62 As String
    Dim msg_63 As String
    Dim msg_64 As String
    Dim msg_65 As String
    Dim msg_66 As String
    Dim msg_67 As String
    Dim msg_68 As String
    Dim msg_69 As String
    Dim msg_70 As String
    Dim msg_71 As String
    Dim msg_72 As String
    Dim msg_73 As String
    Dim msg_74 As String
    Dim msg_75 As String
    Dim msg_76 As String
    Dim msg_77 As String
    Dim msg_78 As String
    Dim msg_79 As String
    ''' <summary>
    ''' Raw lines of the current language file. Lang_set stores line n, from its tenth character on,
    ''' in index n starting at 1, so index 0 stays unused and a file longer than 250 lines runs past
    ''' the upper bound. Lang_set only overwrites, so after switching to a shorter file the higher
    ''' indexes keep the previous language's text.
    ''' </summary>
    Dim msg_String(250) As String

   
    ''' <summary>
    ''' Opens the settings form. The menu item is hidden while monitoring runs, and kaishi rereads
    ''' config.txt at each start, so settings saved there take effect from the next start.
    ''' </summary>
    Private Sub 設定ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles configToolStripMenu.Click
        Form2.Show()
    End Sub

    ''' <summary>
    ''' Button3_Click and the exit menu item close Log themselves before calling Me.Close, and
    ''' Me.Close raises this event as well.
    ''' </summary>
    Private Sub Form1_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Log.Close()
    End Sub

    ''' <summary>
    ''' Exit button. It closes the log, rewrites currentlang.txt so its first line names the
    ''' language in use, shows the closing message and closes the form.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Log.Close()

        ' CurrentLANG書き込み
        Dim cfs As New System.IO.StreamReader(".\currentlang.txt", System.Text.Encoding.UTF8)
        Dim CurrentLanFlg As String = ""
        ' The first ReadLine returns the "CurretLANG:" header. The loop reads again before using
        ' any line, so the header is never copied or matched.
        Dim readstr As String

        'ファイルの読み込み行
        readstr = cfs.ReadLine()

        '読み込む文字数の最大を指定する。
        Dim b As New System.Text.StringBuilder(CInt(New System.IO.FileInfo(".\currentlang.txt").Length))
        ' At end of file ReadLine returns Nothing, and VB's = treats Nothing as equal to "". The
        ' loop therefore leaves through the blank-line check, which also stops it at the first
        ' empty line.
        Do Until IsNothing(readstr)
            'ファイルの読み込み行
            readstr = cfs.ReadLine()

            '必要パラメータチェック
            If readstr = "" Or readstr = vbCrLf Then
                Exit Do
            End If
            b.Append(readstr + vbCrLf)
            ' Each entry has the form "menu text,language file". A line without a comma makes
            ' langline(1) throw IndexOutOfRangeException.
            Dim langline() = readstr.Split(",")

            ' Keeps the last entry whose file matches current_Lang, prefixed with the same
            ' "CurretLANG:" marker that LangConfigCHK strips when reading.
            If langline(1) = current_Lang Then
                CurrentLanFlg = "CurretLANG:" + readstr
            End If
        Loop

        cfs.Close()

        ' TextBox9 holds the entry list between reading the file and writing it back.
        TextBox9.Text = b.ToString


        ' Rewrites the file only when a matching entry was found. Example: with entries "A,a.txt"
        ' and "B,b.txt" and current_Lang "b.txt", the new file starts with "CurretLANG:B,b.txt"
        ' followed by both entries. With no match the file is left untouched.
        If CurrentLanFlg <> "" Then
            Dim ofs As New System.IO.StreamWriter(".\currentlang.txt", False, System.Text.Encoding.GetEncoding("utf-8"))
            ofs.Write(CurrentLanFlg + vbCrLf)
            ofs.Write(TextBox9.Text)
            ofs.Close()
        End If


        MsgBox(msg_34, MsgBoxStyle.OkOnly, msg_35)
        Me.Close()

    End Sub


    ''' <summary>
    ''' Start button. It hides the menu items that must not be used while monitoring and clears the
    ''' four alert latches; kaishi then loads the settings and starts the worker.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        startToolStripMenuItem.Visible = False
        stopToolStripMenuItem.Visible = True
        configToolStripMenu.Visible = False
        endToolStripMenuItem.Visible = False
        LangToolStripMenuItem.Visible = False
        Risho_Mail_Flg = 0
        Chakusho_Mail_Flg = 0
        KoKyu_Mail_Flg = 0
        Myaku_Mail_Flg = 0
        LangToolStripMenuItem.Visible = False
        kaishi()
    End Sub
    ''' <summary>
    ''' Reads config.txt strictly by position, one setting per line in a fixed order, so inserting
    ''' or removing a line shifts every later setting. Each Replace removes the key text wherever it
    ''' appears in the line, not only at the start. A missing line gives Nothing, and the next
    ''' Replace throws NullReferenceException; non-numeric PORTNO, UDPPORTNO or MailCancel_flg
    ''' values make Integer.Parse throw. After closing the file it switches the buttons, writes the
    ''' log's column header and starts the worker selected by IP_FLG.
    ''' </summary>
    Function kaishi()
        backcolor_flg = "BLUE"

        Dim cfs As New System.IO.StreamReader(".\config.txt", System.Text.Encoding.GetEncoding("utf-8"))
        Dim Readstr As String
        '通信方法
        Readstr = cfs.ReadLine()
        ' An unrecognized transport value leaves IP_FLG at 0, so the serial link is used.
        IP_FLG = 0
        Readstr = Readstr.Replace("COM-IP:", "")
        Select Case Readstr
            Case "COM"
                IP_FLG = 0
            Case "IP"
                IP_FLG = 1
            Case "UDP"
                IP_FLG = 2
        End Select

        'com選択
        Readstr = cfs.ReadLine()
        Readstr = Readstr.Replace("COMPORT:", "")
        ComboBox13Text = Readstr
        'IPアドレス
        Readstr = cfs.ReadLine()
        Readstr = Readstr.Replace("IPADDRESS:", "")
        IPAddressText = Readstr
        'ポート番号
        Readstr = cfs.ReadLine()
        Readstr = Readstr.Replace("PORTNO:", "")
        PortNo = Integer.Parse(Readstr)

        Readstr = cfs.ReadLine()
        Readstr = Readstr.Replace("UDPPORTNO:", "")
        UDPPortNo = Integer.Parse(Readstr)

        ' Minutes for the risho alert. Together with ComboBox4Text it gives the number of
        ' consecutive passes needed; for example, "1" and "30" give 90 passes.
        Readstr = cfs.ReadLine()  ''''' 離床判定　分
        Readstr = Readstr.Replace("RISHO_Min:", "")
        ComboBox1Text = Readstr
        Readstr = cfs.ReadLine()  ''''' 離床判定　秒
        Readstr = Readstr.Replace("RISHO_Sec:", "")
        ComboBox4Text = Readstr
        Readstr = cfs.ReadLine()  ''''' 着床判定　分
        Readstr = Readstr.Replace("CHAKUSHO_Min:", "")
        ComboBox7Text = Readstr
        Readstr = cfs.ReadLine()  ''''' 着床判定　秒
        Readstr = Readstr.Replace("CHAKUSHO_Sec:", "")
        ComboBox8Text = Readstr
        Readstr = cfs.ReadLine() ''''' 呼吸異常　分
        Readstr = Readstr.Replace("KOKYU_IJO_Min:", "")
        ComboBox2Text = Readstr
        Readstr = cfs.ReadLine() ''''' 呼吸異常　秒
        Readstr = Readstr.Replace("KOKYU_IJO_Sec:", "")
        ComboBox5Text = Readstr
        Readstr = cfs.ReadLine() ''''' 呼吸異常　閾値
        Readstr = Readstr.Replace("KOKYU_IJO_Shikii:", "")
        ' Reading thresholds stay as text here. Try_Kokyu_ijo and Try_Myaku_ijo parse them on
        ' every pass, so a non-numeric value throws on the worker thread even when its alert is
        ' switched off.
        TextBox19Text = Readstr
        Readstr = cfs.ReadLine() ''''' 呼吸異常時間以下　分
        Readstr = Readstr.Replace("KOKYU_IKA_Min:", "")
        ComboBox3Text = Readstr
        Readstr = cfs.ReadLine() ''''' 呼吸異常時間以下　秒
        Readstr = Readstr.Replace("KOKYU_IKA_Sec:", "")
        ComboBox6Text = Readstr
        Readstr = cfs.ReadLine() ''''' 呼吸異常時間以下　閾値
        Readstr = Readstr.Replace("KOKYU_IKA_Shikii:", "")
        TextBox18Text = Readstr

        Readstr = cfs.ReadLine() ''''' 脈拍異常　閾値
        Readstr = Readstr.Replace("MYAKU_IJO_Shikii:", "")
        TextBox20Text = Readstr

        Readstr = cfs.ReadLine() ''''' 脈拍異常　分
        Readstr = Readstr.Replace("MYAKU_IJO_Min:", "")
        ComboBox9Text = Readstr
        Readstr = cfs.ReadLine() ''''' 脈拍異常　秒
        Readstr = Readstr.Replace("MYAKU_IJO_Sec:", "")
        ComboBox11Text = Readstr
        Readstr = cfs.ReadLine() ''''' 脈拍異常時間以下　閾値
        Readstr = Readstr.Replace("MYAKU_IKA_Shikii:", "")
        TextBox21Text = Readstr
        Readstr = cfs.ReadLine() ''''' 脈拍異常時間以下　分
        Readstr = Readstr.Replace("MYAKU_IKA_Min:", "")
        ComboBox10Text = Readstr
        Readstr = cfs.ReadLine() ''''' 脈拍異常時間以下　秒
        Readstr = Readstr.Replace("MYAKU_IKA_Sec:", "")
        ComboBox12Text = Readstr
        Readstr = cfs.ReadLine() ''''' 離床メール　件名
        Readstr = Readstr.Replace("RISHO_Mail_Subject:", "")
        TextBox6Text = Readstr
        Readstr = cfs.ReadLine() ''''' 離床メール　内容
        Readstr = Readstr.Replace("RISHO_Mail_msg:", "")
        ' Mail bodies are stored on one line, with ж marking each line break. The replacement
        ' restores CRLF, so "Line1жLine2" becomes two lines.
        Dim a As String = Readstr.Replace("ж", vbCrLf)

        TextBox9Text = a
        Readstr = cfs.ReadLine() ''''' 着床メール　件名
        Readstr = Readstr.Replace("CHAKUSHO_Mail_Subject:", "")
        TextBox12Text = Readstr
        Readstr = cfs.ReadLine() ''''' 着床メール　内容
        Readstr = Readstr.Replace("CHAKUSHO_Mail_msg:", "")
        a = Readstr.Replace("ж", vbCrLf)
        TextBox15Text = a
        Readstr = cfs.ReadLine() ''''' 呼吸異常メール　件名
        Readstr = Readstr.Replace("KOKYU_IJO_Mail_Subject:", "")
        TextBox7Text = Readstr
        Readstr = cfs.ReadLine() ''''' 呼吸異常メール　内容
        Readstr = Readstr.Replace("KOKYU_IJO_Mail_msg:", "")
        a = Readstr.Replace("ж", vbCrLf)
        TextBox8Text = a
        Readstr = cfs.ReadLine() ''''' 呼吸異常時間以下　件名
        Readstr = Readstr.Replace("KOKYU_IKA_Mail_Subject:", "")
        TextBox13Text = Readstr
        Readstr = cfs.ReadLine() ''''' 呼吸異常時間以下　内容
        Readstr = Readstr.Replace("KOKYU_IKA_Mail_msg:", "")
        a = Readstr.Replace("ж", vbCrLf)
        TextBox16Text = a
        Readstr = cfs.ReadLine() ''''' 脈拍異常メール　件名
        Readstr = Readstr.Replace("MYAKU_IJO_Mail_Subject:", "")
        TextBox10Text = Readstr
        Readstr = cfs.ReadLine() ''''' 脈拍異常メール　内容
        Readstr = Readstr.Replace("MYAKU_IJO_Mail_msg:", "")
        a = Readstr.Replace("ж", vbCrLf)
        TextBox11Text = a
        Readstr = cfs.ReadLine() ''''' 脈拍異常時間以下　件名
        Readstr = Readstr.Replace("MYAKU_IKA_Mail_Subject:", "")
        TextBox14Text = Readstr
        Readstr = cfs.ReadLine() ''''' 脈拍異常時間以下　内容
        Readstr = Readstr.Replace("MYAKU_IKA_Mail_msg:", "")
        a = Readstr.Replace("ж", vbCrLf)
        TextBox17Text = a

        Readstr = cfs.ReadLine() ''''' Mail　Port
        Readstr = Readstr.Replace("Mail_Port:", "")
        TextBox2Text = Readstr
        Readstr = cfs.ReadLine() ''''' Mail SMTP
        Readstr = Readstr.Replace("Mail_SMTP:", "")
        TextBox3Text = Readstr


        ' Only the exact text "True" turns SSL on; any other value, including "true", leaves it
        ' off.
        Readstr = cfs.ReadLine()                  'メールSSL情報の読み込み
        Readstr = Readstr.Replace("Mail_SSL:", "")
        If Readstr = "True" Then
            CheckBox1Checked = True
        Else
            CheckBox1Checked = False
        End If

        Readstr = cfs.ReadLine() ''''' Mail User
        Readstr = Readstr.Replace("Mail_User:", "")
        TextBox5Text = Readstr
        Readstr = cfs.ReadLine() ''''' Mail Password
        Readstr = Readstr.Replace("Mail_Password:", "")
        TextBox4Text = Readstr
        Readstr = cfs.ReadLine() ''''' Mail FROM
        Readstr = Readstr.Replace("Mail_From:", "")
        TextBox22Text = Readstr
        Readstr = cfs.ReadLine() ''''' Mail To
        Readstr = Readstr.Replace("Mail_to:", "")
        TextBox23Text = Readstr
        Readstr = cfs.ReadLine() ''''' Mail CC1
        Readstr = Readstr.Replace("Mail_CC1:", "")
        TextBox24Text = Readstr
        Readstr = cfs.ReadLine() ''''' Mail CC2
        Readstr = Readstr.Replace("Mail_CC2:", "")
        TextBox25Text = Readstr

        ' Mail CCL
        Readstr = cfs.ReadLine() ''''' Mail CCL
        ' Integer.Parse throws on an empty or non-numeric value here, before the file is closed
        ' and before any worker starts.
        Readstr = Readstr.Replace("MailCancel_flg:", "")
        MailCancel_flg = Integer.Parse(Readstr)
        cfs.Close()

        ' Button2's visibility also serves as the running indicator: the progress handlers ignore
        ' updates while it is hidden.
        Button2.Visible = True
        Button1.Visible = False
        Button3.Visible = False
        Button2.Update()
        ' Writes the header row of the comma-separated log, using the localized column names.
        Log.WriteLine(msg_36 + "," + msg_37 + " ," + msg_38 + "," + msg_39)
        '通信方法を判別
        If IP_FLG = 1 Then
            IP_TSUSHIN()
        End If
        If IP_FLG = 0 Then
            SERIAL_TSUSHIN()
        End If
        If IP_FLG = 2 Then
            UDP_TSUSHIN()
        End If
    End Function

    ''' <summary>
    ''' Starts BackgroundWorker2 unless it is still busy from an earlier run; in that case it shows
    ''' msg_40 and starts nothing.
    ''' </summary>
    Function IP_TSUSHIN()

        If BackgroundWorker2.IsBusy Then
            Application.DoEvents()
            MsgBox(msg_40)
        Else
            BackgroundWorker2.WorkerReportsProgress = True
            'キャンセル可能にする
            BackgroundWorker2.WorkerSupportsCancellation = True
            ' 別のスレッドで実行
            BackgroundWorker2.RunWorkerAsync()
        End If
    End Function

    Function UDP_TSUSHIN()

        ' BackgroundWorker clears IsBusy only when its completion runs on the UI thread. Pumping
        ' messages first lets a worker that has just finished be seen as idle.
        Application.DoEvents()
        If BackgroundWorker3.IsBusy Then
            Application.DoEvents()
            MsgBox(msg_40)
        Else
            BackgroundWorker3.WorkerReportsProgress = True
            'キャンセル可能にする
            BackgroundWorker3.WorkerSupportsCancellation = True
            ' 別のスレッドで実行
            BackgroundWorker3.RunWorkerAsync()
        End If
    End Function

    ''' <summary>
    ''' Configures the port from the COMPORT setting at 57600 baud, 8 data bits, no parity, one stop
    ''' bit and no flow control; BackgroundWorker1_DoWork opens it. There is no IsBusy check here,
    ''' so calling this while BackgroundWorker1 is still running makes RunWorkerAsync throw
    ''' InvalidOperationException.
    ''' </summary>
    Function SERIAL_TSUSHIN()
        '       SerialPortオープン
        SerialPort1.PortName = ComboBox13Text
        SerialPort1.BaudRate = 57600    ' 通信速度(600, 1200, 2400, 4800, 9600, 14400, 19200, 38400, 57600, 115200,)
        SerialPort1.Parity = IO.Ports.Parity.None   ' パリティ
        SerialPort1.DataBits = 8    ' データビット
        SerialPort1.StopBits = IO.Ports.StopBits.One    ' ストップビット
        SerialPort1.Handshake = IO.Ports.Handshake.None     ' フロー制御なし
        SerialPort1.Encoding = System.Text.Encoding.UTF8    ' 文字コード

        BackgroundWorker1.WorkerReportsProgress = True      'BackgroundWorkerは進捗状況を報告できるようにする

        BackgroundWorker1.WorkerSupportsCancellation = True     'BackgroundWorkerはキャンセルできるようにする

        BackgroundWorker1.RunWorkerAsync()      '非同期処理を開始  DoWorkイベントハンドラが呼ばれる

    End Function

    ''' <summary>
    ''' Runs the same start sequence as Button1_Click, reached from the menu.
    ''' </summary>
    Private Sub 開始ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles startToolStripMenuItem.Click
        startToolStripMenuItem.Visible = False
        stopToolStripMenuItem.Visible = True
        configToolStripMenu.Visible = False
        endToolStripMenuItem.Visible = False
        Risho_Mail_Flg = 0
        Chakusho_Mail_Flg = 0
        KoKyu_Mail_Flg = 0
        Myaku_Mail_Flg = 0
        LangToolStripMenuItem.Visible = False
        kaishi()

    End Sub

    ''' <summary>
    ''' Stop button. It restores the idle menu items and sets the color flag back to "BLUE" before
    ''' teishi stops the worker.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        startToolStripMenuItem.Visible = True
        stopToolStripMenuItem.Visible = False
        configToolStripMenu.Visible = True
        endToolStripMenuItem.Visible = True
        LangToolStripMenuItem.Visible = True

        backcolor_flg = "BLUE"
        teishi()

    End Sub
    Private Sub 停止ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles stopToolStripMenuItem.Click
        startToolStripMenuItem.Visible = True
        stopToolStripMenuItem.Visible = False
        configToolStripMenu.Visible = True
        endToolStripMenuItem.Visible = True
        LangToolStripMenuItem.Visible = True
        teishi()
    End Sub
    ''' <summary>
    ''' Stops monitoring. Stopflg ends the worker loops at their next check, the looping sound
    ''' stops, each busy worker gets a cancellation request, and the reading boxes are cleared
    ''' before the mode-specific branch restores the idle buttons and colors. With TextBox2 and
    ''' TextBox3 cleared, any judgment a worker still makes through Try_Kokyu_ijo or Try_Myaku_ijo
    ''' sees empty text and returns "0".
    ''' </summary>
    Function teishi()

        Stopflg = 1

        If Not player Is Nothing Then
            StopSound()

        End If
        If BackgroundWorker1.IsBusy Then
            BackgroundWorker1.CancelAsync()
        End If
        If BackgroundWorker2.IsBusy Then
            BackgroundWorker2.CancelAsync()
        End If
        If BackgroundWorker3.IsBusy Then
            BackgroundWorker3.CancelAsync()
        End If
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        Label5.Text = ""
        If IP_FLG = 1 Then    'TCP/IP通信
            Console.ReadLine()
            Button2.Visible = False
            Button1.Visible = True
            Button2.Enabled = True
            Button3.Visible = True
            Me.BackColor = SystemColors.Control
            Label1.BackColor = SystemColors.Control
            Label1.Update()
            Label2.BackColor = SystemColors.Control
            Label2.Update()
            Label3.BackColor = SystemColors.Control
            Label3.Update()
            Label4.BackColor = SystemColors.Control
            Label4.Update()
            BackgroundWorker2.CancelAsync()

            BackgroundWorker2.CancelAsync()

            BackgroundWorker2.Dispose()
        ElseIf IP_FLG = 0 Then    'シリアル通信
            Button2.Visible = False
            Button1.Visible = True
            Button2.Enabled = True
            Button3.Visible = True
            Me.BackColor = SystemColors.Control
            Label1.BackColor = SystemColors.Control
            Label1.Update()
            Label2.BackColor = SystemColors.Control
            Label2.Update()
            Label3.BackColor = SystemColors.Control
            Label3.Update()
            Label4.BackColor = SystemColors.Control
            Label4.Update()
            BackgroundWorker1.CancelAsync()
            ' Waits one second on the UI thread before closing the port. If the worker is still
            ' mid-exchange when the port closes, the resulting exception is caught in Try_RS232C
            ' or Try_Read and shown in a message box.
            Thread.Sleep(1000)
            'シリアルポートのクローズ
            Try
                If SerialPort1.IsOpen Then
                    SerialPort1.Close()
                Else
                    ' A port that is already closed is reported with msg_66, and the shutdown
                    ' continues.
                    MsgBox(msg_66, , msg_43)
                End If
            Catch excpt As Exception
                MessageBox.Show(excpt.Message, msg_41, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' A failure while closing leaves the branch before the worker's second cancel
                ' request and its Dispose.
                Exit Function
            End Try
            BackgroundWorker1.CancelAsync()
            BackgroundWorker1.Dispose()
        ElseIf IP_FLG = 2 Then    'UDP通信
            ' A Try_UDP call already in progress still completes, waiting up to its one-second
            ' receive timeout, before the worker reaches its cancellation check.
            BackgroundWorker3.CancelAsync()
            Application.DoEvents()
            Stopflg = 1
            Button2.Visible = False
            Button1.Visible = True
            Button2.Enabled = True
            Button3.Visible = True
            Me.BackColor = SystemColors.Control
            Label1.BackColor = SystemColors.Control
            Label1.Update()
            Label2.BackColor = SystemColors.Control
            Label2.Update()
            Label3.BackColor = SystemColors.Control
            Label3.Update()
            Label4.BackColor = SystemColors.Control
            Label4.Update()
        Else
        End If
    End Function

    ''' <summary>
    ''' Puts version 5.2 in the title, shows the update page in WebBrowser1 and downloads the same
    ''' page as text. It finds the marker text used in the title and parses the five characters
    ''' starting ten characters after the match as a Single. For example, "5.300" there gives 5.3,
    ''' which is above 5.2, so msg_20 is shown. The empty Catch swallows any failure, including no
    ''' network or an unparsable value.
    ''' </summary>
    Function Updatecheck1()
        Dim stringResult As String
        Dim res As Single
        res = 5.2
        Me.Text = "MIOWHSW1  Ver" + res.ToString
        Dim Wadr As String = "http://updates.example/download/updatecheck.html?dummy=" + Format(Now, "YYYYMMDDHHNNSS")

        WebBrowser1.Navigate(Wadr)
        Try
            Dim wc As New System.Net.WebClient()
            wc.Proxy = Nothing
            wc.Encoding = System.Text.Encoding.GetEncoding("utf-8")
            stringResult = wc.DownloadString(Wadr)
            '返ってきた文字列から特定の文字列までを切り取る
            Dim strFind As String = "MIOWHSW1"
            Dim intFind As Integer = stringResult.IndexOf(strFind)
            Dim siji_res As Single
            siji_res = Single.Parse(stringResult.Substring(intFind + 10, 5))
            If siji_res > res Then
                MsgBox(msg_20, MsgBoxStyle.Question, msg_67)
            End If

        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' The order matters: LangConfigCHK fills msg_String through Lang_set, and visibleset reads
    ''' msg_String, so visibleset must run second. kaishi overwrites every config value read here at
    ''' each start, and the workers use kaishi's values.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        LangConfigCHK()
        visibleset()

        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle

        ' File.Delete does not throw when configlog.txt does not exist.
        File.Delete(".\configlog.txt")
        Dim cfs As New System.IO.StreamReader(".\config.txt", System.Text.Encoding.GetEncoding("utf-8"))
        Dim Readerstr As String
        '通信方法
        Readerstr = cfs.ReadLine()
        Readerstr = Readerstr.Replace("COM-IP:", "")
        If Readerstr = "COM" Then

        Else
        End If
        'com選択
        Readerstr = cfs.ReadLine()
        Readerstr = Readerstr.Replace("COMPORT:", "")
        ComboBox13Text = Readerstr
        'IPアドレス
        Readerstr = cfs.ReadLine()
        Readerstr = Readerstr.Replace("IPADDRESS:", "")
        IPAddressText = Readerstr
        Readerstr = cfs.ReadLine()  ''''' 離床判定　分
        Readerstr = Readerstr.Replace("RISHO_Min:", "")
        ComboBox1Text = Readerstr
        Readerstr = cfs.ReadLine()  ''''' 離床判定　秒
        Readerstr = Readerstr.Replace("RISHO_Sec:", "")
        ComboBox4Text = Readerstr
        Readerstr = cfs.ReadLine()  ''''' 着床判定　分
        Readerstr = Readerstr.Replace("CHAKUSHO_Min:", "")
        ComboBox7Text = Readerstr
        Readerstr = cfs.ReadLine()  ''''' 着床判定　秒
        Readerstr = Readerstr.Replace("CHAKUSHO_Sec:", "")
        ComboBox8Text = Readerstr
        Readerstr = cfs.ReadLine() ''''' 呼吸異常　分
        Readerstr = Readerstr.Replace("KOKYU_IJO_Min:", "")
        ComboBox2Text = Readerstr
        Readerstr = cfs.ReadLine() ''''' 呼吸異常　秒
        Readerstr = Readerstr.Replace("KOKYU_IJO_Sec:", "")
        ComboBox5Text = Readerstr
        Readerstr = cfs.ReadLine() ''''' 呼吸異常　閾値
        Readerstr = Readerstr.Replace("KOKYU_IJO_Shikii:", "")
        TextBox19Text = Readerstr
        Readerstr = cfs.ReadLine() ''''' 呼吸異常時間以下　分
        Readerstr = Readerstr.Replace("KOKYU_IKA_Min:", "")
        ComboBox3Text = Readerstr
        Readerstr = cfs.ReadLine() ''''' 呼吸異常時間以下　秒
        Readerstr = Readerstr.Replace("KOKYU_IKA_Sec:", "")
        ComboBox6Text = Readerstr
        Readerstr = cfs.ReadLine() ''''' 呼吸異常時間以下　閾値
        Readerstr = Readerstr.Replace("KOKYU_IKA_Shikii:", "")
        TextBox18Text = Readerstr

        Readerstr = cfs.ReadLine() ''''' 脈拍異常　閾値
        Readerstr = Readerstr.Replace("MYAKU_IJO_Shikii:", "")
        TextBox20Text = Readerstr

        Readerstr = cfs.ReadLine() ''''' 脈拍異常　分
        Readerstr = Readerstr.Replace("MYAKU_IJO_Min:", "")
        ComboBox9Text = Readerstr
        Readerstr = cfs.ReadLine() ''''' 脈拍異常　秒
        Readerstr = Readerstr.Replace("MYAKU_IJO_Sec:", "")
        ComboBox11Text = Readerstr
        Readerstr = cfs.ReadLine() ''''' 脈拍異常時間以下　閾値
        Readerstr = Readerstr.Replace("MYAKU_IKA_Shikii:", "")
        TextBox21Text = Readerstr
        Readerstr = cfs.ReadLine() ''''' 脈拍異常時間以下　分
        Readerstr = Readerstr.Replace("MYAKU_IKA_Min:", "")
        ComboBox10Text = Readerstr
        Readerstr = cfs.ReadLine() ''''' 脈拍異常時間以下　秒
        Readerstr = Readerstr.Replace("MYAKU_IKA_Sec:", "")
        ComboBox12Text = Readerstr
        Readerstr = cfs.ReadLine() ''''' 離床メール　件名
        Readerstr = Readerstr.Replace("RISHO_Mail_Subject:", "")
        TextBox6Text = Readerstr
        Readerstr = cfs.ReadLine() ''''' 離床メール　内容
        Readerstr = Readerstr.Replace("RISHO_Mail_msg:", "")
        Dim a As String = Readerstr.Replace("ж", vbCrLf)

        TextBox9Text = a
        Readerstr = cfs.ReadLine() ''''' 着床メール　件名
        Readerstr = Readerstr.Replace("CHAKUSHO_Mail_Subject:", "")
        TextBox12Text = Readerstr
        Readerstr = cfs.ReadLine() ''''' 着床メール　内容
        Readerstr = Readerstr.Replace("CHAKUSHO_Mail_msg:", "")
        a = Readerstr.Replace("ж", vbCrLf)
        TextBox15Text = a
        Readerstr = cfs.ReadLine() ''''' 呼吸異常メール　件名
        Readerstr = Readerstr.Replace("KOKYU_IJO_Mail_Subject:", "")
        TextBox7Text = Readerstr
        Readerstr = cfs.ReadLine() ''''' 呼吸異常メール　内容
        Readerstr = Readerstr.Replace("KOKYU_IJO_Mail_msg:", "")
        a = Readerstr.Replace("ж", vbCrLf)
        TextBox8Text = a
        Readerstr = cfs.ReadLine() ''''' 呼吸異常時間以下　件名
        Readerstr = Readerstr.Replace("KOKYU_IKA_Mail_Subject:", "")
        TextBox13Text = Readerstr
        Readerstr = cfs.ReadLine() ''''' 呼吸異常時間以下　内容
        Readerstr = Readerstr.Replace("KOKYU_IKA_Mail_msg:", "")
        a = Readerstr.Replace("ж", vbCrLf)
        TextBox16Text = a
        Readerstr = cfs.ReadLine() ''''' 脈拍異常メール　件名
        Readerstr = Readerstr.Replace("MYAKU_IJO_Mail_Subject:", "")
        TextBox10Text = Readerstr
        Readerstr = cfs.ReadLine() ''''' 脈拍異常メール　内容
        Readerstr = Readerstr.Replace("MYAKU_IJO_Mail_msg:", "")
        a = Readerstr.Replace("ж", vbCrLf)
        TextBox11Text = a
        Readerstr = cfs.ReadLine() ''''' 脈拍異常時間以下　件名
        Readerstr = Readerstr.Replace("MYAKU_IKA_Mail_Subject:", "")
        TextBox14Text = Readerstr
        Readerstr = cfs.ReadLine() ''''' 脈拍異常時間以下　内容
        Readerstr = Readerstr.Replace("MYAKU_IKA_Mail_msg:", "")
        a = Readerstr.Replace("ж", vbCrLf)
        TextBox17Text = a

        Readerstr = cfs.ReadLine() ''''' Mail　Port
        Readerstr = Readerstr.Replace("Mail_Port:", "")
        TextBox2Text = Readerstr
        Readerstr = cfs.ReadLine() ''''' Mail SMTP
        Readerstr = Readerstr.Replace("Mail_SMTP:", "")
        TextBox3Text = Readerstr


        Readerstr = cfs.ReadLine()                  'メールSSL情報の読み込み
        Readerstr = Readerstr.Replace("Mail_SSL:", "")
        If Readerstr = "True" Then
            CheckBox1Checked = True
        Else
            CheckBox1Checked = False
        End If

        Readerstr = cfs.ReadLine() ''''' Mail User
        Readerstr = Readerstr.Replace("Mail_User:", "")
        TextBox5Text = Readerstr
        Readerstr = cfs.ReadLine() ''''' Mail Password
        Readerstr = Readerstr.Replace("Mail_Password:", "")
        TextBox4Text = Readerstr
        Readerstr = cfs.ReadLine() ''''' Mail FROM
        Readerstr = Readerstr.Replace("Mail_From:", "")
        TextBox22Text = Readerstr
        Readerstr = cfs.ReadLine() ''''' Mail To
        Readerstr = Readerstr.Replace("Mail_to:", "")
        TextBox23Text = Readerstr
        Readerstr = cfs.ReadLine() ''''' Mail CC1
        Readerstr = Readerstr.Replace("Mail_CC1:", "")
        TextBox24Text = Readerstr
        Readerstr = cfs.ReadLine() ''''' Mail CC2
        Readerstr = Readerstr.Replace("Mail_CC2:", "")
        TextBox25Text = Readerstr

        cfs.Close()

    End Sub

    ''' <summary>
    ''' Writes the command, then waits for the reply in Try_Read. On a write error it shows the
    ''' message from the worker thread and returns "" instead of a reply.
    ''' </summary>
    Function Try_RS232C(com) As String
        Dim sendmsg As String
        Dim result As String

        sendmsg = com
        Try
            'データ送信
            SerialPort1.Write(sendmsg)
        Catch excpt As Exception
            MsgBox(excpt.Message)
            Return ("")
        End Try

        '　　　　応答確認
        result = Try_Read()
        Return (result)

    End Function

    ''' <summary>
    ''' Polls up to 100 times, 10 ms apart (about 1 s), and returns the first non-empty chunk, which
    ''' can be only part of a reply. After the 100th empty poll it returns the msg_42 text; a read
    ''' error returns "".
    ''' </summary>
    Function Try_Read() As String
        Dim y As Integer
        Dim answer As String
        Dim temp As String

        For y = 0 To 99
            Try
                temp = SerialPort1.ReadExisting()
                If Not temp = "" Then
                    answer = temp
                    Return (answer)
                End If

            Catch excpt As Exception
                MsgBox(excpt.Message)
                Return ("")
            End Try
            If y = 99 Then
                answer = msg_42
                Return (answer)
            End If
            Threading.Thread.Sleep(10)
        Next
        answer = msg_43
        Return (answer)

    End Function

    ''' <summary>
    ''' Serial worker. It opens the port and sends the setup commands "0" with CRLF, "W", "000" and
    ''' "3", waiting for a reply after each; those replies are kept in Return_X but not checked. It
    ''' then loops, sending "4" about once a second plus the reply wait. The counts below are
    ''' locals, so every start begins from zero.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As System.Object, _
        e As System.ComponentModel.DoWorkEventArgs) _
        Handles BackgroundWorker1.DoWork

        Dim sendmsg As String

        Dim risho_kaisu As Integer
        Dim kokyuijo_kaisu As Integer
        Dim kokyuika_kaisu As Integer
        Dim chakusho_kaisu As Integer

        Dim reval As Integer
        Dim myakuijo_kaisu As Integer
        Dim myakuika_kaisu As Integer

        Try
            'シリアルポートのオープン
            If SerialPort1.IsOpen = False Then
                SerialPort1.Open()
            Else
                ' If the port is already open, msg_44 is shown and the worker carries on using it.
                MsgBox(msg_44, , msg_43)
            End If

        Catch excpt As Exception
            MessageBox.Show(excpt.Message, msg_41, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' If opening fails the worker ends at once, and the buttons and menus stay in the
            ' running layout until Stop is used.
            Exit Sub
        End Try
        sendmsg = "0" + vbCrLf
        Return_X = Try_RS232C(sendmsg)
        sendmsg = "W"
        Return_X = Try_RS232C(sendmsg)
        sendmsg = "000"
        Return_X = Try_RS232C(sendmsg)
        sendmsg = "3"
        Return_X = Try_RS232C(sendmsg)

        ' Latching the chakusho alert at start means no chakusho mail can be sent until a risho
        ' mail has cleared the latch. Try_KokyuIjo_Mail also requires this flag to be 1.
        Chakusho_Mail_Flg = 1
        Stopflg = 0

        Do While Stopflg <> 1
            If BackgroundWorker1.CancellationPending Then
                'キャンセルされていたら終了処理をする
                e.Cancel = True
                Exit Sub
            End If
            ' ReportProgress only posts the update, so the handler that parses this reply runs
            ' later on the UI thread. The judgments below read the text boxes as an earlier
            ' handler left them, so they lag the reply by one pass or more.
            sendmsg = "4"
            Return_X = Try_RS232C(sendmsg)
            'UIスレッドに進捗を通知する
            BackgroundWorker1.ReportProgress(0)
            ' The risho and chakusho checks run only when the risho duration is not "0" minutes
            ' and "0" seconds; the chakusho check also needs its own duration to be set.
            If ComboBox1Text <> "0" Or ComboBox4Text <> "0" Then

                ' Try_Risho gives 1 when TextBox1 shows msg_47, which the handler writes for flag
                ' "0", and 2 for msg_48, written for flag "1". Each result restarts the other
                ' count, so a count grows only over uninterrupted passes; a result of 0 leaves
                ' both counts unchanged.
                reval = 0
                reval = Try_Risho()
                If reval = 1 Then
                    risho_kaisu = risho_kaisu + 1
                    chakusho_kaisu = 0
                ElseIf reval = 2 Then
                    chakusho_kaisu = chakusho_kaisu + 1
                    risho_kaisu = 0
                End If

                Risho_Mail_Flg = Try_Risho_Mail(risho_kaisu, Risho_Mail_Flg)


                If ComboBox7Text <> "0" Or ComboBox8Text <> "0" Then
                    Chakusho_Mail_Flg = Try_Chakusho_Mail(chakusho_kaisu, Chakusho_Mail_Flg)
                End If
            End If
            ' Try_Kokyu_ijo returns "3", "4" or "0" as text, and VB converts it to Integer here. A
            ' count grows only while its own duration is set; a result of 3 clears the at-or-below
            ' count, 4 clears the at-or-above count, and 0 clears both.
            reval = Try_Kokyu_ijo()
            If reval = 3 Then
                If ComboBox2Text <> "0" Or ComboBox5Text <> "0" Then
                    kokyuijo_kaisu = kokyuijo_kaisu + 1
                End If

                kokyuika_kaisu = 0
            ElseIf reval = 4 Then
                If ComboBox3Text <> "0" Or ComboBox6Text <> "0" Then
                    kokyuika_kaisu = kokyuika_kaisu + 1
                End If

                kokyuijo_kaisu = 0
            ElseIf reval = 0 Then
                kokyuijo_kaisu = 0
                kokyuika_kaisu = 0
            End If
            KoKyu_Mail_Flg = Try_KokyuIjo_Mail(kokyuijo_kaisu, kokyuika_kaisu, KoKyu_Mail_Flg)

            ' Uses the same scheme for the TextBox2 reading, where Try_Myaku_ijo returns 1 for
            ' at-or-above and 2 for at-or-below the thresholds.
            reval = Try_Myaku_ijo()
            If reval = 1 Then
                If ComboBox9Text <> "0" Or ComboBox11Text <> "0" Then
                    myakuijo_kaisu = myakuijo_kaisu + 1
                End If

                myakuika_kaisu = 0
            ElseIf reval = 2 Then
                If ComboBox10Text <> "0" Or ComboBox12Text <> "0" Then
                    myakuika_kaisu = myakuika_kaisu + 1
                End If

                myakuijo_kaisu = 0
            ElseIf reval = 0 Then
                myakuijo_kaisu = 0
                myakuika_kaisu = 0
            End If
            Myaku_Mail_Flg = Try_Myakuijo_Mail(myakuijo_kaisu, myakuika_kaisu, Myaku_Mail_Flg)

            ' Pause between passes. A duration of 90 fires after 90 counted passes, so the real
            ' time also depends on this pause and on the reply wait.
            Threading.Thread.Sleep(1000)

        Loop

    End Sub

    'BackgrounWorkerのスレッドが進捗報告をした時にUIスレッドで呼ばれる
    Private Sub BackgroundWorker1_ProgressChanged(sender As System.Object,
            e As System.ComponentModel.ProgressChangedEventArgs) _
            Handles BackgroundWorker1.ProgressChanged
        Dim myaku As String
        Dim kokyu As String
        Dim risho As String

        ' While Button2 is hidden (stopped) updates are ignored, so a late report after teishi
        ' does not refill the cleared boxes.
        If Button2.Visible = False Then
            Exit Sub
        End If
        ' A reading is exactly 31 characters: character 0 is the flag, characters 1–3 the value
        ' for TextBox2, and 4–6 the value for TextBox3. Example: "1072018" followed by 24 more
        ' characters gives flag "1", "072" and "018". Any other length only shows msg_46 and
        ' leaves the previous values in the boxes, where the worker keeps judging them.
        If Return_X.Length = 31 Then
            ' Len - 30 is 1 for a 31-character reply, so this takes the first character.
            risho = Strings.Left(Return_X, Len(Return_X) - 30)

            If risho = "1" Then
                TextBox1.Text = msg_48
                TextBox1.ForeColor = Color.Blue
                TextBox1.Update()
            ElseIf risho = "0" Then
                TextBox1.Text = msg_47
                TextBox1.ForeColor = Color.Red
                TextBox1.Update()
            Else
                TextBox1.Text = risho
            End If

            myaku = Return_X.Substring(1, 3)
            ' This serial handler shows a "000" value at once; myaku_work is counted but does not
            ' hold the value back.
            If myaku = "000" Then
                TextBox2.Text = myaku
                TextBox2.Update()
                myaku_work = myaku_work + 1
            Else
                myaku_work = 0
                TextBox2.Text = myaku
                TextBox2.Update()
            End If

            kokyu = Return_X.Substring(4, 3)
            If kokyu = "000" Then
                TextBox3.Text = kokyu
                TextBox3.Update()
                kokyu_work = kokyu_work + 1
            Else
                kokyu_work = 0
                TextBox3.Text = kokyu
                TextBox3.Update()
            End If

            'ログファイルに書き込む
            Log.WriteLine(DateTime.Now + "," + TextBox1.Text + "," + TextBox2.Text + "," + TextBox3.Text + ",")

            If Not Mail_Txt = "" Then
                Label6.Text = Mail_Txt
                Label6.Update()
                Label6.Visible = True
                Mail_Txt = ""
            Else
                Label6.Text = ""
                Label6.Update()
                Label6.Visible = False

            End If

            ' The colors follow backcolor_flg: red after a risho, kokyu or myaku mail, cyan after
            ' a chakusho mail or at start.
            If backcolor_flg = "RED" Then
                Me.BackColor = Color.Red
                Label1.BackColor = Color.Red
                Label1.Update()
                Label2.BackColor = Color.Red
                Label2.Update()
                Label3.BackColor = Color.Red
                Label3.Update()
                Label4.BackColor = Color.Red
                Label4.Update()
            ElseIf backcolor_flg = "BLUE" Then
                Me.BackColor = Color.Cyan
                Label1.BackColor = Color.Cyan
                Label1.Update()
                Label2.BackColor = Color.Cyan
                Label2.Update()
                Label3.BackColor = Color.Cyan
                Label3.Update()
                Label4.BackColor = Color.Cyan
                Label4.Update()
            End If

            Label5.Visible = True
            Label5.Text = msg_68
            Label5.Update()
        Else
            Label5.Visible = True
            Label5.Text = msg_46
            Label5.Update()
        End If
    End Sub
    ''' <summary>
    ''' Classifies the TextBox3 reading against two thresholds. It returns "3" when the reading is
    ''' at or above TextBox19Text, "4" when at or below TextBox18Text, and otherwise "0"; the
    ''' at-or-above check comes first. Example with thresholds 30 and 8: "035" gives "3", "006"
    ''' gives "4" and "015" gives "0".
    ''' </summary>
    Function Try_Kokyu_ijo() As String

        Dim kokyu_min As Integer
        Dim kokyu_min_sec As Integer
        Dim kokyu_ika_min As Integer
        Dim kokyu_ika_min_sec As Integer

        Dim sec_tall As Integer
        Dim sec_asal As Integer
        Dim sec_now As Integer

        Dim kokyuijo_shikii As Integer
        Dim kokyuika_shikii As Integer

        If Not ComboBox2Text = "" Then
            kokyu_min = Integer.Parse(ComboBox2Text)
        End If
        If Not ComboBox5Text = "" Then
            kokyu_min_sec = Integer.Parse(ComboBox5Text)
        End If
        '       ４分１０秒　＝　４分１０秒　→　２５０　比較：０秒も含まれ、５０分も含まれる
        If Not ComboBox2Text = "" And Not ComboBox5Text = "" Then
            ' sec_tall stays 0 unless both fields are non-empty, so one empty field switches the
            ' at-or-above check off even if the other has a value. The total serves only as an
            ' on/off switch and is never compared with the reading.
            sec_tall = (kokyu_min * 60) + kokyu_min_sec
        End If

        If Not ComboBox3Text = "" Then
            kokyu_ika_min = Integer.Parse(ComboBox3Text)
        End If
        If Not ComboBox6Text = "" Then
            kokyu_ika_min_sec = Integer.Parse(ComboBox6Text)
        End If

        If Not ComboBox3Text = "" And Not ComboBox6Text = "" Then
            sec_asal = (kokyu_ika_min * 60) + kokyu_ika_min_sec
        End If

        ' Both thresholds are parsed on every call, before the duration checks, so each must be
        ' numeric even when its alert is off.
        kokyuika_shikii = Integer.Parse(TextBox18Text)
        kokyuijo_shikii = Integer.Parse(TextBox19Text)

        ' An empty box, as after teishi clears it, counts as normal. Non-numeric text makes
        ' Integer.Parse throw on the worker thread.
        If Not TextBox3.Text = "" Then
            sec_now = Integer.Parse(TextBox3.Text)
        Else
            Try_Kokyu_ijo = "0"
            Exit Function
        End If
        '呼吸異常

        If Not sec_tall = 0 Then
            If kokyuijo_shikii <= sec_now Then
                Try_Kokyu_ijo = "3"
                Exit Function
            End If
        End If
        If Not sec_asal = 0 Then
            If kokyuika_shikii >= sec_now Then
                Try_Kokyu_ijo = "4"
                Exit Function
            End If
        End If
        Try_Kokyu_ijo = "0"
        Exit Function

    End Function
    ''' <summary>
    ''' Applies the same classification to TextBox2, against TextBox20Text (at or above gives "1")
    ''' and TextBox21Text (at or below gives "2"). Unlike Try_Kokyu_ijo, each duration is summed
    ''' even when one of its fields is empty, with the empty one counting as 0. So "0" with "" gives
    ''' 0 and switches that side off, while "" with "5" gives 5 and leaves it on.
    ''' </summary>
    Function Try_Myaku_ijo() As String

        Dim myakuijo_shikii As Integer
        Dim myakuika_shikii As Integer

        Dim tall_min As Integer
        Dim tall_sec As Integer
        Dim asal_min As Integer
        Dim asal_sec As Integer

        Dim sec_tall As Integer
        Dim sec_asal As Integer
        Dim sec_now As Integer
        '脈拍異常

        If Not ComboBox9Text = "" Then
            tall_min = Integer.Parse(ComboBox9Text)
        End If
        If Not ComboBox11Text = "" Then
            tall_sec = Integer.Parse(ComboBox11Text)
        End If
        sec_tall = tall_min * 60 + tall_sec

        If Not ComboBox10Text = "" Then
            asal_min = Integer.Parse(ComboBox10Text)
        End If
        If Not ComboBox12Text = "" Then
            asal_sec = Integer.Parse(ComboBox12Text)
        End If
        sec_asal = asal_min * 60 + asal_sec

        myakuijo_shikii = Integer.Parse(TextBox20Text)
        myakuika_shikii = Integer.Parse(TextBox21Text)

        If Not TextBox2.Text = "" Then
            sec_now = Integer.Parse(TextBox2.Text)
        Else
            Try_Myaku_ijo = "0"
            Exit Function
        End If

        If Not sec_tall = 0 Then
            If myakuijo_shikii <= sec_now Then
                Try_Myaku_ijo = "1"
                Exit Function
            End If
        End If

        If Not sec_asal = 0 Then
            If myakuika_shikii >= sec_now Then
                Try_Myaku_ijo = "2"
                Exit Function
            End If
        End If

        Try_Myaku_ijo = "0"
        Exit Function

    End Function

    ''' <summary>
    ''' Maps the text the progress handler put in TextBox1 back to a number: msg_47 (flag "0") gives
    ''' 1, msg_48 (flag "1") gives 2, and anything else, including a raw flag character, gives 0.
    ''' </summary>
    Function Try_Risho() As Integer
        If TextBox1.Text = msg_47 Then
            Return (1)
        ElseIf TextBox1.Text = msg_48 Then
            Return (2)
        Else
            Return (0)
        End If

    End Function

    ''' <summary>
    ''' The single SoundPlayer in use. PlaySound replaces it; StopSound stops it, disposes it and
    ''' clears the field; teishi checks it before stopping.
    ''' </summary>
    Dim player As SoundPlayer = Nothing
    ''' <summary>
    ''' 指定されたWAVEファイルを再生する
    ''' </summary>
    ''' <param name="waveFile">再生するWAVEファイル</param>
    ''' <remarks></remarks>
    Private Sub PlaySound(ByVal waveFile As String)
        '再生中のものをいったん停止
        '今回は１つのSoundPlayerオブジェクトのみを使いまわしているため
        If Not player Is Nothing Then
            StopSound()
        End If
        'SoundPlayerの作成
        player = New SoundPlayer(waveFile)
        '繰り返し再生する
        player.PlayLooping()
    End Sub

    ''' <summary>
    ''' player_が再生されているときは止める
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub StopSound()
        If Not player Is Nothing Then
            '再生中のものを停止
            player.Stop()
            '再生するものがなくなったときは、
            '加えてSoundPlayerを解放する
            player.Dispose()
            player = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Fires the risho alert once the consecutive count reaches the configured duration; for "0"
    ''' and "30" it fires on the 30th counted pass. Firing sends the mail, clears the chakusho latch
    ''' so the return to the chakusho state can mail next, sets the color to red and starts the
    ''' looping sound. The caller stores the returned 1 as Risho_Mail_Flg. Below the duration the
    ''' function falls off the end and returns 0. Empty duration fields make Integer.Parse throw.
    ''' </summary>
    Function Try_Risho_Mail(Risho_Kaisu, FLG) As Integer

        Dim risho_min As Integer
        Dim risho_sec As Integer
        Dim tall_sec As Integer

        If FLG = 1 Then
            Return (1)
        End If
        risho_min = Integer.Parse(ComboBox1Text)
        risho_sec = Integer.Parse(ComboBox4Text)
        tall_sec = (risho_min * 60) + risho_sec
        ' The mail goes out on the pass where the count first equals the duration; from then on
        ' the latch returns 1 before this comparison is reached, so the mail is not repeated.
        If tall_sec <= Risho_Kaisu And FLG <> 1 Then
            Call Mail_Send(TextBox6Text, TextBox9Text)
            Chakusho_Mail_Flg = 0
            backcolor_flg = "RED"
            Mail_Txt = msg_49

            '   アラート音を鳴らす
            PlaySound(".\strings.wav")

            Return (1)
        Else
        End If

    End Function

    ''' <summary>
    ''' Mirrors Try_Risho_Mail for the chakusho count. When the count reaches ComboBox7Text minutes
    ''' plus ComboBox8Text seconds, it mails, clears the risho, myaku and kokyu latches so all three
    ''' can fire again, sets the color back to cyan and stops the sound. Because the workers latch
    ''' it at start, it can fire only after a risho mail has cleared it.
    ''' </summary>
    Function Try_Chakusho_Mail(Chakusho_Kaisu, FLG) As Integer
        Dim chakusho_min As Integer
        Dim chakusho_sec As Integer
        Dim tall_sec As Integer

        If FLG = 1 Then
            Return (1)
        End If

        chakusho_min = Integer.Parse(ComboBox7Text)
        chakusho_sec = Integer.Parse(ComboBox8Text)
        tall_sec = (chakusho_min * 60) + chakusho_sec

        If tall_sec <= Chakusho_Kaisu And FLG <> 1 Then
            Call Mail_Send(TextBox12Text, TextBox15Text)
            Risho_Mail_Flg = 0
            Myaku_Mail_Flg = 0
            KoKyu_Mail_Flg = 0
            backcolor_flg = "BLUE"
            Mail_Txt = msg_50
            '   アラート音を止める
            StopSound()
            Return (1)
        Else
        End If

    End Function

    ''' <summary>
    ''' Once latched at 1 or 2, it returns that value without looking at the counts, so a kokyu
    ''' alert stays latched until a chakusho mail clears KoKyu_Mail_Flg or monitoring restarts.
    ''' Otherwise the at-or-above case is tried first, so when both counts qualify only that mail is
    ''' sent. Empty duration fields count as 0. Example: "0" minutes and "20" seconds fire the
    ''' at-or-above mail on the 20th consecutive pass, provided Chakusho_Mail_Flg is 1.
    ''' </summary>
    Function Try_KokyuIjo_Mail(Kokyu_Ijo_Kaisu, Kokyu_Ika_Kaisu, FLG) As Integer

        Dim kokyu_min As Integer
        Dim kokyu_sec As Integer
        Dim kokyuika_min As Integer
        Dim kokyuika_sec As Integer

        Dim tall_sec As Integer
        Dim asal_sec As Integer

        If FLG = 1 Then
            Return (1)
        ElseIf FLG = 2 Then
            Return (2)
        End If

        If Not ComboBox2Text = "" Then
            kokyu_min = Integer.Parse(ComboBox2Text)
        End If
        If Not ComboBox5Text = "" Then
            kokyu_sec = Integer.Parse(ComboBox5Text)
        End If
        tall_sec = (kokyu_min * 60) + kokyu_sec

        If Not ComboBox3Text = "" Then
            kokyuika_min = Integer.Parse(ComboBox3Text)
        End If
        If Not ComboBox6Text = "" Then
            kokyuika_sec = Integer.Parse(ComboBox6Text)
        End If

        asal_sec = (kokyuika_min * 60) + kokyuika_sec


        ' The non-zero test keeps a 0 s setting from mailing, because 0 <= 0 would otherwise be
        ' true.
        If tall_sec <= Kokyu_Ijo_Kaisu And FLG <> 1 And Chakusho_Mail_Flg = 1 And Kokyu_Ijo_Kaisu <> 0 Then
            Mail_Txt = msg_51
            backcolor_flg = "RED"
            Call Mail_Send(TextBox7Text, TextBox8Text)
            Return (1)
        ElseIf asal_sec <= Kokyu_Ika_Kaisu And FLG <> 2 And Chakusho_Mail_Flg = 1 And Kokyu_Ika_Kaisu <> 0 Then
            Mail_Txt = msg_52
            backcolor_flg = "RED"
            Call Mail_Send(TextBox13Text, TextBox16Text)
            Return (2)
        Else
            KoKyu_Mail_Flg = 0
            Return (0)
        End If

    End Function

    ''' <summary>
    ''' Uses the same latch-and-threshold scheme for the TextBox2 reading, with two differences. A
    ''' zero duration is ruled out by testing the duration itself rather than the count, and there
    ''' is no Chakusho_Mail_Flg condition, so these alerts can fire before any risho mail. The
    ''' at-or-above case wins when both counts qualify, and with no alert the function returns 0 by
    ''' falling off the end.
    ''' </summary>
    Function Try_Myakuijo_Mail(Myaku_Ijo_Kaisu, Myaku_Ika_Kaisu, FLG) As Integer
        Dim myaku_min As Integer
        Dim myaku_sec As Integer
        Dim myakuika_min As Integer
        Dim myakuika_sec As Integer

        Dim tall_sec As Integer
        Dim asal_sec As Integer


        If FLG = 1 Then
            Try_Myakuijo_Mail = 1
            Exit Function
        ElseIf FLG = 2 Then
            Try_Myakuijo_Mail = 2
            Exit Function
        End If
        If Not ComboBox9Text = "" Then
            myaku_min = Integer.Parse(ComboBox9Text)
        End If
        If Not ComboBox11Text = "" Then
            myaku_sec = Integer.Parse(ComboBox11Text)
        End If
        tall_sec = (myaku_min * 60) + myaku_sec
        If Not ComboBox10Text = "" Then
            myakuika_min = Integer.Parse(ComboBox10Text)
        End If
        If Not ComboBox12Text = "" Then
            myakuika_sec = Integer.Parse(ComboBox12Text)
        End If
        asal_sec = (myakuika_min * 60) + myakuika_sec

        ' Testing tall_sec rather than the count means a zero duration never fires, while any
        ' non-zero duration fires once the count reaches it.
        If tall_sec <= Myaku_Ijo_Kaisu And FLG <> 1 And tall_sec <> 0 Then
            Mail_Txt = msg_53
            Call Mail_Send(TextBox10Text, TextBox11Text)
            backcolor_flg = "RED"
            Return (1)

        ElseIf asal_sec <= Myaku_Ika_Kaisu And FLG <> 2 And asal_sec <> 0 Then
            Mail_Txt = msg_54
            Call Mail_Send(TextBox14Text, TextBox17Text)
            backcolor_flg = "RED"
            Return (2)
        Else
            Myaku_Mail_Flg = 0
        End If

    End Function

    ''' <summary>
    ''' Builds and sends one mail from the stored settings and always returns "0"; with
    ''' MailCancel_flg = 1 nothing is sent. An empty or malformed From, To or CC address makes the
    ''' MailAddress constructor throw outside the Try, which ends the calling worker. Only the send
    ''' itself is guarded: a send failure shows msg_55 from the worker thread, and the caller still
    ''' latches the alert as sent.
    ''' </summary>
    Function Mail_Send(KENMEI, NAIYOU) As String

        ' MailCancel_flg
        If MailCancel_flg = 1 Then
            Return (0)
        End If
        Dim smtp As System.Net.Mail.SmtpClient
        Dim mailMsg As System.Net.Mail.MailMessage
        'MailMessageオブジェクトの作成
        mailMsg = New System.Net.Mail.MailMessage()

        '送信元アドレス
        mailMsg.From = New System.Net.Mail.MailAddress(TextBox22Text)

        '宛先アドレス
        mailMsg.To.Add(New System.Net.Mail.MailAddress(TextBox23Text))

        'CC
        If Not TextBox24Text = "" Then
            mailMsg.CC.Add(New System.Net.Mail.MailAddress(TextBox24Text))
        End If
        'CC2
        If Not TextBox25Text = "" Then
            mailMsg.CC.Add(New System.Net.Mail.MailAddress(TextBox25Text))
        End If

        '件名
        mailMsg.Subject = KENMEI

        '内容
        mailMsg.Body = NAIYOU

        'SmtpClientオブジェクトの作成
        smtp = New System.Net.Mail.SmtpClient()

        ' The port text is converted to Integer on assignment, so non-numeric text throws here,
        ' outside the Try.
        smtp.Host = TextBox3Text
        'Portの設定
        smtp.Port = TextBox2Text

        If CheckBox1Checked = True Then
            smtp.EnableSsl = True
        Else
            smtp.EnableSsl = False
        End If
        ' The user name and password come from the Mail_User and Mail_Password lines of
        ' config.txt.
        smtp.Credentials = New System.Net.NetworkCredential(TextBox5Text, TextBox4Text)
        smtp.DeliveryMethod = System.Net.Mail.SmtpDeliveryMethod.Network

        Try
            'メールを送信する
            smtp.Send(mailMsg)
        Catch ex As Exception
            MsgBox(msg_55, , msg_56)
        End Try
        mailMsg.Dispose()
        smtp.Dispose()
        Return (0)
    End Function

    ''' <summary>
    ''' Exit menu item. It performs the same rewrite of currentlang.txt as Button3_Click, but shows
    ''' the closing message before rewriting the file rather than after.
    ''' </summary>
    Private Sub 終了ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles endToolStripMenuItem.Click

        Log.Close()
        MsgBox(msg_34, MsgBoxStyle.OkOnly, msg_35)
        ' CurrentLANGの書き込み
        Dim cfs As New System.IO.StreamReader(".\currentlang.txt", System.Text.Encoding.UTF8)
        Dim CurrentLanFlg As String = ""
        Dim readstr As String

        'ファイルの読み込み行
        readstr = cfs.ReadLine()

        Dim b As New System.Text.StringBuilder(CInt(New System.IO.FileInfo(".\currentlang.txt").Length))
        Do Until IsNothing(readstr)
            'ファイルの読み込み行
            readstr = cfs.ReadLine()

            '必要パラメータチェック
            If readstr = "" Or readstr = vbCrLf Then
                Exit Do
            End If

            b.Append(readstr + vbCrLf)
            Dim langline() = readstr.Split(",")

            If langline(1) = current_Lang Then
                CurrentLanFlg = "CurretLANG:" + readstr
            End If
        Loop

        cfs.Close()

        TextBox9.Text = b.ToString


        If CurrentLanFlg <> "" Then
            Dim ofs As New System.IO.StreamWriter(".\currentlang.txt", False, System.Text.Encoding.GetEncoding("utf-8"))
            ofs.Write(CurrentLanFlg + vbCrLf)
            ofs.Write(TextBox9.Text)
            ofs.Close()
        End If

        Me.Close()

    End Sub
    
    ''' <summary>
    ''' Parses Return_X like the serial handler, but first shows the raw reply in Label5 until the
    ''' status text replaces it. A "000" value is held back: the box keeps its previous value for
    ''' the first four consecutive "000" replies and shows "000" from the fifth on. Meanwhile the
    ''' judgments and the log see the old value.
    ''' </summary>
    Private Sub BackgroundWorker2_ProgressChanged(sender As System.Object,
            e As System.ComponentModel.ProgressChangedEventArgs) _
            Handles BackgroundWorker2.ProgressChanged
        Dim myaku As String
        Dim kokyu As String
        Dim risho As String

        If Button2.Visible = False Then
            Exit Sub
        End If

        Label5.Text = Return_X
        Label5.Update()
        If Return_X.Length = 31 Then
            ' Uses the same first-character rule as the serial handler: "1" shows msg_48 in blue,
            ' "0" shows msg_47 in red, and any other character is shown as it is, which Try_Risho
            ' then counts as neither state.
            risho = Strings.Left(Return_X, Len(Return_X) - 30)

            If risho = "1" Then
                TextBox1.Text = msg_48
                TextBox1.ForeColor = Color.Blue
                TextBox1.Update()

            ElseIf risho = "0" Then
                TextBox1.Text = msg_47
                TextBox1.ForeColor = Color.Red
                TextBox1.Update()
            Else
                TextBox1.Text = risho
            End If

            myaku = Return_X.Substring(1, 3)
            If myaku = "000" Then
                ' myaku_work runs 1, 2, 3, 4 over the first four "000" replies without updating
                ' the box. On the fifth it is already 4, which passes > 3.
                If myaku_work > 3 Then       '前の値と現在値が０なら
                    myaku_work = myaku_work + 1
                    TextBox2.Text = myaku
                    TextBox2.Update()
                Else
                    myaku_work = myaku_work + 1
                End If

            Else
                myaku_work = 0
                TextBox2.Text = myaku
                TextBox2.Update()
            End If

            kokyu = Return_X.Substring(4, 3)
            If kokyu = "000" Then
                If kokyu_work > 3 Then
                    kokyu_work = kokyu_work + 1
                    TextBox3.Text = kokyu
                    TextBox3.Update()
                Else
                    kokyu_work = kokyu_work + 1
                End If

            Else
                kokyu_work = 0
                TextBox3.Text = kokyu
                TextBox3.Update()
            End If

            'ログファイルに書き込む
            Log.WriteLine(DateTime.Now + "," + TextBox1.Text + "," + TextBox2.Text + "," + TextBox3.Text)

            If Not Mail_Txt = "" Then
                Label6.Text = Mail_Txt
                Label6.Update()
                Label6.Visible = True
                Mail_Txt = ""
            Else
                Label6.Text = ""
                Label6.Update()
                Label6.Visible = False
            End If

            If backcolor_flg = "RED" Then
                Me.BackColor = Color.Red
                Label1.BackColor = Color.Red
                Label1.Update()
                Label2.BackColor = Color.Red
                Label2.Update()
                Label3.BackColor = Color.Red
                Label3.Update()
                Label4.BackColor = Color.Red
                Label4.Update()
            ElseIf backcolor_flg = "BLUE" Then
                Me.BackColor = Color.Cyan
                Label1.BackColor = Color.Cyan
                Label1.Update()
                Label2.BackColor = Color.Cyan
                Label2.Update()
                Label3.BackColor = Color.Cyan
                Label3.Update()
                Label4.BackColor = Color.Cyan
                Label4.Update()
            End If
            Label5.Visible = True
            Label5.Text = msg_68
            Label5.Update()
        Else
            Label5.Visible = True
            Label5.Text = msg_46
            Label5.Update()
        End If
    End Sub


    ''' <summary>
    ''' TCP worker. It connects on the first run only, sends "W", "000" and "3", then loops sending
    ''' "4" about every half second plus the reply wait. Unlike the serial loop it calls Try_Risho
    ''' on every pass and checks the chakusho alert outside the risho block, and a kokyu result of 3
    ''' or 4 does not clear the opposite count.
    ''' </summary>
    Private Sub BackgroundWorker2_DoWork(sender As System.Object,
        e As System.ComponentModel.DoWorkEventArgs) _
        Handles BackgroundWorker2.DoWork

        Dim risho_kaisu As Integer
        Dim kokyuijo_kaisu As Integer
        Dim kokyuika_kaisu As Integer
        Dim chakusho_kaisu As Integer

        Dim reval As Integer
        Dim myakuijo_kaisu As Integer
        Dim myakuika_kaisu As Integer

        ' Connect throws if the address cannot be reached. The exception ends DoWork, and
        ' BackgroundWorker2_RunWorkerCompleted shows msg_58 with its message.
        If cnt_sck = 0 Then
            objSck.Connect(IPAddressText, PortNo)  ''接続先のIPアドレス
            objStm = objSck.GetStream
            cnt_sck = 1
        End If
        'Binary Data "W"をASCIIコードに変換し、送信する
        Return_X = Try_Socket("W")

        ' Return_X is text, so comparing it with 1 makes VB convert it to a number. A reply that
        ' converts to 1 passes, another number shows msg_46, and text that is not a number throws
        ' InvalidCastException, which ends the worker through RunWorkerCompleted.
        If Not Return_X = 1 Then        '操作モードを「遠隔」にする
            MsgBox(msg_46)
        End If
        'Binary Data "000"をASCIIコードに変換し、送信する
        Return_X = Try_Socket("000")

        'Binary Data "3"をASCIIコードに変換し、送信する
        Return_X = Try_Socket("3")

        If Not Return_X = 1 Then
            MsgBox(msg_46)
        End If

        ' Sets the same start latch as the serial worker, keeping chakusho mails off until a risho
        ' mail has been sent.
        Chakusho_Mail_Flg = 1
        Stopflg = 0

        Do While Stopflg <> 1
            If BackgroundWorker2.CancellationPending Then
                'キャンセルされていたら終了処理をする
                e.Cancel = True
                Exit Sub
            End If
            '        Binary Data "4"をASCIIコードに変換し、送信する
            Return_X = Try_Socket("4")

            'UIスレッドに進捗を通知する
            BackgroundWorker2.ReportProgress(0)

            ' risho is read once per pass and shared by both checks below, so the two counts can
            ' never grow in the same pass.
            Dim risho As Integer
            risho = 0
            risho = Try_Risho()
            If ComboBox1Text <> "0" Or ComboBox4Text <> "0" Then
                If risho = 1 Then
                    risho_kaisu = risho_kaisu + 1
                    chakusho_kaisu = 0
                End If
                Risho_Mail_Flg = Try_Risho_Mail(risho_kaisu, Risho_Mail_Flg)
            End If
            If ComboBox7Text <> "0" Or ComboBox8Text <> "0" Then
                If risho = 2 Then
                    chakusho_kaisu = chakusho_kaisu + 1
                    risho_kaisu = 0
                End If
                Chakusho_Mail_Flg = Try_Chakusho_Mail(chakusho_kaisu, Chakusho_Mail_Flg)
            End If


            reval = Try_Kokyu_ijo()
            If reval = 3 Then   ''―呼吸異常判定処理
                If ComboBox2Text <> "0" Or ComboBox5Text <> "0" Then
                    kokyuijo_kaisu = kokyuijo_kaisu + 1
                End If
            ElseIf reval = 4 Then  ''―呼吸異常時間以下判定処理
                If ComboBox3Text <> "0" Or ComboBox6Text <> "0" Then
                    kokyuika_kaisu = kokyuika_kaisu + 1
                End If
            ElseIf reval = 0 Then  ''―呼吸正常判定処理
                kokyuijo_kaisu = 0
                kokyuika_kaisu = 0
            End If

            KoKyu_Mail_Flg = Try_KokyuIjo_Mail(kokyuijo_kaisu, kokyuika_kaisu, KoKyu_Mail_Flg)

            reval = Try_Myaku_ijo()

            If reval = 1 Then
                If ComboBox9Text <> "0" Or ComboBox11Text <> "0" Then
                    myakuijo_kaisu = myakuijo_kaisu + 1
                End If
                myakuika_kaisu = 0
            ElseIf reval = 2 Then
                If ComboBox10Text <> "0" Or ComboBox12Text <> "0" Then  '通知しない場合スルー
                    myakuika_kaisu = myakuika_kaisu + 1
                End If
                myakuijo_kaisu = 0
            ElseIf reval = 0 Then
                myakuijo_kaisu = 0
                myakuika_kaisu = 0
            End If
            Myaku_Mail_Flg = Try_Myakuijo_Mail(myakuijo_kaisu, myakuika_kaisu, Myaku_Mail_Flg)

            ' Half-second pause. Together with Try_Socket's own 500 ms wait, one pass takes at
            ' least a second.
            Threading.Thread.Sleep(500)
        Loop
    End Sub

    ''' <summary>
    ''' Sends sendMsg as ASCII on the shared stream and returns Nothing for "000". For any other
    ''' message it waits in 500 ms steps until bytes arrive, twice at most, as the serial link waits
    ''' about 1 s; with no bytes by then it returns the msg_42 text. It returns only what is
    ''' available at that moment, so a reply split across packets, or one that comes late, is read
    ''' with the next reply.
    ''' </summary>
    Function Try_Socket(sendMsg) As String
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("us-ascii")
        Dim arrByteWrite() As Byte
        Dim arrByteRead() As Byte
        Dim strResReadData As String

        Dim data2 As New StringBuilder

        '送信データをASCIIコードに変換し、送信する
        arrByteWrite = enc.GetBytes(sendMsg)
        objStm.Write(arrByteWrite, 0, arrByteWrite.GetLength(0))

        If sendMsg <> "000" Then
            'データを受信する
            Dim y As Integer
            strResReadData = msg_42
            Do
                System.Threading.Thread.Sleep(500)

                ' Available reports the bytes already received, and the buffer is sized to exactly
                ' that count, so a single read takes everything that has arrived so far.
                If objSck.Available > 0 Then
                    '受信データを格納する領域を確保する
                    arrByteRead = New Byte(objSck.Available - 1) {}
                    '受信
                    objStm.Read(arrByteRead, 0, arrByteRead.GetLength(0))
                    'ASCIIコードをstringに変換する
                    strResReadData = enc.GetString(arrByteRead)
                    Exit Do
                End If
                y = y + 1
            Loop Until y = 2
        End If

        Return (strResReadData)

    End Function

    ''' <summary>
    ''' Sends msg_57 as both subject and body, with log.txt attached, using the same server settings
    ''' as Mail_Send. It does not check MailCancel_flg and has no Try, so address, port or send
    ''' failures propagate to the caller. Disposing the message also disposes the attachment.
    ''' </summary>
    Function Mail_Send_end() As String

        Dim smtp As System.Net.Mail.SmtpClient
        Dim mailMsg As System.Net.Mail.MailMessage
        Dim atc As Attachment

        'MailMessageオブジェクトの作成
        mailMsg = New System.Net.Mail.MailMessage()

        '送信元アドレス
        mailMsg.From = New System.Net.Mail.MailAddress(TextBox22Text)

        '宛先アドレス
        mailMsg.To.Add(New System.Net.Mail.MailAddress(TextBox23Text))

        'CC
        If Not TextBox24Text = "" Then
            mailMsg.CC.Add(New System.Net.Mail.MailAddress(TextBox24Text))
        End If
        'CC2
        If Not TextBox25Text = "" Then
            mailMsg.CC.Add(New System.Net.Mail.MailAddress(TextBox25Text))
        End If

        '件名
        mailMsg.Subject = msg_57

        '内容
        mailMsg.Body = msg_57

        'SmtpClientオブジェクトの作成
        smtp = New System.Net.Mail.SmtpClient()

        smtp.Host = TextBox3Text
        'Portの設定
        smtp.Port = TextBox2Text

        If CheckBox1Checked = True Then
            smtp.EnableSsl = True
        Else
            smtp.EnableSsl = False
        End If
        smtp.Credentials = New System.Net.NetworkCredential(TextBox5Text, TextBox4Text)
        smtp.DeliveryMethod = System.Net.Mail.SmtpDeliveryMethod.Network


        atc = New Attachment(".\log.txt")
        mailMsg.Attachments.Add(atc)

        'メールを送信する
        smtp.Send(mailMsg)
        mailMsg.Dispose()
        smtp.Dispose()
        Return (0)

    End Function
    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

    End Sub
    ''' <summary>
    ''' Sends the first line of gain.ini over the active transport and stores the reply in Return_X,
    ''' where the next progress handler parses it as if it were a reading. It runs on the UI thread,
    ''' so the window stops responding while the reply is awaited, for up to about a second.
    ''' gain.ini is reopened on every tick, and a missing file throws.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer_Cnt = 0
        Dim cfs As New System.IO.StreamReader(".\gain.ini", System.Text.Encoding.GetEncoding("utf-8"))
        Dim strCommand As String
        'ファイルの読み込み行
        strCommand = cfs.ReadLine()
        cfs.Close()

        If IP_FLG = 0 Then               'シリアルポートからの指示

            Return_X = Try_RS232C(strCommand)
        ElseIf IP_FLG = 1 Then              'TCP/IP同期
            Return_X = Try_Socket(strCommand)
        ElseIf IP_FLG = 2 Then              'UDP送信
            Return_X = Try_UDP(strCommand)
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork ends. Only an exception is reported, with msg_58 before
    ''' its message; cancellation and normal completion do nothing.
    ''' </summary>
    Private Sub BackgroundWorker2_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted

        ' 例外が発生していたら 
        If Not e.Error Is Nothing Then

            ' エラーメッセージを表示する
            MessageBox.Show(msg_58 + e.Error.Message)
        ElseIf e.Cancelled Then

            ' キャンセルされた時の処理
        Else
            ' 例外が発生していない場合

        End If

    End Sub

    ''' <summary>
    ''' Gives the same report for the UDP worker; a cancelled run ends without a message.
    ''' </summary>
    Private Sub BackgroundWorker3_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker3.RunWorkerCompleted

        ' 例外が発生していたら 
        If Not e.Error Is Nothing Then

            ' エラーメッセージを表示する
            MsgBox(msg_58 + ":" + e.Error.Message)
        Else

        End If

    End Sub
    ''' <summary>
    ''' UDP worker. It sends "W000" as one datagram, then "3", then loops sending "4" every half
    ''' second plus up to a second of receive wait. It checks for cancellation both before the
    ''' exchange and before the pause. Its risho check runs when the minute field is neither empty
    ''' nor "0", or when the seconds field is not "0".
    ''' </summary>
    Private Sub BackgroundWorker3_DoWork(sender As System.Object,
    e As System.ComponentModel.DoWorkEventArgs) _
    Handles BackgroundWorker3.DoWork

        Dim risho_kaisu As Integer
        Dim kokyuijo_kaisu As Integer
        Dim kokyuika_kaisu As Integer
        Dim chakusho_kaisu As Integer

        Dim reval As Integer
        Dim myakuijo_kaisu As Integer
        Dim myakuika_kaisu As Integer

        Return_X = Try_UDP("W000")

        ''--遠隔モードに設定
        Return_X = Try_UDP("3")

        ' Uses the same numeric comparison as the TCP worker: a reply that does not convert to a
        ' number throws and ends the worker.
        If Not Return_X = 1 Then
            MsgBox(msg_46)
        End If

        Chakusho_Mail_Flg = 1
        Stopflg = 0

        Do While Stopflg <> 1
            If BackgroundWorker3.CancellationPending Then
                'キャンセルされていたら終了処理をする
                e.Cancel = True
                Exit Sub
            End If
            Application.DoEvents()
            '--データの無条件読み込み
            Return_X = Try_UDP("4")
            '       UIスレッドに進捗を通知する
            BackgroundWorker3.ReportProgress(0)

            Dim risho As Integer
            risho = 0
            risho = Try_Risho()
            If (ComboBox1Text <> "" And ComboBox1Text <> "0") Or ComboBox4Text <> "0" Then
                If risho = 1 Then
                    risho_kaisu = risho_kaisu + 1
                    chakusho_kaisu = 0
                End If

                Risho_Mail_Flg = Try_Risho_Mail(risho_kaisu, Risho_Mail_Flg)
            End If

            If ComboBox7Text <> "0" Or ComboBox8Text <> "0" Then
                If risho = 2 Then
                    chakusho_kaisu = chakusho_kaisu + 1
                    risho_kaisu = 0
                End If
                Chakusho_Mail_Flg = Try_Chakusho_Mail(chakusho_kaisu, Chakusho_Mail_Flg)
            End If


            reval = Try_Kokyu_ijo()
            If reval = 3 Then   ''―呼吸異常判定処理
                If ComboBox2Text <> "0" Or ComboBox5Text <> "0" Then
                    kokyuijo_kaisu = kokyuijo_kaisu + 1
                End If

            ElseIf reval = 4 Then  ''―呼吸異常時間以下判定処理
                If ComboBox3Text <> "0" Or ComboBox6Text <> "0" Then
                    kokyuika_kaisu = kokyuika_kaisu + 1
                End If
            ElseIf reval = 0 Then  ''―呼吸正常判定処理
                kokyuijo_kaisu = 0
                kokyuika_kaisu = 0
            End If

            KoKyu_Mail_Flg = Try_KokyuIjo_Mail(kokyuijo_kaisu, kokyuika_kaisu, KoKyu_Mail_Flg)

            reval = Try_Myaku_ijo()
            If reval = 1 Then
                If ComboBox9Text <> "0" Or ComboBox11Text <> "0" Then
                    myakuijo_kaisu = myakuijo_kaisu + 1
                End If
                myakuika_kaisu = 0
            ElseIf reval = 2 Then
                If ComboBox10Text <> "0" Or ComboBox12Text <> "0" Then  '通知しない場合スルー
                    myakuika_kaisu = myakuika_kaisu + 1
                End If
                myakuijo_kaisu = 0
            ElseIf reval = 0 Then
                myakuijo_kaisu = 0
                myakuika_kaisu = 0
            End If
            Myaku_Mail_Flg = Try_Myakuijo_Mail(myakuijo_kaisu, myakuika_kaisu, Myaku_Mail_Flg)
            If BackgroundWorker3.CancellationPending Then
                'キャンセルされていたら終了処理をする
                e.Cancel = True
                Exit Sub
            End If
            Threading.Thread.Sleep(500)
        Loop
    End Sub

    ''' <summary>
    ''' Opens a new UdpClient bound to UDPPortNo for each exchange and closes it afterwards, so the
    ''' local port is held only during one call. If that port is already taken, binding fails with a
    ''' SocketException outside the Try. The message goes to IPAddressText at PortNo; for "000" no
    ''' reply is awaited and Nothing is returned.
    ''' </summary>
    Function Try_UDP(sendMsg) As String
        Dim enc As System.Text.Encoding = System.Text.Encoding.ASCII
        Dim udpc As Net.Sockets.UdpClient
        Dim destep As Net.IPEndPoint
        Dim arrByteWrite() As Byte
        Dim arrByteRead() As Byte
        Dim strResReadData As String
        '        自ノードのポートNo
        udpc = New Net.Sockets.UdpClient(UDPPortNo)
        udpc.Client.ReceiveTimeout = 1000

        '       バイナリ変換
        arrByteWrite = enc.GetBytes(sendMsg)

        'データを送信する
        udpc.Send(arrByteWrite, arrByteWrite.Length, IPAddressText, PortNo)
        If sendMsg <> "000" Then            ' エコーデータの読み込み
            destep = Nothing
            ' Receive waits 1 s at most, as the serial link does; with no datagram by then the
            ' msg_42 text is returned. The first datagram from any sender is taken as the reply,
            ' and destep receives the sender's address without being checked.
            Try
                arrByteRead = udpc.Receive(destep)
                strResReadData = enc.GetString(arrByteRead)
            Catch ex As SocketException
                strResReadData = msg_42
            End Try
        Else
        End If
        udpc.Close()
        Return (strResReadData)

    End Function
    ''' <summary>
    ''' Performs the same parsing and display as BackgroundWorker3_ProgressChanged, including the
    ''' hold-back of "000" values, as a callable function. It touches controls, so it has to run on
    ''' the UI thread.
    ''' </summary>
    Function chkUDP()
        Dim myaku As String
        Dim kokyu As String
        Dim risho As String

        If Button2.Visible = False Then
            Exit Function
        End If

        Label5.Text = Return_X
        Label5.Update()
        If Return_X.Length = 31 Then
            risho = Strings.Left(Return_X, Len(Return_X) - 30)

            If risho = "1" Then
                TextBox1.Text = msg_48
                TextBox1.ForeColor = Color.Blue
                TextBox1.Update()

            ElseIf risho = "0" Then
                TextBox1.Text = msg_47
                TextBox1.ForeColor = Color.Red
                TextBox1.Update()
            Else
                TextBox1.Text = risho
            End If

            myaku = Return_X.Substring(1, 3)
            If myaku = "000" Then
                If myaku_work > 3 Then       '前の値と現在値が０なら
                    myaku_work = myaku_work + 1
                    TextBox2.Text = myaku
                    TextBox2.Update()
                Else
                    myaku_work = myaku_work + 1
                End If

            Else
                myaku_work = 0
                TextBox2.Text = myaku
                TextBox2.Update()

            End If

            kokyu = Return_X.Substring(4, 3)
            If kokyu = "000" Then
                ' kokyu_work must already be 4, meaning this is at least the fifth consecutive
                ' "000", before TextBox3 shows the value.
                If kokyu_work > 3 Then      ' 異常が３回続いてたら記録開始する

                    kokyu_work = kokyu_work + 1
                    TextBox3.Text = kokyu
                    TextBox3.Update()
                Else
                    kokyu_work = kokyu_work + 1
                End If
            Else
                kokyu_work = 0
                TextBox3.Text = kokyu
                TextBox3.Update()
            End If

            'ログファイルに書き込む
            Log.WriteLine(DateTime.Now + "," + TextBox1.Text + "," + TextBox2.Text + "," + TextBox3.Text)

            If Not Mail_Txt = "" Then
                Label6.Text = Mail_Txt
                Label6.Update()
                Label6.Visible = True
                Mail_Txt = ""
            Else
                Label6.Text = ""
                Label6.Update()
                Label6.Visible = False

            End If

            If backcolor_flg = "RED" Then
                Me.BackColor = Color.Red
                Label1.BackColor = Color.Red
                Label1.Update()
                Label2.BackColor = Color.Red
                Label2.Update()
                Label3.BackColor = Color.Red
                Label3.Update()
                Label4.BackColor = Color.Red
                Label4.Update()
            ElseIf backcolor_flg = "BLUE" Then
                Me.BackColor = Color.Cyan
                Label1.BackColor = Color.Cyan
                Label1.Update()
                Label2.BackColor = Color.Cyan
                Label2.Update()
                Label3.BackColor = Color.Cyan
                Label3.Update()
                Label4.BackColor = Color.Cyan
                Label4.Update()
            End If
            Label5.Visible = True
            Label5.Text = msg_68
            Label5.Update()
        Else
            Label5.Visible = True
            Label5.Text = msg_46
            Label5.Update()
        End If
    End Function

    ''' <summary>
    ''' Works the same as BackgroundWorker2_ProgressChanged: the raw reply appears briefly in
    ''' Label5, followed by the 31-character parse, the five-reply hold-back for "000" values, the
    ''' log line, and the alert text and colors.
    ''' </summary>
    Private Sub BackgroundWorker3_ProgressChanged(sender As System.Object,
            e As System.ComponentModel.ProgressChangedEventArgs) _
            Handles BackgroundWorker3.ProgressChanged
        Dim myaku As String
        Dim kokyu As String
        Dim risho As String

        If Button2.Visible = False Then
            Exit Sub
        End If

        Label5.Text = Return_X
        Label5.Update()

        If Return_X.Length = 31 Then
            risho = Strings.Left(Return_X, Len(Return_X) - 30)

            If risho = "1" Then
                TextBox1.Text = msg_48
                TextBox1.ForeColor = Color.Blue
                TextBox1.Update()
            ElseIf risho = "0" Then
                TextBox1.Text = msg_47
                TextBox1.ForeColor = Color.Red
                TextBox1.Update()
            Else
                TextBox1.Text = risho
            End If

            myaku = Return_X.Substring(1, 3)
            If myaku = "000" Then
                If myaku_work > 3 Then       '前の値と現在値が０なら
                    myaku_work = myaku_work + 1
                    TextBox2.Text = myaku
                    TextBox2.Update()
                Else
                    myaku_work = myaku_work + 1
                End If

            Else
                myaku_work = 0
                TextBox2.Text = myaku
                TextBox2.Update()
            End If

            kokyu = Return_X.Substring(4, 3)
            If kokyu = "000" Then
                If kokyu_work > 3 Then
                    kokyu_work = kokyu_work + 1
                    TextBox3.Text = kokyu
                    TextBox3.Update()
                Else
                    kokyu_work = kokyu_work + 1
                End If

            Else
                kokyu_work = 0
                TextBox3.Text = kokyu
                TextBox3.Update()
            End If

            'ログファイルに書き込む
            Log.WriteLine(DateTime.Now + "," + TextBox1.Text + "," + TextBox2.Text + "," + TextBox3.Text)

            If Not Mail_Txt = "" Then
                Label6.Text = Mail_Txt
                Label6.Update()
                Label6.Visible = True
                Mail_Txt = ""
            Else
                Label6.Text = ""
                Label6.Update()
                Label6.Visible = False

            End If

            If backcolor_flg = "RED" Then
                Me.BackColor = Color.Red
                Label1.BackColor = Color.Red
                Label1.Update()
                Label2.BackColor = Color.Red
                Label2.Update()
                Label3.BackColor = Color.Red
                Label3.Update()
                Label4.BackColor = Color.Red
                Label4.Update()
            ElseIf backcolor_flg = "BLUE" Then
                Me.BackColor = Color.Cyan
                Label1.BackColor = Color.Cyan
                Label1.Update()
                Label2.BackColor = Color.Cyan
                Label2.Update()
                Label3.BackColor = Color.Cyan
                Label3.Update()
                Label4.BackColor = Color.Cyan
                Label4.Update()
            End If
            Label5.Visible = True
            Label5.Text = msg_68
            Label5.Update()
        Else
            Label5.Visible = True
            Label5.Text = msg_46
            Label5.Update()
        End If
    End Sub

    Private Sub MenuStrip1_ItemClicked(sender As System.Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked

    End Sub
    ''' <summary>
    ''' Reads currentlang.txt. The first line, after "CurretLANG:" is removed, names the language in
    ''' use as "menu text,file"; each following line, up to the first empty one, adds its menu text
    ''' to the Lang menu. The function then loads the named file through Lang_set. A missing file,
    ''' an empty first line, or a first line without a comma makes it throw during Form1_Load.
    ''' </summary>
    Function LangConfigCHK()

        Dim cfs As New System.IO.StreamReader(".\currentlang.txt", System.Text.Encoding.UTF8)

        Dim langline() As String
        Dim langitem() As String

        Dim readstr As String

        '言語設定読み込み
        readstr = cfs.ReadLine()
        ' Only the header's marker is removed; langline(1) is the file name passed to Lang_set
        ' below.
        readstr = readstr.Replace("CurretLANG:", "")
        langline = readstr.Split(",")

        While Not Microsoft.VisualBasic.IsNothing(readstr)
            'ファイルの読み込み行
            readstr = cfs.ReadLine()

            '必要パラメータチェック
            If readstr = "" Or readstr = vbCrLf Then
                Exit While
            End If

            langitem = readstr.Split(",")
            LangToolStripMenuItem.DropDownItems.Add(langitem(0))

        End While

        cfs.Close()

        Lang_set(langline(1))

        Return (0)

    End Function
    ''' <summary>
    ''' Loads LANG\filename into msg_String, storing line n in index n from 1 and keeping each line
    ''' from its tenth character on; a line shorter than ten characters stores "". It does not apply
    ''' the texts, so visibleset must run afterwards.
    ''' </summary>
    Function Lang_set(filename As String)
        Dim i As Integer

        '        LANGファイルのアクセス
        current_Lang = filename
        Dim langfs As New System.IO.StreamReader(".\LANG\" + filename, System.Text.Encoding.UTF8)

        '        配列に読み込み
        ' データの数だけ繰り返す
        i = 1

        ' Peek returns -1 at end of file, which ends the loop after the last line, including a
        ' final line without a line break.
        While langfs.Peek() >= 0
            Dim line As String = langfs.ReadLine()

            ' 切り取る文字列をMID関数で取り出す
            msg_String(i) = Mid(line, 10)
            i = i + 1

        End While
        langfs.Close()

        Return (0)

    End Function
    ''' <summary>
    ''' Each entry used here starts with a two-digit font size, and its text proper starts at the
    ''' fourth character; for example, "12 Start" gives size 12 and text "Start". Menu items,
    ''' buttons and labels get both the size and the text, while the msg_ fields get only the text.
    ''' A size that is not a number, or an entry shorter than two characters, throws here.
    ''' </summary>
    Function visibleset()
        Dim fontsize As Integer
        '言語のメッセージ変換
        Me.configToolStripMenu.Text = Mid(msg_String(1), 4)
        fontsize = msg_String(1).Substring(0, 2)
        Me.configToolStripMenu.Font = New Font("MS UI Gothic", fontsize)
        'LANG
        Me.LangToolStripMenuItem.Text = Mid(msg_String(2), 4)
        fontsize = msg_String(2).Substring(0, 2)
        Me.LangToolStripMenuItem.Font = New Font("MS UI Gothic", fontsize)

        msg_20 = Mid(msg_String(20), 4)
        msg_34 = Mid(msg_String(34), 4)
        msg_35 = Mid(msg_String(35), 4)
        msg_36 = Mid(msg_String(36), 4)

        '離着床
        msg_37 = Mid(msg_String(37), 4)

        Label1.Text = msg_37
        fontsize = msg_String(37).Substring(0, 2)
        Label1.Font = New Font("MS UI Gothic", fontsize)

        '脈拍
        msg_38 = Mid(msg_String(38), 4)
        Label2.Text = msg_38
        fontsize = msg_String(38).Substring(0, 2)
        Label2.Font = New Font("MS UI Gothic", fontsize)

        '呼吸
        msg_39 = Mid(msg_String(39), 4)
        Label3.Text = msg_39
        fontsize = msg_String(39).Substring(0, 2)
        Label3.Font = New Font("MS UI Gothic", fontsize)

        msg_40 = Mid(msg_String(40), 4)
        msg_41 = Mid(msg_String(41), 4)
        msg_42 = Mid(msg_String(42), 4)
        msg_43 = Mid(msg_String(43), 4)
        msg_44 = Mid(msg_String(44), 4)
        msg_45 = Mid(msg_String(45), 4)
        msg_46 = Mid(msg_String(46), 4)
        msg_47 = Mid(msg_String(47), 4)
        msg_48 = Mid(msg_String(48), 4)
        msg_49 = Mid(msg_String(49), 4)
        msg_50 = Mid(msg_String(50), 4)
        msg_51 = Mid(msg_String(51), 4)
        msg_52 = Mid(msg_String(52), 4)
        msg_53 = Mid(msg_String(53), 4)
        msg_54 = Mid(msg_String(54), 4)
        msg_55 = Mid(msg_String(55), 4)
        msg_56 = Mid(msg_String(56), 4)
        msg_57 = Mid(msg_String(57), 4)
        msg_58 = Mid(msg_String(58), 4)
        msg_59 = Mid(msg_String(59), 4)
        msg_60 = Mid(msg_String(60), 4)

        '開始
        Me.startToolStripMenuItem.Text = Mid(msg_String(61), 4)
        Me.Button1.Text = Mid(msg_String(61), 4)
        fontsize = msg_String(61).Substring(0, 2)
        Me.startToolStripMenuItem.Font = New Font("MS UI Gothic", fontsize)
        Me.Button1.Font = New Font("MS UI Gothic", fontsize)

        '停止
        Me.stopToolStripMenuItem.Text = Mid(msg_String(62), 4)
        Me.Button2.Text = Mid(msg_String(62), 4)
        fontsize = msg_String(62).Substring(0, 2)
        Me.stopToolStripMenuItem.Font = New Font("MS UI Gothic", fontsize)
        Me.Button2.Font = New Font("MS UI Gothic", fontsize)

        '終了
        Me.endToolStripMenuItem.Text = Mid(msg_String(63), 4)
        Me.Button3.Text = Mid(msg_String(63), 4)
        fontsize = msg_String(63).Substring(0, 2)
        Me.endToolStripMenuItem.Font = New Font("MS UI Gothic", fontsize)
        Me.Button3.Font = New Font("MS UI Gothic", fontsize)

        Me.Label4.Text = Mid(msg_String(64), 4)
        fontsize = msg_String(64).Substring(0, 2)
        Me.Label4.Font = New Font("MS UI Gothic", fontsize)

        Me.OperationToolStripMenuItem.Text = Mid(msg_String(65), 4)
        fontsize = msg_String(65).Substring(0, 2)
        Me.OperationToolStripMenuItem.Font = New Font("MS UI Gothic", fontsize)

        msg_66 = Mid(msg_String(66), 4)
        msg_67 = Mid(msg_String(67), 4)
        msg_68 = Mid(msg_String(68), 4)
        msg_69 = Mid(msg_String(69), 4)
        msg_70 = Mid(msg_String(70), 4)
        msg_71 = Mid(msg_String(71), 4)
        msg_72 = Mid(msg_String(72), 4)
        msg_73 = Mid(msg_String(73), 4)
        msg_74 = Mid(msg_String(74), 4)
        msg_75 = Mid(msg_String(75), 4)
        msg_76 = Mid(msg_String(76), 4)
        msg_77 = Mid(msg_String(77), 4)

        Return (0)
    End Function
    ''' <summary>
    ''' Switches the language. It finds the entry whose menu text equals the clicked item's text,
    ''' loads and applies that entry's file, then rewrites currentlang.txt with the entry as the
    ''' header. If no entry matches, langline stays Nothing and langline(1) throws before any file
    ''' is loaded. The Lang menu's own items are not rebuilt.
    ''' </summary>
    Private Sub LangToolStripMenuItem_DropDownItemClicked(sender As System.Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles LangToolStripMenuItem.DropDownItemClicked
        Dim langchar As String
        Dim langline() As String
        Dim langitem() As String
        Dim CurrentLanFlg As String = ""
        Dim readstr As String


        ' ToolStripItem.ToString returns the item's Text, which LangConfigCHK took from the first
        ' field of an entry.
        langchar = e.ClickedItem.ToString()

        ' 設定ファイル読み込み
        Dim cfs As New System.IO.StreamReader(".\currentlang.txt", System.Text.Encoding.UTF8)

        '行単位で読み込む
        readstr = cfs.ReadLine()
        ' ファイルがなくなるまで繰り返し読む
        While Not Microsoft.VisualBasic.IsNothing(readstr)

            'ファイルの読み込み行
            readstr = cfs.ReadLine()

            '必要パラメータチェック
            If readstr = "" Or readstr = vbCrLf Then
                Exit While
            End If

            langitem = readstr.Split(",")

            ' The first field is compared with the clicked text exactly, and the loop stops at the
            ' first match. The header was consumed before the loop, so it is never matched.
            If langitem(0) = langchar Then
                langline = readstr.Split(",")
                Exit While
            End If

        End While

        cfs.Close()

        Lang_set(langline(1))
        visibleset()

        ' TextBox9 is cleared and reused to hold the entry list, as in the exit paths.
        TextBox9.Clear()

        ''CurrentLANGの書き込み
        CurrentLanFlg = ""
        Dim cfs2 As New System.IO.StreamReader(".\currentlang.txt", System.Text.Encoding.UTF8)

        readstr = cfs2.ReadLine()
        '読み込む文字数の最大を指定する。
        Dim b As New System.Text.StringBuilder(CInt(New System.IO.FileInfo(".\currentlang.txt").Length))

        'ファイルがなくなるまで繰り返し読む
        Do Until IsNothing(readstr)

            'ファイルの読み込み行
            readstr = cfs2.ReadLine()

            '必要パラメータチェック
            If readstr = "" Or readstr = vbCrLf Then
                Exit Do
            End If
            b.Append(readstr + vbCrLf)
            langline = readstr.Split(",")
            '言語変異チェック
            If langline(1) = current_Lang Then
                CurrentLanFlg = "CurretLANG:" + readstr
            End If
        Loop

        cfs2.Close()
        TextBox9.Text = b.ToString

        If CurrentLanFlg <> "" Then
            Dim ofs As New System.IO.StreamWriter(".\currentlang.txt", False, System.Text.Encoding.GetEncoding("utf-8"))
            ofs.Write(CurrentLanFlg + vbCrLf)
            ofs.Write(TextBox9.Text)
            ofs.Close()
        End If

    End Sub

    Private Sub OperationToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OperationToolStripMenuItem.Click

    End Sub
End Class
