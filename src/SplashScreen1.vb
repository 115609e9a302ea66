''' <summary>
''' Shown once before the first starter window; it closes by itself after two seconds, or on a
''' click or a key.
''' </summary>
Public NotInheritable Class SplashScreen1

    Private Sub SplashScreen1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ApplicationTitle.Text = My.Application.Info.Title
        Version.Text = "Version " & My.Application.Info.Version.ToString(3)
    End Sub

    Private Sub SplashScreen1_Close(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseTimer.Tick, Me.Click, ApplicationTitle.Click, Version.Click, Me.KeyDown
        CloseTimer.Enabled = False
        Me.Close()
    End Sub
End Class
