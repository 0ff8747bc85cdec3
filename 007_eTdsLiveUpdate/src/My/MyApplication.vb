Namespace My
    ' Starts with Form_LiveUpdateSt1; Ok opens the downloader and closes it.
    Partial Friend Class MyApplication
        <Global.System.Diagnostics.DebuggerStepThrough()>
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.EnableVisualStyles = True
            ' AfterAllFormsClose keeps the application running after the start form closes, as
            ' long as another form, such as the one it opened, is still open.
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterAllFormsClose
        End Sub
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.eTdsLiveUpdate.Form_LiveUpdateSt1
        End Sub
    End Class
End Namespace
