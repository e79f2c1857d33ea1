' Sets up the application: log4net reads log4net.config and reloads it when it changes, the start
' menu form becomes the main form, and unhandled exceptions are logged as fatal, reported in a
' message box and end the program.
<Assembly: log4net.Config.XmlConfigurator(ConfigFile:="log4net.config", Watch:=True)>

Namespace My
    Partial Friend Class MyApplication

        Private logger As log4net.ILog = log4net.LogManager.GetLogger("LC04")

        Public Sub New()
            MyBase.New(ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            ' The process ends when the main form closes, even if other forms are still open.
            Me.ShutdownStyle = ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = My.Forms.velrovikStartMenu
        End Sub

        '未処理例外をログに記録してアプリケーションを終了する
        Private Sub MyApplication_UnhandledException(sender As Object, e As ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            Dim msg As String = "例外発生:" & vbCrLf & e.Exception.ToString()
            logger.Fatal(msg)
            MessageBox.Show("予期せぬ例外が発生しました。" & vbCrLf & "プログラムを終了します。", clsMos.AppConstName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            e.ExitApplication = True
        End Sub

    End Class
End Namespace
