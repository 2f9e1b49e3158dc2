Imports System.ComponentModel
Imports System.Drawing
Imports Xunit

''' <summary>Form1's monitoring against the sensor stand-in, the alarms and their mails.</summary>
Public Class MonitoringTests

    <Theory>
    <InlineData("COM")>
    <InlineData("IP")>
    <InlineData("UDP")>
    Public Sub Monitoring_ShowsAndLogsReadings_StopClearsAndEndsTheLoop(link As String)
        Run(Sub()
                Sensor(Reading("1", 72, 16))
                LinkConfig(link)
                Dim f = MainForm()
                f.Button1.PerformClick()
                ' The boxes fill only once the worker reports, so the test pumps until the three
                ' pulse digits "072" appear.
                Assert.True(Pump(Function() f.TextBox2.Text = "072"))
                Assert.Equal(Lang(48), f.TextBox1.Text)
                Assert.Equal("016", f.TextBox3.Text)
                Assert.Equal(Lang(68), f.Label5.Text)

                f.Button2.PerformClick()
                ' Joining the three boxes checks in one assert that Stop cleared all of them.
                Assert.Equal("", f.TextBox1.Text & f.TextBox2.Text & f.TextBox3.Text)
                Assert.True(f.Button1.Visible)
                Dim w = If(link = "COM", f.BackgroundWorker1, If(link = "IP", f.BackgroundWorker2, f.BackgroundWorker3))
                ' Stop only asks the loop to end, and the worker finishes on its own, here within
                ' 10 s.
                Assert.True(Pump(Function() Not w.IsBusy, 10))
                ' Exit closes log.txt before it is read; each logged reading holds the bed text,
                ' then pulse and breath, separated by commas.
                Assert.Contains("," & Lang(48) & ",072,016", ExitAndLog(f))
            End Sub)
    End Sub

    <Fact>
    Public Sub LeaveBed_MailsTurnsRedAndSounds_BackInBedAfterItsTimeMailsAndTurnsCyan()
        Run(Sub()
                SmtpServer()
                ' Two in-bed readings, eight out of bed, then in bed again with 71 and 17. With
                ' RISHO_Sec 2 the out-of-bed run outlasts its time, and the return must then last
                ' CHAKUSHO_Sec 10.
                Dim readings As New List(Of String) From {Reading("1", 70, 16), Reading("1", 70, 16)}
                readings.AddRange(Enumerable.Repeat(Reading("0", 0, 0), 8))
                readings.Add(Reading("1", 71, 17))
                Sensor(readings.ToArray())
                LinkConfig("UDP", "RISHO_Sec", "2", "CHAKUSHO_Sec", "10",
                           "RISHO_Mail_Subject", "left-bed", "RISHO_Mail_msg", "first lineжsecond line",
                           "CHAKUSHO_Mail_Subject", "back-in-bed")
                Dim f = MainForm()
                f.Button1.PerformClick()
                Assert.True(Pump(Function() f.BackColor = Color.Red))
                Assert.NotNull(Field(f, "player"))
                ' Mailed counts the subject lines in the server output, so 1 also proves the long
                ' out-of-bed run sent no second mail.
                Assert.True(Pump(Function() Mailed("left-bed") = 1, 5))
                Assert.Contains("b'first line'" & vbLf & "b'second line'", Mails())

                ' Waiting for the in-bed text first means inBed marks the return, not the start of
                ' the absence.
                Assert.True(Pump(Function() f.TextBox1.Text = Lang(48)))
                Dim inBed As DateTime = DateTime.Now
                Assert.True(Pump(Function() f.BackColor = Color.Cyan AndAlso Mailed("back-in-bed") = 1))
                ' Ten in-bed passes of at least 0.5 s each; counting a pass twice halves it.
                Assert.True((DateTime.Now - inBed).TotalSeconds > 4.0)
                Assert.Null(Field(f, "player"))
                f.Button2.PerformClick()
            End Sub)
    End Sub

    <Fact>
    Public Sub BreathAndPulseAlarms_MailOnceEachEpisode()
        Run(Sub()
                SmtpServer()
                Dim readings As New List(Of String)
                ' Episodes in order: 6 high readings (130, 35), 2 normal, 4 out of bed, 4 normal,
                ' 6 low (30, 5) and 1 normal. With every time at 2, each episode lasts long enough
                ' to alarm.
                readings.AddRange(Enumerable.Repeat(Reading("1", 130, 35), 6))
                readings.AddRange(Enumerable.Repeat(Reading("1", 70, 16), 2))
                readings.AddRange(Enumerable.Repeat(Reading("0", 0, 0), 4))
                readings.AddRange(Enumerable.Repeat(Reading("1", 70, 16), 4))
                readings.AddRange(Enumerable.Repeat(Reading("1", 30, 5), 6))
                readings.Add(Reading("1", 70, 16))
                Sensor(readings.ToArray())
                LinkConfig("UDP", "RISHO_Sec", "2", "CHAKUSHO_Sec", "2",
                           "KOKYU_IJO_Sec", "2", "KOKYU_IKA_Sec", "2", "MYAKU_IJO_Sec", "2", "MYAKU_IKA_Sec", "2",
                           "KOKYU_IJO_Mail_Subject", "breath-high", "KOKYU_IKA_Mail_Subject", "breath-low",
                           "MYAKU_IJO_Mail_Subject", "pulse-high", "MYAKU_IKA_Mail_Subject", "pulse-low",
                           "RISHO_Mail_Subject", "left", "CHAKUSHO_Mail_Subject", "back")
                Dim f = MainForm()
                f.Button1.PerformClick()
                ' The low alarms come from the last episode, and the whole sequence is long, hence
                ' 40 s.
                Assert.True(Pump(Function() Mailed("breath-low") = 1 AndAlso Mailed("pulse-low") = 1, 40))
                ' Two more seconds give any repeated mail time to reach the server before
                ' counting.
                Pump(Function() False, 2)
                f.Button2.PerformClick()
                ' Exactly one mail per subject: an alarm that stays true over several readings
                ' does not mail again.
                For Each subject In {"breath-high", "pulse-high", "left", "back", "breath-low", "pulse-low"}
                    Assert.Equal(1, Mailed(subject))
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub MailCancel_SendsNothingButTheColoursChange()
        Run(Sub()
                SmtpServer()
                Sensor(Reading("1", 70, 16), Reading("0", 0, 0))
                ' The SMTP server runs, so any mail sent despite MailCancel_flg 1 would show up in
                ' Mails().
                LinkConfig("UDP", "RISHO_Sec", "1", "MailCancel_flg", "1")
                Dim f = MainForm()
                f.Button1.PerformClick()
                Assert.True(Pump(Function() f.BackColor = Color.Red))
                ' One second for a mail to arrive, though none should.
                Pump(Function() False, 1)
                f.Button2.PerformClick()
                Assert.Equal("", Mails().Trim())
            End Sub)
    End Sub

    <Fact>
    Public Sub WrongLengthReading_ShowsBadDataAndKeepsTheLastValues()
        Run(Sub()
                ' The second reading has 7 characters instead of 31.
                Sensor(Reading("1", 72, 16), "1072016")
                LinkConfig("UDP")
                Dim f = MainForm()
                f.Button1.PerformClick()
                ' Entry 46 replaces the status text while pulse and breath keep the last full
                ' reading's values.
                Assert.True(Pump(Function() f.Label5.Text = Lang(46)))
                Assert.Equal("072", f.TextBox2.Text)
                Assert.Equal("016", f.TextBox3.Text)
                f.Button2.PerformClick()
            End Sub)
    End Sub

    <Fact>
    Public Sub SerialWriteFails_ShowsBadDataAndStopEndsTheLoop()
        Run(Sub()
                Sensor(Reading("1", 72, 16))
                LinkConfig("COM")
                Dim f = MainForm()
                f.Button1.PerformClick()
                Assert.True(Pump(Function() f.TextBox2.Text = "072"))
                ' As when the sensor is unplugged: every later write and read fails.
                f.SerialPort1.Close()
                Assert.True(Pump(Function() f.Label5.Text = Lang(46)))
                f.Button2.PerformClick()
                ' After the error the loop must still end on Stop.
                Assert.True(Pump(Function() Not f.BackgroundWorker1.IsBusy, 10))
            End Sub)
    End Sub

    <Fact>
    Public Sub UdpReplyLost_MonitoringGoesOnAndStopEndsIt()
        Run(Sub()
                ' polls counts only "4" commands; any other command is answered "1". The Device
                ' thread updates it through the closure.
                Dim polls As Integer
                ' The reply to the second "4" is lost.
                Device(SensorPort, Function(c)
                                       If c <> "4" Then Return "1"
                                       polls += 1
                                       ' The first poll answers 71, the second gets no reply and
                                       ' the third answers 73. Seeing "073" proves monitoring went
                                       ' on past the lost reply.
                                       Return If(polls = 2, Nothing, Reading("1", 70 + polls, 16))
                                   End Function)
                LinkConfig("UDP")
                Dim f = MainForm()
                f.Button1.PerformClick()
                Assert.True(Pump(Function() f.TextBox2.Text = "073"))
                f.Button2.PerformClick()
                Assert.True(Pump(Function() Not f.BackgroundWorker3.IsBusy, 5))
            End Sub)
    End Sub

    <Fact>
    Public Sub TcpSensorSilent_TheRunEndsWithAnError()
        Run(Sub()
                ' The listener accepts the connection but never sends, so the worker's read gets
                ' no data.
                Dim silent As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, SensorPort)
                silent.Start()
                Try
                    LinkConfig("IP")
                    Dim f = MainForm()
                    f.Button1.PerformClick()
                    ' The worker ends by itself, without Stop.
                    Assert.True(Pump(Function() Not f.BackgroundWorker2.IsBusy, 10))
                    ' The closer answers the error box and records it in Boxes, where entry 58 is
                    ' looked for.
                    Assert.True(Pump(Function() Boxes.Any(Function(b) b.Contains(Lang(58))), 5))
                    f.Button2.PerformClick()
                Finally
                    ' Stopping in Finally frees SensorPort even when an assert fails, so later
                    ' tests can use it.
                    silent.Stop()
                End Try
            End Sub)
    End Sub

    ''' <summary>Breath: high from 30, low up to 8, each checked only when its time is set.</summary>
    <Theory>
    <InlineData("30", "1", "1", "3")>
    <InlineData("31", "1", "1", "3")>
    <InlineData("29", "1", "1", "0")>
    <InlineData("9", "1", "1", "0")>
    <InlineData("8", "1", "1", "4")>
    <InlineData("7", "1", "1", "4")>
    <InlineData("31", "0", "1", "0")>
    <InlineData("7", "1", "0", "0")>
    <InlineData("", "1", "1", "0")>
    Public Sub TryKokyuIjo_Thresholds(breath As String, highSec As String, lowSec As String, expected As String)
        Run(Sub()
                ' The form is neither shown nor started; the fields that Start would fill from
                ' config are set directly.
                Dim f As New WindowsApplication4.Form1()
                ' The high limit is 30 and the low limit 8; a time of "0" turns that check off.
                ' "29" gives "0" while "30" gives "3", so the high bound counts as reached at the
                ' limit.
                For Each pair In {({"ComboBox2Text", "0"}), ({"ComboBox5Text", highSec}), ({"TextBox19Text", "30"}),
                                  ({"ComboBox3Text", "0"}), ({"ComboBox6Text", lowSec}), ({"TextBox18Text", "8"})}
                    SetField(f, pair(0), pair(1))
                Next
                ' An empty breath box yields "0", with no alarm.
                f.TextBox3.Text = breath
                Assert.Equal(expected, f.Try_Kokyu_ijo())
            End Sub)
    End Sub

    ''' <summary>Pulse: high from 120, low up to 40, each checked only when its time is set.</summary>
    <Theory>
    <InlineData("120", "1", "1", "1")>
    <InlineData("121", "1", "1", "1")>
    <InlineData("119", "1", "1", "0")>
    <InlineData("41", "1", "1", "0")>
    <InlineData("40", "1", "1", "2")>
    <InlineData("39", "1", "1", "2")>
    <InlineData("121", "0", "1", "0")>
    <InlineData("39", "1", "0", "0")>
    <InlineData("", "1", "1", "0")>
    Public Sub TryMyakuIjo_Thresholds(pulse As String, highSec As String, lowSec As String, expected As String)
        Run(Sub()
                Dim f As New WindowsApplication4.Form1()
                ' Same layout as the breath test: limits 120 and 40, "1" for high and "2" for low.
                For Each pair In {({"ComboBox9Text", "0"}), ({"ComboBox11Text", highSec}), ({"TextBox20Text", "120"}),
                                  ({"ComboBox10Text", "0"}), ({"ComboBox12Text", lowSec}), ({"TextBox21Text", "40"})}
                    SetField(f, pair(0), pair(1))
                Next
                f.TextBox2.Text = pulse
                Assert.Equal(expected, f.Try_Myaku_ijo())
            End Sub)
    End Sub

    ''' <summary>The TCP and UDP handlers show a zero pulse or breath only from the fifth in a row.</summary>
    <Theory>
    <InlineData("BackgroundWorker2_ProgressChanged")>
    <InlineData("BackgroundWorker3_ProgressChanged")>
    Public Sub ZeroReadings_AreHeldBackUntilTheFifth(handler As String)
        Run(Sub()
                Dim f = MainForm()
                ' No worker runs here: the stop button is shown as during a run, and each handler
                ' is then called directly.
                f.Button2.Visible = True
                Dim report = Sub(r As String)
                                 ' Return_X carries the raw reading that the handler parses.
                                 SetField(f, "Return_X", r)
                                 Invoke(f, handler, f, New ProgressChangedEventArgs(0, Nothing))
                             End Sub
                report(Reading("1", 72, 16))
                For i = 1 To 4
                    report(Reading("1", 0, 0))
                    Assert.Equal("072", f.TextBox2.Text)
                    Assert.Equal("016", f.TextBox3.Text)
                Next
                report(Reading("1", 0, 0))
                Assert.Equal("000", f.TextBox2.Text)
                Assert.Equal("000", f.TextBox3.Text)
            End Sub)
    End Sub
End Class
