<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TGSUpgrade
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TGSUpgrade))
        Me.ButtonUpgradePhone = New System.Windows.Forms.Button
        Me.ButtonUpgradeLine = New System.Windows.Forms.Button
        Me.PhoneVersion = New System.Windows.Forms.Label
        Me.LineVersion = New System.Windows.Forms.Label
        Me.ButtonScan = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonUpgradePhone
        '
        Me.ButtonUpgradePhone.BackColor = System.Drawing.Color.White
        Me.ButtonUpgradePhone.Location = New System.Drawing.Point(8, 37)
        Me.ButtonUpgradePhone.Name = "ButtonUpgradePhone"
        Me.ButtonUpgradePhone.Size = New System.Drawing.Size(84, 28)
        Me.ButtonUpgradePhone.TabIndex = 0
        Me.ButtonUpgradePhone.Text = "Phone"
        Me.ButtonUpgradePhone.UseVisualStyleBackColor = False
        '
        'ButtonUpgradeLine
        '
        Me.ButtonUpgradeLine.BackColor = System.Drawing.Color.White
        Me.ButtonUpgradeLine.Location = New System.Drawing.Point(8, 71)
        Me.ButtonUpgradeLine.Name = "ButtonUpgradeLine"
        Me.ButtonUpgradeLine.Size = New System.Drawing.Size(84, 27)
        Me.ButtonUpgradeLine.TabIndex = 1
        Me.ButtonUpgradeLine.Text = "Line"
        Me.ButtonUpgradeLine.UseVisualStyleBackColor = False
        '
        'PhoneVersion
        '
        Me.PhoneVersion.BackColor = System.Drawing.Color.White
        Me.PhoneVersion.Location = New System.Drawing.Point(103, 45)
        Me.PhoneVersion.Name = "PhoneVersion"
        Me.PhoneVersion.Size = New System.Drawing.Size(61, 13)
        Me.PhoneVersion.TabIndex = 5
        Me.PhoneVersion.Text = "-"
        Me.PhoneVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LineVersion
        '
        Me.LineVersion.BackColor = System.Drawing.Color.White
        Me.LineVersion.Location = New System.Drawing.Point(103, 78)
        Me.LineVersion.Name = "LineVersion"
        Me.LineVersion.Size = New System.Drawing.Size(61, 13)
        Me.LineVersion.TabIndex = 6
        Me.LineVersion.Text = "-"
        Me.LineVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ButtonScan
        '
        Me.ButtonScan.BackColor = System.Drawing.Color.White
        Me.ButtonScan.Location = New System.Drawing.Point(106, 135)
        Me.ButtonScan.Name = "ButtonScan"
        Me.ButtonScan.Size = New System.Drawing.Size(84, 27)
        Me.ButtonScan.TabIndex = 7
        Me.ButtonScan.Text = "Get Version"
        Me.ButtonScan.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.ButtonUpgradeLine)
        Me.GroupBox1.Controls.Add(Me.LineVersion)
        Me.GroupBox1.Controls.Add(Me.ButtonUpgradePhone)
        Me.GroupBox1.Controls.Add(Me.PhoneVersion)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(178, 115)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Upgrade"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(113, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Version"
        '
        'TGSUpgrade
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(202, 172)
        Me.Controls.Add(Me.ButtonScan)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "TGSUpgrade"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Upgrade"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonUpgradePhone As System.Windows.Forms.Button
    Friend WithEvents ButtonUpgradeLine As System.Windows.Forms.Button
    Friend WithEvents PhoneVersion As System.Windows.Forms.Label
    Friend WithEvents LineVersion As System.Windows.Forms.Label
    Friend WithEvents ButtonScan As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
