<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.RadioButtonCOM = New System.Windows.Forms.RadioButton()
        Me.RadioButtonIP = New System.Windows.Forms.RadioButton()
        Me.RadioButtonUDP = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboBox13 = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBoxIPAddress = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBoxPortNo = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBoxUDPPortNo = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ComboBox7 = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ComboBox8 = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.ComboBox5 = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TextBox18 = New System.Windows.Forms.TextBox()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.ComboBox6 = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextBox20 = New System.Windows.Forms.TextBox()
        Me.ComboBox9 = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.ComboBox11 = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TextBox21 = New System.Windows.Forms.TextBox()
        Me.ComboBox10 = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.ComboBox12 = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.TextBox22 = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TextBox23 = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TextBox24 = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.TextBox25 = New System.Windows.Forms.TextBox()
        Me.CheckBoxMailCancel = New System.Windows.Forms.CheckBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.TextBox17 = New System.Windows.Forms.TextBox()
        Me.ButtonSensor = New System.Windows.Forms.Button()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TextBoxUDPPortNo)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.TextBoxPortNo)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.TextBoxIPAddress)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.ComboBox13)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.RadioButtonUDP)
        Me.GroupBox1.Controls.Add(Me.RadioButtonIP)
        Me.GroupBox1.Controls.Add(Me.RadioButtonCOM)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(410, 178)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "通信設定"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label25)
        Me.GroupBox2.Controls.Add(Me.ComboBox12)
        Me.GroupBox2.Controls.Add(Me.Label24)
        Me.GroupBox2.Controls.Add(Me.ComboBox10)
        Me.GroupBox2.Controls.Add(Me.TextBox21)
        Me.GroupBox2.Controls.Add(Me.Label23)
        Me.GroupBox2.Controls.Add(Me.Label22)
        Me.GroupBox2.Controls.Add(Me.ComboBox11)
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Controls.Add(Me.ComboBox9)
        Me.GroupBox2.Controls.Add(Me.TextBox20)
        Me.GroupBox2.Controls.Add(Me.Label20)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.ComboBox6)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.ComboBox3)
        Me.GroupBox2.Controls.Add(Me.TextBox18)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.ComboBox5)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.ComboBox2)
        Me.GroupBox2.Controls.Add(Me.TextBox19)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.ComboBox8)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.ComboBox7)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.ComboBox4)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.ComboBox1)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 198)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(410, 240)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "判定設定"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CheckBoxMailCancel)
        Me.GroupBox3.Controls.Add(Me.TextBox25)
        Me.GroupBox3.Controls.Add(Me.Label33)
        Me.GroupBox3.Controls.Add(Me.TextBox24)
        Me.GroupBox3.Controls.Add(Me.Label32)
        Me.GroupBox3.Controls.Add(Me.TextBox23)
        Me.GroupBox3.Controls.Add(Me.Label31)
        Me.GroupBox3.Controls.Add(Me.TextBox22)
        Me.GroupBox3.Controls.Add(Me.Label30)
        Me.GroupBox3.Controls.Add(Me.TextBox4)
        Me.GroupBox3.Controls.Add(Me.Label29)
        Me.GroupBox3.Controls.Add(Me.TextBox5)
        Me.GroupBox3.Controls.Add(Me.Label28)
        Me.GroupBox3.Controls.Add(Me.CheckBox1)
        Me.GroupBox3.Controls.Add(Me.TextBox2)
        Me.GroupBox3.Controls.Add(Me.Label27)
        Me.GroupBox3.Controls.Add(Me.TextBox3)
        Me.GroupBox3.Controls.Add(Me.Label26)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 446)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(410, 272)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "メール送信設定"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.TextBox17)
        Me.GroupBox4.Controls.Add(Me.Label51)
        Me.GroupBox4.Controls.Add(Me.TextBox14)
        Me.GroupBox4.Controls.Add(Me.Label50)
        Me.GroupBox4.Controls.Add(Me.Label49)
        Me.GroupBox4.Controls.Add(Me.TextBox11)
        Me.GroupBox4.Controls.Add(Me.Label48)
        Me.GroupBox4.Controls.Add(Me.TextBox10)
        Me.GroupBox4.Controls.Add(Me.Label47)
        Me.GroupBox4.Controls.Add(Me.Label46)
        Me.GroupBox4.Controls.Add(Me.TextBox16)
        Me.GroupBox4.Controls.Add(Me.Label45)
        Me.GroupBox4.Controls.Add(Me.TextBox13)
        Me.GroupBox4.Controls.Add(Me.Label44)
        Me.GroupBox4.Controls.Add(Me.Label43)
        Me.GroupBox4.Controls.Add(Me.TextBox8)
        Me.GroupBox4.Controls.Add(Me.Label42)
        Me.GroupBox4.Controls.Add(Me.TextBox7)
        Me.GroupBox4.Controls.Add(Me.Label41)
        Me.GroupBox4.Controls.Add(Me.Label40)
        Me.GroupBox4.Controls.Add(Me.TextBox15)
        Me.GroupBox4.Controls.Add(Me.Label39)
        Me.GroupBox4.Controls.Add(Me.TextBox12)
        Me.GroupBox4.Controls.Add(Me.Label38)
        Me.GroupBox4.Controls.Add(Me.Label37)
        Me.GroupBox4.Controls.Add(Me.TextBox9)
        Me.GroupBox4.Controls.Add(Me.Label36)
        Me.GroupBox4.Controls.Add(Me.TextBox6)
        Me.GroupBox4.Controls.Add(Me.Label35)
        Me.GroupBox4.Controls.Add(Me.Label34)
        Me.GroupBox4.Location = New System.Drawing.Point(432, 12)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(480, 664)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "メール文面"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "通信方法"
        '
        'RadioButtonCOM
        '
        Me.RadioButtonCOM.AutoSize = True
        Me.RadioButtonCOM.Location = New System.Drawing.Point(130, 22)
        Me.RadioButtonCOM.Name = "RadioButtonCOM"
        Me.RadioButtonCOM.Size = New System.Drawing.Size(60, 20)
        Me.RadioButtonCOM.TabIndex = 1
        Me.RadioButtonCOM.TabStop = True
        Me.RadioButtonCOM.Text = "COM"
        Me.RadioButtonCOM.UseVisualStyleBackColor = True
        '
        'RadioButtonIP
        '
        Me.RadioButtonIP.AutoSize = True
        Me.RadioButtonIP.Location = New System.Drawing.Point(200, 22)
        Me.RadioButtonIP.Name = "RadioButtonIP"
        Me.RadioButtonIP.Size = New System.Drawing.Size(60, 20)
        Me.RadioButtonIP.TabIndex = 2
        Me.RadioButtonIP.TabStop = True
        Me.RadioButtonIP.Text = "IP"
        Me.RadioButtonIP.UseVisualStyleBackColor = True
        '
        'RadioButtonUDP
        '
        Me.RadioButtonUDP.AutoSize = True
        Me.RadioButtonUDP.Location = New System.Drawing.Point(270, 22)
        Me.RadioButtonUDP.Name = "RadioButtonUDP"
        Me.RadioButtonUDP.Size = New System.Drawing.Size(60, 20)
        Me.RadioButtonUDP.TabIndex = 3
        Me.RadioButtonUDP.TabStop = True
        Me.RadioButtonUDP.Text = "UDP"
        Me.RadioButtonUDP.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 12)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "COMポート"
        '
        'ComboBox13
        '
        Me.ComboBox13.Location = New System.Drawing.Point(130, 52)
        Me.ComboBox13.Name = "ComboBox13"
        Me.ComboBox13.FormattingEnabled = True
        Me.ComboBox13.Size = New System.Drawing.Size(200, 20)
        Me.ComboBox13.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 86)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 12)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "IPアドレス"
        '
        'TextBoxIPAddress
        '
        Me.TextBoxIPAddress.Location = New System.Drawing.Point(130, 83)
        Me.TextBoxIPAddress.Name = "TextBoxIPAddress"
        Me.TextBoxIPAddress.Size = New System.Drawing.Size(200, 19)
        Me.TextBoxIPAddress.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 116)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 12)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "ポート番号"
        '
        'TextBoxPortNo
        '
        Me.TextBoxPortNo.Location = New System.Drawing.Point(130, 113)
        Me.TextBoxPortNo.Name = "TextBoxPortNo"
        Me.TextBoxPortNo.Size = New System.Drawing.Size(80, 19)
        Me.TextBoxPortNo.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(16, 146)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 12)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "UDP受信ポート番号"
        '
        'TextBoxUDPPortNo
        '
        Me.TextBoxUDPPortNo.Location = New System.Drawing.Point(130, 143)
        Me.TextBoxUDPPortNo.Name = "TextBoxUDPPortNo"
        Me.TextBoxUDPPortNo.Size = New System.Drawing.Size(80, 19)
        Me.TextBoxUDPPortNo.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(120, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(24, 12)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "閾値"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(190, 24)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 12)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "判定時間"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(16, 52)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 12)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "離床判定"
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(190, 48)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Size = New System.Drawing.Size(55, 20)
        Me.ComboBox1.TabIndex = 3
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(250, 52)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(12, 12)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "分"
        '
        'ComboBox4
        '
        Me.ComboBox4.Location = New System.Drawing.Point(280, 48)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Size = New System.Drawing.Size(55, 20)
        Me.ComboBox4.TabIndex = 5
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(340, 52)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(12, 12)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "秒"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(16, 83)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(48, 12)
        Me.Label11.TabIndex = 7
        Me.Label11.Text = "着床判定"
        '
        'ComboBox7
        '
        Me.ComboBox7.Location = New System.Drawing.Point(190, 79)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.FormattingEnabled = True
        Me.ComboBox7.Size = New System.Drawing.Size(55, 20)
        Me.ComboBox7.TabIndex = 8
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(250, 83)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(12, 12)
        Me.Label12.TabIndex = 9
        Me.Label12.Text = "分"
        '
        'ComboBox8
        '
        Me.ComboBox8.Location = New System.Drawing.Point(280, 79)
        Me.ComboBox8.Name = "ComboBox8"
        Me.ComboBox8.FormattingEnabled = True
        Me.ComboBox8.Size = New System.Drawing.Size(55, 20)
        Me.ComboBox8.TabIndex = 10
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(340, 83)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(12, 12)
        Me.Label13.TabIndex = 11
        Me.Label13.Text = "秒"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(16, 114)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(96, 12)
        Me.Label14.TabIndex = 12
        Me.Label14.Text = "呼吸異常(上限)"
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(120, 111)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(50, 19)
        Me.TextBox19.TabIndex = 13
        '
        'ComboBox2
        '
        Me.ComboBox2.Location = New System.Drawing.Point(190, 110)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Size = New System.Drawing.Size(55, 20)
        Me.ComboBox2.TabIndex = 14
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(250, 114)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(12, 12)
        Me.Label15.TabIndex = 15
        Me.Label15.Text = "分"
        '
        'ComboBox5
        '
        Me.ComboBox5.Location = New System.Drawing.Point(280, 110)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.FormattingEnabled = True
        Me.ComboBox5.Size = New System.Drawing.Size(55, 20)
        Me.ComboBox5.TabIndex = 16
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(340, 114)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(12, 12)
        Me.Label16.TabIndex = 17
        Me.Label16.Text = "秒"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(16, 145)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(96, 12)
        Me.Label17.TabIndex = 18
        Me.Label17.Text = "呼吸異常(下限)"
        '
        'TextBox18
        '
        Me.TextBox18.Location = New System.Drawing.Point(120, 142)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(50, 19)
        Me.TextBox18.TabIndex = 19
        '
        'ComboBox3
        '
        Me.ComboBox3.Location = New System.Drawing.Point(190, 141)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Size = New System.Drawing.Size(55, 20)
        Me.ComboBox3.TabIndex = 20
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(250, 145)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(12, 12)
        Me.Label18.TabIndex = 21
        Me.Label18.Text = "分"
        '
        'ComboBox6
        '
        Me.ComboBox6.Location = New System.Drawing.Point(280, 141)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.FormattingEnabled = True
        Me.ComboBox6.Size = New System.Drawing.Size(55, 20)
        Me.ComboBox6.TabIndex = 22
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(340, 145)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(12, 12)
        Me.Label19.TabIndex = 23
        Me.Label19.Text = "秒"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(16, 176)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(96, 12)
        Me.Label20.TabIndex = 24
        Me.Label20.Text = "脈拍異常(上限)"
        '
        'TextBox20
        '
        Me.TextBox20.Location = New System.Drawing.Point(120, 173)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(50, 19)
        Me.TextBox20.TabIndex = 25
        '
        'ComboBox9
        '
        Me.ComboBox9.Location = New System.Drawing.Point(190, 172)
        Me.ComboBox9.Name = "ComboBox9"
        Me.ComboBox9.FormattingEnabled = True
        Me.ComboBox9.Size = New System.Drawing.Size(55, 20)
        Me.ComboBox9.TabIndex = 26
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(250, 176)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(12, 12)
        Me.Label21.TabIndex = 27
        Me.Label21.Text = "分"
        '
        'ComboBox11
        '
        Me.ComboBox11.Location = New System.Drawing.Point(280, 172)
        Me.ComboBox11.Name = "ComboBox11"
        Me.ComboBox11.FormattingEnabled = True
        Me.ComboBox11.Size = New System.Drawing.Size(55, 20)
        Me.ComboBox11.TabIndex = 28
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(340, 176)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(12, 12)
        Me.Label22.TabIndex = 29
        Me.Label22.Text = "秒"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(16, 207)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(96, 12)
        Me.Label23.TabIndex = 30
        Me.Label23.Text = "脈拍異常(下限)"
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(120, 204)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(50, 19)
        Me.TextBox21.TabIndex = 31
        '
        'ComboBox10
        '
        Me.ComboBox10.Location = New System.Drawing.Point(190, 203)
        Me.ComboBox10.Name = "ComboBox10"
        Me.ComboBox10.FormattingEnabled = True
        Me.ComboBox10.Size = New System.Drawing.Size(55, 20)
        Me.ComboBox10.TabIndex = 32
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(250, 207)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(12, 12)
        Me.Label24.TabIndex = 33
        Me.Label24.Text = "分"
        '
        'ComboBox12
        '
        Me.ComboBox12.Location = New System.Drawing.Point(280, 203)
        Me.ComboBox12.Name = "ComboBox12"
        Me.ComboBox12.FormattingEnabled = True
        Me.ComboBox12.Size = New System.Drawing.Size(55, 20)
        Me.ComboBox12.TabIndex = 34
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(340, 207)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(12, 12)
        Me.Label25.TabIndex = 35
        Me.Label25.Text = "秒"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(16, 25)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(96, 12)
        Me.Label26.TabIndex = 0
        Me.Label26.Text = "SMTPサーバー"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(110, 22)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(280, 19)
        Me.TextBox3.TabIndex = 1
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(16, 53)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(60, 12)
        Me.Label27.TabIndex = 2
        Me.Label27.Text = "ポート番号"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(110, 50)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(60, 19)
        Me.TextBox2.TabIndex = 3
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(190, 51)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(90, 16)
        Me.CheckBox1.TabIndex = 4
        Me.CheckBox1.Text = "SSL"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(16, 81)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(60, 12)
        Me.Label28.TabIndex = 5
        Me.Label28.Text = "ユーザー名"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(110, 78)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(280, 19)
        Me.TextBox5.TabIndex = 6
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(16, 109)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(60, 12)
        Me.Label29.TabIndex = 7
        Me.Label29.Text = "パスワード"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(110, 106)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBox4.Size = New System.Drawing.Size(280, 19)
        Me.TextBox4.TabIndex = 8
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(16, 137)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(36, 12)
        Me.Label30.TabIndex = 9
        Me.Label30.Text = "送信元"
        '
        'TextBox22
        '
        Me.TextBox22.Location = New System.Drawing.Point(110, 134)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(280, 19)
        Me.TextBox22.TabIndex = 10
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(16, 165)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(24, 12)
        Me.Label31.TabIndex = 11
        Me.Label31.Text = "宛先"
        '
        'TextBox23
        '
        Me.TextBox23.Location = New System.Drawing.Point(110, 162)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(280, 19)
        Me.TextBox23.TabIndex = 12
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(16, 193)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(36, 12)
        Me.Label32.TabIndex = 13
        Me.Label32.Text = "CC1"
        '
        'TextBox24
        '
        Me.TextBox24.Location = New System.Drawing.Point(110, 190)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(280, 19)
        Me.TextBox24.TabIndex = 14
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(16, 221)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(36, 12)
        Me.Label33.TabIndex = 15
        Me.Label33.Text = "CC2"
        '
        'TextBox25
        '
        Me.TextBox25.Location = New System.Drawing.Point(110, 218)
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(280, 19)
        Me.TextBox25.TabIndex = 16
        '
        'CheckBoxMailCancel
        '
        Me.CheckBoxMailCancel.AutoSize = True
        Me.CheckBoxMailCancel.Location = New System.Drawing.Point(18, 246)
        Me.CheckBoxMailCancel.Name = "CheckBoxMailCancel"
        Me.CheckBoxMailCancel.Size = New System.Drawing.Size(200, 16)
        Me.CheckBoxMailCancel.TabIndex = 17
        Me.CheckBoxMailCancel.Text = "メールを送信しない"
        Me.CheckBoxMailCancel.UseVisualStyleBackColor = True
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(12, 25)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(24, 12)
        Me.Label34.TabIndex = 0
        Me.Label34.Text = "離床"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(110, 25)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(24, 12)
        Me.Label35.TabIndex = 1
        Me.Label35.Text = "件名"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(145, 22)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(320, 19)
        Me.TextBox6.TabIndex = 2
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(110, 51)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(24, 12)
        Me.Label36.TabIndex = 3
        Me.Label36.Text = "本文"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(145, 48)
        Me.TextBox9.Multiline = True
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox9.Size = New System.Drawing.Size(320, 70)
        Me.TextBox9.TabIndex = 4
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(12, 131)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(24, 12)
        Me.Label37.TabIndex = 5
        Me.Label37.Text = "着床"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(110, 131)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(24, 12)
        Me.Label38.TabIndex = 6
        Me.Label38.Text = "件名"
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(145, 128)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(320, 19)
        Me.TextBox12.TabIndex = 7
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(110, 157)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(24, 12)
        Me.Label39.TabIndex = 8
        Me.Label39.Text = "本文"
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(145, 154)
        Me.TextBox15.Multiline = True
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox15.Size = New System.Drawing.Size(320, 70)
        Me.TextBox15.TabIndex = 9
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(12, 237)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(96, 12)
        Me.Label40.TabIndex = 10
        Me.Label40.Text = "呼吸異常(上限)"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(110, 237)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(24, 12)
        Me.Label41.TabIndex = 11
        Me.Label41.Text = "件名"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(145, 234)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(320, 19)
        Me.TextBox7.TabIndex = 12
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(110, 263)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(24, 12)
        Me.Label42.TabIndex = 13
        Me.Label42.Text = "本文"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(145, 260)
        Me.TextBox8.Multiline = True
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox8.Size = New System.Drawing.Size(320, 70)
        Me.TextBox8.TabIndex = 14
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(12, 343)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(96, 12)
        Me.Label43.TabIndex = 15
        Me.Label43.Text = "呼吸異常(下限)"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(110, 343)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(24, 12)
        Me.Label44.TabIndex = 16
        Me.Label44.Text = "件名"
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(145, 340)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(320, 19)
        Me.TextBox13.TabIndex = 17
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(110, 369)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(24, 12)
        Me.Label45.TabIndex = 18
        Me.Label45.Text = "本文"
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(145, 366)
        Me.TextBox16.Multiline = True
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox16.Size = New System.Drawing.Size(320, 70)
        Me.TextBox16.TabIndex = 19
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(12, 449)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(96, 12)
        Me.Label46.TabIndex = 20
        Me.Label46.Text = "脈拍異常(上限)"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(110, 449)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(24, 12)
        Me.Label47.TabIndex = 21
        Me.Label47.Text = "件名"
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(145, 446)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(320, 19)
        Me.TextBox10.TabIndex = 22
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(110, 475)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(24, 12)
        Me.Label48.TabIndex = 23
        Me.Label48.Text = "本文"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(145, 472)
        Me.TextBox11.Multiline = True
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox11.Size = New System.Drawing.Size(320, 70)
        Me.TextBox11.TabIndex = 24
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(12, 555)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(96, 12)
        Me.Label49.TabIndex = 25
        Me.Label49.Text = "脈拍異常(下限)"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(110, 555)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(24, 12)
        Me.Label50.TabIndex = 26
        Me.Label50.Text = "件名"
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(145, 552)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(320, 19)
        Me.TextBox14.TabIndex = 27
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(110, 581)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(24, 12)
        Me.Label51.TabIndex = 28
        Me.Label51.Text = "本文"
        '
        'TextBox17
        '
        Me.TextBox17.Location = New System.Drawing.Point(145, 578)
        Me.TextBox17.Multiline = True
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox17.Size = New System.Drawing.Size(320, 70)
        Me.TextBox17.TabIndex = 29
        '
        'ButtonSensor
        '
        Me.ButtonSensor.Location = New System.Drawing.Point(432, 686)
        Me.ButtonSensor.Name = "ButtonSensor"
        Me.ButtonSensor.Size = New System.Drawing.Size(120, 32)
        Me.ButtonSensor.TabIndex = 4
        Me.ButtonSensor.Text = "センサー設定"
        Me.ButtonSensor.UseVisualStyleBackColor = True
        '
        'ButtonSave
        '
        Me.ButtonSave.Location = New System.Drawing.Point(676, 686)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(110, 32)
        Me.ButtonSave.TabIndex = 5
        Me.ButtonSave.Text = "保存"
        Me.ButtonSave.UseVisualStyleBackColor = True
        '
        'ButtonClose
        '
        Me.ButtonClose.Location = New System.Drawing.Point(802, 686)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(110, 32)
        Me.ButtonClose.TabIndex = 6
        Me.ButtonClose.Text = "閉じる"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(924, 730)
        Me.Controls.Add(Me.ButtonClose)
        Me.Controls.Add(Me.ButtonSave)
        Me.Controls.Add(Me.ButtonSensor)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Form2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "設定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RadioButtonCOM As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonIP As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonUDP As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox13 As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBoxIPAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBoxPortNo As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBoxUDPPortNo As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents ComboBox11 As System.Windows.Forms.ComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents ComboBox12 As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxMailCancel As System.Windows.Forms.CheckBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents ButtonSensor As System.Windows.Forms.Button
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents ButtonClose As System.Windows.Forms.Button

End Class
