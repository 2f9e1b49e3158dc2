' Copies captions and font sizes from the shared msg_String array onto Form4's buttons, boxes,
' radio buttons, group boxes and labels, and strips the size prefix from other entries so they
' hold plain text afterwards. Each entry is laid out as two size characters, one skipped
' character, then the text from the fourth character on. visibleset does all of this in one pass,
' so msg_String must already be filled when it runs. Entries used only for a control keep their
' prefix; entries trimmed in place lose it for good.
Partial Public Class Form4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The method has no As clause, so its result is an Object, and it holds 0 whenever the method
    ''' finishes. Each call cuts three more characters from every entry it trims in place, so it
    ''' must run once per filling of msg_String. A second call would read the first two caption
    ''' characters of 146, 148, 150 and 152 as a size, and would cut real text from the other
    ''' trimmed entries.
    ''' </summary>
    Public Function visibleset()
        ' Entries 41 to 48 feed no control here and are only stripped: for example "10 Save"
        ' becomes "Save". Mid returns an empty string when the entry has three or fewer
        ' characters.
        msg_String(41) = Mid(msg_String(41), 4)
        msg_String(42) = Mid(msg_String(42), 4)
        msg_String(43) = Mid(msg_String(43), 4)
        msg_String(44) = Mid(msg_String(44), 4)
        msg_String(45) = Mid(msg_String(45), 4)
        msg_String(46) = Mid(msg_String(46), 4)
        msg_String(47) = Mid(msg_String(47), 4)
        msg_String(48) = Mid(msg_String(48), 4)

        ' Entries that feed a control are left untrimmed in the array, except 146, 148, 150 and
        ' 152, which the buttons compare with the boxes. The others' leading two characters remain
        ' a font size for later reads.
        Button1.Text = Mid(msg_String(63), 4)
        ' Substring(0, 2) takes the size characters and CType turns them into an Integer, so "11
        ' OK" gives 11 and the Font below is 11 points. A non-numeric prefix makes CType throw,
        ' and an entry shorter than two characters makes Substring throw. Either exception stops
        ' the method, and every control after it keeps its designer text.
        Dim Btn_SIZE As Integer = CType(msg_String(63).Substring(0, 2), Integer)
        Button1.Font = New System.Drawing.Font("MS UI Gothic", Btn_SIZE)

        ' These entries are stripped in the same way as 41 to 48, with no control reading them
        ' here.
        msg_String(66) = Mid(msg_String(66), 4)
        msg_String(77) = Mid(msg_String(77), 4)
        msg_String(78) = Mid(msg_String(78), 4)
        msg_String(89) = Mid(msg_String(89), 4)
        msg_String(90) = Mid(msg_String(90), 4)
        msg_String(91) = Mid(msg_String(91), 4)
        msg_String(92) = Mid(msg_String(92), 4)
        msg_String(93) = Mid(msg_String(93), 4)
        msg_String(104) = Mid(msg_String(104), 4)
        msg_String(105) = Mid(msg_String(105), 4)
        msg_String(106) = Mid(msg_String(106), 4)
        msg_String(107) = Mid(msg_String(107), 4)
        msg_String(109) = Mid(msg_String(109), 4)

        ' The caption and the size are both read from the untrimmed entry before the trim that
        ' follows. If the trim came first, the size parse would read caption characters instead of
        ' digits.
        ComboBox1.Text = Mid(msg_String(146), 4)
        Dim ComboBox1_SIZE As Integer = CType(msg_String(146).Substring(0, 2), Integer)
        ComboBox1.Font = New System.Drawing.Font("MS UI Gothic", ComboBox1_SIZE)
        msg_String(146) = Mid(msg_String(146), 4)

        msg_String(147) = Mid(msg_String(147), 4)

        ' The order differs here, but the size is still read before the entry is trimmed, and any
        ' reordering must keep that. Button2's text and the trimmed entry end up equal.
        Dim Button2_SIZE As Integer = CType(msg_String(148).Substring(0, 2), Integer)
        Button2.Text = Mid(msg_String(148), 4)
        msg_String(148) = Mid(msg_String(148), 4)
        Button2.Font = New System.Drawing.Font("MS UI Gothic", Button2_SIZE)

        msg_String(149) = Mid(msg_String(149), 4)

        ' After this block, TextBox9.Text and msg_String(150) start out holding the same text.
        TextBox9.Text = Mid(msg_String(150), 4)
        Dim TextBox9_SIZE As Integer = CType(msg_String(150).Substring(0, 2), Integer)
        TextBox9.Font = New System.Drawing.Font("MS UI Gothic", TextBox9_SIZE)
        msg_String(150) = Mid(msg_String(150), 4)

        msg_String(151) = Mid(msg_String(151), 4)

        ' TextBox1 and msg_String(152) likewise start out equal once the trim below has run.
        TextBox1.Text = Mid(msg_String(152), 4)
        Dim TextBox1_SIZE As Integer = CType(msg_String(152).Substring(0, 2), Integer)
        TextBox1.Font = New System.Drawing.Font("MS UI Gothic", TextBox1_SIZE)
        msg_String(152) = Mid(msg_String(152), 4)

        ' Entries 153 to 186 are only stripped. Entry 187 is not touched anywhere in this method,
        ' so it keeps its prefix.
        msg_String(153) = Mid(msg_String(153), 4)
        msg_String(154) = Mid(msg_String(154), 4)
        msg_String(155) = Mid(msg_String(155), 4)
        msg_String(156) = Mid(msg_String(156), 4)
        msg_String(157) = Mid(msg_String(157), 4)
        msg_String(158) = Mid(msg_String(158), 4)
        msg_String(159) = Mid(msg_String(159), 4)
        msg_String(160) = Mid(msg_String(160), 4)
        msg_String(161) = Mid(msg_String(161), 4)
        msg_String(162) = Mid(msg_String(162), 4)
        msg_String(163) = Mid(msg_String(163), 4)
        msg_String(164) = Mid(msg_String(164), 4)
        msg_String(165) = Mid(msg_String(165), 4)
        msg_String(166) = Mid(msg_String(166), 4)
        msg_String(167) = Mid(msg_String(167), 4)
        msg_String(168) = Mid(msg_String(168), 4)
        msg_String(169) = Mid(msg_String(169), 4)
        msg_String(170) = Mid(msg_String(170), 4)
        msg_String(171) = Mid(msg_String(171), 4)
        msg_String(172) = Mid(msg_String(172), 4)
        msg_String(173) = Mid(msg_String(173), 4)
        msg_String(174) = Mid(msg_String(174), 4)
        msg_String(175) = Mid(msg_String(175), 4)
        msg_String(176) = Mid(msg_String(176), 4)
        msg_String(177) = Mid(msg_String(177), 4)
        msg_String(178) = Mid(msg_String(178), 4)
        msg_String(179) = Mid(msg_String(179), 4)
        msg_String(180) = Mid(msg_String(180), 4)
        msg_String(181) = Mid(msg_String(181), 4)
        msg_String(182) = Mid(msg_String(182), 4)
        msg_String(183) = Mid(msg_String(183), 4)
        msg_String(184) = Mid(msg_String(184), 4)
        msg_String(185) = Mid(msg_String(185), 4)
        msg_String(186) = Mid(msg_String(186), 4)

        ' From here down, each entry is read but never written, so 188 to 206 keep their size
        ' prefix in the array. Each entry's prefix is parsed again on every read.
        RadioButton1.Text = Mid(msg_String(188), 4)
        Dim Radio1_SIZE As Integer = CType(msg_String(188).Substring(0, 2), Integer)
        RadioButton1.Font = New System.Drawing.Font("MS UI Gothic", Radio1_SIZE)

        RadioButton3.Text = Mid(msg_String(189), 4)
        Dim Radio3_SIZE As Integer = CType(msg_String(189).Substring(0, 2), Integer)
        RadioButton3.Font = New System.Drawing.Font("MS UI Gothic", Radio3_SIZE)

        Button3.Text = Mid(msg_String(190), 4)
        Dim button3_SIZE As Integer = CType(msg_String(190).Substring(0, 2), Integer)
        Button3.Font = New System.Drawing.Font("MS UI Gothic", button3_SIZE)

        GroupBox1.Text = Mid(msg_String(191), 4)
        Dim Group_SIZE As Integer = CType(msg_String(191).Substring(0, 2), Integer)
        GroupBox1.Font = New System.Drawing.Font("MS UI Gothic", Group_SIZE)

        GroupBox2.Text = Mid(msg_String(192), 4)
        Dim Group2_SIZE As Integer = CType(msg_String(192).Substring(0, 2), Integer)
        GroupBox2.Font = New System.Drawing.Font("MS UI Gothic", Group2_SIZE)

        GroupBox3.Text = Mid(msg_String(193), 4)
        Dim Group3_SIZE As Integer = CType(msg_String(193).Substring(0, 2), Integer)
        GroupBox3.Font = New System.Drawing.Font("MS UI Gothic", Group3_SIZE)

        ' One entry drives three labels. Each label gets its own Font instance built from the same
        ' size, so a later change to one label's font leaves the other two as they are.
        Label1.Text = Mid(msg_String(194), 4)
        Label7.Text = Mid(msg_String(194), 4)
        Label9.Text = Mid(msg_String(194), 4)
        Dim Label_SIZE As Integer = CType(msg_String(194).Substring(0, 2), Integer)
        Label1.Font = New System.Drawing.Font("MS UI Gothic", Label_SIZE)
        Label7.Font = New System.Drawing.Font("MS UI Gothic", Label_SIZE)
        Label9.Font = New System.Drawing.Font("MS UI Gothic", Label_SIZE)

        Label2.Text = Mid(msg_String(195), 4)
        Label3.Text = Mid(msg_String(195), 4)
        Label8.Text = Mid(msg_String(195), 4)
        Dim Label2_SIZE As Integer = CType(msg_String(195).Substring(0, 2), Integer)
        Label2.Font = New System.Drawing.Font("MS UI Gothic", Label2_SIZE)
        Label3.Font = New System.Drawing.Font("MS UI Gothic", Label2_SIZE)
        Label8.Font = New System.Drawing.Font("MS UI Gothic", Label2_SIZE)


        ' Entries 196 to 200 follow the same three-labels-per-entry pattern: 196 for Labels 24 to
        ' 26, 197 for 10 to 12, 198 for 13 to 15, 199 for 16 to 18 and 200 for 19 to 21.
        Label24.Text = Mid(msg_String(196), 4)
        Label25.Text = Mid(msg_String(196), 4)
        Label26.Text = Mid(msg_String(196), 4)
        Dim Label24_SIZE As Integer = CType(msg_String(196).Substring(0, 2), Integer)
        Label24.Font = New System.Drawing.Font("MS UI Gothic", Label24_SIZE)
        Label25.Font = New System.Drawing.Font("MS UI Gothic", Label24_SIZE)
        Label26.Font = New System.Drawing.Font("MS UI Gothic", Label24_SIZE)

        Label10.Text = Mid(msg_String(197), 4)
        Label11.Text = Mid(msg_String(197), 4)
        Label12.Text = Mid(msg_String(197), 4)
        Dim Label10_SIZE As Integer = CType(msg_String(197).Substring(0, 2), Integer)
        Label10.Font = New System.Drawing.Font("MS UI Gothic", Label10_SIZE)
        Label11.Font = New System.Drawing.Font("MS UI Gothic", Label10_SIZE)
        Label12.Font = New System.Drawing.Font("MS UI Gothic", Label10_SIZE)

        Label13.Text = Mid(msg_String(198), 4)
        Label14.Text = Mid(msg_String(198), 4)
        Label15.Text = Mid(msg_String(198), 4)
        Dim Label13_SIZE As Integer = CType(msg_String(198).Substring(0, 2), Integer)
        Label13.Font = New System.Drawing.Font("MS UI Gothic", Label13_SIZE)
        Label14.Font = New System.Drawing.Font("MS UI Gothic", Label13_SIZE)
        Label15.Font = New System.Drawing.Font("MS UI Gothic", Label13_SIZE)

        Label16.Text = Mid(msg_String(199), 4)
        Label17.Text = Mid(msg_String(199), 4)
        Label18.Text = Mid(msg_String(199), 4)
        Dim Label16_SIZE As Integer = CType(msg_String(199).Substring(0, 2), Integer)
        Label16.Font = New System.Drawing.Font("MS UI Gothic", Label16_SIZE)
        Label17.Font = New System.Drawing.Font("MS UI Gothic", Label16_SIZE)
        Label18.Font = New System.Drawing.Font("MS UI Gothic", Label16_SIZE)


        Label19.Text = Mid(msg_String(200), 4)
        Label20.Text = Mid(msg_String(200), 4)
        Label21.Text = Mid(msg_String(200), 4)
        Dim Label19_SIZE As Integer = CType(msg_String(200).Substring(0, 2), Integer)
        Label19.Font = New System.Drawing.Font("MS UI Gothic", Label19_SIZE)
        Label20.Font = New System.Drawing.Font("MS UI Gothic", Label19_SIZE)
        Label21.Font = New System.Drawing.Font("MS UI Gothic", Label19_SIZE)

        ' Entries 201 to 206 each drive a single control, first three labels and then Buttons 6, 4
        ' and 5 in that order.
        Label23.Text = Mid(msg_String(201), 4)
        Dim Label23_SIZE As Integer = CType(msg_String(201).Substring(0, 2), Integer)
        Label23.Font = New System.Drawing.Font("MS UI Gothic", Label23_SIZE)

        Label27.Text = Mid(msg_String(202), 4)
        Dim Label27_SIZE As Integer = CType(msg_String(202).Substring(0, 2), Integer)
        Label27.Font = New System.Drawing.Font("MS UI Gothic", Label27_SIZE)

        Label22.Text = Mid(msg_String(203), 4)
        Dim Label22_SIZE As Integer = CType(msg_String(203).Substring(0, 2), Integer)
        Label22.Font = New System.Drawing.Font("MS UI Gothic", Label22_SIZE)

        Button6.Text = Mid(msg_String(204), 4)
        Dim button6_SIZE As Integer = CType(msg_String(204).Substring(0, 2), Integer)
        Button6.Font = New System.Drawing.Font("MS UI Gothic", button6_SIZE)

        Button4.Text = Mid(msg_String(205), 4)
        Dim button4_SIZE As Integer = CType(msg_String(205).Substring(0, 2), Integer)
        Button4.Font = New System.Drawing.Font("MS UI Gothic", button4_SIZE)

        Button5.Text = Mid(msg_String(206), 4)
        Dim button5_SIZE As Integer = CType(msg_String(206).Substring(0, 2), Integer)
        Button5.Font = New System.Drawing.Font("MS UI Gothic", button5_SIZE)


        ' The value is 0 on every normal exit; a failure shows up only as an exception from one of
        ' the size conversions above.
        Return (0)
    End Function

End Class
