<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TBar
    Inherits System.Windows.Forms.UserControl

    'UserControl 覆寫 Dispose 以清除元件清單。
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

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意:  以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TBar))
        Me.PBar = New System.Windows.Forms.Label
        Me.PBack = New System.Windows.Forms.Label
        Me.PMax = New System.Windows.Forms.Label
        Me.PMin = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'PBar
        '
        Me.PBar.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PBar.BackColor = System.Drawing.Color.Black
        Me.PBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PBar.ForeColor = System.Drawing.Color.Black
        Me.PBar.Location = New System.Drawing.Point(50, 0)
        Me.PBar.Margin = New System.Windows.Forms.Padding(0)
        Me.PBar.MaximumSize = New System.Drawing.Size(2, 11)
        Me.PBar.MinimumSize = New System.Drawing.Size(2, 11)
        Me.PBar.Name = "PBar"
        Me.PBar.Size = New System.Drawing.Size(2, 11)
        Me.PBar.TabIndex = 18
        Me.PBar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PBack
        '
        Me.PBack.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PBack.BackColor = System.Drawing.Color.Transparent
        Me.PBack.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PBack.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PBack.ForeColor = System.Drawing.Color.Black
        Me.PBack.Image = CType(resources.GetObject("PBack.Image"), System.Drawing.Image)
        Me.PBack.Location = New System.Drawing.Point(0, 0)
        Me.PBack.MaximumSize = New System.Drawing.Size(102, 12)
        Me.PBack.MinimumSize = New System.Drawing.Size(102, 12)
        Me.PBack.Name = "PBack"
        Me.PBack.Size = New System.Drawing.Size(102, 12)
        Me.PBack.TabIndex = 17
        Me.PBack.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PMax
        '
        Me.PMax.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PMax.BackColor = System.Drawing.Color.White
        Me.PMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PMax.ForeColor = System.Drawing.Color.White
        Me.PMax.Location = New System.Drawing.Point(0, 0)
        Me.PMax.Margin = New System.Windows.Forms.Padding(0)
        Me.PMax.MaximumSize = New System.Drawing.Size(1, 11)
        Me.PMax.MinimumSize = New System.Drawing.Size(1, 11)
        Me.PMax.Name = "PMax"
        Me.PMax.Size = New System.Drawing.Size(1, 11)
        Me.PMax.TabIndex = 19
        Me.PMax.Text = "I"
        Me.PMax.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PMin
        '
        Me.PMin.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PMin.BackColor = System.Drawing.Color.White
        Me.PMin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PMin.ForeColor = System.Drawing.Color.White
        Me.PMin.Location = New System.Drawing.Point(100, 0)
        Me.PMin.Margin = New System.Windows.Forms.Padding(0)
        Me.PMin.MaximumSize = New System.Drawing.Size(1, 11)
        Me.PMin.MinimumSize = New System.Drawing.Size(1, 11)
        Me.PMin.Name = "PMin"
        Me.PMin.Size = New System.Drawing.Size(1, 11)
        Me.PMin.TabIndex = 20
        Me.PMin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.PMin)
        Me.Controls.Add(Me.PMax)
        Me.Controls.Add(Me.PBar)
        Me.Controls.Add(Me.PBack)
        Me.ForeColor = System.Drawing.Color.Black
        Me.Name = "TBar"
        Me.Size = New System.Drawing.Size(102, 12)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents PBar As System.Windows.Forms.Label
    Public WithEvents PBack As System.Windows.Forms.Label
    Public WithEvents PMax As System.Windows.Forms.Label
    Public WithEvents PMin As System.Windows.Forms.Label

End Class
