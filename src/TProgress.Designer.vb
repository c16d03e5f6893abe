<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TProgress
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
        Me.LStatus = New System.Windows.Forms.Label
        Me.LTime = New System.Windows.Forms.Label
        Me.PBar = New System.Windows.Forms.ProgressBar
        Me.SuspendLayout()
        '
        'LStatus
        '
        Me.LStatus.Location = New System.Drawing.Point(12, 9)
        Me.LStatus.Name = "LStatus"
        Me.LStatus.Size = New System.Drawing.Size(220, 20)
        '
        'LTime
        '
        Me.LTime.Location = New System.Drawing.Point(238, 9)
        Me.LTime.Name = "LTime"
        Me.LTime.Size = New System.Drawing.Size(60, 20)
        '
        'PBar
        '
        Me.PBar.Location = New System.Drawing.Point(12, 34)
        Me.PBar.MarqueeAnimationSpeed = 50
        Me.PBar.Name = "PBar"
        Me.PBar.Size = New System.Drawing.Size(286, 20)
        '
        'TProgress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(310, 66)
        Me.ControlBox = False
        Me.Controls.Add(Me.LStatus)
        Me.Controls.Add(Me.LTime)
        Me.Controls.Add(Me.PBar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "TProgress"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Progress"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LStatus As System.Windows.Forms.Label
    Friend WithEvents LTime As System.Windows.Forms.Label
    Friend WithEvents PBar As System.Windows.Forms.ProgressBar
End Class
