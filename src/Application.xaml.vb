''' <summary>
''' Calls CreateDatabase once, when the application raises its Startup event.
''' </summary>
Class Application
    Private Sub Application_Startup(sender As Object, e As StartupEventArgs) Handles Me.Startup
        CreateDatabase()
    End Sub
End Class
