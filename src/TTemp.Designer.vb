<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class TTemp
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TTemp))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.StatusPhoneLabel = New System.Windows.Forms.Label
        Me.StatusLineLabel = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.PhoneRSSI = New System.Windows.Forms.Label
        Me.LineRSSI = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.PhoneBar = New TBar
        Me.LineBar = New TBar
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ButtonStop = New System.Windows.Forms.Button
        Me.ButtonStart = New System.Windows.Forms.Button
        Me.ButtonLog = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.PhoneRadio = New System.Windows.Forms.CheckBox
        Me.LineRadio = New System.Windows.Forms.CheckBox
        Me.ButtonPing = New System.Windows.Forms.Button
        Me.PhoneTel = New System.Windows.Forms.CheckBox
        Me.LineTel = New System.Windows.Forms.CheckBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.StatusPhoneLabel)
        Me.GroupBox1.Controls.Add(Me.StatusLineLabel)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 93)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(237, 75)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Telephony"
        '
        'StatusPhoneLabel
        '
        Me.StatusPhoneLabel.BackColor = System.Drawing.Color.White
        Me.StatusPhoneLabel.Location = New System.Drawing.Point(68, 43)
        Me.StatusPhoneLabel.Name = "StatusPhoneLabel"
        Me.StatusPhoneLabel.Size = New System.Drawing.Size(60, 16)
        Me.StatusPhoneLabel.TabIndex = 7
        Me.StatusPhoneLabel.Text = "-"
        Me.StatusPhoneLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'StatusLineLabel
        '
        Me.StatusLineLabel.BackColor = System.Drawing.Color.White
        Me.StatusLineLabel.Location = New System.Drawing.Point(68, 25)
        Me.StatusLineLabel.Name = "StatusLineLabel"
        Me.StatusLineLabel.Size = New System.Drawing.Size(60, 16)
        Me.StatusLineLabel.TabIndex = 6
        Me.StatusLineLabel.Text = "-"
        Me.StatusLineLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 28)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(27, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Line"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 46)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(38, 13)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "Phone"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.White
        Me.GroupBox2.Controls.Add(Me.PhoneRSSI)
        Me.GroupBox2.Controls.Add(Me.LineRSSI)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.PhoneBar)
        Me.GroupBox2.Controls.Add(Me.LineBar)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 174)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(237, 78)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Radio"
        '
        'PhoneRSSI
        '
        Me.PhoneRSSI.AutoSize = True
        Me.PhoneRSSI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PhoneRSSI.Location = New System.Drawing.Point(77, 51)
        Me.PhoneRSSI.Name = "PhoneRSSI"
        Me.PhoneRSSI.Size = New System.Drawing.Size(11, 13)
        Me.PhoneRSSI.TabIndex = 16
        Me.PhoneRSSI.Text = "-"
        Me.PhoneRSSI.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LineRSSI
        '
        Me.LineRSSI.AutoSize = True
        Me.LineRSSI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LineRSSI.Location = New System.Drawing.Point(77, 33)
        Me.LineRSSI.Name = "LineRSSI"
        Me.LineRSSI.Size = New System.Drawing.Size(11, 13)
        Me.LineRSSI.TabIndex = 14
        Me.LineRSSI.Text = "-"
        Me.LineRSSI.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(67, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "RSSI"
        '
        'PhoneBar
        '
        Me.PhoneBar.BackColor = System.Drawing.Color.Transparent
        Me.PhoneBar.Enable = True
        Me.PhoneBar.ForeColor = System.Drawing.Color.Black
        Me.PhoneBar.Level = 0
        Me.PhoneBar.Location = New System.Drawing.Point(131, 51)
        Me.PhoneBar.Max = 0
        Me.PhoneBar.Min = 100
        Me.PhoneBar.Name = "PhoneBar"
        Me.PhoneBar.Size = New System.Drawing.Size(102, 12)
        Me.PhoneBar.TabIndex = 5
        '
        'LineBar
        '
        Me.LineBar.BackColor = System.Drawing.Color.Transparent
        Me.LineBar.Enable = True
        Me.LineBar.ForeColor = System.Drawing.Color.Black
        Me.LineBar.Level = 0
        Me.LineBar.Location = New System.Drawing.Point(131, 33)
        Me.LineBar.Max = 0
        Me.LineBar.Min = 100
        Me.LineBar.Name = "LineBar"
        Me.LineBar.Size = New System.Drawing.Size(102, 12)
        Me.LineBar.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(27, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Line"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Phone"
        '
        'ButtonStop
        '
        Me.ButtonStop.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ButtonStop.Location = New System.Drawing.Point(93, 258)
        Me.ButtonStop.Name = "ButtonStop"
        Me.ButtonStop.Size = New System.Drawing.Size(75, 23)
        Me.ButtonStop.TabIndex = 11
        Me.ButtonStop.Text = "Stop"
        Me.ButtonStop.UseVisualStyleBackColor = False
        '
        'ButtonStart
        '
        Me.ButtonStart.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ButtonStart.Location = New System.Drawing.Point(12, 258)
        Me.ButtonStart.Name = "ButtonStart"
        Me.ButtonStart.Size = New System.Drawing.Size(75, 23)
        Me.ButtonStart.TabIndex = 10
        Me.ButtonStart.Text = "Start"
        Me.ButtonStart.UseVisualStyleBackColor = False
        '
        'ButtonLog
        '
        Me.ButtonLog.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ButtonLog.Location = New System.Drawing.Point(174, 258)
        Me.ButtonLog.Name = "ButtonLog"
        Me.ButtonLog.Size = New System.Drawing.Size(75, 23)
        Me.ButtonLog.TabIndex = 12
        Me.ButtonLog.Text = "Log"
        Me.ButtonLog.UseVisualStyleBackColor = False
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.White
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.PhoneRadio)
        Me.GroupBox3.Controls.Add(Me.LineRadio)
        Me.GroupBox3.Controls.Add(Me.ButtonPing)
        Me.GroupBox3.Controls.Add(Me.PhoneTel)
        Me.GroupBox3.Controls.Add(Me.LineTel)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(237, 75)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Network"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(88, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Radio"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(60, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(22, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Tel"
        '
        'PhoneRadio
        '
        Me.PhoneRadio.Location = New System.Drawing.Point(99, 52)
        Me.PhoneRadio.Name = "PhoneRadio"
        Me.PhoneRadio.Size = New System.Drawing.Size(21, 17)
        Me.PhoneRadio.TabIndex = 10
        Me.PhoneRadio.UseVisualStyleBackColor = True
        '
        'LineRadio
        '
        Me.LineRadio.Location = New System.Drawing.Point(99, 34)
        Me.LineRadio.Name = "LineRadio"
        Me.LineRadio.Size = New System.Drawing.Size(21, 17)
        Me.LineRadio.TabIndex = 9
        Me.LineRadio.UseVisualStyleBackColor = True
        '
        'ButtonPing
        '
        Me.ButtonPing.Location = New System.Drawing.Point(140, 39)
        Me.ButtonPing.Name = "ButtonPing"
        Me.ButtonPing.Size = New System.Drawing.Size(75, 23)
        Me.ButtonPing.TabIndex = 8
        Me.ButtonPing.Text = "Ping"
        Me.ButtonPing.UseVisualStyleBackColor = True
        '
        'PhoneTel
        '
        Me.PhoneTel.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PhoneTel.Location = New System.Drawing.Point(9, 52)
        Me.PhoneTel.Name = "PhoneTel"
        Me.PhoneTel.Size = New System.Drawing.Size(70, 17)
        Me.PhoneTel.TabIndex = 7
        Me.PhoneTel.Text = "Phone"
        Me.PhoneTel.UseVisualStyleBackColor = True
        '
        'LineTel
        '
        Me.LineTel.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LineTel.Location = New System.Drawing.Point(9, 34)
        Me.LineTel.Name = "LineTel"
        Me.LineTel.Size = New System.Drawing.Size(70, 17)
        Me.LineTel.TabIndex = 6
        Me.LineTel.Text = "Line"
        Me.LineTel.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(109, 293)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 12)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "v1.0.0.3"
        '
        'TTemp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(263, 310)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.ButtonLog)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.ButtonStop)
        Me.Controls.Add(Me.ButtonStart)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "TTemp"
        Me.Text = "TTemp"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents PhoneTel As System.Windows.Forms.CheckBox
    Friend WithEvents LineTel As System.Windows.Forms.CheckBox
    Friend WithEvents LineBar As ElleFen.TBar
    Friend WithEvents PhoneBar As ElleFen.TBar
    Friend WithEvents ButtonPing As System.Windows.Forms.Button
    Friend WithEvents ButtonLog As System.Windows.Forms.Button
    Friend WithEvents ButtonStop As System.Windows.Forms.Button
    Friend WithEvents ButtonStart As System.Windows.Forms.Button
    Friend WithEvents PhoneRadio As System.Windows.Forms.CheckBox
    Friend WithEvents LineRadio As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PhoneRSSI As System.Windows.Forms.Label
    Friend WithEvents LineRSSI As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents StatusPhoneLabel As System.Windows.Forms.Label
    Friend WithEvents StatusLineLabel As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class
