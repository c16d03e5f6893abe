''' <summary>
''' Shows a bar built from a background panel PBack and three markers, PBar, PMin and PMax. The
''' Level, Min and Max setters move a marker to PBack's X plus the value, at PBack's Y. Hovering
''' over PMin or PMax writes that marker's X into a text box on TRadioSignalTable, and leaving
''' clears it. Which pair of boxes is used depends on whether the cursor is left of GroupBox2 on
''' that form.
''' </summary>
Public Class TBar

    Public Sub TBar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' True only when both PBack and PBar are enabled; setting writes the same value to both.
    ''' </summary>
    Public Property Enable() As Boolean
        Get
            Return PBack.Enabled And PBar.Enabled
        End Get
        Set(ByVal value As Boolean)
            PBack.Enabled = value
            PBar.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' The getters here and in Min and Max return the marker's own X, which includes PBack's X:
    ''' with PBack at X 5, setting Level to 20 reads back 25.
    ''' </summary>
    Public Property Level() As Integer
        Get
            Return PBar.Location.X
        End Get
        Set(ByVal value As Integer)
            PBar.Location = New Point(PBack.Location.X + value, PBack.Location.Y)
        End Set
    End Property
    Public Property Min() As Integer
        Get
            Return PMin.Location.X
        End Get
        Set(ByVal value As Integer)
            PMin.Location = New Point(PBack.Location.X + value, PBack.Location.Y)
        End Set
    End Property
    Public Property Max() As Integer
        Get
            Return PMax.Location.X
        End Get
        Set(ByVal value As Integer)
            PMax.Location = New Point(PBack.Location.X + value, PBack.Location.Y)
        End Set
    End Property

    Public Sub PMin_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PMin.MouseEnter
        ' A marker at X 100 leaves the text boxes unchanged.
        If PMin.Location.X = 100 Then

        ElseIf Windows.Forms.Cursor.Position.X < TRadioSignalTable.GroupBox2.Location.X + TRadioSignalTable.Location.X Then
            TRadioSignalTable.TextBox2.Text = PMin.Location.X
        Else
            TRadioSignalTable.TextBox4.Text = PMin.Location.X
        End If
    End Sub
    Public Sub PMin_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PMin.MouseLeave
        ' The side test runs again on leave, so the box cleared depends on where the cursor exits,
        ' not where it entered.
        If Windows.Forms.Cursor.Position.X < TRadioSignalTable.GroupBox2.Location.X + TRadioSignalTable.Location.X Then
            TRadioSignalTable.TextBox2.Text = ""
        Else
            TRadioSignalTable.TextBox4.Text = ""
        End If

    End Sub
    Public Sub PMax_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PMax.MouseEnter
        ' A marker at X 0 leaves the text boxes unchanged.
        If PMax.Location.X = 0 Then

        ElseIf Windows.Forms.Cursor.Position.X < TRadioSignalTable.GroupBox2.Location.X + TRadioSignalTable.Location.X Then
            TRadioSignalTable.TextBox3.Text = PMax.Location.X
        Else
            TRadioSignalTable.TextBox5.Text = PMax.Location.X
        End If
    End Sub
    Public Sub PMax_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PMax.MouseLeave
        If Windows.Forms.Cursor.Position.X < TRadioSignalTable.GroupBox2.Location.X + TRadioSignalTable.Location.X Then
            TRadioSignalTable.TextBox3.Text = ""
        Else
            TRadioSignalTable.TextBox5.Text = ""
        End If
    End Sub

End Class
