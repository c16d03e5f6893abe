<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TSettings
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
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

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TSettings))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GetLine = New System.Windows.Forms.Button
        Me.LineEchoCancelGet = New System.Windows.Forms.Label
        Me.LineWaitDialToneGet = New System.Windows.Forms.Label
        Me.LineCurrentDisconnectGet = New System.Windows.Forms.Label
        Me.LineTXGainGet = New System.Windows.Forms.Label
        Me.LineRXGainGet = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.LineDisableEchoCancel = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.WaitDialTone = New System.Windows.Forms.ComboBox
        Me.SetLine = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.EnableCurrentDisconnect = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.LineTXGain = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.LineRXGain = New System.Windows.Forms.ComboBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.PhoneHotLineGet = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.PhoneHotLine = New System.Windows.Forms.ComboBox
        Me.GetPhone = New System.Windows.Forms.Button
        Me.PhoneEchoCancelGet = New System.Windows.Forms.Label
        Me.PhoneTXGainGet = New System.Windows.Forms.Label
        Me.PhoneRXGainGet = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.PhoneDisableEchoCancel = New System.Windows.Forms.ComboBox
        Me.SetPhone = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.PhoneTXGain = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.PhoneRXGain = New System.Windows.Forms.ComboBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.GetRadio = New System.Windows.Forms.Button
        Me.RadioChannelGet = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.RadioChannel = New System.Windows.Forms.ComboBox
        Me.SetRadio = New System.Windows.Forms.Button
        Me.PhoneSyslogGet = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.PhoneSyslog = New System.Windows.Forms.ComboBox
        Me.LineSyslogGet = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.LineSyslog = New System.Windows.Forms.ComboBox
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.White
        Me.GroupBox2.Controls.Add(Me.LineSyslogGet)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.LineSyslog)
        Me.GroupBox2.Controls.Add(Me.GetLine)
        Me.GroupBox2.Controls.Add(Me.LineEchoCancelGet)
        Me.GroupBox2.Controls.Add(Me.LineWaitDialToneGet)
        Me.GroupBox2.Controls.Add(Me.LineCurrentDisconnectGet)
        Me.GroupBox2.Controls.Add(Me.LineTXGainGet)
        Me.GroupBox2.Controls.Add(Me.LineRXGainGet)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.LineDisableEchoCancel)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.WaitDialTone)
        Me.GroupBox2.Controls.Add(Me.SetLine)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.EnableCurrentDisconnect)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.LineTXGain)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.LineRXGain)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 205)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(306, 222)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Line"
        '
        'GetLine
        '
        Me.GetLine.BackColor = System.Drawing.Color.LightSteelBlue
        Me.GetLine.Location = New System.Drawing.Point(239, 187)
        Me.GetLine.Name = "GetLine"
        Me.GetLine.Size = New System.Drawing.Size(54, 23)
        Me.GetLine.TabIndex = 24
        Me.GetLine.Text = "Get"
        Me.GetLine.UseVisualStyleBackColor = False
        '
        'LineEchoCancelGet
        '
        Me.LineEchoCancelGet.AutoSize = True
        Me.LineEchoCancelGet.Location = New System.Drawing.Point(255, 136)
        Me.LineEchoCancelGet.Name = "LineEchoCancelGet"
        Me.LineEchoCancelGet.Size = New System.Drawing.Size(21, 13)
        Me.LineEchoCancelGet.TabIndex = 23
        Me.LineEchoCancelGet.Text = "No"
        '
        'LineWaitDialToneGet
        '
        Me.LineWaitDialToneGet.AutoSize = True
        Me.LineWaitDialToneGet.Location = New System.Drawing.Point(255, 109)
        Me.LineWaitDialToneGet.Name = "LineWaitDialToneGet"
        Me.LineWaitDialToneGet.Size = New System.Drawing.Size(25, 13)
        Me.LineWaitDialToneGet.TabIndex = 22
        Me.LineWaitDialToneGet.Text = "Yes"
        '
        'LineCurrentDisconnectGet
        '
        Me.LineCurrentDisconnectGet.AutoSize = True
        Me.LineCurrentDisconnectGet.Location = New System.Drawing.Point(255, 82)
        Me.LineCurrentDisconnectGet.Name = "LineCurrentDisconnectGet"
        Me.LineCurrentDisconnectGet.Size = New System.Drawing.Size(21, 13)
        Me.LineCurrentDisconnectGet.TabIndex = 21
        Me.LineCurrentDisconnectGet.Text = "No"
        '
        'LineTXGainGet
        '
        Me.LineTXGainGet.AutoSize = True
        Me.LineTXGainGet.Location = New System.Drawing.Point(255, 55)
        Me.LineTXGainGet.Name = "LineTXGainGet"
        Me.LineTXGainGet.Size = New System.Drawing.Size(29, 13)
        Me.LineTXGainGet.TabIndex = 20
        Me.LineTXGainGet.Text = "0 dB"
        '
        'LineRXGainGet
        '
        Me.LineRXGainGet.AutoSize = True
        Me.LineRXGainGet.Location = New System.Drawing.Point(255, 28)
        Me.LineRXGainGet.Name = "LineRXGainGet"
        Me.LineRXGainGet.Size = New System.Drawing.Size(29, 13)
        Me.LineRXGainGet.TabIndex = 19
        Me.LineRXGainGet.Text = "0 dB"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(13, 136)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(129, 13)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "Disable Echo Cancel (No)"
        '
        'LineDisableEchoCancel
        '
        Me.LineDisableEchoCancel.FormattingEnabled = True
        Me.LineDisableEchoCancel.Items.AddRange(New Object() {"No", "Yes"})
        Me.LineDisableEchoCancel.Location = New System.Drawing.Point(181, 133)
        Me.LineDisableEchoCancel.Name = "LineDisableEchoCancel"
        Me.LineDisableEchoCancel.Size = New System.Drawing.Size(54, 21)
        Me.LineDisableEchoCancel.TabIndex = 12
        Me.LineDisableEchoCancel.Text = "No"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(13, 109)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Wait on Dial Tone (Yes)"
        '
        'WaitDialTone
        '
        Me.WaitDialTone.FormattingEnabled = True
        Me.WaitDialTone.Items.AddRange(New Object() {"Yes", "No"})
        Me.WaitDialTone.Location = New System.Drawing.Point(181, 106)
        Me.WaitDialTone.Name = "WaitDialTone"
        Me.WaitDialTone.Size = New System.Drawing.Size(54, 21)
        Me.WaitDialTone.TabIndex = 10
        Me.WaitDialTone.Text = "Yes"
        '
        'SetLine
        '
        Me.SetLine.BackColor = System.Drawing.Color.LightSteelBlue
        Me.SetLine.Location = New System.Drawing.Point(179, 187)
        Me.SetLine.Name = "SetLine"
        Me.SetLine.Size = New System.Drawing.Size(54, 23)
        Me.SetLine.TabIndex = 5
        Me.SetLine.Text = "Set"
        Me.SetLine.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 82)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(157, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Enable Current Disconnect (No)"
        '
        'EnableCurrentDisconnect
        '
        Me.EnableCurrentDisconnect.FormattingEnabled = True
        Me.EnableCurrentDisconnect.Items.AddRange(New Object() {"No", "Yes"})
        Me.EnableCurrentDisconnect.Location = New System.Drawing.Point(181, 79)
        Me.EnableCurrentDisconnect.Name = "EnableCurrentDisconnect"
        Me.EnableCurrentDisconnect.Size = New System.Drawing.Size(54, 21)
        Me.EnableCurrentDisconnect.TabIndex = 8
        Me.EnableCurrentDisconnect.Text = "No"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 55)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(103, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Transmit Gain (0 dB)"
        '
        'LineTXGain
        '
        Me.LineTXGain.FormattingEnabled = True
        Me.LineTXGain.Items.AddRange(New Object() {"+6 dB", "+4 dB", "+2 dB", "0 dB", "-2 dB", "-4 dB", "-6 dB"})
        Me.LineTXGain.Location = New System.Drawing.Point(181, 52)
        Me.LineTXGain.Name = "LineTXGain"
        Me.LineTXGain.Size = New System.Drawing.Size(54, 21)
        Me.LineTXGain.TabIndex = 6
        Me.LineTXGain.Text = "0 dB"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 28)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(103, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Receive Gain (0 dB)"
        '
        'LineRXGain
        '
        Me.LineRXGain.FormattingEnabled = True
        Me.LineRXGain.Items.AddRange(New Object() {"+6 dB", "+4 dB", "+2 dB", "0 dB", "-2 dB", "-4 dB", "-6 dB"})
        Me.LineRXGain.Location = New System.Drawing.Point(181, 25)
        Me.LineRXGain.Name = "LineRXGain"
        Me.LineRXGain.Size = New System.Drawing.Size(54, 21)
        Me.LineRXGain.TabIndex = 4
        Me.LineRXGain.Text = "0 dB"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.PhoneSyslogGet)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.PhoneSyslog)
        Me.GroupBox1.Controls.Add(Me.PhoneHotLineGet)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.PhoneHotLine)
        Me.GroupBox1.Controls.Add(Me.GetPhone)
        Me.GroupBox1.Controls.Add(Me.PhoneEchoCancelGet)
        Me.GroupBox1.Controls.Add(Me.PhoneTXGainGet)
        Me.GroupBox1.Controls.Add(Me.PhoneRXGainGet)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.PhoneDisableEchoCancel)
        Me.GroupBox1.Controls.Add(Me.SetPhone)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.PhoneTXGain)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.PhoneRXGain)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(306, 193)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Phone"
        '
        'PhoneHotLineGet
        '
        Me.PhoneHotLineGet.AutoSize = True
        Me.PhoneHotLineGet.Location = New System.Drawing.Point(254, 108)
        Me.PhoneHotLineGet.Name = "PhoneHotLineGet"
        Me.PhoneHotLineGet.Size = New System.Drawing.Size(21, 13)
        Me.PhoneHotLineGet.TabIndex = 22
        Me.PhoneHotLineGet.Text = "No"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(12, 108)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(106, 13)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "Enable Hot Line (No)"
        '
        'PhoneHotLine
        '
        Me.PhoneHotLine.FormattingEnabled = True
        Me.PhoneHotLine.Items.AddRange(New Object() {"No", "Yes"})
        Me.PhoneHotLine.Location = New System.Drawing.Point(180, 105)
        Me.PhoneHotLine.Name = "PhoneHotLine"
        Me.PhoneHotLine.Size = New System.Drawing.Size(54, 21)
        Me.PhoneHotLine.TabIndex = 20
        Me.PhoneHotLine.Text = "No"
        '
        'GetPhone
        '
        Me.GetPhone.BackColor = System.Drawing.Color.LightSteelBlue
        Me.GetPhone.Location = New System.Drawing.Point(239, 159)
        Me.GetPhone.Name = "GetPhone"
        Me.GetPhone.Size = New System.Drawing.Size(54, 23)
        Me.GetPhone.TabIndex = 19
        Me.GetPhone.Text = "Get"
        Me.GetPhone.UseVisualStyleBackColor = False
        '
        'PhoneEchoCancelGet
        '
        Me.PhoneEchoCancelGet.AutoSize = True
        Me.PhoneEchoCancelGet.Location = New System.Drawing.Point(254, 81)
        Me.PhoneEchoCancelGet.Name = "PhoneEchoCancelGet"
        Me.PhoneEchoCancelGet.Size = New System.Drawing.Size(21, 13)
        Me.PhoneEchoCancelGet.TabIndex = 18
        Me.PhoneEchoCancelGet.Text = "No"
        '
        'PhoneTXGainGet
        '
        Me.PhoneTXGainGet.AutoSize = True
        Me.PhoneTXGainGet.Location = New System.Drawing.Point(254, 54)
        Me.PhoneTXGainGet.Name = "PhoneTXGainGet"
        Me.PhoneTXGainGet.Size = New System.Drawing.Size(29, 13)
        Me.PhoneTXGainGet.TabIndex = 17
        Me.PhoneTXGainGet.Text = "0 dB"
        '
        'PhoneRXGainGet
        '
        Me.PhoneRXGainGet.AutoSize = True
        Me.PhoneRXGainGet.Location = New System.Drawing.Point(254, 27)
        Me.PhoneRXGainGet.Name = "PhoneRXGainGet"
        Me.PhoneRXGainGet.Size = New System.Drawing.Size(29, 13)
        Me.PhoneRXGainGet.TabIndex = 16
        Me.PhoneRXGainGet.Text = "0 dB"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(11, 81)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(129, 13)
        Me.Label10.TabIndex = 15
        Me.Label10.Text = "Disable Echo Cancel (No)"
        '
        'PhoneDisableEchoCancel
        '
        Me.PhoneDisableEchoCancel.FormattingEnabled = True
        Me.PhoneDisableEchoCancel.Items.AddRange(New Object() {"No", "Yes"})
        Me.PhoneDisableEchoCancel.Location = New System.Drawing.Point(180, 78)
        Me.PhoneDisableEchoCancel.Name = "PhoneDisableEchoCancel"
        Me.PhoneDisableEchoCancel.Size = New System.Drawing.Size(54, 21)
        Me.PhoneDisableEchoCancel.TabIndex = 14
        Me.PhoneDisableEchoCancel.Text = "No"
        '
        'SetPhone
        '
        Me.SetPhone.BackColor = System.Drawing.Color.LightSteelBlue
        Me.SetPhone.Location = New System.Drawing.Point(179, 159)
        Me.SetPhone.Name = "SetPhone"
        Me.SetPhone.Size = New System.Drawing.Size(54, 23)
        Me.SetPhone.TabIndex = 4
        Me.SetPhone.Text = "Set"
        Me.SetPhone.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(103, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Transmit Gain (0 dB)"
        '
        'PhoneTXGain
        '
        Me.PhoneTXGain.FormattingEnabled = True
        Me.PhoneTXGain.Items.AddRange(New Object() {"+6 dB", "+4 dB", "+2 dB", "0 dB", "-2 dB", "-4 dB", "-6 dB"})
        Me.PhoneTXGain.Location = New System.Drawing.Point(180, 51)
        Me.PhoneTXGain.Name = "PhoneTXGain"
        Me.PhoneTXGain.Size = New System.Drawing.Size(54, 21)
        Me.PhoneTXGain.TabIndex = 2
        Me.PhoneTXGain.Text = "0 dB"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(103, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Receive Gain (0 dB)"
        '
        'PhoneRXGain
        '
        Me.PhoneRXGain.FormattingEnabled = True
        Me.PhoneRXGain.Items.AddRange(New Object() {"+6 dB", "+4 dB", "+2 dB", "0 dB", "-2 dB", "-4 dB", "-6 dB"})
        Me.PhoneRXGain.Location = New System.Drawing.Point(180, 24)
        Me.PhoneRXGain.Name = "PhoneRXGain"
        Me.PhoneRXGain.Size = New System.Drawing.Size(54, 21)
        Me.PhoneRXGain.TabIndex = 0
        Me.PhoneRXGain.Text = "0 dB"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.White
        Me.GroupBox3.Controls.Add(Me.GetRadio)
        Me.GroupBox3.Controls.Add(Me.RadioChannelGet)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.RadioChannel)
        Me.GroupBox3.Controls.Add(Me.SetRadio)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 433)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(306, 84)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Radio"
        '
        'GetRadio
        '
        Me.GetRadio.BackColor = System.Drawing.Color.LightSteelBlue
        Me.GetRadio.Location = New System.Drawing.Point(239, 51)
        Me.GetRadio.Name = "GetRadio"
        Me.GetRadio.Size = New System.Drawing.Size(54, 23)
        Me.GetRadio.TabIndex = 25
        Me.GetRadio.Text = "Get"
        Me.GetRadio.UseVisualStyleBackColor = False
        '
        'RadioChannelGet
        '
        Me.RadioChannelGet.AutoSize = True
        Me.RadioChannelGet.Location = New System.Drawing.Point(253, 27)
        Me.RadioChannelGet.Name = "RadioChannelGet"
        Me.RadioChannelGet.Size = New System.Drawing.Size(13, 13)
        Me.RadioChannelGet.TabIndex = 24
        Me.RadioChannelGet.Text = "6"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(11, 27)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(92, 13)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Radio Channel (6)"
        '
        'RadioChannel
        '
        Me.RadioChannel.FormattingEnabled = True
        Me.RadioChannel.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11"})
        Me.RadioChannel.Location = New System.Drawing.Point(179, 24)
        Me.RadioChannel.MaxDropDownItems = 12
        Me.RadioChannel.Name = "RadioChannel"
        Me.RadioChannel.Size = New System.Drawing.Size(54, 21)
        Me.RadioChannel.TabIndex = 14
        Me.RadioChannel.Text = "6"
        '
        'SetRadio
        '
        Me.SetRadio.BackColor = System.Drawing.Color.LightSteelBlue
        Me.SetRadio.Location = New System.Drawing.Point(179, 51)
        Me.SetRadio.Name = "SetRadio"
        Me.SetRadio.Size = New System.Drawing.Size(54, 23)
        Me.SetRadio.TabIndex = 4
        Me.SetRadio.Text = "Set"
        Me.SetRadio.UseVisualStyleBackColor = False
        '
        'PhoneSyslogGet
        '
        Me.PhoneSyslogGet.AutoSize = True
        Me.PhoneSyslogGet.Location = New System.Drawing.Point(255, 135)
        Me.PhoneSyslogGet.Name = "PhoneSyslogGet"
        Me.PhoneSyslogGet.Size = New System.Drawing.Size(21, 13)
        Me.PhoneSyslogGet.TabIndex = 25
        Me.PhoneSyslogGet.Text = "No"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(13, 135)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(97, 13)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = "Enable Syslog (No)"
        '
        'PhoneSyslog
        '
        Me.PhoneSyslog.FormattingEnabled = True
        Me.PhoneSyslog.Items.AddRange(New Object() {"No", "Yes"})
        Me.PhoneSyslog.Location = New System.Drawing.Point(181, 132)
        Me.PhoneSyslog.Name = "PhoneSyslog"
        Me.PhoneSyslog.Size = New System.Drawing.Size(54, 21)
        Me.PhoneSyslog.TabIndex = 23
        Me.PhoneSyslog.Text = "No"
        '
        'LineSyslogGet
        '
        Me.LineSyslogGet.AutoSize = True
        Me.LineSyslogGet.Location = New System.Drawing.Point(254, 163)
        Me.LineSyslogGet.Name = "LineSyslogGet"
        Me.LineSyslogGet.Size = New System.Drawing.Size(21, 13)
        Me.LineSyslogGet.TabIndex = 27
        Me.LineSyslogGet.Text = "No"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(12, 163)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(97, 13)
        Me.Label14.TabIndex = 26
        Me.Label14.Text = "Enable Syslog (No)"
        '
        'LineSyslog
        '
        Me.LineSyslog.FormattingEnabled = True
        Me.LineSyslog.Items.AddRange(New Object() {"No", "Yes"})
        Me.LineSyslog.Location = New System.Drawing.Point(180, 160)
        Me.LineSyslog.Name = "LineSyslog"
        Me.LineSyslog.Size = New System.Drawing.Size(54, 21)
        Me.LineSyslog.TabIndex = 25
        Me.LineSyslog.Text = "No"
        '
        'TSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(330, 529)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "TSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Settings"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

	End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents SetLine As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents EnableCurrentDisconnect As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LineTXGain As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LineRXGain As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents SetPhone As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PhoneTXGain As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PhoneRXGain As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents WaitDialTone As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents SetRadio As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents LineDisableEchoCancel As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents PhoneDisableEchoCancel As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents RadioChannel As System.Windows.Forms.ComboBox
    Friend WithEvents LineEchoCancelGet As System.Windows.Forms.Label
    Friend WithEvents LineWaitDialToneGet As System.Windows.Forms.Label
    Friend WithEvents LineCurrentDisconnectGet As System.Windows.Forms.Label
    Friend WithEvents LineTXGainGet As System.Windows.Forms.Label
    Friend WithEvents LineRXGainGet As System.Windows.Forms.Label
    Friend WithEvents PhoneEchoCancelGet As System.Windows.Forms.Label
    Friend WithEvents PhoneTXGainGet As System.Windows.Forms.Label
    Friend WithEvents PhoneRXGainGet As System.Windows.Forms.Label
    Friend WithEvents RadioChannelGet As System.Windows.Forms.Label
    Friend WithEvents GetLine As System.Windows.Forms.Button
    Friend WithEvents GetPhone As System.Windows.Forms.Button
    Friend WithEvents GetRadio As System.Windows.Forms.Button
    Friend WithEvents PhoneHotLineGet As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents PhoneHotLine As System.Windows.Forms.ComboBox
    Friend WithEvents LineSyslogGet As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents LineSyslog As System.Windows.Forms.ComboBox
    Friend WithEvents PhoneSyslogGet As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents PhoneSyslog As System.Windows.Forms.ComboBox
End Class
