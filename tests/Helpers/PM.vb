Imports System.Reflection
Imports Policies_Manual_DotNET
Imports Crownwood.DotNetMagic.Controls

''' <summary>
''' Starts 002 as Sub Main and the splash do, with the shared data folders in a new temporary
''' folder, and goes on behind the licence check: the activation stand-in refuses, and MainForm's
''' Timer1 would then End the program, so that timer is stopped and StartProgram runs as after a
''' passed check.
''' </summary>
Public Class PM
    ''' <summary>The temporary folder that stands for the common application data folder.</summary>
    Public Shared Root As String
    ''' <summary>The dialogs that the start answered.</summary>
    Public Shared Seen As List(Of String)

    ''' <summary>Sub Main and the splash; the main window shown, before StartProgram.</summary>
    Public Shared Function Launch() As MainForm
        Root = Path.Combine(Path.GetTempPath(), "pm" & Guid.NewGuid().ToString("N"))
        Module1.CommonAppDataCompanyDir = Path.Combine(Root, CommonAppDataCompanyName)
        Module1.CommonAppDataProductDir = Path.Combine(CommonAppDataCompanyDir, CommonAppDataProductName)
        Environment.SetEnvironmentVariable("OUTLOOK_FOLDER", Path.Combine(Root, "Outlook"))
        Dim mf As New MainForm(PSettingsINIFileName)
        Dim splash As New SplashScreen
        splash.MForm = mf
        ' The splash's daily update check asks before it updates: no answer here, so no update.
        Using New Dialogs()
            splash.Show()
            PumpUntil(Function() splash.OKButton.Enabled, 30000)
        End Using
        splash.OKButton.PerformClick()
        ' MainForm's Load has just enabled Timer1, whose first tick runs the activation check.
        mf.Timer1.Enabled = False
        Dialogs.Pump(200)
        Return mf
    End Function

    ''' <summary>Launches, then StartProgram with the dialogs it opens answered in turn.</summary>
    Public Shared Function Start(ByVal ParamArray answers() As Action(Of Form)) As MainForm
        Dim mf As MainForm = Launch()
        Using d As New Dialogs(answers)
            Seen = d.Seen
            CallPrivate(mf, "StartProgram")
            Dialogs.Pump(300)
        End Using
        Return mf
    End Function

    ''' <summary>The first run's company details (or a client's), filled in and saved.</summary>
    Public Shared Function CompanyDetails(Optional ByVal name As String = "Acme Pty Ltd") As Action(Of Form)
        Return Dialogs.Fill(Sub(f)
                                Dim d As frmClientDetails = DirectCast(f, frmClientDetails)
                                d.ClientCompNameTextBox.Text = name
                                d.ClientCompNameShortTextBox.Text = "Acme"
                                d.SalutationTextBox.Text = "Ms"
                                d.FirstNameTextBox.Text = "Jane"
                                d.LastNameTextBox.Text = "Doe"
                                d.EmailTextBox.Text = "jane@acme.example"
                            End Sub, "OK")
    End Function

    ''' <summary>The New/Open dialog's New tab: a handbook of that name in the test's folder.</summary>
    Public Shared Function NewHandbook(ByVal name As String, Optional ByVal sample As Boolean = False) As Action(Of Form)
        Return Dialogs.Fill(Sub(f)
                                Dim d As frmNewOpen = DirectCast(f, frmNewOpen)
                                d.TabControl1.SelectedTab = d.NewTabPage
                                d.handbookNameTextBox.Text = name
                                d.destinationFolderTextBox.Text = Root
                                d.sampleTemplateCheckBox.Checked = sample
                            End Sub, "OK")
    End Function

    ''' <summary>The employee editor that a new handbook's empty employee database forces: one employee, chosen as created and modified by.</summary>
    Public Shared Function FirstEmployee() As Action(Of Form)
        Return Dialogs.Fill(Sub(f)
                                Dim d As EditEmployeesForm = DirectCast(f, EditEmployeesForm)
                                d.TreeControl1.SelectedNode = d.TreeControl1.Nodes(0)
                                d.addEmployeeButton.PerformClick()
                                d.firstNameTextBox.Text = "Ann"
                                d.lastNameTextBox.Text = "Smith"
                                d.emailAddressTextBox.Text = "ann@acme.example"
                                d.saveEmployeeButton.PerformClick()
                                d.ComboBox1.SelectedIndex = 0
                                d.ComboBox2.SelectedIndex = 0
                            End Sub, "OK")
    End Function

    ''' <summary>A first run that saves the company details and creates a new handbook.</summary>
    Public Shared Function StartWithNewHandbook(Optional ByVal name As String = "Staff Handbook", Optional ByVal sample As Boolean = False) As MainForm
        Dim mf As MainForm = Start(CompanyDetails(), AddressOf CloseUserGuide, NewHandbook(name, sample), FirstEmployee())
        PumpUntil(Function() mf.PMFile IsNot Nothing, 20000)
        Assert.IsNotNull(mf.PMFile, "no handbook opened; dialogs seen: " & String.Join(" | ", Seen))
        Return mf
    End Function

    ''' <summary>The user guide that a first run opens before the New/Open dialog.</summary>
    Public Shared Sub CloseUserGuide(ByVal f As Form)
        f.Close()
    End Sub

    ''' <summary>Closes every window the test opened, without the program's closing steps.</summary>
    Public Shared Sub Finish()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        ' Dialogs closed after ShowDialog (the user guide among them) are never disposed. The finalizer
        ' of such a dialog's WebBrowser switches Mono's browser engine off for every WebBrowser that
        ' has not used it yet, and the next test's main window would then throw when a dialog
        ' disables it: those finalizers run here.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Try
            If Root IsNot Nothing Then Directory.Delete(Root, True)
        Catch
        End Try
    End Sub

    Public Shared Function CallPrivate(ByVal target As Object, ByVal method As String, ByVal ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(target, args)
    End Function

    Public Shared Sub PumpUntil(ByVal done As Func(Of Boolean), ByVal milliseconds As Integer)
        Dim clock As Stopwatch = Stopwatch.StartNew()
        Do Until done() OrElse clock.ElapsedMilliseconds > milliseconds
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Runs the SQL on that database file through a connection of the program's clsDatabase, the
    ''' values filling its ? placeholders in turn; the rows it returns.
    ''' </summary>
    Public Shared Function Rows(ByVal file As String, ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
        Dim connection As Common.DbConnection = New clsDatabase(file, "ADMIN", "").Connection
        Dim command As Common.DbCommand = connection.CreateCommand()
        command.CommandText = sql
        For Each value As Object In values
            Dim parameter As Common.DbParameter = command.CreateParameter()
            parameter.Value = value
            command.Parameters.Add(parameter)
        Next
        Dim result As New DataTable
        connection.Open()
        Try
            Using reader As Common.DbDataReader = command.ExecuteReader()
                result.Load(reader)
            End Using
        Finally
            connection.Close()
        End Try
        Return result
    End Function

    ''' <summary>The first node, at any depth, with that text.</summary>
    Public Shared Function FindNode(ByVal nodes As NodeCollection, ByVal text As String) As Node
        For Each n As Node In nodes
            If n.Text = text Then Return n
            Dim deeper As Node = FindNode(n.Nodes, text)
            If deeper IsNot Nothing Then Return deeper
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Makes that file a script that notes the path it was started by; returns the file it notes
    ''' it in. Mono's Process.Start runs a program found at the target it is handed, so the script
    ''' shows what the program handed on.
    ''' </summary>
    Public Shared Function NotingScript(ByVal script As String) As String
        Dim noted As String = Path.Combine(Root, Guid.NewGuid().ToString("N") & ".noted")
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "printf '%s' ""$0"" > '" & noted & ".part' && mv '" & noted & ".part' '" & noted & "'" & vbLf)
        Process.Start("chmod", "+x """ & script & """").WaitForExit()
        Return noted
    End Function
End Class
