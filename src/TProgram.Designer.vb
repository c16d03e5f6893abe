<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TProgram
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TProgram))
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ButtonConfigure = New System.Windows.Forms.Button()
        Me.LabelGroupID = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabelMode = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripComboBoxDevice = New System.Windows.Forms.ToolStripComboBox()
        Me.TextBoxGroupID = New System.Windows.Forms.TextBox()
        Me.BackgroundWorker8 = New System.ComponentModel.BackgroundWorker()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker3 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker4 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker5 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker7 = New System.ComponentModel.BackgroundWorker()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BackgroundWorker9 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker10 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker6 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker0 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorkerT100 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorkerR100 = New System.ComponentModel.BackgroundWorker()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer0 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripComboBoxMode = New System.Windows.Forms.ToolStripComboBox()
        Me.Panel3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.BackgroundImage = CType(resources.GetObject("Panel3.BackgroundImage"), System.Drawing.Image)
        Me.Panel3.Controls.Add(Me.GroupBox1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(212, 182)
        Me.Panel3.TabIndex = 16
        Me.Panel3.Tag = ""
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.ToolStrip2)
        Me.GroupBox1.Controls.Add(Me.ButtonConfigure)
        Me.GroupBox1.Controls.Add(Me.LabelGroupID)
        Me.GroupBox1.Controls.Add(Me.ToolStrip1)
        Me.GroupBox1.Controls.Add(Me.TextBoxGroupID)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox1.Location = New System.Drawing.Point(13, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(187, 159)
        Me.GroupBox1.TabIndex = 25
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Device"
        '
        'ButtonConfigure
        '
        Me.ButtonConfigure.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ButtonConfigure.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonConfigure.ForeColor = System.Drawing.Color.Black
        Me.ButtonConfigure.Location = New System.Drawing.Point(39, 115)
        Me.ButtonConfigure.Name = "ButtonConfigure"
        Me.ButtonConfigure.Size = New System.Drawing.Size(110, 30)
        Me.ButtonConfigure.TabIndex = 34
        Me.ButtonConfigure.Text = "Configure"
        Me.ToolTip1.SetToolTip(Me.ButtonConfigure, "Configure" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Phone")
        Me.ButtonConfigure.UseVisualStyleBackColor = False
        '
        'LabelGroupID
        '
        Me.LabelGroupID.AutoSize = True
        Me.LabelGroupID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelGroupID.ForeColor = System.Drawing.Color.Black
        Me.LabelGroupID.Location = New System.Drawing.Point(4, 28)
        Me.LabelGroupID.Name = "LabelGroupID"
        Me.LabelGroupID.Size = New System.Drawing.Size(50, 13)
        Me.LabelGroupID.TabIndex = 6
        Me.LabelGroupID.Text = "Group ID"
        Me.LabelGroupID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.Color.White
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStrip1.GripMargin = New System.Windows.Forms.Padding(0)
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabelMode, Me.ToolStripComboBoxDevice})
        Me.ToolStrip1.Location = New System.Drawing.Point(3, 47)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(175, 28)
        Me.ToolStrip1.TabIndex = 9
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabelMode
        '
        Me.ToolStripLabelMode.AutoSize = False
        Me.ToolStripLabelMode.ForeColor = System.Drawing.Color.Black
        Me.ToolStripLabelMode.Name = "ToolStripLabelMode"
        Me.ToolStripLabelMode.Size = New System.Drawing.Size(90, 25)
        Me.ToolStripLabelMode.Text = "Device"
        Me.ToolStripLabelMode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripComboBoxDevice
        '
        Me.ToolStripComboBoxDevice.AutoSize = False
        Me.ToolStripComboBoxDevice.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.ToolStripComboBoxDevice.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripComboBoxDevice.Items.AddRange(New Object() {"Line", "Phone"})
        Me.ToolStripComboBoxDevice.MaxDropDownItems = 50
        Me.ToolStripComboBoxDevice.MaxLength = 3
        Me.ToolStripComboBoxDevice.Name = "ToolStripComboBoxDevice"
        Me.ToolStripComboBoxDevice.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ToolStripComboBoxDevice.Size = New System.Drawing.Size(80, 23)
        Me.ToolStripComboBoxDevice.Text = "Line"
        '
        'TextBoxGroupID
        '
        Me.TextBoxGroupID.BackColor = System.Drawing.SystemColors.Window
        Me.TextBoxGroupID.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxGroupID.Location = New System.Drawing.Point(93, 23)
        Me.TextBoxGroupID.Name = "TextBoxGroupID"
        Me.TextBoxGroupID.Size = New System.Drawing.Size(81, 21)
        Me.TextBoxGroupID.TabIndex = 4
        Me.TextBoxGroupID.Text = "ZipLine24"
        Me.TextBoxGroupID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BackgroundWorker8
        '
        '
        'Timer1
        '
        '
        'BackgroundWorker1
        '
        '
        'BackgroundWorker2
        '
        '
        'BackgroundWorker3
        '
        '
        'BackgroundWorker4
        '
        '
        'BackgroundWorker5
        '
        '
        'BackgroundWorker7
        '
        '
        'BackgroundWorker9
        '
        '
        'BackgroundWorker10
        '
        '
        'BackgroundWorker6
        '
        '
        'BackgroundWorker0
        '
        '
        'BackgroundWorkerT100
        '
        '
        'BackgroundWorkerR100
        '
        '
        'Timer2
        '
        '
        'Timer0
        '
        Me.Timer0.Enabled = True
        '
        'ToolStrip2
        '
        Me.ToolStrip2.BackColor = System.Drawing.Color.White
        Me.ToolStrip2.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStrip2.GripMargin = New System.Windows.Forms.Padding(0)
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.ToolStripComboBoxMode})
        Me.ToolStrip2.Location = New System.Drawing.Point(3, 75)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip2.Size = New System.Drawing.Size(208, 28)
        Me.ToolStrip2.TabIndex = 35
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.AutoSize = False
        Me.ToolStripLabel1.ForeColor = System.Drawing.Color.Black
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(90, 25)
        Me.ToolStripLabel1.Text = "Mode"
        Me.ToolStripLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripComboBoxMode
        '
        Me.ToolStripComboBoxMode.AutoSize = False
        Me.ToolStripComboBoxMode.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.ToolStripComboBoxMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripComboBoxMode.Items.AddRange(New Object() {"Voice/Fax", "Modem"})
        Me.ToolStripComboBoxMode.MaxDropDownItems = 50
        Me.ToolStripComboBoxMode.MaxLength = 3
        Me.ToolStripComboBoxMode.Name = "ToolStripComboBoxMode"
        Me.ToolStripComboBoxMode.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ToolStripComboBoxMode.Size = New System.Drawing.Size(80, 23)
        Me.ToolStripComboBoxMode.Text = "Voice/Fax"
        '
        'TProgram
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(212, 182)
        Me.Controls.Add(Me.Panel3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "TProgram"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Program"
        Me.Panel3.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabelMode As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripComboBoxDevice As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents LabelGroupID As System.Windows.Forms.Label
    Public WithEvents TextBoxGroupID As System.Windows.Forms.TextBox
    Friend WithEvents BackgroundWorker8 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker3 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker4 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker5 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker7 As System.ComponentModel.BackgroundWorker
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents BackgroundWorker9 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker10 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker6 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker0 As System.ComponentModel.BackgroundWorker
    Friend WithEvents ButtonConfigure As System.Windows.Forms.Button
    Friend WithEvents BackgroundWorkerT100 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorkerR100 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Timer0 As System.Windows.Forms.Timer
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripComboBoxMode As System.Windows.Forms.ToolStripComboBox

End Class
