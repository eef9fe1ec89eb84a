Imports System.IO

''' <summary>
''' Splash form that drives startup. Load shows the static text and starts the timer, and the timer
''' tick does all the initialization. The OK button is enabled only when the tick finishes, and it
''' either hands control to the main form or closes the splash after an error.
''' </summary>
Public NotInheritable Class SplashScreen
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    ''' <summary>
    ''' Declared WithEvents so its endall event reaches UpdateClient_endall; it stays Nothing unless
    ''' an update check runs.
    ''' </summary>
    Public WithEvents UpdateClient As clsOnlineUpdateClient

    Private _filePathArg As String
    ''' <summary>
    ''' Must be assigned through MForm before the timer fires, because the tick reads its activation
    ''' object first; a Nothing value ends in the error path.
    ''' </summary>
    Private _mForm As MainForm
    ''' <summary>
    ''' When set, the tick shows a restart notice after the update check and ends the process
    ''' instead of letting the user continue.
    ''' </summary>
    Private _gotToBeRerun As Boolean

    Public WriteOnly Property GotToBeRerun() As Boolean
        Set(ByVal value As Boolean)
            _gotToBeRerun = value
        End Set
    End Property

    Public WriteOnly Property MForm() As MainForm
        Set(ByVal value As MainForm)
            _mForm = value
        End Set
    End Property

    Public WriteOnly Property FilePathArg() As String
        Set(ByVal value As String)
            _filePathArg = value
        End Set
    End Property

    ''' <summary>
    ''' Closes the splash the same way the Close button does after a failed start.
    ''' </summary>
    Public Sub ExitProgram()
        Me.Close()
    End Sub
    Public Sub New()
        ' This call is required by the designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponents() call.
        Me.Style = CType(3, Crownwood.DotNetMagic.Common.VisualStyle)

    End Sub

    Private Sub SplashScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The file named by ProdSplashFName must exist in the Splash Screen folder under the
        ' startup path; Image.FromFile throws otherwise, and Load has no handler around it.
        PictureBox1.Image = Image.FromFile(Path.Combine(System.Windows.Forms.Application.StartupPath, "Splash Screen", ProdSplashFName))

        Copyright.Text = My.Application.Info.Copyright + vbCrLf _
            & "Unauthorized use of the software may result in prosecution." & vbCrLf & vbCrLf _
            & "Developed by BRADANOR Business Systems"

        ' Cleared and repainted at once so no placeholder text shows while the timer waits.
        ProgLabel.Text = String.Empty
        ProgLabel.Refresh()

        ' The heavy work runs on the first tick rather than in Load, so the form can appear and
        ' paint first; the tick disables the timer so the work runs only once.
        Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' Runs the startup steps in order: shared data folder, product info, Global.ini, captions,
    ''' update check and rerun notice. Any exception stops the remaining steps, turns the button
    ''' into Close and shows the message. Finally always enables the button, which is the only way
    ''' on to the main form.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            Dim activationInst As BRADANOR_Product_Activation.clsActivation
            Dim chars() As Char
            Dim daysBetween As Integer
            Dim toDoUpdateCheck As Boolean
            Dim MyProductTitle As String

            ' Stop the timer
            Timer1.Enabled = False

            ' A False result has already shown its own message box; throwing here skips the rest
            ' and switches the button to Close.
            If Not InitCommonApplicationData() Then
                Throw New Exception
            End If

            activationInst = _mForm.ActivationInst
            ' Err.Raise inside a Try throws, so this lands in the Catch like any other failure.
            If Not activationInst.InitializeProductInfo(ProgLabel) Then
                Err.Raise(400, , "Fail to get Product Info.")
            End If

            ' The startup copy must exist even when the shared copy already does. The shared copy
            ' is made only when absent and is never overwritten here, and settings are then read
            ' from the shared copy.
            If File.Exists(Application.StartupPath & "\Global.ini") Then
                If Not File.Exists(Path.Combine(CommonAppDataProductDir, "Global.ini")) Then
                    File.Copy(Path.Combine(Application.StartupPath, "Global.ini"), Path.Combine(CommonAppDataProductDir, "Global.ini"))
                End If

                GlobalINIInst = New clsGlobalINI(System.IO.Path.Combine(CommonAppDataProductDir, "Global.ini"))

                GlobalINIInst.GetSetAppInfoInINI()
            Else
                Err.Raise(400, , "File Global.ini is missing in " & Application.StartupPath)
            End If

            IsDemoVersion = activationInst.MyProdInfo.IsDemoVersion

            'Form Title
            MyProductTitle = My.Application.Info.Title
            _mForm.Text = MyProductTitle

            ' Non-demo copies stack the version characters vertically, so "12" becomes 1 and 2 on
            ' separate lines with no trailing line break. Demo copies leave the label empty and
            ' clear the Version caption.
            chars = activationInst.MyProdInfo.YearVersion.ToCharArray
            YearVersionLabel.Text = String.Empty

            If IsDemoVersion Then
                Label1.Text = ""
            Else
                For i As Integer = 0 To chars.Length - 1
                    If i < chars.Length - 1 Then
                        YearVersionLabel.Text &= chars(i) & vbCrLf
                    Else
                        YearVersionLabel.Text &= chars(i)
                    End If
                Next
            End If

            'Full Title
            ProdNameLabel.Text = MyProductTitle

            'Edition
            If String.Compare([Enum].GetName(GetType(BRADANOR_Product_Activation.clsActivation.ProductEdition), activationInst.MyProdInfo.CurProdEdition), "Professional", True) = 0 Then
                ' The enum name of the current edition is compared case-insensitively.
                ' Professional, Enterprise, Consultant and ConsultantAuthor each map to their own
                ' display text, and any other name leaves the text unchanged.
                EditionLabel.Text = "Professional Version"
            Else
                If String.Compare([Enum].GetName(GetType(BRADANOR_Product_Activation.clsActivation.ProductEdition), activationInst.MyProdInfo.CurProdEdition), "Enterprise", True) = 0 Then
                    EditionLabel.Text = "Professional Gold Version"
                Else
                    If String.Compare([Enum].GetName(GetType(BRADANOR_Product_Activation.clsActivation.ProductEdition), activationInst.MyProdInfo.CurProdEdition), "Consultant", True) = 0 Then
                        EditionLabel.Text = "Enterprise Version"
                    Else
                        If String.Compare([Enum].GetName(GetType(BRADANOR_Product_Activation.clsActivation.ProductEdition), activationInst.MyProdInfo.CurProdEdition), "ConsultantAuthor", True) = 0 Then
                            EditionLabel.Text = "Consultant Version"
                        End If
                    End If
                End If

            End If

            ' Appended after the edition text is chosen, so an evaluation copy reads, for example,
            ' "Professional Version - Evaluation".
            If IsDemoVersion Then
                EditionLabel.Text &= " - Evaluation"
            End If

            ProdNameLabel.Visible = True
            EditionLabel.Visible = True

            ProdNameLabel.Refresh()
            EditionLabel.Refresh()
            YearVersionLabel.Refresh()

            ' The time of day is dropped so that day counting works on calendar dates.
            Dim today As New Date(Now.Year, Now.Month, Now.Day)

            toDoUpdateCheck = False
            ' A Date equal to Nothing is Date.MinValue and counts as never checked. Otherwise the
            ' absolute day gap must exceed one: a check two days ago (gap 2) runs again,
            ' yesterday's check (gap 1) does not, and a stored date in the future counts the same
            ' way.
            If Date.Compare(activationInst.LastUpdateCheckDate, Nothing) = 0 Then
                toDoUpdateCheck = True
            Else
                daysBetween = Math.Abs(DateDiff(DateInterval.Day, today, activationInst.LastUpdateCheckDate))

                If daysBetween > 1 Then
                    toDoUpdateCheck = True
                End If
            End If

            If toDoUpdateCheck Then
                'Check for Updates
                UpdateClient = New clsOnlineUpdateClient

                ProgLabel.Text = " Checking for Updates..."
                ProgLabel.Refresh()

                ' The update client is asked with the product title, the edition code and the
                ' running assembly version; the user may still decline the update.
                If UpdateClient.UpdateExists(activationInst.MyProdInfo.ProductTitle, activationInst.MyProdInfo.EditionCode, My.Application.Info.Version.ToString) Then
                    If MessageBox.Show("Update is available for the product." & vbCrLf & "Would you like to update?", _
                                    activationInst.MyProdInfo.ProductTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information, _
                                    MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                        ProgLabel.Text = " Executing Updates..."
                        ProgLabel.Refresh()

                        ' If the client raises endall during this call, UpdateClient_endall ends
                        ' the process at once.
                        UpdateClient.ExecuteUpdate(My.Application.Info.AssemblyName, My.Application.Info.Version.ToString)
                    End If
                End If

                ' Recorded whether or not an update existed or was accepted, so the next check
                ' waits for the day gap again.
                UpdateClient.SetUpdateCheckDate(activationInst)
            End If

            ProgLabel.Visible = False

            ' End terminates the process right after the message, so the main form is never shown.
            If _gotToBeRerun Then
                Dim mStr As String = _
                    "The program just updated some program files." & vbCrLf _
                    & "It will automatically terminate after this message." & vbCrLf & vbCrLf _
                    & "Please, run the program again." & vbCrLf & vbCrLf _
                    & "Thank you."
                MessageBox.Show(mStr, activationInst.MyProdInfo.ProductTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End
            End If
        Catch ex As Exception
            ' OKButton_Click reads this text as a switch: anything other than OK closes the
            ' splash.
            OKButton.Text = "Close"
            MessageBox.Show(ex.Message, "Error in Timer1_Tick", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            OKButton.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the shared product folder already holds the same install GUID as the
    ''' startup folder, and copies the setup files first when it does not. Returns False, after
    ''' showing the message, when the startup GUID file is missing or blank or when any step throws.
    ''' </summary>
    Private Function InitCommonApplicationData() As Boolean
        Dim sr As StreamReader
        Dim installGuid As String = String.Empty
        Dim installGuidCommonAppData As String

        Try
            If File.Exists(System.IO.Path.Combine(Application.StartupPath, "InstallGuid.ini")) Then
                sr = New StreamReader(System.IO.Path.Combine(Application.StartupPath, "InstallGuid.ini"))
                installGuid = sr.ReadLine
                sr.Close()
                If installGuid IsNot Nothing Then
                    installGuid = installGuid.Trim
                End If
            End If

            ' Only the first line of each InstallGuid.ini is read and trimmed; a missing file and
            ' an empty line both give an empty value.
            If String.IsNullOrEmpty(installGuid) Then
                Return False
            End If

            installGuidCommonAppData = String.Empty
            If File.Exists(Path.Combine(CommonAppDataProductDir, "InstallGuid.ini")) Then
                Dim sr2 As StreamReader = New StreamReader(Path.Combine(CommonAppDataProductDir, "InstallGuid.ini"))
                installGuidCommonAppData = sr2.ReadLine
                sr2.Close()
                If installGuidCommonAppData IsNot Nothing Then
                    installGuidCommonAppData = installGuidCommonAppData.Trim
                End If
            End If

            If String.IsNullOrEmpty(installGuidCommonAppData) Then
                Call CopyAllNecessaryFilesToCommonAppDataFolder()
            Else
                ' The match ignores case; a missing, blank or different shared GUID triggers a
                ' full copy, which also writes the startup GUID file into the shared folder.
                If String.Compare(installGuid, installGuidCommonAppData, True) = 0 Then
                    Return True
                Else
                    Call CopyAllNecessaryFilesToCommonAppDataFolder()
                End If
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in InitCommonApplicationData", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Any missing source throws a message-less Exception, which InitCommonApplicationData catches
    ''' and reports. InstallGuid.ini, Rubbish.ini and both settings files are overwritten every
    ''' time. Global.ini and template files are copied only when absent, so existing shared copies
    ''' are kept.
    ''' </summary>
    Private Sub CopyAllNecessaryFilesToCommonAppDataFolder()
        Dim templateFile As String

        If Not Directory.Exists(CommonAppDataProductDir) Then
            Directory.CreateDirectory(CommonAppDataProductDir)
        End If

        If Not File.Exists(System.IO.Path.Combine(Application.StartupPath, "InstallGuid.ini")) Then
            Throw New Exception
        End If
        File.Copy(System.IO.Path.Combine(Application.StartupPath, "InstallGuid.ini"), Path.Combine(CommonAppDataProductDir, "InstallGuid.ini"), True)

        If Not File.Exists(System.IO.Path.Combine(Application.StartupPath, "Rubbish.ini")) Then
            Throw New Exception
        End If
        File.Copy(System.IO.Path.Combine(Application.StartupPath, "Rubbish.ini"), Path.Combine(CommonAppDataProductDir, "Rubbish.ini"), True)

        If Not File.Exists(System.IO.Path.Combine(Application.StartupPath, "Global.ini")) Then
            Throw New Exception
        End If
        If Not File.Exists(Path.Combine(CommonAppDataProductDir, "Global.ini")) Then
            File.Copy(Path.Combine(Application.StartupPath, "Global.ini"), Path.Combine(CommonAppDataProductDir, "Global.ini"), True)
        End If

        If Not File.Exists(System.IO.Path.Combine(Application.StartupPath, PSettingsINIFileName)) Then
            Throw New Exception
        End If
        File.Copy(System.IO.Path.Combine(Application.StartupPath, PSettingsINIFileName), Path.Combine(CommonAppDataProductDir, PSettingsINIFileName), True)

        If Not File.Exists(System.IO.Path.Combine(Application.StartupPath, SettingsINIFileName)) Then
            Throw New Exception
        End If
        File.Copy(System.IO.Path.Combine(Application.StartupPath, SettingsINIFileName), Path.Combine(CommonAppDataProductDir, SettingsINIFileName), True)

        If Not Directory.Exists(System.IO.Path.Combine(Application.StartupPath, "PM Template")) Then
            Throw New Exception
        End If
        If Not Directory.Exists(Path.Combine(CommonAppDataProductDir, "PM Template")) Then
            Directory.CreateDirectory(Path.Combine(CommonAppDataProductDir, "PM Template"))
        End If
        ' Only files whose extension equals ProdFileExt, ignoring case, are copied; other files in
        ' the template folder are skipped.
        For Each templateFile In Directory.GetFiles(System.IO.Path.Combine(Application.StartupPath, "PM Template"))
            If String.Compare(Path.GetExtension(templateFile), ProdFileExt, True) = 0 AndAlso (Not File.Exists(Path.Combine(CommonAppDataProductDir, "PM Template\" & Path.GetFileName(templateFile)))) Then
                File.Copy(templateFile, Path.Combine(CommonAppDataProductDir, "PM Template\" & Path.GetFileName(templateFile)), True)
            End If
        Next

        ' Created under CommonAppDataCompanyDir rather than the product folder; nothing is copied
        ' into it here.
        If Not Directory.Exists(System.IO.Path.Combine(CommonAppDataCompanyDir, "BRADANOR Common Data")) Then
            Directory.CreateDirectory(System.IO.Path.Combine(CommonAppDataCompanyDir, "BRADANOR Common Data"))
        End If
    End Sub

    ''' <summary>
    ''' Ends the whole process as soon as the update client raises endall.
    ''' </summary>
    Private Sub UpdateClient_endall() Handles UpdateClient.endall
        End
    End Sub

    ''' <summary>
    ''' The main form receives the file path argument and a reference to this splash. The splash is
    ''' hidden rather than closed, so it stays alive for the main form.
    ''' </summary>
    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        If OKButton.Text.ToUpper = "OK" Then
            _mForm.FilePathArg = _filePathArg
            _mForm.pForm = Me
            Me.Hide()
            _mForm.Show()
        Else
            Me.Close()
        End If
    End Sub
End Class
