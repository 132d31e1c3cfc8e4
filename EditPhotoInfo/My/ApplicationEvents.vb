Namespace My
    ' The following events are available for MyApplication:
    ' Startup: Raised when the application starts, before the startup form is created.
    ' StartupNextInstance: Raised when launching a single-instance application and the application is already active.
    Partial Friend Class MyApplication

        ''' <summary>
        ''' The photo path given as first argument is read by frmMain_Load.
        ''' </summary>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            If e.CommandLine.Count > 0 Then My.Settings.CmdLineArg = e.CommandLine(0)
        End Sub

        ''' <summary>
        ''' A second start hands its photo path to this instance; frmMain_Activated shows it.
        ''' </summary>
        Private Sub MyApplication_StartupNextInstance(ByVal sender As Object, ByVal e As ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
            If e.CommandLine.Count > 0 Then My.Settings.CmdLineArg = e.CommandLine(0)
        End Sub

        ''' <summary>
        ''' An error in a handler is shown and the program goes on, as Windows Forms does by default;
        ''' Mono's Visual Basic runtime would close the program (a help page or map it cannot open).
        ''' </summary>
        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            MsgBox(e.Exception.Message, MsgBoxStyle.Exclamation)
            e.ExitApplication = False
        End Sub

        ''' <summary>
        ''' For Mono: its settings provider saves a setting still at its default value as an empty
        ''' value. Each such value is read (Mono marks a default only when it is read) and given
        ''' again before SaveMySettingsOnExit saves them.
        ''' </summary>
        Private Sub MyApplication_Shutdown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shutdown
            For Each V As Configuration.SettingsPropertyValue In My.Settings.PropertyValues
                Dim Value As Object = V.PropertyValue
                If V.UsingDefaultValue Then V.PropertyValue = Value
            Next
        End Sub

    End Class
End Namespace
