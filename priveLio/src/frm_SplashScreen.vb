Public NotInheritable Class frm_SplashScreen

    Private Sub SplashScreen1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Legt den Anwendungstitel in der Anwendungsinformation fest.

        If My.Application.Info.Title <> "" Then
            ApplicationTitle.Text = My.Application.Info.Title
        Else
            ApplicationTitle.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        ' Legt die Versionsinformationen der Anwendung unter Verwendung von "My.Application.Info" fest.
        Version.Text = System.String.Format(Version.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor)

        ' Fügt Urheberrechtsinformationen zu Laufzeit hinzu.
        Copyright.Text = My.Application.Info.Copyright

        ' 5000 milliseconds means the timer's first tick closes the form after five seconds.
        timSplash.Interval = 5000
        timSplash.Enabled = True

    End Sub

    ''' <summary>
    ''' A click on the panel or on any of the three labels closes the splash before the timer does.
    ''' </summary>
    Private Sub MainLayoutPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainLayoutPanel.Click, ApplicationTitle.Click, Version.Click, Copyright.Click
        Me.Close()
    End Sub

    Private Sub timSplash_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timSplash.Tick
        Me.Close()
    End Sub
End Class
