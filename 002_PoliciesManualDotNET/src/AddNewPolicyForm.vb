Imports System.IO.Path
Imports SubSystems.TE
Imports SubSystems.BradanorCommDataTableObj
Imports MA.BradanorComm.DataAccess
Imports Word = Microsoft.Office.Interop.Word


''' <summary>
''' Wizard dialog that gathers a policy's header fields on page 0, the source of its text on page 1,
''' and, for step-by-step entry, description, purpose and scope on pages 2 to 4. The caller must set
''' MainForm before the form loads, show it modally, and on OK read DescriptionText, PurposeText,
''' ScopeText, SelectResourceForm, WhomToApply and TagsArrayList. Page changes go only through Next
''' and Back, and SelectionChanged sets the buttons for each page.
''' </summary>
Public Class AddNewPolicyForm

#Region " Properties and Variables"

    ''' <summary>
    ''' Set through the write-only MainForm property; Load, validation, merge fields and the child
    ''' dialogs all read it, so it must be assigned before Show or ShowDialog.
    ''' </summary>
    Private _mainForm As MainForm
    ''' <summary>
    ''' Replaced each time Select or From Library is pressed; page 1 enables OK only when this form
    ''' reports an end node as selected.
    ''' </summary>
    Private _selectResourceForm As SelectResourceForm
    Private _resourceFileName As String
    ''' <summary>
    ''' Filled only when OK is pressed. Purpose and scope stay Nothing unless step-by-step was
    ''' chosen, and description also stays Nothing for the resource-library choice.
    ''' </summary>
    Private _descriptionText, _purposeText As String, _scopeText As String
    ''' <summary>
    ''' Last created date that passed the "not later than modified date" check; the picker is reset
    ''' to this value when a later date is chosen.
    ''' </summary>
    Private _createdDate As DateTime
    ''' <summary>
    ''' _whomToApply starts as a one-item list holding the root employee node's ID. _tagsArrayList
    ''' stays Nothing until the tags dialog is confirmed.
    ''' </summary>
    Private _whomToApply, _tagsArrayList As ArrayList

    ''' <summary>
    ''' Tag IDs built from the tags dialog, or Nothing if that dialog was never confirmed.
    ''' </summary>
    Public ReadOnly Property TagsArrayList() As ArrayList
        Get
            Return _tagsArrayList
        End Get
    End Property


    ''' <summary>
    ''' Employee-tree IDs the policy applies to. Nothing when the tree has no root node.
    ''' </summary>
    Public ReadOnly Property WhomToApply() As ArrayList
        Get
            Return _whomToApply
        End Get
    End Property

    ''' <summary>
    ''' Holds the chosen library resource when the resource-library route ends with OK; the caller
    ''' reads the selection from here.
    ''' </summary>
    Public ReadOnly Property SelectResourceForm() As SelectResourceForm
        Get
            Return _selectResourceForm
        End Get
    End Property

    Public ReadOnly Property ResourceFileName() As String
        Get
            Return _resourceFileName
        End Get
    End Property

    ''' <summary>
    ''' Rich-text buffer of the description editor, or of the main form's temporary editor when the
    ''' text came from an RTF file.
    ''' </summary>
    Public ReadOnly Property DescriptionText() As String
        Get
            Return _descriptionText
        End Get
    End Property

    Public ReadOnly Property PurposeText() As String
        Get
            Return _purposeText
        End Get
    End Property

    Public ReadOnly Property ScopeText() As String
        Get
            Return _scopeText
        End Get
    End Property

    ''' <summary>
    ''' Must be set before the form loads, because Load calls PopulatePolicyRef, which dereferences
    ''' it.
    ''' </summary>
    Public WriteOnly Property MainForm() As MainForm
        Set(ByVal Value As MainForm)
            _mainForm = Value
        End Set
    End Property


#End Region

#Region "AddPolicy_Load"

    ''' <summary>
    ''' Relabels the page from Terminology, fills defaults from the databases and puts the wizard on
    ''' page 0. Any exception is shown in a message box, and the form still opens.
    ''' </summary>
    Private Sub AddPolicy_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' Every caption is built from Terminology, so the wording follows the product's
            ' configured terms and not the designer text.
            Me.Text = "Add New " + Terminology.Policy
            createdByTextBox.ReadOnly = True
            modifiedByTextBox.ReadOnly = True
            approvedByTextBox.ReadOnly = True


            Label1.Text = Terminology.Policy + " Title"
            Label2.Text = Terminology.PolicyRef
            Label3.Text = Terminology.CreatedBy
            Label7.Text = Terminology.CreatedDate
            Label5.Text = Terminology.ModifiedBy
            Label8.Text = Terminology.ModifiedDate
            Label4.Text = Terminology.ApprovedBy
            Label6.Text = Terminology.Status
            Label13.Text = Terminology.CreatedDate + " cannot be later than " + Terminology.ModifiedDate + "!"

            Label9.Text = "Select the " + Terminology.Policy + " text you would like to add to this " + _
                          Terminology.Policy + " from the chocies below"
            Label10.Text = "Please enter the " + Terminology.Description + " of the " + Terminology.Policy + "."
            Label11.Text = "Please enter the " + Terminology.Purpose + " of the " + Terminology.Policy + "."
            Label12.Text = "Please enter the " + Terminology.Scope + " of the " + Terminology.Policy + "."

            'Hide tabs at the beginning.
            TabControl1.HideTabsMode = Crownwood.DotNetMagic.Controls.HideTabsModes.HideAlways

            'This is a sort of hack - PageMode of Tern changes from true to false when a tab is
            'changed for the first time. This lights the bug in Tern. Therefore Page mode is 
            'initially turned to false. This is done by changing tabs at the beginning AddPolicy opens.
            TabControl1.SelectedIndex = 5
            ' Moving to index 0 raises SelectionChanged, and Case 0 there disables Back and labels
            ' Next; index 5 matches no case in that handler.
            TabControl1.SelectedIndex = 0

            'Take values from db for the following fields.
            PopulatePolicyRef()
            ' The three name boxes are read-only, so these database defaults can be changed only
            ' through the "..." employee pickers.
            PopulateCreatedByAndModifiedBy()
            Label13.Visible = False
            ' Uses the current culture's format; createdByDateTimePicker_TextChanged parses this
            ' text back with DateTime.Parse, which needs the same culture. The box is read-only,
            ' so the text stays parseable.
            modifiedDateTextBox.Text = Now.ToString
            modifiedDateTextBox.ReadOnly = True
            selectButton.Enabled = False
            browseButton.Enabled = False
            ' Makes step-by-step the default route, so page 1 shows Next unless the user picks an
            ' import option.
            stepByStepRadioButton.Checked = True
            ' Cleared so the file dialog opens with no file preselected.
            ' The Import buttons on pages 2 to 4 share this dialog and also set FileName.
            OpenFileDialog1.FileName = String.Empty

            ' Throws if the status table has fewer than two rows; the Try in Load catches it.
            InitStatusComboBox()
            ' May leave _whomToApply as Nothing; selectEmployeesButton_Click checks for that.
            InitWhomToApplyArrayList()
            ' Starts the timer that records the starting created date after Load has returned.
            Timer4.Enabled = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in AddPolicy_Load", MessageBoxButtons.OK, MessageBoxIcon.Error, _
                MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Seeds the target list with the employee tree's root, taken as the row whose parent ID is 0.
    ''' If several such rows exist, only the first is used.
    ''' </summary>
    Private Sub InitWhomToApplyArrayList()

        Dim sqlStr As String = "SELECT * FROM EmployeeTree WHERE PNodeID = 0"
        Dim dt As DataTable = BradanorCommData.EmpListDb.ExecuteReader(sqlStr)
        ' With no root row, _whomToApply stays Nothing and the employee selector is turned off.
        If dt.Rows.Count > 0 Then
            _whomToApply = New ArrayList
            _whomToApply.Add(dt.Rows(0).Item("EmployeeTreeID"))
        Else
            'There is no company root node! 
            'You will need to create the company root node before you can add any employees!
            selectEmployeesButton.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Lists the singular name of each status row in table order. Index 1, the second row, is
    ''' preselected as the default status.
    ''' </summary>
    Private Sub InitStatusComboBox()

        With statusComboBox
            .Items.Clear()
            Dim i As Integer
            For i = 0 To Status.StatusDataTable.Rows.Count - 1
                .Items.Add(Status.StatusDataTable.Rows.Item(i).Item("Singular").ToString)
            Next
            .SelectedIndex = 1
        End With
    End Sub

    ''' <summary>
    ''' The reference comes from the main form's policy tree; the textbox stays editable, so the
    ''' user may overwrite it.
    ''' </summary>
    Private Sub PopulatePolicyRef()
        policyNoTextBox.Text = _mainForm.PolicyTree.GetPolicyRef
    End Sub

    ''' <summary>
    ''' Fills the created, modified and approved names from the employee database; a failure shows a
    ''' message and leaves the boxes as they were.
    ''' </summary>
    Private Sub PopulateCreatedByAndModifiedBy()
        Try
            createdByTextBox.Text = EmployeeTree.GetCreatedBy(BradanorCommData.EmpListDb)
            modifiedByTextBox.Text = EmployeeTree.GetModifiedBy(BradanorCommData.EmpListDb)
            approvedByTextBox.Text = EmployeeTree.GetApprovedBy(BradanorCommData.EmpListDb)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateCreatedByAndModifiedBy", MessageBoxButtons.OK, MessageBoxIcon.Error, _
                MessageBoxDefaultButton.Button1)
        End Try
    End Sub
#End Region

#Region "Next and Back buttons"

    ''' <summary>
    ''' Drives the wizard forward. When the button reads "OK" it collects the text for the chosen
    ''' route and closes with OK; otherwise it validates page 0 and moves one page on from pages 0
    ''' to 3.
    ''' </summary>
    Private Sub nextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nextButton.Click
        Try
            ' The caption, not the page index, decides completion: SelectionChanged and the radio
            ' handlers set "OK" on page 1 for the import routes and on page 4 for step-by-step.
            ' After From Library, the caption is already "OK" on page 0; that case completes
            ' after the page-0 checks below.
            If nextButton.Text.ToUpper = "OK" AndAlso TabControl1.SelectedIndex <> 0 Then

                ' The resource-library route sets no text here; the caller takes the content from
                ' SelectResourceForm.
                If importFromFileRadioButton.Checked Then
                    ' browseButton_Click has already loaded the chosen RTF file into the main
                    ' form's temporary editor, so its buffer holds the imported text.
                    _descriptionText = _mainForm.TempTern.GetTerBuffer
                ElseIf stepByStepRadioButton.Checked Then
                    _descriptionText = descriptionTern.GetTerBuffer    'description
                    _purposeText = purposeTern.GetTerBuffer            'purpose
                    _scopeText = scopeTern.GetTerBuffer                'scope
                End If
                ' Setting DialogResult before Close lets ShowDialog in the caller return OK.
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
                Exit Sub
            End If

            ' Pages 0 to 3 advance by one. Page 4 always shows "OK" and is handled above. Any
            ' other case, such as index 5, does nothing.
            If TabControl1.SelectedIndex < 4 Then   'We're talking about the first tab (Page 0 to Page 3)

                'The following checks only apply to the first tab - we need to perform more validations.
                If TabControl1.SelectedIndex = 0 Then

                    'There will always be the policy title, createdBy, modifiedBy but we need to check if the user 
                    'has entered any text into the respective textBoxes.

                    If String.IsNullOrEmpty(policyTitleTextBox.Text.Trim) Then
                        ' Message and focus guide the user back to the empty field; a title of
                        ' spaces is also cleared, so the box is left truly empty.
                        MessageBox.Show("Please, type in " & Terminology.Policy & " Title field.", _mainForm.ProdTitle, MessageBoxButtons.OK, _
                        MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        policyTitleTextBox.Text = String.Empty
                        policyTitleTextBox.Focus()
                        Exit Sub
                    End If

                    ' The created-by and modified-by boxes are read-only, so they are blank only
                    ' if the database default was empty and no employee was picked.
                    If String.IsNullOrEmpty(createdByTextBox.Text.Trim) Then
                        MessageBox.Show("Please, type in " & Terminology.CreatedBy & " field.", _mainForm.ProdTitle, MessageBoxButtons.OK,
                        MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        createdByTextBox.Text = String.Empty
                        createdByTextBox.Focus()
                        Exit Sub
                    End If

                    If String.IsNullOrEmpty(modifiedByTextBox.Text.Trim) Then
                        MessageBox.Show("Please, type in " & Terminology.ModifiedBy & " field.", _mainForm.ProdTitle, MessageBoxButtons.OK,
                        MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        modifiedByTextBox.Text = String.Empty
                        modifiedByTextBox.Focus()
                        Exit Sub
                    End If

                    ' Duplicate check runs last, after the cheap empty-field checks; the trimmed
                    ' title is what gets compared.
                    If SameHeadingOrPolicyTitleExists(policyTitleTextBox.Text.Trim) Then
                        MessageBox.Show("The same name of " & Terminology.Heading & " or " & Terminology.Policy & " title already exists!", _mainForm.ProdTitle, _
                        MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        policyTitleTextBox.SelectAll()
                        policyTitleTextBox.Focus()
                        Exit Sub
                    End If

                    ' From Library sets "OK" on page 0, so the wizard completes once the checks pass.
                    If nextButton.Text.ToUpper = "OK" Then
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                        Me.Close()
                        Exit Sub
                    End If

                End If
                ' From page 1 with step-by-step this goes to page 2, and SelectionChanged then
                ' schedules the description template.
                TabControl1.SelectedIndex += 1

            Else
                ' Reached on an index of 4 or more while the caption is not "OK"; the click is
                ' ignored.
                Exit Sub
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in nextButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, _
                MessageBoxDefaultButton.Button1)
        End Try


    End Sub

    ''' <summary>
    ''' Returns True if any non-deleted PolicyTree row already has this exact name. Single quotes
    ''' are doubled before the name goes into the SQL literal, so O'Brien is sent as 'O''Brien'.
    ''' </summary>
    Private Function SameHeadingOrPolicyTitleExists(ByVal policyTitle As String) As Boolean
        Dim sqlStr As String
        sqlStr = "SELECT * FROM PolicyTree WHERE PolicyName = '" + policyTitle.Replace("'", "''") + "' AND Deleted = False"
        Dim dt As DataTable = _mainForm.PMFile.Database.ExecuteReader(sqlStr)

        ' Any matching row counts, no matter how many; zero rows means the title is free.
        If dt.Rows.Count > 0 Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Steps back one page; SelectionChanged then resets the buttons. Page 0 is the floor, and its
    ''' Back is disabled anyway.
    ''' </summary>
    Private Sub backButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles backButton.Click
        If TabControl1.SelectedIndex > 0 Then
            TabControl1.SelectedIndex -= 1
        End If
    End Sub

    ''' <summary>
    ''' The designer also gives this button DialogResult Cancel; this handler sets it again and
    ''' closes.
    ''' </summary>
    Private Sub cancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cancelButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sets Back, Next and the Next caption for the page just shown. On pages 2 to 4 it also sets
    ''' the editor zoom and starts that page's one-shot template timer.
    ''' </summary>
    Private Sub TabControl1_SelectionChanged(ByVal sender As Crownwood.DotNetMagic.Controls.TabControl, ByVal oldPage As Crownwood.DotNetMagic.Controls.TabPage, ByVal newPage As Crownwood.DotNetMagic.Controls.TabPage) Handles TabControl1.SelectionChanged

        Select Case TabControl1.SelectedIndex
            Case 0
                backButton.Enabled = False
                nextButton.Enabled = True
                nextButton.Text = "Next"

            ' Page 1: both import routes end the wizard here, so Next reads "OK" but is enabled
            ' only once a source exists. Step-by-step keeps "Next".
            Case 1
                backButton.Enabled = True
                If importFromResLibRadioButton.Checked Then
                    nextButton.Text = "OK"
                    ' No selector has been opened yet, so there is nothing to import.
                    If _selectResourceForm Is Nothing Then
                        nextButton.Enabled = False
                    Else
                        If _selectResourceForm.EndNodeSelected Then
                            nextButton.Enabled = True
                        Else
                            nextButton.Enabled = False
                        End If
                    End If

                ElseIf importFromFileRadioButton.Checked Then
                    nextButton.Text = "OK"
                    ' _resourceFileName is set only when browseButton loads a file into the
                    ' temporary editor.
                    If String.IsNullOrEmpty(_resourceFileName) Then
                        nextButton.Enabled = False
                    Else
                        nextButton.Enabled = True
                    End If

                ElseIf stepByStepRadioButton.Checked Then
                    nextButton.Enabled = True
                    nextButton.Text = "Next"
                End If

            ' Zoom is set on every visit. The template is loaded only on the first visit, because
            ' Timer1_Tick sets Timer1.Tag.
            Case 2
                descriptionTern.TerSetZoom(75)
                backButton.Enabled = True
                nextButton.Enabled = True
                nextButton.Text = "Next"
                ' A Tag of Nothing means the template has not been loaded, so revisiting the page
                ' keeps the user's edits.
                If Timer1.Tag Is Nothing Then
                    Timer1.Enabled = True
                End If

            Case 3
                purposeTern.TerSetZoom(75)
                backButton.Enabled = True
                nextButton.Enabled = True
                nextButton.Text = "Next"
                If Timer2.Tag Is Nothing Then
                    Timer2.Enabled = True
                End If

            ' Last step-by-step page, so Next turns into "OK" and nextButton_Click will collect
            ' all three editors.
            Case 4  'TabPage5
                scopeTern.TerSetZoom(75)
                backButton.Enabled = True
                nextButton.Enabled = True
                nextButton.Text = "OK"
                If Timer3.Tag Is Nothing Then
                    Timer3.Enabled = True
                End If
            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' Runs whenever this button's checked state flips, including when it is cleared, because it
    ''' does not read Checked. Next stays off until a resource is chosen.
    ''' </summary>
    Private Sub importFromResLibRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles importFromResLibRadioButton.CheckedChanged
        selectButton.Enabled = True
        browseButton.Enabled = False
        nextButton.Enabled = False
        nextButton.Text = "OK"
    End Sub

    Private Sub importFromFileRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles importFromFileRadioButton.CheckedChanged
        selectButton.Enabled = False
        browseButton.Enabled = True
        nextButton.Enabled = False
        nextButton.Text = "OK"
    End Sub

    Private Sub stepByStepRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles stepByStepRadioButton.CheckedChanged
        selectButton.Enabled = False
        browseButton.Enabled = False
        nextButton.Enabled = True
        nextButton.Text = "Next"
    End Sub

#End Region

#Region "Constructor"
    ''' <summary>
    ''' The editor licence key is registered before InitializeComponent, so it is in place when the
    ''' three Tern controls are constructed.
    ''' </summary>
    Public Sub New()

        ' This call is required by the InitializeComponent.
        Tern.TerSetLicenseKey("YOUR-TERN-LICENSE-KEY")

        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
#End Region

#Region "Tern Events"

    ''' <summary>
    ''' Supplies values for merge fields when TerMergeFields runs on the description template.
    ''' Returning True marks the field as handled; False leaves it unmerged.
    ''' </summary>
    Private Function descriptionTern_MergeData(ByVal Sender As Object, ByVal name As String, ByRef data As String) As Boolean Handles descriptionTern.MergeData

        ' The title is read when the merge runs, on the first visit to page 2, so later edits to
        ' the title do not reach the already merged text.
        If name.ToUpper = "POLICY" Then
            data = policyTitleTextBox.Text.Trim
            Return True
        End If

        ' Case-insensitive match, like the POLICY check above, which upper-cases the name.
        If String.Compare(name, "ClientCompanyName", True) = 0 Then
            ' The product edition picks which company table supplies the name; both read
            ' BusiEntityName from their first row, so the chosen table must hold at least one row.
            If _mainForm.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.Pro Then
                data = CStr(PMClientDetailsDtTable.Rows(0).Item("BusiEntityName"))
            Else
                data = CStr(GINICompanyDetailsDtTable.Rows(0).Item("BusiEntityName"))
            End If
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Same POLICY merge as the description editor; the purpose template answers no other field.
    ''' </summary>
    Private Function purposeTern_MergeData(ByVal Sender As Object, ByVal name As String, ByRef data As String) As Boolean Handles purposeTern.MergeData
        If name.ToUpper = "POLICY" Then
            data = policyTitleTextBox.Text.Trim
            Return True
        End If
        Return False
    End Function
    Private Function scopeTern_MergeData(ByVal Sender As Object, ByVal name As String, ByRef data As String) As Boolean Handles scopeTern.MergeData
        If name.ToUpper = "POLICY" Then
            data = policyTitleTextBox.Text.Trim
            Return True
        End If
        Return False
    End Function

#End Region

#Region "Buttons - Import/Insert/Font Settings and Select/Browse"

    ''' <summary>
    ''' Loads the chosen RTF file into the main form's temporary editor, where nextButton_Click
    ''' later reads it. Cancelling leaves FileName empty and Next unchanged.
    ''' </summary>
    Private Sub browseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles browseButton.Click

        OpenFileDialog1.FileName = String.Empty
        OpenFileDialog1.Filter = "Rich Text Format (*.rtf)|*.rtf"
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Reading happens at browse time, so a file changed after this point is not reread on
            ' OK.
            _mainForm.TempTern.ReadTerFile(OpenFileDialog1.FileName)
            _resourceFileName = OpenFileDialog1.FileName
            nextButton.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' A fresh selector is created on each press, so an earlier selection is dropped. Next is
    ''' enabled on OK without checking EndNodeSelected, which SelectionChanged checks only when page
    ''' 1 is shown again.
    ''' </summary>
    Private Sub selectButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles selectButton.Click

        _selectResourceForm = New SelectResourceForm
        _selectResourceForm.ActivationInst = _mainForm.ActivationInst
        If _selectResourceForm.ShowDialog = Windows.Forms.DialogResult.OK Then
            nextButton.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Yes replaces the editor's content with the file, No inserts it at the cursor, and Cancel or
    ''' closing the box does nothing.
    ''' </summary>
    Private Sub importDescriptionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles importDescriptionButton.Click
        OpenFileDialog1.FileName = String.Empty
        OpenFileDialog1.Filter = "Rich Text Format (*.rtf)|*.rtf"
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Select Case MessageBox.Show("Click Yes if you would like to replace the current text or click No to append at the current cursor position.", _mainForm.ProdTitle, _
                                        MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                Case Windows.Forms.DialogResult.Yes
                    descriptionTern.ReadTerFile(OpenFileDialog1.FileName)

                Case Windows.Forms.DialogResult.No
                    ' The -1, -1 arguments go with the "current cursor position" wording of the
                    ' prompt above.
                    descriptionTern.TerInsertRtfFile(OpenFileDialog1.FileName, -1, -1, True)

            End Select
        End If
    End Sub

    Private Sub importPurposeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles importPurposeButton.Click
        OpenFileDialog1.FileName = String.Empty
        OpenFileDialog1.Filter = "Rich Text Format (*.rtf)|*.rtf"
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Select Case MessageBox.Show("Click Yes if you would like to replace the current text or click No to append at the current cursor position.", _mainForm.ProdTitle, _
                                        MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                Case Windows.Forms.DialogResult.Yes
                    purposeTern.ReadTerFile(OpenFileDialog1.FileName)

                Case Windows.Forms.DialogResult.No
                    purposeTern.TerInsertRtfFile(OpenFileDialog1.FileName, -1, -1, True)

            End Select
        End If
    End Sub

    Private Sub importScopeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles importScopeButton.Click
        OpenFileDialog1.FileName = String.Empty
        OpenFileDialog1.Filter = "Rich Text Format (*.rtf)|*.rtf"
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Select Case MessageBox.Show("Click Yes if you would like to replace the current text or click No to append at the current cursor position.", _mainForm.ProdTitle, _
                                        MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                Case Windows.Forms.DialogResult.Yes
                    scopeTern.ReadTerFile(OpenFileDialog1.FileName)

                Case Windows.Forms.DialogResult.No
                    scopeTern.TerInsertRtfFile(OpenFileDialog1.FileName, -1, -1, True)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Runs once, on the first tick after page 2 is shown, so the template loads into an editor
    ''' that is already visible. Setting Tag first keeps SelectionChanged from restarting the timer
    ''' even if loading fails.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        Timer1.Tag = "executed"
        ' The template must exist in a Template Files folder beside the executable.
        descriptionTern.ReadTerFile(Application.StartupPath + "\Template Files\DescriptionAutoText.rtf")
        ' Raises descriptionTern_MergeData for each merge field in the template, filling in the
        ' policy title and company name.
        descriptionTern.TerMergeFields("MergeFields", "MergeData", True)

        ' Remove the blank line left at the end of TERA section
        '
        descriptionTern.SetTerCursorPos(-1, 0, True)
        Dim iRow As Integer, iCol As Integer
        ' Row of the last line, so the test below looks at the document's final line.
        descriptionTern.GetTerCursorPos(iRow, iCol)
        Dim piLineData() As Integer
        Dim line As String
        descriptionTern.TerGetLine(iRow, line, piLineData)
        ' A final line of more than one character, such as "End." (length 4), gets a line break
        ' and a Chr(0) appended. An empty or one-character line is left as is.
        If (line.Length > 1) Then  ' check if add line
            descriptionTern.InsertTerText(vbCrLf & Chr(0), True)
        End If
        ' Goes to the start, selects the paragraph there, then returns to the end, so typing
        ' continues after the template text.
        descriptionTern.SetTerCursorPos(0, 0, True)
        descriptionTern.TerSelectParaText(True)
        descriptionTern.SetTerCursorPos(-1, 0, True)
        'enable the edit control

        descriptionTern.Focus()
    End Sub

    ''' <summary>
    ''' Same one-shot template load as Timer1_Tick, for the purpose editor on page 3, using
    ''' PurposeAutoText.rtf.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick

        Timer2.Enabled = False
        Timer2.Tag = "executed"
        purposeTern.ReadTerFile(Application.StartupPath + "\Template Files\PurposeAutoText.rtf")
        purposeTern.TerMergeFields("MergeFields", "MergeData", True)

        ' Remove the blank line left at the end of TERA section
        purposeTern.SetTerCursorPos(-1, 0, True)
        Dim iRow As Integer, iCol As Integer
        purposeTern.GetTerCursorPos(iRow, iCol)
        Dim piLineData() As Integer
        Dim line As String
        purposeTern.TerGetLine(iRow, line, piLineData)
        If (line.Length > 1) Then  ' check if add line
            purposeTern.InsertTerText(vbCrLf & Chr(0), True)
        End If
        purposeTern.SetTerCursorPos(0, 0, True)
        purposeTern.TerSelectParaText(True)
        purposeTern.SetTerCursorPos(-1, 0, True)
        'enable the edit control
        purposeTern.Focus()
    End Sub

    ''' <summary>
    ''' Same one-shot template load as Timer1_Tick, for the scope editor on page 4, using
    ''' ScopeAutoText.rtf.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick

        Timer3.Enabled = False
        Timer3.Tag = "executed"
        scopeTern.ReadTerFile(Application.StartupPath + "\Template Files\ScopeAutoText.rtf")
        scopeTern.TerMergeFields("MergeFields", "MergeData", True)

        ' Remove the blank line left at the end of TERA section
        '
        scopeTern.SetTerCursorPos(-1, 0, True)
        Dim iRow As Integer, iCol As Integer
        scopeTern.GetTerCursorPos(iRow, iCol)
        Dim piLineData() As Integer
        Dim line As String
        scopeTern.TerGetLine(iRow, line, piLineData)
        If (line.Length > 1) Then  ' check if add line
            scopeTern.InsertTerText(vbCrLf & Chr(0), True)
        End If
        scopeTern.SetTerCursorPos(0, 0, True)
        scopeTern.TerSelectParaText(True)
        scopeTern.SetTerCursorPos(-1, 0, True)
        'enable the edit control

        scopeTern.Focus()

    End Sub

    ''' <summary>
    ''' Sends command 630 to the description editor; the purpose and scope buttons send the same
    ''' command to their editors.
    ''' </summary>
    Private Sub pasteDescriptionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pasteDescriptionButton.Click
        descriptionTern.TerCommand(630)
    End Sub

    Private Sub pastePurposeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pastePurposeButton.Click
        purposeTern.TerCommand(630)
    End Sub

    Private Sub pasteScopeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pasteScopeButton.Click
        scopeTern.TerCommand(630)

    End Sub

    ''' <summary>
    ''' Applies the font chosen in the shared FontDialog to the selected text; the dialog keeps its
    ''' last choice between the three pages.
    ''' </summary>
    Private Sub fontSettingsDescriptionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fontSettingsDescriptionButton.Click

        If FontDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            With Me.FontDialog1
                'applies to the selected text
                descriptionTern.SetTerFont(.Font.Name, True)
                ' CInt rounds fractional sizes to the nearest even integer on a tie: 10.5 becomes
                ' 10 and 11.5 becomes 12.
                descriptionTern.SetTerPointSize(CInt(.Font.Size), True)
                ' All four style flags are cleared first, then each is set again from the dialog
                ' font: 2 follows Bold, 4 Italic, 1 Underline and 8 Strikeout.
                descriptionTern.SetTerCharStyle(2, False, True)
                descriptionTern.SetTerCharStyle(4, False, True)
                descriptionTern.SetTerCharStyle(1, False, True)
                descriptionTern.SetTerCharStyle(8, False, True)
                If .Font.Bold Then      'styles
                    descriptionTern.SetTerCharStyle(2, True, True)
                Else
                    descriptionTern.SetTerCharStyle(2, False, True)
                End If

                If .Font.Italic Then
                    descriptionTern.SetTerCharStyle(4, True, True)
                Else
                    descriptionTern.SetTerCharStyle(4, False, True)
                End If

                If .Font.Underline Then
                    descriptionTern.SetTerCharStyle(1, True, True)
                Else
                    descriptionTern.SetTerCharStyle(1, False, True)
                End If
                If .Font.Strikeout Then
                    descriptionTern.SetTerCharStyle(8, True, True)
                Else
                    descriptionTern.SetTerCharStyle(8, False, True)
                End If
                ' Colour is taken from the dialog's Color property and applied to the selection.
                descriptionTern.SetTerColor(.Color, True)   'set the color.
            End With
        End If

    End Sub

    ''' <summary>
    ''' Same font, style and colour steps as the description button, applied to the purpose editor's
    ''' selection.
    ''' </summary>
    Private Sub fontSettingsPurposeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fontSettingsPurposeButton.Click

        If FontDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            With Me.FontDialog1
                'applies to the selected text
                purposeTern.SetTerFont(.Font.Name, True)
                purposeTern.SetTerPointSize(CInt(.Font.Size), True)
                purposeTern.SetTerCharStyle(2, False, True)
                purposeTern.SetTerCharStyle(4, False, True)
                purposeTern.SetTerCharStyle(1, False, True)
                purposeTern.SetTerCharStyle(8, False, True)
                If .Font.Bold Then      'styles
                    purposeTern.SetTerCharStyle(2, True, True)
                Else
                    purposeTern.SetTerCharStyle(2, False, True)
                End If

                If .Font.Italic Then
                    purposeTern.SetTerCharStyle(4, True, True)
                Else
                    purposeTern.SetTerCharStyle(4, False, True)
                End If

                If .Font.Underline Then
                    purposeTern.SetTerCharStyle(1, True, True)
                Else
                    purposeTern.SetTerCharStyle(1, False, True)
                End If
                If .Font.Strikeout Then
                    purposeTern.SetTerCharStyle(8, True, True)
                Else
                    purposeTern.SetTerCharStyle(8, False, True)
                End If
                purposeTern.SetTerColor(.Color, True)   'set the color.
            End With
        End If

    End Sub

    ''' <summary>
    ''' Same font, style and colour steps as the description button, applied to the scope editor's
    ''' selection.
    ''' </summary>
    Private Sub fontSettingsScopeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fontSettingsScopeButton.Click

        If FontDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            With Me.FontDialog1
                'applies to the selected text
                scopeTern.SetTerFont(.Font.Name, True)
                scopeTern.SetTerPointSize(CInt(.Font.Size), True)
                scopeTern.SetTerCharStyle(2, False, True)
                scopeTern.SetTerCharStyle(4, False, True)
                scopeTern.SetTerCharStyle(1, False, True)
                scopeTern.SetTerCharStyle(8, False, True)
                If .Font.Bold Then      'styles
                    scopeTern.SetTerCharStyle(2, True, True)
                Else
                    scopeTern.SetTerCharStyle(2, False, True)
                End If

                If .Font.Italic Then
                    scopeTern.SetTerCharStyle(4, True, True)
                Else
                    scopeTern.SetTerCharStyle(4, False, True)
                End If

                If .Font.Underline Then
                    scopeTern.SetTerCharStyle(1, True, True)
                Else
                    scopeTern.SetTerCharStyle(1, False, True)
                End If
                If .Font.Strikeout Then
                    scopeTern.SetTerCharStyle(8, True, True)
                Else
                    scopeTern.SetTerCharStyle(8, False, True)
                End If
                scopeTern.SetTerColor(.Color, True)   'set the color.
            End With
        End If
    End Sub

#End Region

#Region "fromLibrary Create/Modify/Apply By ChooseEmployeeListButtons, CreatedDate< ModifiedDate rule"

    ''' <summary>
    ''' Lets several approvers be chosen and writes them as one comma-separated string; Cancel
    ''' leaves the box unchanged.
    ''' </summary>
    Private Sub appByEmpListButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles appByEmpListButton.Click
        Dim employeeForm As New ChooseEmployeeForm
        employeeForm.MainForm = _mainForm

        ' Passing the current text lets the chooser start from the names already shown.
        employeeForm.CurEmployeesInTxBox = approvedByTextBox.Text.Trim

        If employeeForm.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Cleared first, so the result is exactly the chooser's list; an OK with an empty list
            ' leaves the box blank.
            approvedByTextBox.Text = String.Empty
            For i As Integer = 0 To employeeForm.ListView1.Items.Count - 1
                If String.IsNullOrEmpty(approvedByTextBox.Text) Then
                    approvedByTextBox.Text = employeeForm.ListView1.Items(i).Text
                Else
                    ' Builds "A, B, C" from three items; the first item is written without a
                    ' leading separator.
                    approvedByTextBox.Text += (", " + employeeForm.ListView1.Items(i).Text)
                End If
            Next
        End If
        employeeForm.Dispose()

    End Sub

    ''' <summary>
    ''' Runs once, shortly after Load. The interval is not set in the designer, so the 100 ms
    ''' default applies. It records the picker's starting value as the fallback date.
    ''' </summary>
    Private Sub Timer4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer4.Tick
        'This variable is used by createdByDateTimePicker_TextChanged
        Timer4.Enabled = False
        _createdDate = createdByDateTimePicker.Value
        policyTitleTextBox.Focus()
    End Sub

    ''' <summary>
    ''' Rejects a created date later than the modified date. The picker snaps back to the last
    ''' accepted value and the warning label shows for two seconds.
    ''' </summary>
    Private Sub createdByDateTimePicker_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles createdByDateTimePicker.TextChanged
        ' Parses the read-only text written in Load; it holds the moment the form opened.
        Dim modifiedDate As DateTime = DateTime.Parse(modifiedDateTextBox.Text.Trim)
        ' A negative day difference means the created date comes after the modified date. With the
        ' form opened today, choosing a date two days ahead gives -2 and is rejected; today or any
        ' earlier date is accepted.
        If DateDiff(DateInterval.Day, createdByDateTimePicker.Value, modifiedDate) < 0 Then
            Label13.Visible = True
            ' Resetting Value restores the last valid date, which this handler then checks again
            ' as valid.
            createdByDateTimePicker.Value = _createdDate
            ' Timer5's 2000 ms interval sets how long the warning stays visible.
            Timer5.Enabled = True
        Else
            _createdDate = createdByDateTimePicker.Value
        End If
    End Sub

    ''' <summary>
    ''' One-shot: hides the warning and stops, so a later rejection starts a fresh two-second
    ''' display.
    ''' </summary>
    Private Sub Timer5_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer5.Tick
        Timer5.Enabled = False
        Label13.Visible = False
    End Sub

    ''' <summary>
    ''' Picks a library resource from page 0 and takes its node text as the title. It switches the
    ''' route to resource library and sets Next to "OK", so the next click completes the wizard at
    ''' once.
    ''' </summary>
    Private Sub fromLibraryButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fromLibraryButton.Click
        _selectResourceForm = New SelectResourceForm
        _selectResourceForm.ActivationInst = _mainForm.ActivationInst
        If _selectResourceForm.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The selected node's text overwrites whatever title was typed.
            policyTitleTextBox.Text = _selectResourceForm.TreeControl1.SelectedNode.Text
            ' Raises importFromResLibRadioButton_CheckedChanged, which disables Next; the two
            ' lines below enable it again.
            importFromResLibRadioButton.Checked = True
            nextButton.Text = "OK"
            nextButton.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Only one creator is kept: the first chosen employee replaces the text, and an OK with no
    ''' items keeps the old value.
    ''' </summary>
    Private Sub creByEmpListButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles creByEmpListButton.Click
        Dim employeeForm As New ChooseEmployeeForm
        employeeForm.MainForm = _mainForm
        employeeForm.TextFieldType = ChooseEmployeeForm.FieldType.CreatedBy 'To distinguish it from ApprovedBy.

        employeeForm.CurEmployeesInTxBox = createdByTextBox.Text.Trim

        ' AndAlso stops Items(0) from being read on an empty list.
        If employeeForm.ShowDialog = Windows.Forms.DialogResult.OK AndAlso employeeForm.ListView1.Items.Count > 0 Then
            createdByTextBox.Text = employeeForm.ListView1.Items(0).Text
        End If
        employeeForm.Dispose()
    End Sub

    ''' <summary>
    ''' Same single-name rule as creByEmpListButton_Click, for the modified-by field.
    ''' </summary>
    Private Sub modByEmpListButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles modByEmpListButton.Click
        Dim employeeForm As New ChooseEmployeeForm
        employeeForm.MainForm = _mainForm
        employeeForm.TextFieldType = ChooseEmployeeForm.FieldType.ModifiedBy 'To distinguish it from ApprovedBy.

        employeeForm.CurEmployeesInTxBox = modifiedByTextBox.Text.Trim

        If employeeForm.ShowDialog = Windows.Forms.DialogResult.OK AndAlso employeeForm.ListView1.Items.Count > 0 Then
            modifiedByTextBox.Text = employeeForm.ListView1.Items(0).Text
        End If
        employeeForm.Dispose()


    End Sub

#End Region

#Region "Assign To Employees/Tags Probs"

    ''' <summary>
    ''' Edits the target employee list in a child dialog, starting from the current list; OK
    ''' replaces it, and Cancel keeps it.
    ''' </summary>
    Private Sub selectEmployeesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles selectEmployeesButton.Click
        Try
            ' Nothing here means no root node was found in InitWhomToApplyArrayList; the button is
            ' already disabled then, and this check keeps the click from doing anything.
            If _whomToApply IsNot Nothing Then

                Dim employeesForm As New SelectEmployeesForm

                employeesForm.MainForm = _mainForm
                employeesForm.WhomToApply = _whomToApply

                If employeesForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' The reference returned by the dialog becomes the list that WhomToApply
                    ' exposes.
                    _whomToApply = employeesForm.WhomToApply()
                End If
                employeesForm.Dispose()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in selectEmployeesButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, _
                MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the tag chooser with the current tag list, which is Nothing on first use, and rebuilds
    ''' the list from its result on OK.
    ''' </summary>
    Private Sub selectTagsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles selectTagsButton.Click
        Dim tagsForm As New AssignToTagsForm

        tagsForm.MainForm = _mainForm
        ' The dialog is given the list as it stands, so previously chosen tags can be shown.
        tagsForm.TagsArrayList = _tagsArrayList

        If tagsForm.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' A new list each time; an OK with no tags gives an empty list, not Nothing.
            _tagsArrayList = New ArrayList
            For i As Integer = 0 To tagsForm.ListView2.Items.Count - 1
                ' Each item's Tag is converted with CInt, so items tagged 3 and 7 give the list
                ' {3, 7}.
                _tagsArrayList.Add(CInt(tagsForm.ListView2.Items.Item(i).Tag))
            Next
        End If
        tagsForm.Dispose()
    End Sub
#End Region

End Class
