Imports System.IO
Imports System.Threading
Imports Microsoft.Win32
Imports System.Security.Principal
Imports System.Deployment.Application
Imports System.Reflection
Imports System.Security.Permissions
Imports Crownwood.DotNetMagic.Common
Imports Crownwood.DotNetMagic.Controls
Imports Crownwood.DotNetMagic.Docking
Imports Crownwood.DotNetMagic.Forms
Imports Crownwood.DotNetMagic.Menus
Imports SubSystems
Imports System.Data.OleDb
Imports BRADANOR_Product_Activation
Imports System.Runtime.InteropServices
Imports SubSystems.TE.tc
Imports SubSystems.TE.Tern

Partial Public Class MainForm
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    ''' <summary>
    ''' Lets an admin point the manual at an employee database chosen in MapEmployeeDatabaseForm,
    ''' and stamps it through EditEmployeesForm when it has no employees set. The current path and
    ''' file name are captured before the dialog, so a failed stamp can restore both _pmFile and
    ''' BradanorCommData to the previous database. On success the employee tree, the database copy
    ''' kept in the PM file and every policy's created-by and modified-by data are updated before
    ''' the tree is reopened.
    ''' </summary>
    Private Sub MapEmployeeDatabaseToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles MapEmployeeDatabaseToolStripMenuItem.Click
        ' Map out an employee database          
        Dim result As DialogResult
        Dim form2 As MapEmployeeDatabaseForm
        Dim editEmployeesForm As EditEmployeesForm
        Dim currEmpFilePath As String
        Dim currEmpFileName As String
        Dim searchedFogPOICAccessFile As String

        ' If the admin password is not valid
        ' then do not allow the database map
        If Not Me.isValidAdminPassword Then
            Exit Sub
        End If

        form2 = New MapEmployeeDatabaseForm()
        form2.MainForm = Me
        ' This snapshot is the only way back to the old database if stamping the new one fails
        ' below.
        currEmpFilePath = _pmFile.EmployeeDbFilePath
        currEmpFileName = _pmFile.EmployeeDbFileName
        result = form2.ShowDialog()
        If result = Windows.Forms.DialogResult.OK Then
            ' succeess

            ' Gather the new employee database path
            searchedFogPOICAccessFile = form2.ListView1.SelectedItems(0).Tag.ToString()
            ' The selected item's Tag must hold a full file path, which is split in two:
            ' C:\Data\staff.mdb becomes directory C:\Data and file name staff.mdb. An OK result
            ' must come with a selected item, or indexing the selection throws.
            _pmFile.EmployeeDbFilePath = Path.GetDirectoryName(searchedFogPOICAccessFile)
            _pmFile.EmployeeDbFileName = Path.GetFileName(searchedFogPOICAccessFile)
            ' Refresh BradanorCommData
            BradanorCommData = New BradanorCommonData(Path.GetDirectoryName(searchedFogPOICAccessFile), Path.GetFileName(searchedFogPOICAccessFile))

            ' Check if the employee database is already Stamped
            If Not BradanorCommData.CheckIfEmployeesAreSet() Then
                ' Employee database is not Stamped.  So, set employees.
                editEmployeesForm = New EditEmployeesForm
                editEmployeesForm.MainForm = Me
                ' Any result other than OK counts as failure and rolls the mapping back, so
                ' cancelling the stamp dialog leaves the previous database in place.
                If editEmployeesForm.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                    ' error getting new database Stamped, 
                    ' so set back the current database

                    _pmFile.EmployeeDbFilePath = currEmpFilePath
                    _pmFile.EmployeeDbFileName = currEmpFileName
                    ' Refresh BradanorCommData
                    BradanorCommData = New BradanorCommonData(currEmpFilePath,
                                                          currEmpFileName)
                    MessageBox.Show("Failed to map new employee database!" & vbCrLf & "Please, try it again.", ProdTitle,
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Exit Sub

                End If
            End If

            'When employee database is changed, employee list has to be updated
            'with povious employee database
            EmployeeTree.SyncBetweenEmployeeTreeAndPolicyTreeEmployeeTree(_pmFile.Database)
            ' Reached only when the new database was already stamped or stamping returned OK, so
            ' the PM file is updated from a database that has employees set.
            Me._pmFile.UpdateEmployeeDatabaseBinaryInPMFile()
            Me._pmFile.UpdateCreatedByModifiedByForAllPolicies()
            _policyTree.curPolicyTreeID = 0  ' refresh everything
            ' True is passed here and after a policy reset, while the replace, publish and
            ' policy-reference paths pass False.
            _policyTree.OpenSelectedTreeNode(True)

            MessageBox.Show("Succeeded in mapping new employee database!", ProdTitle,
                        MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If

    End Sub

    ''' <summary>
    ''' Saves the heading fields of the open policy whenever the policy number box loses focus,
    ''' passing False as the second argument.
    ''' </summary>
    Private Sub policyNoTextBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles policyNoTextBox.LostFocus
        _policyTree.SaveHeadingInfo(_policyTree.CurPolicyTreeID, False)
    End Sub

    ''' <summary>
    ''' Toggles author mode by setting the check state directly and ties the CustomiseAdmin menu
    ''' item's visibility to it, so the item is shown exactly while author mode is checked.
    ''' </summary>
    Private Sub authorModeToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles authorModeToolStripButton.Click
        If Me.authorModeToolStripButton.CheckState = CheckState.Checked Then
            Me.authorModeToolStripButton.CheckState = CheckState.Unchecked
            Me.CustomiseAdminToolStripMenuItem.Visible = False
        Else
            Me.authorModeToolStripButton.CheckState = CheckState.Checked
            Me.CustomiseAdminToolStripMenuItem.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Opens the resource RTF generation dialog modally with a reference back to this form; nothing
    ''' here inspects its result.
    ''' </summary>
    Private Sub GenerateResourceRtfFilesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles GenerateResourceRtfFilesToolStripMenuItem.Click
        ' Regenerate resource rtf files in resource.pmdata from picture folder contents
        Dim form1 As New GenerateResRtfFilesForm()

        form1.MainForm = Me
        form1.ShowDialog()
    End Sub

    ''' <summary>
    ''' One handler serves three menu items. After the user confirms, it replaces the selected
    ''' policy with a template file chosen in ResetPolicyForm, then reloads the tree node and
    ''' reports success or failure.
    ''' </summary>
    Private Sub ResetThePolicyToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ResetThePolicyToolStripMenuItem.Click, ResetThePolicyToolStripMenuItem2.Click, ResetThePolicyToolStripMenuItem1.Click
        ' Reset  the current policy to its template sample

        Dim msg As String = ""

        'If an evaluation version and evaluation period has expired then 
        'show the activation/purchase dialog/form
        If IsDemoVersion Then
            ' In demo builds the reset is never reached; starting Timer6 is the only effect here.
            Timer6.Enabled = True
            Exit Sub
        End If

        Try
            If TreeControl1.SelectedNode Is Nothing Then
                Exit Sub
            End If
            ' Only nodes whose NodeType text equals the Policy enum name, ignoring case, can be
            ' reset; other node types leave without a message.
            If String.Compare(Me._policyTree.CurTreeNodeInfo.NodeType, System.Enum.GetName(GetType(EnumNodeType), EnumNodeType.Policy), True) <> 0 Then
                Exit Sub
            End If

            msg = "This reset process will replace the current policy content with the default text in the resource section."
            msg &= vbCrLf & "Would you like to proceed?"
            If MessageBox.Show(msg, ProdTitle, MessageBoxButtons.YesNo,
                      MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                Dim frmReset As New ResetPolicyForm()
                frmReset.SelNodeText = Me.TreeControl1.SelectedNode.Text
                If frmReset.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' The dialog's selected tree node must carry a FileInfo in its Tag; any other
                    ' Tag makes the cast throw, and the Catch below shows that as an error.
                    If Not _policyTree.ResetPolicy(_policyTree.CurPolicyTreeID, CType(frmReset.TreeControl1.SelectedNode.Tag, FileInfo)) Then
                        msg = "Failed to reset the " & Terminology.Policy & "!"
                    Else
                        msg = "The " & Terminology.Policy & " has been reset successfully!"
                    End If

                    ' The tree is reloaded whether the reset succeeded or failed, so the editor
                    ' shows what is stored after the attempt.
                    _policyTree.CurPolicyTreeID = 0
                    _policyTree.OpenSelectedTreeNode(True)
                    MessageBox.Show(msg, ProdTitle,
                        MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message, "Error in ResetThePolicyToolStripMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub
    Private Sub Timer2_Tick(sender As System.Object, e As System.EventArgs) Handles Timer2.Tick

    End Sub
    Private Sub Timer3_Tick(sender As System.Object, e As System.EventArgs) Handles Timer3.Tick

    End Sub
    ''' <summary>
    ''' Stores the resource folder path in the encrypted settings INI under section Resources, key
    ''' Path, after the admin password check passes. The folder dialog starts at the stored path or,
    ''' when none is stored, at the Resources folder under the startup path, so a startup path of
    ''' C:\App opens at C:\App\Resources.
    ''' </summary>
    Private Sub MapResourceDirectoryToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles MapResourceDirectoryToolStripMenuItem.Click
        If Not Me.isValidAdminPassword Then
            Exit Sub
        End If

        ' Without the encrypted settings file there is nothing to decrypt, so the handler stops
        ' before creating any temporary copy.
        If Not File.Exists(Path.Combine(CommonAppDataProductDir, SettingsINIFileName)) Then
            MsgBox("File  is missing.")
            Exit Sub
        End If

        Dim tmpfn$ = ""
        Dim strResourcesDir As String = ""
        Dim guid As Guid
        Dim fbd As FolderBrowserDialog

        'Set and read the ini file
        guid = Guid.NewGuid()
        ' A fresh GUID gives the decrypted copy a unique name in Decrypted_FileDir, so it cannot
        ' collide with other temporary INI copies made the same way.
        tmpfn = guid.ToString()

        ' Nothing in this handler catches the decryption or encryption exceptions, so they leave
        ' the event handler.
        If clsCommonMod.DecryptFile(Path.Combine(CommonAppDataProductDir, SettingsINIFileName), Path.Combine(Decrypted_FileDir, tmpfn & ".ini")) = False Then
            Throw New Exception("File Decryption failed!")
        End If

        strResourcesDir = INIAcc.INIRead(Path.Combine(Decrypted_FileDir, tmpfn & ".ini"), "Resources", "Path", "")

        If strResourcesDir.Trim() = "" Then
            strResourcesDir = Application.StartupPath & "\Resources"
        End If

        Try
        fbd = New FolderBrowserDialog
        With fbd
            .Description = "Setting Resources directory"
            .SelectedPath = strResourcesDir
            .ShowNewFolderButton = False
            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' A blank selection keeps the previous path, which is still written back and
                ' re-encrypted.
                If .SelectedPath.Trim() <> "" Then
                    strResourcesDir = .SelectedPath.Trim()
                End If
                fbd = Nothing

                ' Save Resources path
                INIAcc.INIWrite(Path.Combine(Decrypted_FileDir, tmpfn & ".ini"), "Resources", "Path", strResourcesDir)

                ' Encrypt File
                If clsCommonMod.EncryptFile(Path.Combine(Decrypted_FileDir, tmpfn & ".ini"),
                                   Path.Combine(CommonAppDataProductDir, SettingsINIFileName)) = False Then
                    Throw New Exception("File Encryption failed!")
                End If
            End If
        End With
        Finally
            If File.Exists(Path.Combine(Decrypted_FileDir, tmpfn & ".ini")) Then
                Kill(Path.Combine(Decrypted_FileDir, tmpfn & ".ini"))
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Lets the Consultant and ConsultantAuthor editions change the admin password through
    ''' FrmChangePassword against the mapped employee database, opened under the ADMIN user name.
    ''' Other editions, and assemblies not named PMDotNET, get no response. Any exception ends the
    ''' handler with an error message.
    ''' </summary>
    Private Sub ChangeAdminPasswordToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ChangeAdminPasswordToolStripMenuItem.Click
        If Not My.Application.Info.AssemblyName = "PMDotNET" Then Exit Sub

        If (String.Compare(System.Enum.GetName(GetType(clsActivation.ProductEdition), _activationInst.MyProdInfo.CurProdEdition),
                        "Consultant", True) = 0) Or (String.Compare(System.Enum.GetName(GetType(clsActivation.ProductEdition), _activationInst.MyProdInfo.CurProdEdition),
                        "ConsultantAuthor", True) = 0) Then
            ' Change Admin Password

            Dim stEmployeeDbPath As String
            Dim oDB As clsDatabase
            Dim frm As FrmChangePassword


            stEmployeeDbPath = Path.Combine(_pmFile.EmployeeDbFilePath, _pmFile.EmployeeDbFileName)
            ' The database path is rebuilt from the directory and file name kept in _pmFile, the
            ' same pair that the employee database mapping updates.
            oDB = New clsDatabase(stEmployeeDbPath, "ADMIN", "")

            ' Check if mstUserID table exists
            Try
                Dim stAdminPwd As String = ""

                ' The mstUserID table is created on first use, before the password dialog receives
                ' the database.
                If oDB.CheckIfTableExists("mstUserID") = False Then
                    ' Create mstUserID table
                    Call CreateMstUserID()
                End If

                frm = New FrmChangePassword
                frm.oDB = oDB
                If frm.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                    frm = Nothing
                    oDB = Nothing
                    Exit Sub
                End If
                oDB = Nothing
                frm = Nothing
            Catch exc As Exception
                ' Report the error to the user
                MessageBox.Show(exc.Message, "Error in ChangeAdminPasswordToolStripMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End Try
        End If

    End Sub
''' <summary>
''' Returns True without prompting when the assembly name is not PMDotNET, or when the edition is
''' neither Consultant nor ConsultantAuthor. Otherwise it shows frmLogon against the employee
''' database and returns True only if that dialog returns OK. Any exception, including one from
''' creating mstUserID, returns False, so a failing database denies access, and callers exit their
''' handler on False.
''' </summary>
Private Function isValidAdminPassword() As boolean
    If Not My.Application.Info.AssemblyName = "PMDotNET" Then
        Return True
    End If

    ' The edition is turned into its enum name and compared ignoring case, so only the two
    ' consultant names trigger the check.
    If (String.Compare(System.Enum.GetName(GetType(clsActivation.ProductEdition), _activationInst.MyProdInfo.CurProdEdition), 
                       "Consultant", True) = 0) Or (String.Compare(System.Enum.GetName(GetType(clsActivation.ProductEdition), _activationInst.MyProdInfo.CurProdEdition), 
                       "ConsultantAuthor", True) = 0) Then
        ' Check admin password

        Dim stEmployeeDbPath As String
        Dim oDB As clsDatabase
        Dim frm As frmLogon

        stEmployeeDbPath = Path.Combine(_pmFile.EmployeeDbFilePath, _pmFile.EmployeeDbFileName)
        oDB = New clsDatabase(stEmployeeDbPath, "ADMIN", "")

        ' Check if mstUserID table exists
        Try
            Dim stAdminPwd As String = ""

            If oDB.CheckIfTableExists("mstUserID") = False Then
                ' Create mstUserID table
                Call CreateMstUserID()
            End If

            frm = New frmLogon
            frm.oDB = oDB
            If frm.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                frm = Nothing
                oDB = Nothing
                Return False
            End If
            oDB = Nothing
            frm = Nothing
            Return True    'allowed
        Catch exc As Exception
            Return False   'denied
        End Try
    End If    'end of Consultant and ConsultantAuthor product editions
    Return True
End Function 'isValidAdminPassword

    ''' <summary>
    ''' Inserts a hyperlink at the cursor from the description, target, style and colour entered in
    ''' FrmInputHyperlink. The editor's current field settings are read first, so only the link
    ''' style, double-click behaviour and colour change before they are written back.
    ''' </summary>
    Private Sub WebAddressLinkToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles WebAddressLinkToolStripMenuItem.Click
        If Tern1.ReadOnlyMode Then
            MessageBox.Show("This feature is not applicable in ReadOnly text.", ProdTitle,
                        MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        Dim frm As New FrmInputHyperlink
        Try
            Dim termFld As StrTerField
            termFld = New StrTerField
            Tern1.GetTerFields(termFld)

            If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' insert hyperlink here
                termFld.LinkStyle = frm.NumStyle.Value
                termFld.LinkDblClick = True
                'Use the tag
                termFld.LinkColor = CType(frm.txtColor.Tag, Color)
                Tern1.SetTerFields(termFld)
                ' Marks the policy body as style-modified before inserting, the same flag the
                ' edit-hyperlink handler sets.
                _policyTree.PolicyBodyTextStyleModified = True
                Dim retVal As Short = Tern1.TerInsertHyperlink(frm.txtDesc.Text.Trim(), frm.txtLink.Text.Trim(), 0, True)
                Tern1.TerSetLinkDblClick(True)
            End If


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Set Hyperlink")
        Finally
            frm = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Edits the hyperlink under the cursor, if there is one, and allows only its description and
    ''' target to change, since the style and colour controls are hidden. The target is updated
    ''' before the visible text, and double-click activation is switched on again afterwards.
    ''' </summary>
    Private Sub EditHyperlinkToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles EditHyperlinkToolStripMenuItem.Click
        If Tern1.ReadOnlyMode Then
            MessageBox.Show("This feature is not applicable in ReadOnly text.", ProdTitle,
                        MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        Dim desc As String = ""
        Dim link As String = ""
        Dim val1 As Integer = 0, val2 As Integer = 0
        Dim bln As Boolean = False
        Dim termFld As StrTerField
        termFld = New StrTerField

        Try
            Tern1.GetTerCursorPos(val1, val2)
            ' TerGetHypertextEx fills desc and link for the link at the cursor; when it returns
            ' False, nothing else happens.
            bln = Tern1.TerGetHypertextEx(desc, link, True)
            If bln Then
                Dim frm As FrmInputHyperlink
                frm = New FrmInputHyperlink
                With frm
                    .Text = "Edit Hyperlink"
                    .txtDesc.Text = desc
                    .txtLink.Text = link
                    .txtColor.BackColor = termFld.LinkColor
                    .txtColor.Tag = termFld.LinkColor
                    .NumStyle.Value = termFld.LinkStyle
                    .Label3.Visible = False
                    .Label4.Visible = False
                    .NumStyle.Visible = False
                    .txtColor.Visible = False
                    .btnSelectColor.Visible = False
                End With
                If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    _policyTree.PolicyBodyTextStyleModified = True
                    Tern1.TerUpdateHyperlinkCode(frm.txtLink.Text.Trim())
                    Tern1.TerUpdateHyperlinkText(frm.txtDesc.Text.Trim(), True)
                    Tern1.TerSetLinkDblClick(True)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Error in Edit Hyperlink")
        End Try

    End Sub

    ' activates the link in our text function
    Private Sub DoubleClickHyperLink(sender As Object, ByRef link As StrHyperlink) Handles _tern1.Hypertext
        ' Only http, https and mailto targets are opened, through the shell's default handler; any
        ' other code is ignored. link.used is set in every case, including when nothing was
        ' opened.
        Dim Link_Referenced As Uri = ToWebAddress(link.code)

        If Link_Referenced IsNot Nothing Then
            Process.Start(Link_Referenced.OriginalString)
        End If
        link.used = True
    End Sub

    Private Shared Function ToWebAddress(code As String) As Uri
        Dim target As Uri = Nothing
        Dim text As String = If(code, "").Trim()
        If text = "" Then Return Nothing

        If Uri.TryCreate(text, UriKind.Absolute, target) AndAlso IsWebScheme(target) Then
            Return target
        End If
        If Uri.TryCreate(Uri.UriSchemeHttp & Uri.SchemeDelimiter & text, UriKind.Absolute, target) AndAlso IsWebScheme(target) Then
            Return target
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Uri reports schemes in lowercase, so comparing with the lowercase scheme constants is
    ''' enough.
    ''' </summary>
    Private Shared Function IsWebScheme(target As Uri) As Boolean
        Return target.Scheme = Uri.UriSchemeHttp OrElse target.Scheme = Uri.UriSchemeHttps OrElse target.Scheme = Uri.UriSchemeMailto
    End Function


    ''' <summary>
    ''' Any dialog result other than Cancel rebuilds the policy tree, selects node -1 and reopens
    ''' the selection, passing False.
    ''' </summary>
    Private Sub SetPolicyRefToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SetPolicyRefToolStripMenuItem.Click
        Dim setPolicyRefForm As New FrmSetPolicyRef

        Try
            setPolicyRefForm.MainForm = Me

            If setPolicyRefForm.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                _policyTree.RefreshPolicyTree()
                _policyTree.SelectNode(-1)
                _policyTree.OpenSelectedTreeNode(False)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Error in Set Policy Ref")
        End Try

        setPolicyRefForm = Nothing
    End Sub

    ''' <summary>
    ''' Opens page setup for the editor hosted as the first control of MPanel. If that control is
    ''' not a Tern, TryCast yields Nothing and the Focus call throws, which the Catch reports. The
    ''' dialog opens only when the editor actually takes focus, and margins are hidden when the
    ''' editor's Tag is RTF.
    ''' </summary>
    Private Sub PageSetupToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PageSetupToolStripMenuItem.Click
        Dim rText As SubSystems.TE.Tern
        Dim form1 As New frmPageSetup
        Try
            rText = TryCast(MPanel.Controls.Item(0), SubSystems.TE.Tern)
            rText.Focus()
            If rText.Focused Then
                form1 = New frmPageSetup
                If rText.Tag = "RTF" Then
                    form1.HideMargins = True
                End If
                form1.MTern = rText
                form1.ShowDialog()
            End If
        Catch ex As Exception
            Dim txt As String = "Fail to execute page setup." & vbNewLine & ex.Message
            MsgBox(txt, MsgBoxStyle.Information, Nothing)
        End Try
        form1 = Nothing
    End Sub

    ''' <summary>
    ''' Shows ModifLog.rtf in frmEvalMsgBox as the modification history and reports any exception
    ''' from the dialog in a message box.
    ''' </summary>
    Private Sub ModificationHistoryToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ModificationHistoryToolStripMenuItem.Click

        Dim form1 As New frmEvalMsgBox
        Try
            form1.msgFile = "ModifLog.rtf"

            form1.MainForm = Me
            form1.ShowDialog(Me)


        Catch ex As Exception
            Dim txt As String = "Fail to display modification history." & vbNewLine & ex.Message
            MsgBox(txt, MsgBoxStyle.Information, Nothing)

        End Try
        form1 = Nothing
    End Sub

    ''' <summary>
    ''' Compacts the Recent Files section of the encrypted settings INI. Keys File 1 to File 5 are
    ''' read, entries naming files that no longer exist are dropped, and the remaining entries are
    ''' written back in their old order from File 1, with the other keys blanked. If File 1 and File
    ''' 3 exist but File 2 does not, the result is File 1 = old File 1, File 2 = old File 3, and
    ''' File 3 to File 5 empty. Nothing happens when the settings file is absent.
    ''' </summary>
    Private Sub VerifyRecentFile()
        Dim fn$
        'Read to array
        'Check if file exist
        Dim zin As New ListBox
        If File.Exists(CommonAppDataProductDir & "\" & SettingsINIFileName) Then

            Dim tmpfn$ = Guid.NewGuid.ToString

            If clsCommonMod.DecryptFile(CommonAppDataProductDir & "\" & SettingsINIFileName, Decrypted_FileDir & "\" & tmpfn & ".ini") = False Then
                Throw New Exception("File Decryption failed in routine 'VerifyRecentFile'.")
            End If

            For i As Integer = 1 To 5
                fn = INIAcc.INIRead(Decrypted_FileDir & "\" & tmpfn & ".ini", "Recent Files",
                                    "File " & i.ToString, "")
                If Not String.IsNullOrEmpty(fn) Then
                    If File.Exists(fn) Then zin.Items.Add(fn)
                End If
            Next i

            ' All five keys are rewritten, so values beyond the remaining count are cleared rather
            ' than left behind.
            For i As Integer = 1 To 5
                If i <= zin.Items.Count Then
                    fn = zin.Items(i - 1)
                Else
                    fn = ""
                End If
                INIAcc.INIWrite(Decrypted_FileDir & "\" & tmpfn & ".ini", "Recent Files", "File " & i.ToString, fn)
            Next i

            If clsCommonMod.EncryptFile(Decrypted_FileDir & "\" & tmpfn & ".ini", CommonAppDataProductDir & "\" & SettingsINIFileName) _
                       = False Then
                File.Delete(Decrypted_FileDir & "\" & tmpfn & ".ini")
                Throw New Exception("File Encryption failed in routine 'VerifyRecentFile'.")
            End If
            If File.Exists(Decrypted_FileDir & "\" & tmpfn & ".ini") Then
                Kill(Decrypted_FileDir & "\" & tmpfn & ".ini")
            End If


        End If
    End Sub

    ''' <summary>
    ''' Replaces every whole-word, case-sensitive match of the search box text with text asked for
    ''' in an InputBox, in each node the tree holds after the search runs. Cancelling the InputBox
    ''' gives an empty string, and entering only spaces gives a blank one; either stops the replace.
    ''' </summary>
    Private Sub btnReplace_Click(sender As System.Object, e As System.EventArgs) Handles btnReplace.Click
        Dim WordToReplace As String = ""
        If Me.searchWordTextBox.Text.Trim() = "" Then
            MsgBox("Please type word(s) that you want to be replaced.", MsgBoxStyle.Information)
            Exit Sub
        Else
            WordToReplace = InputBox("Replace [ " & Me.searchWordTextBox.Text().Trim() & " ] in list with:" & vbCrLf & "(Note: case sensitive)")
        End If

        If WordToReplace.Trim() = "" Then Exit Sub

        ' Find all
        Me.searchButton_Click(sender, e)

        ' The search handler runs first and the tree is then walked as it stands, so the replace
        ' covers exactly the nodes left in it.
        If Me.TreeControl1.Nodes.Count < 1 Then
            MsgBox("Not Found")
            Exit Sub
        End If

        ' loop thru all nodes and replace
        For Each nd As Node In Me.TreeControl1.Nodes
            ' Each top-level node is handed to ReplaceAll, which also walks its nested nodes.
            ReplaceAll(nd, WordToReplace)
        Next

    End Sub

    ''' <summary>
    ''' Visits a node's children before the node itself and opens each node in the editor to replace
    ''' matches in it. Each match is found with the search-only mask, then replaced by a second call
    ''' limited to the span that was found, and the node is saved after each successful replacement.
    ''' </summary>
    Private Sub ReplaceAll(nd As Node, ReplaceWith As String)
        For Each tNode As Node In nd.Nodes
            ReplaceAll(tNode, ReplaceWith)
        Next
        Dim tnInfo As PolicyTree.TNodeInfo = CType(nd.Tag, PolicyTree.TNodeInfo)

        ' Selecting and opening the node loads its text into the editor that _tern1 searches.
        Me.TreeControl1.SelectedNode = nd
        _policyTree.OpenSelectedTreeNode(False)

        ' DoEvents around and between fifteen sleeps of one clock tick (16 ms) lets the newly
        ' opened node's text load (PolicyTree's 100 ms timer) and repaint before the search starts.
        Application.DoEvents()   ' let it draw ' a li'l pause here
        For z = 1 To 15
            Thread.Sleep(16)
            Application.DoEvents()
        Next z
        Application.DoEvents()   ' let it draw

        Dim Mask, ResultPos As Integer
        Dim replaced As Boolean

        'Mask starts at 3 = Match whole word only and match case
        'adding 16 the bit to search backward and adding 32 the bit to search in selection only then Mask will be 51
        Mask = 3
        Mask = Mask + &H10 + &H20

        ResultPos = 0
        ' The loop ends when the search returns a negative position, and each search starts from
        ' the position of the previous match.
        While (ResultPos >= 0)
            ResultPos = _tern1.TerSearchReplace2(Me.searchWordTextBox.Text().Trim(), "", Mask, ResultPos, &H0)
            If ResultPos >= 0 Then
                replaced = False
                ' The span runs from the match start to the start plus the word length minus one,
                ' so a three-letter word found at 120 covers positions 120 to 122.
                replaced = _tern1.TerSearchReplace2(Me.searchWordTextBox.Text().Trim(), ReplaceWith, &H4, ResultPos, ResultPos + Me.searchWordTextBox.Text().Trim().Length() - 1)
                If replaced Then
                    _policyTree.SaveCurrentTreeNode(True, Nothing)
                End If
                ' The search runs backward, and from 0 it would start again at the end.
                If ResultPos = 0 Then Exit While
            End If
        End While
    End Sub


    Private Sub searchScopeComboBox_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles searchScopeComboBox.SelectedIndexChanged
    End Sub


    ''' <summary>
    ''' Runs the publish dialog. On OK it first runs the Close toolbar button's handler when rbSum
    ''' was chosen, then restores the normal window view. On any other result it repopulates the
    ''' style list when CompileHandbookForm reports edited styles and the first layout row has
    ''' height zero. In both cases the tree's current ID is cleared and the selected node reopened.
    ''' </summary>
    Private Sub PublishThePolicyToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PublishThePolicyToolStripMenuItem.Click
        Dim form1 As New FrmPublish
        Try
            form1.MainForm = Me
            If form1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                If form1.rbSum.Checked Then
                    CloseToolStripButton_Click(Nothing, Nothing)
                End If
                MainWinBackToNormalView(False)
            Else
                ' And evaluates both sides; the style list is refreshed only when both conditions
                ' hold.
                If CompileHandbookForm.isStyleEdited And TableLayoutPanel1.RowStyles(0).Height = 0 Then
                    PopulateStyleListToolStripComboBox()
                End If
            End If
            _policyTree.CurPolicyTreeId = 0
            _policyTree.OpenSelectedTreeNode(False)
        Catch ex As Exception
            MsgBox("Runtime error in frmPublish." & vbNewLine & ex.Message, MsgBoxStyle.Information)
        End Try

        form1 = Nothing
    End Sub

End Class
