Imports System.IO
Imports Xunit

''' <summary>The start, the settings screen and the language switch.</summary>
Public Class StartTests

    <Fact>
    Public Sub Start_ShowsTheCurrentLanguageCaptionsAndExitKeepsIt()
        Run(Sub()
                Dim f = MainForm()
                ' Captions come from Japanese.txt, the language named first in the copied
                ' currentlang.txt.
                Assert.Equal(Lang(37), f.Label1.Text)
                Assert.Equal(Lang(61), f.Button1.Text)
                Assert.Equal(Lang(64), f.Label4.Text)
                Assert.Equal(Lang(1), f.configToolStripMenu.Text)
                ' The menu offers one item for each language line listed in currentlang.txt.
                Assert.Equal({"日本語", "English"}, f.LangToolStripMenuItem.DropDownItems.Cast(Of ToolStripItem)().Select(Function(i) i.Text))
                ExitAndLog(f)
                ' Exit shows the box with entry 34, which the closer answers.
                Assert.True(Saw(34))
                ' StartsWith, because currentlang.txt has further lines after the current choice.
                Assert.StartsWith("CurretLANG:日本語,Japanese.txt", File.ReadAllText("currentlang.txt"))
            End Sub)
    End Sub

    <Fact>
    Public Sub Settings_WhatForm2SavesIsWhatKaishiReads()
        Run(Sub()
                Sensor(Reading("1", 72, 16))
                LinkConfig("UDP")
                Dim f = MainForm()
                f.configToolStripMenu.PerformClick()
                Dim s = Application.OpenForms.OfType(Of WindowsApplication4.Form2)().Single()
                ' Values differ from the shipped ones, so reading them back after Start proves the
                ' round trip.
                s.ComboBox1.Text = "3"
                s.ComboBox12.Text = "7"
                s.TextBox21.Text = "45"
                s.TextBox6.Text = "Leaving"
                s.TextBox9.Text = "line one" & vbCrLf & "line two"
                s.TextBox25.Text = "cc2@localhost"
                s.ButtonSave.PerformClick()
                Assert.Contains("RISHO_Mail_msg:line oneжline two", File.ReadAllLines("config.txt"))
                s.ButtonClose.PerformClick()

                ' Start reads config.txt into the form's text fields checked below.
                f.Button1.PerformClick()
                Assert.Equal("3", Field(f, "ComboBox1Text"))
                Assert.Equal("7", Field(f, "ComboBox12Text"))
                Assert.Equal("45", Field(f, "TextBox21Text"))
                Assert.Equal("Leaving", Field(f, "TextBox6Text"))
                Assert.Equal("line one" & vbCrLf & "line two", Field(f, "TextBox9Text"))
                Assert.Equal("cc2@localhost", Field(f, "TextBox25Text"))
                ' UDPPortNo holds the number from LinkConfig, compared as an Integer.
                Assert.Equal(LocalUdpPort, Field(f, "UDPPortNo"))
                Assert.Equal(0, Field(f, "MailCancel_flg"))
                f.Button2.PerformClick()

                ' A start leaves config.txt free to be saved again.
                f.configToolStripMenu.PerformClick()
                ' Saving again after a Start shows that Start released config.txt.
                s = Application.OpenForms.OfType(Of WindowsApplication4.Form2)().Single()
                s.TextBox6.Text = "Left"
                s.ButtonSave.PerformClick()
                Assert.Contains("RISHO_Mail_Subject:Left", File.ReadAllLines("config.txt"))
            End Sub)
    End Sub

    <Fact>
    Public Sub LangMenu_SwitchesCaptionsAndKeepsTheChoice()
        Run(Sub()
                Dim f = MainForm()
                ' Item 1 is English, following the order of the language lines.
                f.LangToolStripMenuItem.DropDownItems(1).PerformClick()
                Assert.Equal(Lang(37, "English.txt"), f.Label1.Text)
                Assert.Equal(Lang(62, "English.txt"), f.Button2.Text)
                Assert.Equal(Lang(65, "English.txt"), f.OperationToolStripMenuItem.Text)
                ' The first line records the current choice.
                Assert.Equal("CurretLANG:English,English.txt", File.ReadAllLines("currentlang.txt")(0))
                f.LangToolStripMenuItem.DropDownItems(0).PerformClick()
                Assert.Equal(Lang(37), f.Label1.Text)
                ' Switching back rewrites only the first line; the list of languages stays.
                Assert.Equal({"CurretLANG:日本語,Japanese.txt", "日本語,Japanese.txt", "English,English.txt"}, File.ReadAllLines("currentlang.txt"))
            End Sub)
    End Sub
End Class
