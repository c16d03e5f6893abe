<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TSplash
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LTitle = New System.Windows.Forms.Label
        Me.LVersion = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'LTitle
        '
        Me.LTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold)
        Me.LTitle.Location = New System.Drawing.Point(12, 30)
        Me.LTitle.Name = "LTitle"
        Me.LTitle.Size = New System.Drawing.Size(296, 40)
        Me.LTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LVersion
        '
        Me.LVersion.Location = New System.Drawing.Point(12, 80)
        Me.LVersion.Name = "LVersion"
        Me.LVersion.Size = New System.Drawing.Size(296, 20)
        Me.LVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TSplash
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(320, 130)
        Me.Controls.Add(Me.LTitle)
        Me.Controls.Add(Me.LVersion)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "TSplash"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TSplash"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LTitle As System.Windows.Forms.Label
    Friend WithEvents LVersion As System.Windows.Forms.Label
End Class
