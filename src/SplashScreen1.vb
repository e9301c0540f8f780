''' <summary>
''' Shown by My.Application while the main form loads, and again by Help > About.
''' </summary>
Public NotInheritable Class SplashScreen1

    Private Sub SplashScreen1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Version.Text = "Έκδοση " & My.Application.Info.Version.ToString
    End Sub

End Class
