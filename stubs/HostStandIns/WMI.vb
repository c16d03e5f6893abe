' Stand-in for Windows Management Instrumentation (System.Management), Windows' own network
' configuration service, which Mono does not implement. It holds Win32_NetworkAdapter and
' Win32_NetworkAdapterConfiguration in the plain text file wmi.txt in the working folder, and its
' methods write their changes back there. It never touches this machine's real network.
'
' wmi.txt: a line [ClassName] starts an object, each line Name=Value below it is a property.
' Index and NetConnectionStatus are numbers, DHCPEnabled True or False, and IPAddress, IPSubnet,
' DefaultIPGateway and DNSServerSearchOrder lists separated by commas (empty: no value).

Namespace System.Management

    Public Class ManagementException
        Inherits SystemException

        Public Sub New(ByVal Message As String)
            MyBase.New(Message)
        End Sub
    End Class

    Public Class ManagementBaseObject

        Friend ClassName As String
        Friend Properties As New Dictionary(Of String, Object)

        Default Public Property Item(ByVal PropertyName As String) As Object
            Get
                If Properties.ContainsKey(PropertyName) Then Return Properties(PropertyName)
                Return Nothing
            End Get
            Set(ByVal value As Object)
                Properties(PropertyName) = value
            End Set
        End Property
    End Class

    Public Class ManagementObject
        Inherits ManagementBaseObject

        Public Function GetMethodParameters(ByVal MethodName As String) As ManagementBaseObject
            Return New ManagementBaseObject With {.ClassName = MethodName}
        End Function

        ''' <summary>
        ''' Applies the method to this adapter configuration and to its line in wmi.txt;
        ''' ReturnValue 0 as WMI gives on success.
        ''' </summary>
        Public Function InvokeMethod(ByVal MethodName As String, ByVal InParameters As ManagementBaseObject, ByVal Options As Object) As ManagementBaseObject
            Select Case MethodName
                Case "EnableStatic"
                    Me("IPAddress") = InParameters("IPAddress")
                    Me("IPSubnet") = InParameters("SubnetMask")
                    Me("DHCPEnabled") = False
                Case "SetGateways"
                    Me("DefaultIPGateway") = InParameters("DefaultIPGateway")
                Case "SetDNSServerSearchOrder"
                    Me("DNSServerSearchOrder") = InParameters("DNSServerSearchOrder")
                Case "EnableDHCP"
                    Me("DHCPEnabled") = True
                Case Else
                    Throw New ManagementException("Invalid method " & MethodName)
            End Select
            WmiStore.Save(Me)
            Dim Result As New ManagementBaseObject
            Result("ReturnValue") = 0
            Return Result
        End Function
    End Class

    Public Class ManagementObjectCollection
        Inherits List(Of ManagementObject)
    End Class

    Public Class ManagementClass
        Private Path As String

        Public Sub New(ByVal Path As String)
            Me.Path = Path
        End Sub

        Public Function GetInstances() As ManagementObjectCollection
            Return WmiStore.Load(Path)
        End Function
    End Class

    Public Class ManagementObjectSearcher
        Private Query As String

        Public Sub New(ByVal Scope As String, ByVal Query As String)
            Me.Query = Query
        End Sub

        ''' <summary>
        ''' Takes queries of the form SELECT * FROM ClassName.
        ''' </summary>
        Public Function [Get]() As ManagementObjectCollection
            Return WmiStore.Load(Query.Substring(Query.ToUpper.IndexOf(" FROM ") + 6).Trim)
        End Function
    End Class

    Friend Module WmiStore

        Const FileName As String = "wmi.txt"
        ReadOnly ListNames As String() = {"IPAddress", "IPSubnet", "DefaultIPGateway", "DNSServerSearchOrder", "GatewayCostMetric"}

        Private Function ReadAll() As List(Of ManagementObject)
            If Not IO.File.Exists(FileName) Then Throw New ManagementException("Not found: " & IO.Path.GetFullPath(FileName))
            Dim Objects As New List(Of ManagementObject)
            For Each Line As String In IO.File.ReadAllLines(FileName)
                Line = Line.Trim
                If Line.StartsWith("[") Then
                    Objects.Add(New ManagementObject With {.ClassName = Line.Trim("["c, "]"c)})
                ElseIf Line.Contains("=") AndAlso Objects.Count > 0 Then
                    Dim Name As String = Line.Substring(0, Line.IndexOf("=")).Trim
                    Objects(Objects.Count - 1)(Name) = FromText(Name, Line.Substring(Line.IndexOf("=") + 1).Trim)
                End If
            Next
            Return Objects
        End Function

        Private Function FromText(ByVal Name As String, ByVal Text As String) As Object
            If ListNames.Contains(Name) Then
                If Text = "" Then Return Nothing
                Return Text.Split(","c).Select(Function(Part) Part.Trim).ToArray
            End If
            If Text = "True" Or Text = "False" Then Return Boolean.Parse(Text)
            Dim Number As Integer
            If Integer.TryParse(Text, Number) Then Return Number
            Return Text
        End Function

        Private Function ToText(ByVal Value As Object) As String
            If Value Is Nothing Then Return ""
            If TypeOf Value Is Array Then Return String.Join(",", CType(Value, Array).Cast(Of Object).Select(Function(Part) CStr(Part)))
            Return CStr(Value)
        End Function

        Public Function Load(ByVal ClassName As String) As ManagementObjectCollection
            Dim Result As New ManagementObjectCollection
            Result.AddRange(ReadAll().Where(Function(Obj) Obj.ClassName = ClassName))
            Return Result
        End Function

        ''' <summary>
        ''' Writes Changed over the object of its class with the same Index, the rest as read.
        ''' </summary>
        Public Sub Save(ByVal Changed As ManagementObject)
            Dim Lines As New List(Of String)
            For Each Obj As ManagementObject In ReadAll()
                If Obj.ClassName = Changed.ClassName AndAlso Object.Equals(Obj("Index"), Changed("Index")) Then Obj = Changed
                Lines.Add("[" & Obj.ClassName & "]")
                For Each Pair As KeyValuePair(Of String, Object) In Obj.Properties
                    Lines.Add(Pair.Key & "=" & ToText(Pair.Value))
                Next
                Lines.Add("")
            Next
            IO.File.WriteAllLines(FileName, Lines)
        End Sub
    End Module
End Namespace
