<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class T503Telnet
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
    components = New System.ComponentModel.Container
    Me.B501LoadAll = New System.Windows.Forms.Button
    Me.B501Get = New System.Windows.Forms.Button
    Me.B501Store = New System.Windows.Forms.Button
    Me.B501Up = New System.Windows.Forms.Button
    Me.B503Ping = New System.Windows.Forms.Button
    Me.BClose = New System.Windows.Forms.Button
    Me.LStatus = New System.Windows.Forms.Label
    Me.M503Data = New System.Windows.Forms.RichTextBox
    '
    'B501LoadAll
    '
    Me.B501LoadAll.Location = New System.Drawing.Point(12, 12)
    Me.B501LoadAll.Name = "B501LoadAll"
    Me.B501LoadAll.Size = New System.Drawing.Size(90, 23)
    Me.B501LoadAll.Text = "Load All"
    Me.Controls.Add(Me.B501LoadAll)
    '
    'B501Get
    '
    Me.B501Get.Location = New System.Drawing.Point(12, 41)
    Me.B501Get.Name = "B501Get"
    Me.B501Get.Size = New System.Drawing.Size(90, 23)
    Me.B501Get.Text = "Get"
    Me.Controls.Add(Me.B501Get)
    '
    'B501Store
    '
    Me.B501Store.Location = New System.Drawing.Point(12, 70)
    Me.B501Store.Name = "B501Store"
    Me.B501Store.Size = New System.Drawing.Size(90, 23)
    Me.B501Store.Text = "Store"
    Me.Controls.Add(Me.B501Store)
    '
    'B501Up
    '
    Me.B501Up.Location = New System.Drawing.Point(12, 99)
    Me.B501Up.Name = "B501Up"
    Me.B501Up.Size = New System.Drawing.Size(90, 23)
    Me.B501Up.Text = "Up"
    Me.Controls.Add(Me.B501Up)
    '
    'B503Ping
    '
    Me.B503Ping.Location = New System.Drawing.Point(12, 128)
    Me.B503Ping.Name = "B503Ping"
    Me.B503Ping.Size = New System.Drawing.Size(90, 23)
    Me.B503Ping.Text = "Ping"
    Me.Controls.Add(Me.B503Ping)
    '
    'BClose
    '
    Me.BClose.Location = New System.Drawing.Point(12, 157)
    Me.BClose.Name = "BClose"
    Me.BClose.Size = New System.Drawing.Size(90, 23)
    Me.BClose.Text = "Close"
    Me.Controls.Add(Me.BClose)
    '
    'LStatus
    '
    Me.LStatus.Location = New System.Drawing.Point(12, 190)
    Me.LStatus.Name = "LStatus"
    Me.LStatus.Size = New System.Drawing.Size(400, 20)
    Me.Controls.Add(Me.LStatus)
    '
    'M503Data
    '
    Me.M503Data.Location = New System.Drawing.Point(110, 12)
    Me.M503Data.Name = "M503Data"
    Me.M503Data.Size = New System.Drawing.Size(302, 168)
    Me.Controls.Add(Me.M503Data)
    Me.ClientSize = New System.Drawing.Size(424, 220)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Text = "T503Telnet"
  End Sub
  Friend WithEvents B501LoadAll As System.Windows.Forms.Button
  Friend WithEvents B501Get As System.Windows.Forms.Button
  Friend WithEvents B501Store As System.Windows.Forms.Button
  Friend WithEvents B501Up As System.Windows.Forms.Button
  Friend WithEvents B503Ping As System.Windows.Forms.Button
  Friend WithEvents BClose As System.Windows.Forms.Button
  Friend WithEvents LStatus As System.Windows.Forms.Label
  Friend WithEvents M503Data As System.Windows.Forms.RichTextBox

End Class
