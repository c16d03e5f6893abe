Option Strict On
Option Explicit On

Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "8.0.0.0")> _
    Partial Friend NotInheritable Class Settings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As Settings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New Settings), Settings)

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub New()
            MyBase.New()
        End Sub

        Public Shared ReadOnly Property [Default]() As Settings
            Get
                Return defaultInstance
            End Get
        End Property

        ''' <summary>The device network: the units are BaseIP & "11", "12", "111" and "112", this PC BaseIP & "250".</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("1.1.1.")> _
        Public ReadOnly Property BaseIP() As String
            Get
                Return CType(Me("BaseIP"), String)
            End Get
        End Property

        ''' <summary>A new radio's address.</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("192.168.168.1")> _
        Public ReadOnly Property CompexIP() As String
            Get
                Return CType(Me("CompexIP"), String)
            End Get
        End Property

        ''' <summary>A new or reset telephone adapter's address.</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("192.168.2.1")> _
        Public ReadOnly Property GSIP() As String
            Get
                Return CType(Me("GSIP"), String)
            End Get
        End Property
    End Class
End Namespace
