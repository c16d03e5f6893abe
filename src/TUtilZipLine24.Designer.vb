<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TUtilZipLine24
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TUtilZipLine24))
        Me.ButtonNetwork = New System.Windows.Forms.Button
        Me.ButtonRadio = New System.Windows.Forms.Button
        Me.ButtonConfigure = New System.Windows.Forms.Button
        Me.ButtonSettings = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.ButtonUpgrade = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'ButtonNetwork
        '
        Me.ButtonNetwork.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ButtonNetwork.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonNetwork.Location = New System.Drawing.Point(15, 18)
        Me.ButtonNetwork.Name = "ButtonNetwork"
        Me.ButtonNetwork.Size = New System.Drawing.Size(119, 36)
        Me.ButtonNetwork.TabIndex = 0
        Me.ButtonNetwork.Text = "Interrogate"
        Me.ButtonNetwork.UseVisualStyleBackColor = False
        '
        'ButtonRadio
        '
        Me.ButtonRadio.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ButtonRadio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonRadio.Location = New System.Drawing.Point(140, 18)
        Me.ButtonRadio.Name = "ButtonRadio"
        Me.ButtonRadio.Size = New System.Drawing.Size(119, 36)
        Me.ButtonRadio.TabIndex = 2
        Me.ButtonRadio.Text = "TTemp"
        Me.ButtonRadio.UseVisualStyleBackColor = False
        '
        'ButtonConfigure
        '
        Me.ButtonConfigure.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ButtonConfigure.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonConfigure.Location = New System.Drawing.Point(265, 18)
        Me.ButtonConfigure.Name = "ButtonConfigure"
        Me.ButtonConfigure.Size = New System.Drawing.Size(119, 36)
        Me.ButtonConfigure.TabIndex = 3
        Me.ButtonConfigure.Text = "Program"
        Me.ButtonConfigure.UseVisualStyleBackColor = False
        '
        'ButtonSettings
        '
        Me.ButtonSettings.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ButtonSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSettings.Location = New System.Drawing.Point(390, 18)
        Me.ButtonSettings.Name = "ButtonSettings"
        Me.ButtonSettings.Size = New System.Drawing.Size(119, 36)
        Me.ButtonSettings.TabIndex = 4
        Me.ButtonSettings.Text = "Settings"
        Me.ButtonSettings.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(4, 62)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ButtonUpgrade
        '
        Me.ButtonUpgrade.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ButtonUpgrade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonUpgrade.Location = New System.Drawing.Point(515, 18)
        Me.ButtonUpgrade.Name = "ButtonUpgrade"
        Me.ButtonUpgrade.Size = New System.Drawing.Size(119, 36)
        Me.ButtonUpgrade.TabIndex = 5
        Me.ButtonUpgrade.Text = "Upgrade"
        Me.ButtonUpgrade.UseVisualStyleBackColor = False
        '
        'TUtilZipLine24
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(648, 75)
        Me.Controls.Add(Me.ButtonUpgrade)
        Me.Controls.Add(Me.ButtonSettings)
        Me.Controls.Add(Me.ButtonConfigure)
        Me.Controls.Add(Me.ButtonRadio)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ButtonNetwork)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "TUtilZipLine24"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TUtil ZipLine 24"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonNetwork As System.Windows.Forms.Button
    Friend WithEvents ButtonRadio As System.Windows.Forms.Button
    Friend WithEvents ButtonConfigure As System.Windows.Forms.Button
    Friend WithEvents ButtonSettings As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonUpgrade As System.Windows.Forms.Button

End Class
