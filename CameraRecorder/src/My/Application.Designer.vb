Namespace My

    ''' <summary>
    ''' Démarrage du programme : FormMain est la fenêtre principale et FormAPropos l'écran de
    ''' démarrage.
    ''' </summary>
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = False
            ' FormAPropos se ferme de lui-même avant ce délai : sa fermeture (FormClosed) lance les
            ' connexions de FormMain.
            Me.MinimumSplashScreenDisplayTime = 5000
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.CameraRecorder.FormMain
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>
        Protected Overrides Sub OnCreateSplashScreen()
            Me.SplashScreen = Global.CameraRecorder.FormAPropos
        End Sub

    End Class

End Namespace
