Imports PMCommon

Imports System.IO

Imports System.Security.Cryptography

Imports tern.ProcessFlow
Imports BRADANOR_Product_Activation

Imports PMTranslator
Imports PasswordSetter
Imports word = Microsoft.Office.Interop.Word

Partial Public Class MainForm
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

#Region "Global Variables"

#End Region

#Region "Controls"

#End Region

#Region "Events"


    '#############################################
    ' Open the PM file.
    '#############################################
    Private Sub OpenPMFile(Optional ByVal isFromClientDetailsFormFinishedEventHandler As Boolean = False)
        ' Becomes True only after every step has succeeded. The Finally block checks it to decide
        ' whether to put the handbook name in the window title.
        Dim isPMOpened As Boolean = False
        ' Becomes True only when the employee editor closes with OK. It triggers the tree sync and
        ' the refresh of the embedded database copy further down.
        Dim isEmpDBUpdated As Boolean = False
        Try
            'Open File.
            If isFromClientDetailsFormFinishedEventHandler = False Then
                ' A call coming from the client-details finished handler skips this whole half,
                ' because _pmFile was already built by the earlier call that showed the dialog.
                ' That call resumes at the employee-database stage.
                _isPMFileOpened = False

                ' Commands are disabled and the placeholder panel is shown first. An early exit
                ' then leaves the window in a no-handbook state, and EnableMenusAndToolBarButtons
                ' is reached only on success.
                DisableMenusAndToolBarButtons()
                TmpPanel.Visible = True

                _dockingManager.HideAllContents()

                ProgressBarPanel.Visible = True
                ProgressBarPanel.Refresh()

                ' For a new handbook, a ready-made file is copied to the chosen path and then
                ' opened. It is never built from nothing.
                If _newOpenForm.IsNew Then
                    'Copy the template handbook over here, and then developed from this empty template.

                    ExecTranslator()

                    ' The copy overwrites any existing file at the target path, because the
                    ' overwrite argument is True.
                    If _newOpenForm.sampleTemplateCheckBox.Checked Then
                        File.Copy(_newOpenForm.PmSampleManualFilePath, _newOpenForm.pmFilePath, True)
                    Else
                        File.Copy(_newOpenForm.PmTemplateFilePath, _newOpenForm.pmFilePath, True)
                    End If


                    _pmFile = New PMFile(_newOpenForm.pmFilePath)

                    ' The flag makes InitHandbook run later in this method. Only the
                    ' sample-template choice sets it here.
                    If _newOpenForm.sampleTemplateCheckBox.Checked Then
                        _pmFile.HandbookNeedToBeInitialised = True

                        _pmFile.RemoveEvalShowField() 'This is for empty template only

                    End If


                    ' In the shared-employee edition, a new handbook must have client details
                    ' before it can go further. Any copied-in details are cleared first and the
                    ' dialog is shown modally.
                    If _activationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.WithSharedEmployee Then

                        Dim clientUserDetailsInst As New clsUserDetails

                        'Delete all client details if populated already.
                        clientUserDetailsInst.CheckClientDetailsAndDelete(_pmFile)

                        'Open up an Client Details Dialog.
                        _clientDetailsForm = New frmClientDetails
                        _clientDetailsForm.UsrType = frmClientDetails.UserType.Client
                        _clientDetailsForm.UserDetailsInst = clientUserDetailsInst
                        _clientDetailsForm.PMFile = _pmFile
                        _clientDetailsForm.IsFromFileNew = True
                        _clientDetailsForm.MainForm = Me

                        ' The salutation is made optional only when the running assembly has this
                        ' exact name.
                        If My.Application.Info.AssemblyName = "PMDotNET" Then
                            _clientDetailsForm.isOptionalSaluation = True
                        End If

                        _clientDetailsForm.ShowDialog()

                        ' Any result other than OK removes the freshly copied file and abandons
                        ' the open. The menus stay disabled, _isPMFileOpened stays False and
                        ' Finally hides the progress bar.
                        If _clientDetailsForm.FormDispType <> frmClientDetails.FormDisposeType.OK Then

                            'Delete the template handbook here
                            File.Delete(_newOpenForm.pmFilePath)

                            Exit Sub
                        Else
                            ProgressBarPanel.Refresh()
                        End If

                    End If


                Else
                    'Open existing one.

                    _pmFile = New PMFile(_newOpenForm.pmFilePath)

                    ' A legacy file goes through the conversion wizard. On success the handbook is
                    ' reopened from the converted path held in the wizard's TextBox1. That path is
                    ' also written back to _newOpenForm so that table creation and the
                    ' recent-files list use the new file. A failed or cancelled conversion exits.
                    If _pmFile.IsLegacyDatabase Then
                        Dim pmDbConvWizardFormInst As New PmDbConvWizardForm
                        pmDbConvWizardFormInst.MainForm = Me
                        pmDbConvWizardFormInst.ShowDialog()

                        ProgressBarPanel.Refresh()

                        If pmDbConvWizardFormInst.IsConvSuccessful = True Then
                            'Open the file.
                            _pmFile = New PMFile(pmDbConvWizardFormInst.TextBox1.Text)
                            _newOpenForm.pmFilePath = pmDbConvWizardFormInst.TextBox1.Text
                        Else
                            Exit Sub
                        End If
                    End If

                    'This is added in case the user borrow the temple handbook from other user who is only evaluating the product.
                    If IsDemoVersion = True Then
                        ' This runs only in a demo run and only when the eval field is not set to
                        ' True. In that case the field is stripped from the handbook.
                        If _pmFile.IsEvalShowFieldSetWithTrue = False Then
                            _pmFile.RemoveEvalShowField()
                        End If
                    End If
                End If

                'Check if all the database tables are defined
                _pmFile.CreateAllPMDatabaseTables(Path.GetFileNameWithoutExtension(_newOpenForm.pmFilePath), _newOpenForm.IsNew)

                'Store the "Recent Used File" list
                Dim RecentFilesListBox As ListBox = _newOpenForm.RecentFilesListBox()
                ' It records the path that is final at this point, which is the converted path
                ' after a legacy conversion.
                StoreRecentFileList(RecentFilesListBox, _newOpenForm.pmFilePath)


                ' For an existing handbook with no client details, the dialog is shown and this
                ' call ends. The open continues only when the ClientDetailsFormFinished handler
                ' calls OpenPMFile(True).
                If _activationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.WithSharedEmployee Then

                    'Check if clientDetails table exists
                    Dim clientUserDetailInst As New clsUserDetails

                    If clientUserDetailInst.ClientDetailsExist(_pmFile) = False Then

                        'Open up an Client Details Dialog.
                        _clientDetailsForm = New frmClientDetails
                        _clientDetailsForm.UsrType = frmClientDetails.UserType.Client
                        _clientDetailsForm.UserDetailsInst = clientUserDetailInst
                        ' This flag makes the finished handler resume the open instead of starting
                        ' the main program.
                        _clientDetailsForm.IsFromMainProgram = True

                        _clientDetailsForm.PMFile = _pmFile
                        _clientDetailsForm.MainForm = Me

                        _clientDetailsForm.ShowDialog()

                        ProgressBarPanel.Refresh()

                        ' This exits inside the Try block, so Finally still hides the progress
                        ' bar. The title and menus are handled by the resumed call.
                        Exit Sub

                    End If
                End If

            Else
                ' A resumed call only needs the progress bar again. _pmFile still holds the
                ' handbook from the earlier call.
                ProgressBarPanel.Visible = True
                ProgressBarPanel.Refresh()
            End If '<- If isFromClientDetailsFormFinishedEventHandler = False Then


            _viewCompliance = Nothing

            Dim empDbFileName As String = _pmFile.EmployeeDbFileName
            Dim empDbFilePath As String

            ' If no employee database is named, the handbook is pointed at the fixed common-data
            ' folder under CommonAppDataCompanyDir. A database there is then created or chosen.
            If String.IsNullOrEmpty(empDbFileName) Then

                _pmFile.EmployeeDbFilePath = Path.Combine(CommonAppDataCompanyDir, "BRADANOR Common Data")
                empDbFilePath = _pmFile.EmployeeDbFilePath

                Dim empDbFiles() As String = BradanorCommonData.GetEmpDbFiles(empDbFilePath)

                ' When the folder has no employee databases, one is created from the handbook path
                ' with no prompt. An empty returned name raises a bare exception, which the Catch
                ' below reports.
                If empDbFiles.GetLength(0) = 0 Then

                    Dim newEmpDbFileName As String = BradanorCommonData.CreateEmployeeDatabase(_pmFile.PmFilePath, empDbFilePath)

                    If String.IsNullOrEmpty(newEmpDbFileName) Then
                        Throw New Exception
                    Else
                        empDbFileName = newEmpDbFileName
                        _pmFile.EmployeeDbFileName = empDbFileName

                        ' This stores a copy of the database inside the handbook file. The restore
                        ' step below extracts that copy when the local file is missing.
                        _pmFile.UpdateEmployeeDatabaseBinaryInPMFile()
                    End If

                Else
                    ' When databases already exist, the user picks one or asks for a new one.
                    ' Cancelling drops the handbook and exits before any title change.
                    Dim frmChoose As New ChooseEmployeeDatabaseForm(empDbFilePath)
                    frmChoose.MainForm = Me

                    If frmChoose.ShowDialog() <> DialogResult.OK Then
                        _pmFile = Nothing
                        Exit Sub
                    End If

                    ProgressBarPanel.Refresh()

                    ' RadioButton1 means a new database is created, and RadioButton2 means the
                    ' database selected in the form is used. Either way the choice is recorded in
                    ' the handbook and the embedded copy is refreshed.
                    If frmChoose.RadioButton1.Checked = True Then

                        'Create new Employee Db 

                        Dim newEmpDbFileName As String = BradanorCommonData.CreateEmployeeDatabase(_pmFile.PmFilePath, empDbFilePath)

                        If String.IsNullOrEmpty(newEmpDbFileName) Then
                            Throw New Exception
                        Else
                            empDbFileName = newEmpDbFileName
                            _pmFile.EmployeeDbFileName = empDbFileName

                            _pmFile.UpdateEmployeeDatabaseBinaryInPMFile()
                        End If

                    ElseIf frmChoose.RadioButton2.Checked = True Then

                        'update the Emp Db 
                        empDbFileName = frmChoose.SelectedDbFileName
                        _pmFile.EmployeeDbFileName = empDbFileName

                        _pmFile.UpdateEmployeeDatabaseBinaryInPMFile()

                    End If

                End If
            Else

                empDbFilePath = _pmFile.EmployeeDbFilePath

                ' If the named database file is missing on disk, it is rebuilt from the copy
                ' embedded in the handbook. A missing directory is first reported and replaced by
                ' the default common-data folder.
                If BradanorCommonData.EmployeeDatabaseExists(empDbFilePath, empDbFileName) = False Then
                    'Copy the backuped file over from the PMFile... (from version 4.2.3, i.e. for Project documents and Library files)

                    If Directory.Exists(empDbFilePath) = False Then

                        Dim strME As String = "The directory below for the employee database (" & empDbFileName & ") does not exist!"
                        strME &= vbCrLf & "[" & empDbFilePath & "]"
                        strME &= vbCrLf & vbCrLf & "The program will automatically set it to the default directory for this employee database."

                        MessageBox.Show(strME, ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                        _pmFile.EmployeeDbFilePath = Path.Combine(CommonAppDataCompanyDir, "BRADANOR Common Data")
                        empDbFilePath = Path.Combine(CommonAppDataCompanyDir, "BRADANOR Common Data")

                    End If

                    ' A failed extraction aborts the open through the Catch below.
                    If _pmFile.ExtractEmployeeDatabaseFromPMFile(Path.Combine(empDbFilePath, empDbFileName)) = False Then
                        Throw New Exception
                    End If
                Else


                    'Check when it is updated last time
                    Dim lastUpdatedDate As Date = _pmFile.EmployeeDbLastUpdatedDate

                    ' A date left at its default value means no date was recorded, so no
                    ' comparison is made.
                    If lastUpdatedDate <> Nothing Then

                        Dim empDbFileInfo As New System.IO.FileInfo(Path.Combine(empDbFilePath, empDbFileName))
                        Dim lastModifiedDate As Date = empDbFileInfo.LastWriteTime

                        ' When the embedded copy is newer, the user chooses. Yes backs up the
                        ' local file and extracts the embedded copy over it. No keeps the local
                        ' file and overwrites the embedded copy with it.
                        If lastUpdatedDate > lastModifiedDate Then
                            'Display a prompt to ask if user wants to overwrite the database files with the latest one.

                            If Directory.Exists(Path.Combine(empDbFilePath, "BackUp")) = False Then
                                Directory.CreateDirectory(Path.Combine(empDbFilePath, "BackUp"))
                            End If

                            Dim message As String

                            message = "The employee database in your computer, which is associated with this handbook, is older than the backup copy that is saved in this database." & vbCrLf
                            message &= "Would you like to overwrite the database with the latest one?"

                            If MessageBox.Show(message, ProdTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                'Do a back-up first...
                                Dim backupFileName As String
                                ' Splits at the last dot. For example, "Staff.mdb" gives "Staff"
                                ' and "mdb", so the backup is named "Staff_bak.mdb_bak". A name
                                ' with no dot makes Substring throw, and the Catch below reports
                                ' that.
                                Dim fileNameWithoutExtension As String = empDbFileName.Substring(0, empDbFileName.LastIndexOf("."))
                                Dim extension As String = empDbFileName.Substring(empDbFileName.LastIndexOf(".") + 1)

                                backupFileName = fileNameWithoutExtension & "_bak." & extension & "_bak"

                                ' The backup is overwritten each time, so only one backup per
                                ' database name is kept in the BackUp folder.
                                File.Copy(Path.Combine(empDbFilePath, empDbFileName), Path.Combine(Path.Combine(empDbFilePath, "BackUp"), backupFileName), True)

                                If _pmFile.ExtractEmployeeDatabaseFromPMFile(Path.Combine(empDbFilePath, empDbFileName)) = False Then
                                    Throw New Exception
                                End If
                            Else
                                _pmFile.UpdateEmployeeDatabaseBinaryInPMFile()
                            End If


                        ElseIf lastUpdatedDate < lastModifiedDate Then
                            'Backup the database
                            _pmFile.UpdateEmployeeDatabaseBinaryInPMFile()
                        End If

                    End If


                End If


            End If

            ' This connects the shared data object to the database path and name settled by the
            ' branches above. Everything after this uses that database.
            BradanorCommData = New BradanorCommonData(empDbFilePath, empDbFileName)  'For only WithSharedEmployee version
            Dim frmEditEmp As EditEmployeesForm

            ' A database with no employees forces the employee editor. Cancelling drops the
            ' handbook and exits.
            If BradanorCommData.CheckIfEmployeesAreSet() = False Then

                frmEditEmp = New EditEmployeesForm
                frmEditEmp.MainForm = Me

                If frmEditEmp.ShowDialog() <> DialogResult.OK Then
                    _pmFile = Nothing
                    Exit Sub
                End If

                ProgressBarPanel.Refresh()

                isEmpDBUpdated = True
                ' After employees are entered, the handbook is marked so that InitHandbook runs
                ' below.
                _pmFile.HandbookNeedToBeInitialised = True

            End If


            ' Newly entered employees are copied into the policy tree's employee table. The
            ' embedded database copy is then refreshed so it includes the edits.
            If isEmpDBUpdated Then 'Update the PMTree

                'Sync the Policy Tree Employee Table against the Employee list database

                EmployeeTree.SyncBetweenEmployeeTreeAndPolicyTreeEmployeeTree(_pmFile.Database)
                _pmFile.UpdateEmployeeDatabaseBinaryInPMFile()

            End If


            'Initialise all the required data.
            If _pmFile.HandbookNeedToBeInitialised Then
                _pmFile.InitHandbook()
            End If

            ' The True argument makes the comparison ignore case, so a path that differs from the
            ' sample manual path only in letter case still counts as the sample.
            If String.Compare(_pmFile.PmFilePath, _newOpenForm.SampleManualPath, True) = 0 Then
                'Perform this here only for the "Sample Manual"
                _pmFile.InitSampleManual()
            End If

            ' These tables are cached into shared data tables only when they exist. Otherwise the
            ' cache keeps whatever it held before.
            If _pmFile.Database.CheckIfTableExists("ClientDetails") = True Then
                PMClientDetailsDtTable = _pmFile.Database.ExecuteReader("SELECT * FROM ClientDetails")
            End If


            If GlobalINIInst.GlobalINIDBInst.CheckIfTableExists("ConsultantDetails") = True Then
                GINIConsultantDetailsDtTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM ConsultantDetails")
            End If

            If GlobalINIInst.GlobalINIDBInst.CheckIfTableExists("CompanyDetails") = True Then
                GINICompanyDetailsDtTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM CompanyDetails")
            End If

            'Populate the style list.
            '############################################################################################################
            PopulateStyleListToolStripComboBox()
            '############################################################################################################


            _policyTree = New PolicyTree

            _policyTree.MainForm = Me

            'Show the tree view
            TabControl4.SelectedIndex = 0

            'Initialise the search area
            InitSearchArea()

            'Initialise the arrange by area
            InitArrangeByArea()

            'Populate the tree view
            BackToAllPolicyTree()

            'Enable actions
            EnableMenusAndToolBarButtons()

            MainWinBackToNormalView(True)

            'This is hack to invoke the width call for Verification tab
            TabControl1.SelectedIndex = 3
            TabControl1.SelectedIndex = 0


            ' These steps run only when nothing above threw an exception or exited early.
            _isPMFileOpened = True
            TmpPanel.Visible = False

            isPMOpened = True


        Catch ex As Exception
            ' Every failure, including the bare exceptions thrown above, ends here. The state
            ' flags keep the values set at the start, so _isPMFileOpened stays False and commands
            ' stay disabled.
            MessageBox.Show(ex.Message, "Error in OpenPMFile", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        Finally

            ' Finally also runs for every Exit Sub inside the Try block, so the progress bar never
            ' stays visible.
            ProgressBarPanel.Visible = False

            If isPMOpened Then
                ' The title gets " Evaluation" only in a demo run. The Standard edition shows just
                ' the file name, so D:\Books\Staff.hbk gives " [Staff]". Other editions show the
                ' full path.
                Me.Text = My.Application.Info.Title &
                IIf(_activationInst.MyProdInfo.IsDemoVersion, " Evaluation", "")

                If _activationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.Standard Then
                    Me.Text = Me.Text & " [" & Path.GetFileNameWithoutExtension(_pmFile.PmFilePath) & "]"
                Else
                    Me.Text = Me.Text & " [" & _pmFile.PmFilePath & "]"
                End If

            End If

        End Try

    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Initialise the search area.
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub InitSearchArea()
        ' Clears the search text and rebuilds the scope list. Index 0 is a title-only search, and
        ' index 1 uses the current terminology for full policy text.
        searchWordTextBox.Text = String.Empty

        With searchScopeComboBox
            .Items.Clear()

            .Items.Add("Title")
            .Items.Add("Full " & Terminology.Policy & " Text")

            .SelectedIndex = 0
        End With
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Initialise the arrange by area.
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub InitArrangeByArea()
        ' Rebuilds the fixed grouping choices and selects "--- All ---" at index 0.
        With arrangeByComboBox
            .Items.Clear()

            .Items.Add("--- All ---")
            .Items.Add("Whom To Apply")
            .Items.Add("Tags")
            .Items.Add("Created by")
            .Items.Add("Modified by")
            .Items.Add("Approved by")

            .SelectedIndex = 0
        End With
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Querry the style database in the PM file and populate the style list on the 
    ' Toolbar.
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub PopulateStyleListToolStripComboBox()

        Dim pmStyleDT As New DataTable
        Dim isPMStyleDTLoaded As Boolean = False

        Try
            ' The loaded style table is tried first. If reading it throws, the PageStyle table in
            ' the global settings database is read instead, ordered by ID. If that also fails, the
            ' four built-in names below are used.
            pmStyleDT = PageStyle.StyleDataTable

            isPMStyleDTLoaded = True

        Catch optionalEx As Exception
            Try
                'If this is the case it is the first time for this function to be called in this instance
                pmStyleDT = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM PageStyle ORDER BY PageStyleID ASC")
                isPMStyleDTLoaded = True
            Catch errEx As Exception

            End Try
        End Try

        Try
            Dim defSelectedItemCount As Integer

            If isPMStyleDTLoaded Then
                With styleListToolStripComboBox
                    .Items.Clear()

                    Dim i As Integer

                    For i = 0 To pmStyleDT.Rows.Count - 1
                        If CBool(pmStyleDT.Rows(i).Item("ByDefault")) Then
                            ' The last row flagged ByDefault wins, and index 0 is used when no row
                            ' is flagged. For flags F, T, T the index is 2. A null flag makes
                            ' CBool throw, and the Catch below reports it.
                            defSelectedItemCount = i
                        End If
                        .Items.Add(pmStyleDT.Rows(i).Item("PageStyleName").ToString)
                    Next

                    ' An empty style table leaves the combo empty, so this assignment throws and
                    ' the Catch below shows a message.
                    .SelectedIndex = defSelectedItemCount
                End With
            Else
                'populate the ready-made pages style

                With styleListToolStripComboBox
                    .Items.Clear()

                    .Items.Add("Normal")
                    .Items.Add("Contemporary")
                    .Items.Add("Elegant")
                    .Items.Add("Professional")

                    .SelectedIndex = 0
                End With

            End If

        Catch ex As Exception
            MsgBox("Runtime error in PopulateStyleListToolStripComboBox." & vbCrLf & ex.Message, MsgBoxStyle.Information)
        End Try

        ' This runs outside both Try blocks. If the combo has no selected item, SelectedItem is
        ' Nothing and the exception goes up to the caller, such as the Catch in OpenPMFile.
        _curPageStyle = styleListToolStripComboBox.SelectedItem.ToString
    End Sub


    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Apply all the terminologies to all the corresponding fields.
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub ApplyAllTerminologies()

        'Apply the terminologies for the Heading tab
        PopulateTabbedGroupsControl()


        'Main Menus
        NewToolStripMenuItem.Text = "&New " & Terminology.Handbook & "..."
        ' Every caption is rebuilt from Terminology, so this has to run again after the
        ' terminology changes for the new wording to appear.
        OpenToolStripMenuItem.Text = "&Open " & Terminology.Handbook & "..."
        PolicyVersionControlToolStripMenuItem.Text = Terminology.Policy & " Version Control..."
        PolicyLogToolStripMenuItem.Text = Terminology.Policy & " Log..."

        AddNewPolicyToolStripMenuItem.Text = "Add New " & Terminology.Policy
        AddNewPolicyToolStripMenuItem1.Text = "Add New " & Terminology.Policy
        AddNewPolicyToolStripMenuItem2.Text = "Add New " & Terminology.Policy

        AddNewHeadingToolStripMenuItem.Text = "Add New " & Terminology.Heading
        AddNewHeadingToolStripMenuItem1.Text = "Add New " & Terminology.Heading
        AddNewHeadingToolStripMenuItem2.Text = "Add New " & Terminology.Heading

        DeleteThePolicyToolStripMenuItem.Text = "Delete the " & Terminology.Policy
        DeleteThePolicyToolStripMenuItem1.Text = "Delete the " & Terminology.Policy
        DeleteThePolicyToolStripMenuItem2.Text = "Delete the " & Terminology.Policy

        DeleteTheHeadingToolStripMenuItem.Text = "Delete the " & Terminology.Heading
        DeleteTheHeadingToolStripMenuItem1.Text = "Delete the " & Terminology.Heading
        DeleteTheHeadingToolStripMenuItem2.Text = "Delete the " & Terminology.Heading

        ResetThePolicyToolStripMenuItem.Text = "Reset the " & Terminology.Policy & "..."
        ResetThePolicyToolStripMenuItem1.Text = "Reset the " & Terminology.Policy & "..."
        ResetThePolicyToolStripMenuItem2.Text = "Reset the " & Terminology.Policy & "..."

        policyToolStripSplitButton.Text = Terminology.Policy

        'Other toolbar items
        compileHandbookToolStripButton.Text = " Compile " & Terminology.Handbook & "..."

        'Information Tab
        Label4.Text = Terminology.Policy
        Label2.Text = Terminology.PolicyRef

        Label7.Text = Terminology.CreatedBy
        Label6.Text = Terminology.CreatedDate
        Label9.Text = Terminology.ModifiedBy
        Label8.Text = Terminology.ModifiedDate

        Label3.Text = Terminology.ApprovedBy
        Label5.Text = Terminology.Status

        ' This label is the only one given fixed text instead of terminology.
        Label10.Text = "Version"

        'Ribbon Bar
        ExportHandbookToolStripButton.Text = "Export " & Terminology.Handbook & "..."

    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Disable Menus and Toolbar buttons after quiting the Manual.  
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub DisableMenusAndToolBarButtons()
        'Disable
        SaveToolStripMenuItem.Enabled = False
        ' This hides the page-style combo and its two labels as well as disabling commands. The
        ' enable routine below does not show them again.
        SaveAsToolStripMenuItem.Enabled = False

        ExportImportToolStripMenuItem.Enabled = False

        PrintToolStripMenuItem.Enabled = False
        PrintPreviewToolStripMenuItem.Enabled = False
        EditToolStripMenuItem.Enabled = False

        PolicyToolStripMenuItem.Enabled = False
        InsertToolStripMenuItem.Enabled = False
        FormatToolStripMenuItem.Enabled = False
        ToolsToolStripMenuItem.Enabled = False
        quickStartToolStripButton.Enabled = False

        SaveToolStripButton.Enabled = False
        PrintToolStripButton.Enabled = False
        CutToolStripButton.Enabled = False
        CopyToolStripButton.Enabled = False
        PasteToolStripButton.Enabled = False

        compileHandbookToolStripButton.Enabled = False
        authorModeToolStripButton.Enabled = False

        goBackwardToolStripButton.Enabled = False
        policyToolStripSplitButton.Enabled = False
        goForwardToolStripButton.Enabled = False

        ToolStripLabel4.Visible = False
        styleListToolStripComboBox.Visible = False
        ToolStripLabel5.Visible = False
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Enable Menus and Toolbar buttons after a PM file is opened.
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub EnableMenusAndToolBarButtons()
        'Enable
        SaveToolStripMenuItem.Enabled = True
        ' This re-enables the same commands that DisableMenusAndToolBarButtons turned off.
        ' OpenPMFile calls it only after a handbook has fully loaded.
        SaveAsToolStripMenuItem.Enabled = True

        ExportImportToolStripMenuItem.Enabled = True

        PrintToolStripMenuItem.Enabled = True
        PrintPreviewToolStripMenuItem.Enabled = True
        EditToolStripMenuItem.Enabled = True

        PolicyToolStripMenuItem.Enabled = True
        InsertToolStripMenuItem.Enabled = True
        FormatToolStripMenuItem.Enabled = True
        ToolsToolStripMenuItem.Enabled = True
        quickStartToolStripButton.Enabled = True

        SaveToolStripButton.Enabled = True
        PrintToolStripButton.Enabled = True
        CutToolStripButton.Enabled = True
        CopyToolStripButton.Enabled = True
        PasteToolStripButton.Enabled = True

        compileHandbookToolStripButton.Enabled = True
        authorModeToolStripButton.Enabled = True

        goBackwardToolStripButton.Enabled = True
        policyToolStripSplitButton.Enabled = True
        goForwardToolStripButton.Enabled = True

    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Centralise the Group Box (So tha it is displayed on the centre of parent.)
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub CentralizeGroupBox1()
        ' Centres the group box in TabPage1. A 801 by 600 page with a 400 by 200 box gives (200,
        ' 200), because CInt rounds 200.5 to the even 200. A box larger than the page gets
        ' negative coordinates.
        GroupBox1.Location = New Point(CInt((TabPage1.Width - GroupBox1.Width) / 2), CInt((TabPage1.Height - GroupBox1.Height) / 2))
    End Sub


    Private Sub StoreRecentFileList(ByVal RecentFilesListBox As ListBox, ByVal LastAccFilePath As String)
        Try

            Dim fileIsInListAlready As Boolean
            Dim str As String

            'Check if the file being passed is within the program already
            Dim i As Integer

            ' Looks for an exact, case-sensitive match of the path among the listed entries.
            For i = 0 To RecentFilesListBox.Items.Count - 1
                str = CStr(RecentFilesListBox.Items.Item(i))
                If str = LastAccFilePath Then
                    fileIsInListAlready = True
                    Exit For
                End If
            Next

            ' An existing entry is removed so the path is not saved twice, since it is always
            ' written separately as File 1. Otherwise, when more than four entries exist, the last
            ' one is dropped. The list box itself is changed, and the new path is never added to
            ' it.
            If fileIsInListAlready = True Then
                'remove the item from the listbox
                RecentFilesListBox.Items.Remove(LastAccFilePath)

            Else
                If RecentFilesListBox.Items.Count > 4 Then
                    RecentFilesListBox.Items.RemoveAt(RecentFilesListBox.Items.Count - 1)
                End If
            End If

            ' The list is saved only when the encrypted settings file already exists. Without it
            ' nothing is written, but the list box has still been changed.
            If File.Exists(Path.Combine(CommonAppDataProductDir, SettingsINIFileName)) = True Then


                ' A GUID file name stops the decrypted temporary copy from clashing with another
                ' file in Decrypted_FileDir.
                Dim tempDecrypedSettingFile As String = Guid.NewGuid.ToString

                If clsCommonMod.DecryptFile(Path.Combine(CommonAppDataProductDir, SettingsINIFileName), Path.Combine(Decrypted_FileDir, tempDecrypedSettingFile & ".ini")) = False Then
                    Throw New Exception("File Decryption failed!")
                End If

                ' The new path is written as File 1, and the remaining entries follow as File 2,
                ' File 3 and so on. Five listed entries with a new path give one dropped entry,
                ' the new path as File 1 and four entries as File 2 to File 5.
                INIAcc.INIWrite(Path.Combine(Decrypted_FileDir, tempDecrypedSettingFile & ".ini"), "Recent Files", "File 1", LastAccFilePath)

                'populate the entire items to the file...

                For i = 0 To RecentFilesListBox.Items.Count - 1
                    INIAcc.INIWrite(Path.Combine(Decrypted_FileDir, tempDecrypedSettingFile & ".ini"), "Recent Files", "File " & (i + 2).ToString, CStr(RecentFilesListBox.Items.Item(i)))
                Next

                ' The edited temporary copy is encrypted back over the original settings file, and
                ' then deleted, also when this fails.
                If clsCommonMod.EncryptFile(Path.Combine(Decrypted_FileDir, tempDecrypedSettingFile & ".ini"), Path.Combine(CommonAppDataProductDir, SettingsINIFileName)) = False Then
                    File.Delete(Path.Combine(Decrypted_FileDir, tempDecrypedSettingFile & ".ini"))
                    Throw New Exception("File Encryption failed!")
                End If

                If File.Exists(Path.Combine(Decrypted_FileDir, tempDecrypedSettingFile & ".ini")) = True Then
                    Kill(Path.Combine(Decrypted_FileDir, tempDecrypedSettingFile & ".ini"))
                End If

            End If

        Catch ex As Exception
            ' Errors are only shown, not rethrown, so OpenPMFile carries on opening the handbook.
            MessageBox.Show(ex.Message, "Error in StoreRecentFileList", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    '############################################################################################
    ' Reveice the information whether user has set the information before closing the form.
    '############################################################################################
    Private Sub _clientDetailsForm_ClientDetailsFormFinished(ByVal formDispType As frmClientDetails.FormDisposeType) Handles _clientDetailsForm.ClientDetailsFormFinished

        ' Both OK and Close are handled the same way. IsFromMainProgram tells apart a dialog shown
        ' for a newly created handbook from one shown while opening an existing handbook.
        If formDispType = frmClientDetails.FormDisposeType.OK Or formDispType = frmClientDetails.FormDisposeType.Close Then

            If _clientDetailsForm.IsFromMainProgram = False Then 'This is when the document is being created - Meaning that this is from the New Form

                'If the user type is not set yet, the kickoff the main program.
                If _clientDetailsForm.UsrType <> frmClientDetails.UserType.Client Then
                    ' For the client user type set in the new-file branch, nothing happens here.
                    ' OpenPMFile then continues after its own ShowDialog call.
                    KickOffMainProgram()
                End If

            Else 'This is when the document is opened up from the normal Open selection. - This is when the document is not new with record 1 not being null

                'If user type is anything with Client, open up a Plan. 
                If _clientDetailsForm.UsrType = frmClientDetails.UserType.Client Then
                    ' This resumes the open at the employee-database stage, using the _pmFile kept
                    ' from the call that showed the dialog.
                    OpenPMFile(True)
                End If

            End If

        ElseIf formDispType = frmClientDetails.FormDisposeType.ProgramEnd Then
            End
        End If

    End Sub

    Private Sub _consultantDetailsForm_ConsultantDetailsFormFinished(ByVal formDispType As frmConsultantDetails.FormDisposeType) Handles _consultantDetailsForm.ConsultantDetailsFormFinished
        ' Only a dialog not opened from the main program starts the main program. ProgramEnd uses
        ' End, which stops the process at once without raising form closing events.
        If formDispType = frmConsultantDetails.FormDisposeType.OK Or formDispType = frmConsultantDetails.FormDisposeType.Close Then

            If _consultantDetailsForm.IsFromMainProgram = False Then 'This is when the document is being created - Meaning that this is from the New Form
                KickOffMainProgram()
            End If

        ElseIf formDispType = frmConsultantDetails.FormDisposeType.ProgramEnd Then
            End
        End If

    End Sub

#End Region


#Region "Properties"

#End Region


End Class
