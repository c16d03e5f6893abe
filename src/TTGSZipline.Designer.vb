<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TTGSZipline
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GetIP = New System.Windows.Forms.Button
        Me.TB = New System.Windows.Forms.TextBox
        Me.Connect = New System.Windows.Forms.Button
        Me.Status = New System.Windows.Forms.Button
        Me.Reset = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Configure = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.Commit = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.Reboot = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.ExitConfig = New System.Windows.Forms.Button
        Me.ButtonLog = New System.Windows.Forms.Button
        Me.ButtonConnectLine = New System.Windows.Forms.Button
        Me.ButtonStatusLine = New System.Windows.Forms.Button
        Me.ButtonStatusPhone = New System.Windows.Forms.Button
        Me.ButtonConnectPhone = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'GetIP
        '
        Me.GetIP.Location = New System.Drawing.Point(11, 40)
        Me.GetIP.Name = "GetIP"
        Me.GetIP.Size = New System.Drawing.Size(94, 27)
        Me.GetIP.TabIndex = 0
        Me.GetIP.Text = "GetIP"
        Me.GetIP.UseVisualStyleBackColor = True
        '
        'TB
        '
        Me.TB.Location = New System.Drawing.Point(11, 407)
        Me.TB.Multiline = True
        Me.TB.Name = "TB"
        Me.TB.Size = New System.Drawing.Size(723, 248)
        Me.TB.TabIndex = 1
        '
        'Connect
        '
        Me.Connect.Location = New System.Drawing.Point(11, 73)
        Me.Connect.Name = "Connect"
        Me.Connect.Size = New System.Drawing.Size(94, 27)
        Me.Connect.TabIndex = 3
        Me.Connect.Text = "Connect"
        Me.Connect.UseVisualStyleBackColor = True
        '
        'Status
        '
        Me.Status.Location = New System.Drawing.Point(11, 106)
        Me.Status.Name = "Status"
        Me.Status.Size = New System.Drawing.Size(94, 27)
        Me.Status.TabIndex = 4
        Me.Status.Text = "Status"
        Me.Status.UseVisualStyleBackColor = True
        '
        'Reset
        '
        Me.Reset.Location = New System.Drawing.Point(11, 142)
        Me.Reset.Name = "Reset"
        Me.Reset.Size = New System.Drawing.Size(94, 27)
        Me.Reset.TabIndex = 5
        Me.Reset.Text = "Reset"
        Me.Reset.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(131, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "(IP) GetIP"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(131, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(127, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "(Connected) Connect (IP)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(131, 113)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(93, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "(Status) GetStatus"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(131, 248)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(155, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "(Configured) Configure (Device)"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(131, 149)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(107, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "(Reset) FactoryReset"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(131, 281)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "(Commited) Commit"
        '
        'Configure
        '
        Me.Configure.Location = New System.Drawing.Point(11, 241)
        Me.Configure.Name = "Configure"
        Me.Configure.Size = New System.Drawing.Size(94, 27)
        Me.Configure.TabIndex = 14
        Me.Configure.Text = "Configure"
        Me.Configure.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(131, 182)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 13)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "(IP) GetIP"
        '
        'Commit
        '
        Me.Commit.Location = New System.Drawing.Point(11, 274)
        Me.Commit.Name = "Commit"
        Me.Commit.Size = New System.Drawing.Size(94, 27)
        Me.Commit.TabIndex = 16
        Me.Commit.Text = "Commit"
        Me.Commit.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(131, 215)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(127, 13)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "(Connected) Connect (IP)"
        '
        'Reboot
        '
        Me.Reboot.Location = New System.Drawing.Point(11, 340)
        Me.Reboot.Name = "Reboot"
        Me.Reboot.Size = New System.Drawing.Size(94, 27)
        Me.Reboot.TabIndex = 19
        Me.Reboot.Text = "Reboot"
        Me.Reboot.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(131, 347)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(98, 13)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "(Rebooted) Reboot"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(131, 314)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(26, 13)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "Quit"
        '
        'ExitConfig
        '
        Me.ExitConfig.Location = New System.Drawing.Point(11, 307)
        Me.ExitConfig.Name = "ExitConfig"
        Me.ExitConfig.Size = New System.Drawing.Size(94, 27)
        Me.ExitConfig.TabIndex = 23
        Me.ExitConfig.Text = "ExitConfig"
        Me.ExitConfig.UseVisualStyleBackColor = True
        '
        'ButtonLog
        '
        Me.ButtonLog.Location = New System.Drawing.Point(12, 7)
        Me.ButtonLog.Name = "ButtonLog"
        Me.ButtonLog.Size = New System.Drawing.Size(94, 27)
        Me.ButtonLog.TabIndex = 25
        Me.ButtonLog.Text = "Log On"
        Me.ButtonLog.UseVisualStyleBackColor = True
        '
        'ButtonConnectLine
        '
        Me.ButtonConnectLine.Location = New System.Drawing.Point(354, 73)
        Me.ButtonConnectLine.Name = "ButtonConnectLine"
        Me.ButtonConnectLine.Size = New System.Drawing.Size(94, 27)
        Me.ButtonConnectLine.TabIndex = 26
        Me.ButtonConnectLine.Text = "ConnectLine"
        Me.ButtonConnectLine.UseVisualStyleBackColor = True
        '
        'ButtonStatusLine
        '
        Me.ButtonStatusLine.Location = New System.Drawing.Point(354, 106)
        Me.ButtonStatusLine.Name = "ButtonStatusLine"
        Me.ButtonStatusLine.Size = New System.Drawing.Size(94, 27)
        Me.ButtonStatusLine.TabIndex = 27
        Me.ButtonStatusLine.Text = "StatusLine"
        Me.ButtonStatusLine.UseVisualStyleBackColor = True
        '
        'ButtonStatusPhone
        '
        Me.ButtonStatusPhone.Location = New System.Drawing.Point(491, 106)
        Me.ButtonStatusPhone.Name = "ButtonStatusPhone"
        Me.ButtonStatusPhone.Size = New System.Drawing.Size(94, 27)
        Me.ButtonStatusPhone.TabIndex = 29
        Me.ButtonStatusPhone.Text = "StatusPhone"
        Me.ButtonStatusPhone.UseVisualStyleBackColor = True
        '
        'ButtonConnectPhone
        '
        Me.ButtonConnectPhone.Location = New System.Drawing.Point(491, 73)
        Me.ButtonConnectPhone.Name = "ButtonConnectPhone"
        Me.ButtonConnectPhone.Size = New System.Drawing.Size(94, 27)
        Me.ButtonConnectPhone.TabIndex = 28
        Me.ButtonConnectPhone.Text = "ConnectPhone"
        Me.ButtonConnectPhone.UseVisualStyleBackColor = True
        '
        'TGSZipLine
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(747, 667)
        Me.Controls.Add(Me.ButtonStatusPhone)
        Me.Controls.Add(Me.ButtonConnectPhone)
        Me.Controls.Add(Me.ButtonStatusLine)
        Me.Controls.Add(Me.ButtonConnectLine)
        Me.Controls.Add(Me.ButtonLog)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.ExitConfig)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Reboot)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Commit)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Configure)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Reset)
        Me.Controls.Add(Me.Status)
        Me.Controls.Add(Me.Connect)
        Me.Controls.Add(Me.TB)
        Me.Controls.Add(Me.GetIP)
        Me.Name = "TGSZipLine"
        Me.Text = "Form1"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GetIP As System.Windows.Forms.Button
    Friend WithEvents TB As System.Windows.Forms.TextBox
    Friend WithEvents Connect As System.Windows.Forms.Button
    Friend WithEvents Status As System.Windows.Forms.Button
    Friend WithEvents Reset As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Configure As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Commit As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Reboot As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ExitConfig As System.Windows.Forms.Button
    Friend WithEvents ButtonLog As System.Windows.Forms.Button
    Friend WithEvents ButtonConnectLine As System.Windows.Forms.Button
    Friend WithEvents ButtonStatusLine As System.Windows.Forms.Button
    Friend WithEvents ButtonStatusPhone As System.Windows.Forms.Button
    Friend WithEvents ButtonConnectPhone As System.Windows.Forms.Button
End Class
