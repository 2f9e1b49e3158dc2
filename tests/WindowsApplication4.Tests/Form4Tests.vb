Imports System.IO
Imports Xunit

''' <summary>Form4, the sensor set-up screen, opened from the settings screen, against the stand-in.</summary>
Public Class Form4Tests

    ''' <summary>Form4 as the program opens it, from Form2's button, set to the given link.</summary>
    Private Function OpenForm4(link As String) As WindowsApplication4.Form4
        ' Reaches Form4 the way a user does, through the main form's settings menu and then
        ' Form2's sensor button; each Single fails the test unless exactly one such form is open.
        Dim f = MainForm()
        f.configToolStripMenu.PerformClick()
        Application.OpenForms.OfType(Of WindowsApplication4.Form2)().Single().ButtonSensor.PerformClick()
        Dim s = Application.OpenForms.OfType(Of WindowsApplication4.Form4)().Single()
        If link = "UDP" Then
            s.RadioButton3.Checked = True
            s.TextBox5.Text = "127"
            s.TextBox6.Text = "0"
            s.TextBox7.Text = "0"
            s.TextBox8.Text = "1"
            s.TextBox9.Text = SensorPort.ToString()
            s.TextBox1.Text = Form4UdpPort.ToString()
        ElseIf link = "COM" Then
            s.RadioButton1.Checked = True
            s.ComboBox1.Text = Path.Combine(Folder, "A")
        End If
        Return s
    End Function

    <Fact>
    Public Sub ReadSettings_FillsBoxesAndSlidersAndLogs()
        Run(Sub()
                Sensor(Reading("1", 72, 16))
                Dim s = OpenForm4("UDP")
                s.Button3.PerformClick()
                ' The stand-in's P value 100 001 010 100 003 010 100 005 005 030 000 030.
                Assert.Equal({"1", "10", "3", "10", "5", "5", "30", "30"},
                             {s.TextBox10.Text, s.TextBox11.Text, s.TextBox15.Text, s.TextBox19.Text, s.TextBox23.Text, s.TextBox27.Text, s.TextBox31.Text, s.TextBox32.Text})
                ' The reading's channel levels 01F4 000A 0100 0200 0300 0400.
                Assert.Equal({"500", "10", "256", "512", "768", "1024"},
                             {s.TextBox25.Text, s.TextBox29.Text, s.TextBox3.Text, s.TextBox13.Text, s.TextBox17.Text, s.TextBox21.Text})
                ' The stand-in's gains 4, 4, 7.5, 8, 7.5, 8, in the order of the g value.
                Assert.Equal({"4", "4", "7.5", "8", "7.5", "8"},
                             {s.TextBox24.Text, s.TextBox28.Text, s.TextBox4.Text, s.TextBox16.Text, s.TextBox12.Text, s.TextBox20.Text})
                ' Each slider holds twice its gain, so 7.5 gives 15 and 4 gives 8.
                Assert.Equal({8, 8, 15, 16, 15, 16},
                             {s.TrackBar5.Value, s.TrackBar6.Value, s.TrackBar1.Value, s.TrackBar3.Value, s.TrackBar2.Value, s.TrackBar4.Value})
                ' The read is also written to configlog.txt, which must hold texts 186 and 161.
                Dim log = File.ReadAllText("configlog.txt")
                Assert.Contains(Lang(186), log)
                Assert.Contains(Lang(161), log)
            End Sub)
    End Sub

    <Fact>
    Public Sub WriteSettings_ReadBackGivesTheSame_FilesHoldWhatWasSent()
        Run(Sub()
                Sensor(Reading("1", 72, 16))
                Dim s = OpenForm4("UDP")
                s.Button3.PerformClick()
                ' The edits change P groups 2, 8, 12 and 10 (001 to 012, 005 to 007, 030 to 042,
                ' 030 to 120) and three of the six gains; every other field keeps what Button3
                ' just read.
                s.TextBox10.Text = "12"
                s.TextBox23.Text = "7"
                s.TextBox32.Text = "42"
                s.TextBox31.Text = "120"
                s.TextBox24.Text = "6.5"
                s.TextBox4.Text = "0.5"
                s.TextBox20.Text = "10"
                s.Button4.PerformClick()
                Assert.True(Saw(169))
                ' Err.ini holds the 36 P digits that were sent, and gain.ini the 44 g digits and a
                ' CR, each gain times ten in 3 digits: 6.5 is 065, 0.5 is 005 and 10 is 100, with
                ' the unchanged 4, 8 and 7.5 as 040, 080 and 075.
                Assert.Equal("100012010100003010100007005120000042", File.ReadAllLines("Err.ini")(0))
                Assert.StartsWith("0011128128125125010010" & "065040005080075100" & "0000" & vbCr, File.ReadAllText("gain.ini"))

                s.TextBox10.Text = ""
                s.TextBox24.Text = ""
                s.Button3.PerformClick()
                Assert.Equal({"12", "7", "42", "120"}, {s.TextBox10.Text, s.TextBox23.Text, s.TextBox32.Text, s.TextBox31.Text})
                Assert.Equal({"6.5", "4", "0.5", "8", "7.5", "10"},
                             {s.TextBox24.Text, s.TextBox28.Text, s.TextBox4.Text, s.TextBox16.Text, s.TextBox12.Text, s.TextBox20.Text})
            End Sub)
    End Sub

    <Fact>
    Public Sub WriteSettings_InEnglishWhileTheSerialLiveViewRuns_StopsItFirst()
        Run(Sub()
                Sensor(Reading("1", 72, 16))
                ' The first line makes English the current language, so messages and button texts
                ' are compared with English.txt.
                File.WriteAllLines("currentlang.txt", {"CurretLANG:English,English.txt", "日本語,Japanese.txt", "English,English.txt"})
                Dim s = OpenForm4("COM")
                s.Button3.PerformClick()
                s.Button2.PerformClick()
                ' x_after reaching 30 shows that the live view has plotted over the serial line
                ' before the write is pressed.
                Assert.True(Pump(Function() CInt(Field(s, "x_after")) >= 30))
                ' The write must stop the live view first: afterwards Button2 shows its idle text
                ' 148, and the done text 169 appears in English.
                s.Button4.PerformClick()
                Assert.Contains(Boxes, Function(b) b.EndsWith("|" & Lang(169, "English.txt")))
                Assert.Equal(Lang(148, "English.txt"), s.Button2.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub ReadSettings_GainOverTenFromTheSensor_IsReportedAsOutOfRange()
        Run(Sub()
                Sensor(Reading("1", 72, 16))
                Dim s = OpenForm4("UDP")
                s.Button3.PerformClick()
                s.TextBox24.Text = "12"
                s.Button4.PerformClick()
                s.Button3.PerformClick()
                Assert.True(Saw(162))
                Assert.Equal(8, s.TrackBar5.Value)
            End Sub)
    End Sub

    <Fact>
    Public Sub WriteSettings_GainNeverAccepted_GivesUpWithNoAnswerMessage()
        Run(Sub()
                Sensor(Reading("1", 72, 16))
                ' Passes every command on to the stand-in but answers each gain write with "0".
                Device(SensorPort + 3, Function(c)
                                           If c.StartsWith("g") Then Return "0"
                                           Using u As New Net.Sockets.UdpClient()
                                               u.Send(Text.Encoding.ASCII.GetBytes(c), c.Length, "127.0.0.1", SensorPort)
                                               Return Text.Encoding.ASCII.GetString(u.Receive(Nothing))
                                           End Using
                                       End Function)
                Dim s = OpenForm4("UDP")
                s.Button3.PerformClick()
                s.TextBox9.Text = (SensorPort + 3).ToString()
                s.Button4.PerformClick()
                ' After the refusals the form gives up with text 157 and never shows the done text
                ' 169.
                Assert.True(Saw(157))
                Assert.False(Saw(169))
            End Sub)
    End Sub

    <Fact>
    Public Sub Study_EndsInItsFinishedMessageAndRereadsTheSettings()
        Run(Sub()
                Sensor(Reading("1", 72, 16))
                Dim s = OpenForm4("UDP")
                s.Button6.PerformClick()
                Assert.True(Saw(178))
                Assert.True(Saw(183))
                Assert.Equal("7.5", s.TextBox4.Text)
                Assert.True(s.Button4.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub Study_PortThatWillNotOpenOrSensorThatNeverAccepts_EndsWithTheButtonsShown()
        Run(Sub()
                Dim s = OpenForm4("UDP")
                ' A path with no file behind it cannot be opened, so the study must end without
                ' text 183 and with the buttons shown again.
                s.RadioButton1.Checked = True
                s.ComboBox1.Text = Path.Combine(Folder, "no-such-port")
                s.Button6.PerformClick()
                Assert.False(Saw(183))
                Assert.True(s.Button4.Visible AndAlso s.RadioButton3.Visible)

                Device(SensorPort, Function(c) "5")
                s.RadioButton3.Checked = True
                s.Button6.PerformClick()
                Assert.True(Saw(180))
                Assert.False(Saw(183))
                Assert.True(s.Button4.Visible AndAlso s.RadioButton3.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub Preset_IsWrittenOverTheSerialLine_AndRefusedOverUdp()
        Run(Sub()
                Sensor(Reading("1", 72, 16))
                Dim s = OpenForm4("UDP")
                ' Over UDP the preset is refused with text 175 and the write text 109 does not
                ' appear; over the serial line it does.
                s.Button5.PerformClick()
                Assert.True(Saw(175))
                Assert.False(Saw(109))
                s.RadioButton1.Checked = True
                s.ComboBox1.Text = Path.Combine(Folder, "A")
                s.Button5.PerformClick()
                Assert.True(Saw(109))
            End Sub)
    End Sub

    <Fact>
    Public Sub LiveView_RunsOverUdpAndStopsWithButton2()
        Run(Sub()
                Sensor(Reading("1", 72, 16))
                Dim s = OpenForm4("UDP")
                s.Button2.PerformClick()
                Assert.Equal(Lang(149), s.Button2.Text)
                Assert.True(Pump(Function() CInt(Field(s, "x_after")) >= 30))
                ' 800 − 72 × 4 = 512 is the y_after expected for the reading built with 72.
                Assert.Equal(800 - 72 * 4, Field(s, "y_after"))
                s.Button2.PerformClick()
                Assert.Equal(Lang(148), s.Button2.Text)
                Assert.True(Pump(Function() Not s.BackgroundWorker2.IsBusy, 5))
            End Sub)
    End Sub

    <Fact>
    Public Sub LiveView_StartRightAfterStop_AndStopAfterSwitchingToUdp_LeaveTheSerialLineUsable()
        Run(Sub()
                Sensor(Reading("1", 72, 16))
                Dim s = OpenForm4("UDP")
                s.RadioButton1.Checked = True
                s.ComboBox1.Text = Path.Combine(Folder, "A")
                ' moves records x_after and waits for it to change, which shows that points are
                ' still being plotted.
                Dim moves = Function()
                                Dim x0 = Field(s, "x_after")
                                Return Pump(Function() Not Field(s, "x_after").Equals(x0))
                            End Function
                s.Button2.PerformClick()
                Assert.True(moves())
                ' Stop and start follow at once, with no wait between them; the plot must still
                ' move afterwards, so the serial line was released and opened again.
                s.Button2.PerformClick()
                s.Button2.PerformClick()
                Assert.True(moves())
                ' Switching the link to UDP while the serial live view runs and then stopping must
                ' still close SerialPort1, so that the serial start which follows can move the
                ' plot again.
                s.RadioButton3.Checked = True
                s.Button2.PerformClick()
                Assert.False(s.SerialPort1.IsOpen)
                s.RadioButton1.Checked = True
                s.Button2.PerformClick()
                Assert.True(moves())
                s.Button2.PerformClick()
            End Sub)
    End Sub

    <Fact>
    Public Sub SliderAndBox_FollowEachOther_BoxOutsideTheRangeIsRefused()
        Run(Sub()
                Dim s = OpenForm4("")
                ' TrackBar6 at 13 shows 6.5 in its box, and the box's 3 sets the slider to 6,
                ' since each slider step is half a unit of gain.
                s.TrackBar6.Value = 13
                Invoke(s.TrackBar6, "OnScroll", EventArgs.Empty)
                Assert.Equal("6.5", s.TextBox28.Text)
                s.TextBox28.Text = "3"
                Invoke(s.TextBox28, "OnLostFocus", EventArgs.Empty)
                Assert.Equal(6, s.TrackBar6.Value)
                ' 11 is above the gain range, so text 164 is shown and TrackBar1 keeps its 0, as
                ' no settings were read in this test.
                s.TextBox4.Text = "11"
                Invoke(s.TextBox4, "OnLostFocus", EventArgs.Empty)
                Assert.True(Saw(164))
                Assert.Equal(0, s.TrackBar1.Value)
            End Sub)
    End Sub

    <Fact>
    Public Sub EmptyIpBoxPlaceholdersAndNonNumericPorts_AreCaught()
        Run(Sub()
                Dim s = OpenForm4("")
                s.RadioButton3.Checked = True
                ' The checks go one at a time: empty address boxes give 185, an empty port box
                ' 151, an empty serial path 147 with the live view not started, and a non-numeric
                ' local port 152.
                s.Button2.PerformClick()
                Assert.True(Saw(185))
                s.TextBox5.Text = "127"
                s.TextBox6.Text = "0"
                s.TextBox7.Text = "0"
                s.TextBox8.Text = "1"
                s.Button3.PerformClick()
                Assert.True(Saw(151))
                s.RadioButton1.Checked = True
                s.Button2.PerformClick()
                Assert.True(Saw(147))
                Assert.Equal(Lang(148), s.Button2.Text)
                s.RadioButton3.Checked = True
                s.TextBox9.Text = SensorPort.ToString()
                s.TextBox1.Text = "abc"
                s.Button4.PerformClick()
                Assert.True(Saw(152))
            End Sub)
    End Sub

    <Fact>
    Public Sub HexChange_DataConv_CheckString2()
        Run(Sub()
                Dim s = OpenForm4("")
                ' hex_change reads four hex digits as a decimal number (01F4 gives 500); Data_conv
                ' writes a gain times ten in three digits (7.5 gives 075); Check_String2 pads to
                ' three digits, leaves a longer value as it is, and turns an empty box into "0"
                ' with text 165.
                Assert.Equal({"500", "65535", "0"}, {s.hex_change("01F4"), s.hex_change("FFFF"), s.hex_change("0000")})
                Assert.Equal({"075", "040", "100", "005"}, {s.Data_conv("7.5"), s.Data_conv("4"), s.Data_conv("10"), s.Data_conv("0.5")})
                Assert.Equal({"005", "042", "123", "1234"}, {s.Check_String2("5"), s.Check_String2("42"), s.Check_String2("123"), s.Check_String2("1234")})
                Assert.False(Saw(165))
                Assert.Equal("0", s.Check_String2(""))
                Assert.True(Saw(165))
            End Sub)
    End Sub

    <Fact>
    Public Sub TryRead_OnAClosedPort_ShowsOneErrorAndReturnsNothingRead()
        Run(Sub()
                Dim s = OpenForm4("")
                ' Boxes is cleared so that only the message from the failed read is counted.
                Boxes.Clear()
                Assert.Equal("", s.Try_Read())
                Assert.Single(Boxes)
            End Sub)
    End Sub
End Class
