''' <summary>
''' Splash screen shown while MyApplication_Startup checks the network adapter.
''' </summary>
Public Class TSplash

    Private Sub TSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LTitle.Text = My.Application.Info.Title
        LVersion.Text = String.Format("Version {0}", My.Application.Info.Version.ToString)
    End Sub
End Class
