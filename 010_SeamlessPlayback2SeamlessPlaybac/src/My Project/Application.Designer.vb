Namespace My

    'The application framework (MyType WindowsForms) starts the program: its Sub Main runs
    'My.Application, which shows FormMain and ends when FormMain closes.
    Partial Friend Class MyApplication

        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = False
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.SeamlessPlayback2.SeamlessPlayback2.FormMain
        End Sub
    End Class

End Namespace
