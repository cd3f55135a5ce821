Namespace My
    ' The compiler's My template supplies Main, which runs this application class.
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        ' My.Application is one object a thread, each with its own log file writer, and Mono's
        ' writer cannot open a file that another one holds: the file-action and pre-loading threads
        ' write through the log of the first.
        Private Shared ReadOnly sharedLog As New Global.Microsoft.VisualBasic.Logging.Log

        Public Shadows ReadOnly Property Log As Global.Microsoft.VisualBasic.Logging.Log
            Get
                Return sharedLog
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.fis.Form1
        End Sub
    End Class
End Namespace
