Imports System.Reflection

''' <summary>
''' What the tests share: the stand-ins' state files in the working folder, the program's own
''' forms as the program joins them, and answers to the dialogs that a job opens.
''' </summary>
Public Module Harness

    Private Runs As Integer

    ''' <summary>
    ''' Points the program's address settings at this machine's loopback, as this assembly's own
    ''' .config gives them (Mono's settings provider reads the program's instead).
    ''' </summary>
    Public Sub Loopback()
        Dim Settings As Object = GetType(ElleFen.TNetSet).Assembly.GetType("ElleFen.My.Settings").GetProperty("Default").GetValue(Nothing)
        Dim Section As Configuration.ClientSettingsSection = Configuration.ConfigurationManager.GetSection("applicationSettings/ElleFen.My.Settings")
        For Each Setting As Configuration.SettingElement In Section.Settings
            GetType(Configuration.SettingsBase).GetProperty("Item").SetValue(Settings, Setting.Value.ValueXml.InnerText, {Setting.Name})
        Next
    End Sub
    Const AnyMember As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static

    ''' <summary>
    ''' Sets the device stand-in's units (units.txt) and waits until it has brought them up.
    ''' </summary>
    Public Sub Devices(ByVal ParamArray Sections() As String)
        Runs += 1
        File.WriteAllText("units.txt", "BaseIP=127.0.0." & vbLf & "GSIP=127.0.2.1" & vbLf & "CompexIP=127.0.168.1" & vbLf &
                          "# " & Runs & vbLf & String.Join(vbLf, Sections))
        Threading.Thread.Sleep(1500)
    End Sub

    ''' <summary>
    ''' Runs Action while a ping to a unit's address fails at once (an unreachable route), so that
    ''' it completes with an error and no reply.
    ''' </summary>
    Public Sub Unreachable(ByVal Action As Action)
        Process.Start("ip", "route add unreachable 127.0.0.0/24").WaitForExit()
        Try
            Action()
        Finally
            Process.Start("ip", "route del unreachable 127.0.0.0/24").WaitForExit()
        End Try
    End Sub

    Public Function Unit(ByVal Name As String, ByVal ParamArray Lines() As String) As String
        Return "[" & Name & "]" & vbLf & String.Join(vbLf, Lines) & vbLf
    End Function

    Public ReadOnly LineTel As String = Unit("Tel Line", "Version=1.0.1.41", "Line=Idle", "Phone=On Hook", "12=11")
    Public ReadOnly PhoneTel As String = Unit("Tel Phone", "Version=1.0.1.41", "Line=Idle", "Phone=On Hook", "12=12")
    Public ReadOnly LineRadio As String = Unit("Radio Line", "IP=127.0.0.111", "ESSID=Link01", "Channel=6", "MAC=00:0E:8E:00:00:11", "Signal=42")
    Public ReadOnly PhoneRadio As String = Unit("Radio Phone", "IP=127.0.0.112", "ESSID=Link01", "Channel=6", "MAC=00:0E:8E:00:00:12", "Signal=38")

    ''' <summary>
    ''' Sets the adapter stand-in's wmi.txt: one Local Area Connection with the given status and
    ''' configuration lines.
    ''' </summary>
    Public Sub Adapter(ByVal Status As Integer, ByVal ParamArray Configuration() As String)
        File.WriteAllText("wmi.txt", "[Win32_NetworkAdapter]" & vbLf & "Index=7" & vbLf & "NetConnectionID=Local Area Connection" & vbLf &
                          "AdapterType=Ethernet 802.3" & vbLf & "NetConnectionStatus=" & Status & vbLf &
                          "[Win32_NetworkAdapterConfiguration]" & vbLf & "Index=7" & vbLf & "SettingID={A1}" & vbLf & String.Join(vbLf, Configuration))
    End Sub

    Public Function WmiText() As String
        Return File.ReadAllText("wmi.txt")
    End Function

    ''' <summary>
    ''' The main window's default instance on this thread, the one the program's classes log to.
    ''' </summary>
    Public Function MainForm() As ElleFen.TUtilZipLine24
        Dim Project As Type = GetType(ElleFen.TUtilZipLine24).Assembly.GetType("ElleFen.My.MyProject")
        Dim Forms As Object = Project.GetProperty("Forms", AnyMember).GetValue(Nothing)
        Return Forms.GetType().GetProperty("TUtilZipLine24", AnyMember).GetValue(Forms)
    End Function

    Public Function LogText() As String
        Return Part(MainForm().Log, "RichTextBox1").Text
    End Function

    ''' <summary>
    ''' A form's control or field by name, Friend or Private.
    ''' </summary>
    Public Function Part(ByVal Owner As Object, ByVal Name As String) As Object
        Dim Found As PropertyInfo = Owner.GetType().GetProperty(Name, AnyMember)
        If Found IsNot Nothing Then Return Found.GetValue(Owner)
        Return Owner.GetType().GetField(Name, AnyMember).GetValue(Owner)
    End Function

    Public Function Label(ByVal Owner As Object, ByVal Name As String) As String
        Return Part(Owner, Name).Text
    End Function

    ''' <summary>
    ''' Runs a form's event handler, Private or not, as its button would.
    ''' </summary>
    Public Sub Click(ByVal Owner As Object, ByVal Handler As String)
        Owner.GetType().GetMethod(Handler, AnyMember).Invoke(Owner, New Object() {Owner, EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Runs Action and answers each dialog it opens: the first of Replies (pairs of a text to find
    ''' in the dialog, and the button to press or the text to type) that fits, else OK. Returns
    ''' the dialogs' texts.
    ''' </summary>
    Public Function Answering(ByVal Action As Action, ByVal ParamArray Replies() As String) As String
        Dim Seen As New Text.StringBuilder
        Dim Ticker As New Timer With {.Interval = 250}
        AddHandler Ticker.Tick, Sub()
                                    For Each Dialog As Form In Application.OpenForms.Cast(Of Form).Where(Function(F) F.Modal AndAlso F.Visible).ToList
                                        Dim Text As String = DialogText(Dialog)
                                        Seen.AppendLine(Text)
                                        Dim Reply As String = "OK"
                                        For i As Integer = 0 To Replies.Length - 2 Step 2
                                            If Text.Contains(Replies(i)) Then Reply = Replies(i + 1) : Exit For
                                        Next
                                        Dim Box As Control = AllControls(Dialog).FirstOrDefault(Function(C) TypeOf C Is TextBox)
                                        If Box IsNot Nothing Then Box.Text = Reply : Reply = "OK"
                                        Dim Pressed As Button = AllControls(Dialog).OfType(Of Button).FirstOrDefault(Function(B) B.Text.Replace("&", "") = Reply)
                                        If Pressed Is Nothing Then Pressed = AllControls(Dialog).OfType(Of Button).First
                                        Pressed.PerformClick()
                                    Next
                                End Sub
        Ticker.Start()
        Try
            Action()
        Finally
            Ticker.Stop()
            Ticker.Dispose()
        End Try
        Return Seen.ToString
    End Function

    Private Function AllControls(ByVal Parent As Control) As IEnumerable(Of Control)
        Return Parent.Controls.Cast(Of Control).SelectMany(Function(C) {C}.Concat(AllControls(C)))
    End Function

    ''' <summary>
    ''' A dialog's title, its controls' texts and the text fields it draws itself.
    ''' </summary>
    Private Function DialogText(ByVal Dialog As Form) As String
        Dim Texts As New List(Of String) From {Dialog.Text}
        Texts.AddRange(AllControls(Dialog).Select(Function(C) C.Text))
        Dim Kind As Type = Dialog.GetType()
        While Kind IsNot GetType(Form)
            Texts.AddRange(Kind.GetFields(BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly).
                           Where(Function(F) F.FieldType Is GetType(String)).Select(Function(F) CStr(F.GetValue(Dialog))))
            Kind = Kind.BaseType
        End While
        Return String.Join(" | ", Texts)
    End Function
End Module
