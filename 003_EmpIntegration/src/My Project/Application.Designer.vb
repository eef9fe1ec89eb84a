Namespace My
    ''' <summary>
    ''' The start: Form1 (copy employee trees) is the main window; "Form2" on the command line opens
    ''' Form2 (import employees from a spreadsheet) instead.
    ''' </summary>
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            If Me.CommandLineArgs.Contains("Form2") Then
                Me.MainForm = Global.EmpIntegration.Form2
            Else
                Me.MainForm = Global.EmpIntegration.Form1
            End If
        End Sub
    End Class
End Namespace
