' Stand-in for ClickOnce deployment (System.Deployment.Application.ApplicationDeployment), which
' Mono's System.Deployment lacks. DataDirectory, the folder where the program's data files are
' deployed, is the folder Data in the working folder.

Namespace System.Deployment.Application

    Public Class ApplicationDeployment

        Public Shared ReadOnly Property CurrentDeployment As ApplicationDeployment
            Get
                Return New ApplicationDeployment
            End Get
        End Property

        Public ReadOnly Property DataDirectory As String
            Get
                Return IO.Path.Combine(Environment.CurrentDirectory, "Data")
            End Get
        End Property
    End Class
End Namespace
