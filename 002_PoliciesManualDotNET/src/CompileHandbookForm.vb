Imports Crownwood.DotNetMagic.Controls
''' <summary>
''' Drives a five-step wizard over hidden tabs: output type, what to compile, header/footer/page
''' number, details position and amendment table, then page style. Load fills the controls from the
''' HDRFTRPgNum rows and the page style table, builds the policy tree, and adapts to the
''' publish-tool flags and the product edition. MainForm and those flags must therefore be set
''' before the form is shown. Next and Back move between tabs, skipping steps for HTML output and
''' publish mode. On the selection step the checked policies are gathered into WhatToCompileArr from
''' either the policy tree or the tag tree, as tracked by iTreeType. Compile validates the text,
''' writes the settings back and closes with OK.
''' </summary>
Public Class CompileHandbookForm

    ''' <summary>
    ''' Assigned through the MainForm property. Load, the save methods and both tree loaders
    ''' dereference it, so it must be set before the form is shown.
    ''' </summary>
    Private _mainForm As MainForm
    ''' <summary>
    ''' Set only in Load's Finally. It is still False while Load calls headerCheckBox_Click and
    ''' footerCheckBox_Click, which keeps the demo-version re-check out of that first sync.
    ''' </summary>
    Private _isFormLoaded As Boolean   ' this indicates if form load is finished
    Private _isStyleEdited As Boolean  ' indicate the style has been edited from EditCoverHeaderPolicy
    ''' <summary>
    ''' Nothing means the entire handbook (RadioButton4). Otherwise it is a list of PolicyTreeID
    ''' values, rebuilt on every Next from the selection tab.
    ''' </summary>
    Private _whatToCompileArr As ArrayList ' save policy's research to compile from treecontrol2, which can be specific policies
    Private _selPoliciesForm As SelectPoliciesForm
    ''' <summary>
    ''' Re-entry guard for TreeControl2_AfterCheck. While it is True, the check changes made by
    ''' CheckOrUncheckChildNode and CheckOrUncheckParentNode do not start another cascade.
    ''' </summary>
    Private _afterCheckDisalbled As Boolean
    ''' <summary>
    ''' Tells how TreeControl2 is read. It is 0 when the tree holds the policy tree (RadioButton3 or
    ''' RadioButton4) and 1 when it holds tags with policies under them (RadioButton5).
    ''' </summary>
    Private iTreeType = 0
    ''' <summary>
    ''' When True, Load hides the HTML option, Next on the selection tab compiles at once, and Back
    ''' from the style tab returns to the selection tab.
    ''' </summary>
    Private _isPublishTool As Boolean = False
    ''' <summary>
    ''' Takes effect only together with _isPublishTool. Load then locks the tree with its first root
    ''' checked and forces the entire-handbook option, and RadioButton4_CheckedChanged returns at
    ''' once.
    ''' </summary>
    Private _isNewPublish As Boolean = False

    ''' <summary>
    ''' Write-only. Load reads it a single time, so it has to be set before ShowDialog.
    ''' </summary>
    Public WriteOnly Property isPublishTool() As Boolean
        Set(ByVal value As Boolean)
            _isPublishTool = value
        End Set
    End Property
    ''' <summary>
    ''' Read by Load and RadioButton4_CheckedChanged, so it has to be set before the form is shown.
    ''' </summary>
    Public WriteOnly Property isNewPublish() As Boolean
        Set(ByVal value As Boolean)
            _isNewPublish = value
        End Set
    End Property
    ''' <summary>
    ''' Meaningful after an OK result: Nothing for the entire handbook, otherwise the PolicyTreeID
    ''' values collected on the selection tab.
    ''' </summary>
    Public Property WhatToCompileArr() As ArrayList
        Get
            Return _whatToCompileArr
        End Get
        Set(ByVal value As ArrayList)
            _whatToCompileArr = value
        End Set
    End Property
    ''' <summary>
    ''' True once the style editor returned OK or a node was selected in TreeControl1. Nothing in
    ''' this class sets it back to False.
    ''' </summary>
    Public ReadOnly Property isStyleEdited() As Boolean
        Get
            Return _isStyleEdited
        End Get

    End Property
    Public WriteOnly Property MainForm() As MainForm
        Set(ByVal value As MainForm)
            _mainForm = value
        End Set
    End Property

    Private Sub CompileHandbookForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Captions are rebuilt from Terminology so the wizard uses the configured terms
            ' instead of the designer text.
            Me.Text = "Compile " & Terminology.Handbook
            RadioButton1.Text = "Create " & Terminology.Handbook
            RadioButton2.Text = "Create HTML " & Terminology.Handbook
            RadioButton3.Text = "Compile part of " & Terminology.Handbook
            RadioButton4.Text = "Compile entire " & Terminology.Handbook
            Label1.Text = "You can set the position of the details of the " & Terminology.Policy & " such as " & Terminology.PolicyRef & ", " & Terminology.CreatedDate & ", " & Terminology.ModifiedDate & ", etc."
            loc1RadioButton.Text = "Include details after " & Terminology.Policy & " Header"
            loc2RadioButton.Text = "Include details after " & Terminology.PolicyRef
            loc3RadioButton.Text = "Include details after " & Terminology.Procedure
            RadioButton1.Checked = True
    
            ' With the tabs hidden, the user can move between steps only through Next and Back.
            TabControl1.HideTabsMode = HideTabsModes.HideAlways
            'execute TabControl1_selectionChange
            TabControl1.SelectedIndex = 5
            ' Jumping to 5 first guarantees a real change to index 0, so
            ' TabControl1_SelectionChanged sets up the buttons for the first step.
            TabControl1.SelectedIndex = 0

            'display an empty policytree for user to choose from
            TreeControl1.SetTreeControlStyle(TreeControlStyles.OfficeXP)
            TreeControl1.BorderStyle = TreeBorderStyle.None
            TreeControl1.AutoEdit = False
            TreeControl1.LineVisibility = LineBoxVisibility.False

            TreeControl2.BorderStyle = TreeBorderStyle.FixedSingle
            TreeControl2.AutoEdit = False
            TreeControl2.LineVisibility = LineBoxVisibility.False
            TreeControl2.CheckStates = CheckStates.CheckBox
            TreeControl2.IgnoreEnsureDisplayedH = True
            TreeControl2.SelectMode = SelectMode.MultiSelect

            ' Runs before the trees are built. Any failure inside it is reported in its own
            ' message box, and Load carries on.
            LoadHDRFTRPageNumAndDetailsLocFromPMFile()

            PopulateTreeControl1()
            PopulateTreeControl2()

            ' Checking RadioButton4 runs RadioButton4_CheckedChanged. That sets iTreeType to 0 and
            ' unchecks the first root of the freshly built tree and its descendants.
            RadioButton4.Checked = True

            ' don't let to select any compilation Type, if this compile tool is called from full or QHCP publish tool
            If _isPublishTool = True Then
                RadioButton2.Visible = False
                If _isNewPublish = True Then
                    RadioButton3.Visible = False
                    RadioButton5.Visible = False
                    ' For a new publish the first root is checked and made unselectable, and the
                    ' tree and the entire-handbook option are disabled. The user cannot change the
                    ' selection.
                    TreeControl2.Nodes(0).CheckState = Crownwood.DotNetMagic.Controls.CheckState.Checked
                    TreeControl2.Nodes(0).Selectable = False
                    TreeControl2.Enabled = False
                    RadioButton4.Checked = True
                    RadioButton4.Enabled = False
                End If
            End If

            'hide amendment info groupbox based on product version, this option is only for Gold, Enterprise and Consultant
            If String.Compare(System.Enum.GetName(GetType(BRADANOR_Product_Activation.clsActivation.ProductEdition), _mainForm.ActivationInst.MyProdInfo.CurProdEdition), "Professional", True) = 0 Then
                ' The edition enum's name is compared with "Professional", ignoring case. Only
                ' that edition gets the amendment group disabled; every other edition keeps it and
                ' hides Label2 instead.
                GroupBox3.Enabled = False
            Else
                Label2.Visible = False
            End If

        Catch ex As Exception
            'code here when an exception is thrown  (DO NOT REMOVE OR STRIP OUT THIS COMMENT)
            _afterCheckDisalbled = False
            ' The error is shown but not rethrown. The Finally still marks the form as loaded, so
            ' a partly filled form stays usable.
            MessageBox.Show(ex.Message, "Error in CompileHandbookForm_Load", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            _isFormLoaded = True
        End Try
       
    End Sub

    ''' <summary>
    ''' recursive function, pop policyID from TreeControl to _whatToCompileArr ArrayList, when ticked by user
    ''' </summary>
    ''' <param name="pNode"></param>
    ''' <remarks></remarks>
    Private Sub TraverseTreeControlToPopArrayList(Optional ByVal pNode As Node = Nothing)
        ' Depth-first, with each parent before its children. For root A (checked) with child B
        ' (checked) and root C (unchecked) with child D (checked), the list gains A, B, D. It
        ' appends to _whatToCompileArr, which the caller must create first, and it never clears
        ' the list.
        Dim tnode As Node
        Dim tNodeInfo As PolicyTree.TNodeInfo
        Dim i As Integer

        If pNode Is Nothing Then
            ' start with root node, sibling level
            For i = 0 To TreeControl2.Nodes.Count - 1
                tnode = TreeControl2.Nodes(i)
                If tnode.Checked = True Then
                    tNodeInfo = CType(tnode.Tag, PolicyTree.TNodeInfo)
                    ' The ID comes from the PolicyTree.TNodeInfo stored in Tag. Unchecked nodes
                    ' are still descended into, so a checked child under an unchecked parent is
                    ' collected.
                    _whatToCompileArr.Add(tNodeInfo.PolicyTreeID)
                End If
                'recursil
                TraverseTreeControlToPopArrayList(tnode)
            Next

        Else
            ' sibling level
            For i = 0 To pNode.Nodes.Count - 1
                tnode = pNode.Nodes(i)
                If tnode.Checked = True Then
                    tNodeInfo = CType(tnode.Tag, PolicyTree.TNodeInfo)
                    _whatToCompileArr.Add(tNodeInfo.PolicyTreeID)
                End If
                'recursil
                TraverseTreeControlToPopArrayList(tnode)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Populate Style TreeControl
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PopulateTreeControl1()
        ' Rebuilds the style list from PageStyle.StyleDataTable, one node per row with PageStyleID
        ' in Tag, then selects the row flagged ByDefault. editStyleButton_Click calls it again
        ' after an edit.
        Dim DT As DataTable
        Dim dr As DataRow
        Dim style As Integer
        Dim tNode As Node
        Dim i As Integer

        Try
            DT = PageStyle.StyleDataTable
            TreeControl1.Nodes.Clear()

            ' fill treecontrol with available page style name
            For i = 0 To DT.Rows.Count - 1

                dr = DT.Rows(i)
                tNode = New Node(CStr(dr("PageStyleName")))

                tNode.Image = ImageList1.Images(0)
                tNode.NodeFont = New Font("Tahoma", 8)
                tNode.Tag = dr("PageStyleID")

                ' save current default style Id
                If CBool(dr("ByDefault")) Then
                    ' If several rows carry ByDefault, the last one wins. If none does, style
                    ' stays 0 and a node is selected only when some PageStyleID equals 0.
                    style = CInt(dr("PageStyleID"))
                End If

                TreeControl1.Nodes.Add(tNode)
            Next

            ' select the default style
            For i = 0 To TreeControl1.Nodes.Count - 1
                ' Tag holds the boxed PageStyleID from the row and is compared by value with the
                ' Integer. The first match becomes the selection that SaveStyleId later stores.
                If TreeControl1.Nodes(i).Tag = style Then
                    TreeControl1.Nodes(i).Select()
                    Exit For
                End If
            Next

        Catch ex As Exception
            'code here when an exception is thrown  (DO NOT REMOVE OR STRIP OUT THIS COMMENT)
            MessageBox.Show(ex.Message, "Error in PopulateTreeControl1", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary> 
    ''' populate treecontrol with policy name tat register in PolicyTree table
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PopulateTreeControl2()
        ' Delegates filling TreeControl2 to the main form's PolicyTree.
        ' TraverseTreeControlToPopArrayList expects each node's Tag to be a PolicyTree.TNodeInfo.
        _mainForm.PolicyTree.RefreshPolicyTree(TreeControl2)
    End Sub

    ''' <summary>
    ''' Load header, footer, pagenumber, and detailsLoc information from PMFILE, fill in respective UI 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadHDRFTRPageNumAndDetailsLocFromPMFile()
        ' Reads HDRFTRPgNum ordered by ID and takes rows by position: 0 header, 1 footer, 2 page
        ' number, 3 details position, 5 tags, 6 approved by; position 4 is not read. Saving
        ' addresses the same settings by HDRFTRPgNumID 1, 2, 3, 4, 6 and 7, so row order and IDs
        ' must stay in step. With fewer than seven rows the indexing throws, the Catch shows it,
        ' and later controls keep their designer values.
        Dim strSQL As String = String.Empty
        Dim dt As DataTable
        Dim row As DataRow
        Dim locVal As Object

        Try

            ' Populate the header
            strSQL = "SELECT * FROM HDRFTRPgNum ORDER BY HDRFTRPgNumID ASC"
            dt = _mainForm.PMFile.Database.ExecuteReader(strSQL)

            ' populate information for header
            row = dt.Rows(0)

            ' Set the HDR checkbox
            If CBool(row("InsChecked")) Then
                headerCheckBox.Checked = True
            Else
                headerCheckBox.Checked = False
            End If
            ' Set the HDR text 
            headerTextBox.Text = CStr(row("InsText"))
            ' HDR Company Format
            With headerComboBox
                ' The items are rebuilt on each load because the choices depend on the edition:
                ' five for Consult, three for every other edition.
                .Items.Clear()
                ' Choose the correct context item depending on whether it is the Consultant Edition or not
                Select Case _mainForm.ActivationInst.MyProdInfo.CurProdEdition
                    Case BRADANOR_Product_Activation.clsActivation.ProductEdition.Consult
                        .Items.Add("- None -")
                        .Items.Add("Client Name Short")
                        .Items.Add("Client Name Long")
                        .Items.Add("Consultant Name Short")
                        .Items.Add("Consultant Name Long")
                    Case Else
                        .Items.Add("- None -")
                        .Items.Add("Company Name Short")
                        .Items.Add("Company Name Long")
                End Select
                ' The stored CompanyFormat is used as the index, capped to this edition's last
                ' item as for the footer. A negative value throws into the Catch.
                .SelectedIndex = Math.Min(CInt(row("CompanyFormat")), .Items.Count - 1)

            End With

            ' populate information for footer

            row = dt.Rows(1)

            ' Set the FTR checkbox
            If CBool(row("InsChecked")) Then
                footerCheckBox.Checked = True
            Else
                footerCheckBox.Checked = False
            End If
            ' Set the FTR text 
            footerTextBox.Text = CStr(row("InsText"))

            'Set FTR combobox

            With footerComboBox
                .Items.Clear()
                Select Case _mainForm.ActivationInst.MyProdInfo.CurProdEdition
                    Case BRADANOR_Product_Activation.clsActivation.ProductEdition.Consult
                        .Items.Add("- None -")
                        .Items.Add("Client Name Short")
                        .Items.Add("Client Name Long")
                        .Items.Add("Consultant Name Short")
                        .Items.Add("Consultant Name Long")
                        ' The Consult edition takes the stored index as it is, like the header.
                        .SelectedIndex = CInt(row("CompanyFormat"))
                    Case Else
                        .Items.Add("- None -")
                        .Items.Add("Company Name Short")
                        .Items.Add("Company Name Long")
                        ' Outside Consult there are only three items, so a value saved from the
                        ' five-item list is capped: 3 or 4 becomes 2.
                        If CInt(row("CompanyFormat")) > 2 Then
                            .SelectedIndex = 2
                        Else
                            .SelectedIndex = CInt(row("CompanyFormat"))
                        End If
                        
                End Select
            End With

            ' Populate the Page Number
            '=========================================================================================

            row = dt.Rows(2)

            ' Set the Page Number checkbox
            If CBool(row("InsChecked")) Then
                pageNumberCheckBox.Checked = True
            Else
                pageNumberCheckBox.Checked = False
            End If

            ' populat information for details Loc

            row = dt.Rows(3)
            ' Kept as Object and compared by value with 1 to 4. Any other value leaves all four
            ' radio buttons unchecked, as the designer left them.
            locVal = row("DetailsLoc")
            ' Set radio buttons according to location of details
            If locVal = 1 Then
                loc1RadioButton.Checked = True
            ElseIf locVal = 2 Then
                loc2RadioButton.Checked = True
            ElseIf locVal = 3 Then
                loc3RadioButton.Checked = True
            ElseIf locVal = 4 Then
                loc4RadioButton.Checked = True
            End If

            'populate information for tags and Approved by 
            row = dt.Rows(5)
            ' Position 5 is the row that the save writes as HDRFTRPgNumID 6; position 6 below is
            ' ID 7.
            CheckBox1.Checked = CBool(row("InsChecked"))

            row = dt.Rows(6)
            CheckBox2.Checked = CBool(row("InsChecked"))

            ' Runs while _isFormLoaded is still False, so these calls only enable or disable the
            ' text and combo boxes to match the loaded check states. The demo re-check is skipped.
            headerCheckBox_Click(Me, System.EventArgs.Empty)
            footerCheckBox_Click(Me, System.EventArgs.Empty)

        Catch ex As Exception
            'code here when an exception is thrown  (DO NOT REMOVE OR STRIP OUT THIS COMMENT)
            MessageBox.Show(ex.Message, "Error in LoadHDRFTRFromPMFile", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' The final step for both the normal and the publish flows. Blank header or footer text stops
    ''' it and leaves the tab unchanged; otherwise the settings are written and the form closes with
    ''' OK. Both save methods report their own errors and return normally, so OK is returned even
    ''' when a write failed.
    ''' </summary>
    Private Sub Compile()
        ' Check to see if the header information is valid

        If (headerCheckBox.Checked = True) AndAlso (String.IsNullOrEmpty(Trim(headerTextBox.Text.Trim))) Then
            ' Text made only of spaces counts as blank, since it is trimmed before the check.
            MessageBox.Show("Header text is blank." & vbNewLine & "Please, type for header.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' Check to see if the footer information is valid

        If (footerCheckBox.Checked = True) AndAlso (String.IsNullOrEmpty(Trim(footerTextBox.Text.Trim))) Then
            MessageBox.Show("Footer text is blank." & vbNewLine & "Please, type for footer.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' Save the Header, Footer, and Page Number information to the PM Mini database tables

        SaveHDRFTRPageNumDetailsLocToDBTables()
        ' Runs after the HDRFTRPgNum rows are written and stores the selected style node's
        ' PageStyleID as the new default.
        SaveStyleId()

        ' Set the Result
        DialogResult = Windows.Forms.DialogResult.OK
        ' closeButton_Click closes with Cancel, so the result tells a finished wizard apart from
        ' an abandoned one.
        Close()
    End Sub

    Private Sub SaveStyleId()
        Try
            ' If no style node is selected, this line throws. The message box shows the error and
            ' the default stays unchanged.
            PageStyle.DefaultStyleId = CInt(TreeControl1.SelectedNode.Tag)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SaveStyleId", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    ''' <summary>
    ''' Writes each wizard setting to its fixed HDRFTRPgNum row by ID: 1 header, 2 footer, 3 page
    ''' number, 4 details position, 6 tags, 7 approved by. Each UPDATE runs on its own, so an error
    ''' partway leaves the earlier rows written and the later ones untouched.
    ''' </summary>
    Private Sub SaveHDRFTRPageNumDetailsLocToDBTables()
        Dim myQuery As String = String.Empty
        Dim nVal As Integer
        Dim locVal As Integer

        Try
            '=========================================================================================
            ' Saving the Header Information
            '=========================================================================================

            ' Check if the Header Check Box is checked

            If headerCheckBox.Checked Then
                ' Header, footer and page number flags are stored as 1 or 0; load turns them back
                ' into Booleans with CBool.
                nVal = 1
            Else
                nVal = 0
            End If

            ' Update the Header information
            myQuery = "UPDATE HDRFTRPgNum SET InsChecked = " & CStr(nVal)
            ' The text is trimmed and each single quote doubled so it stays inside the SQL
            ' literal: Staff's Guide becomes 'Staff''s Guide'. CompanyFormat is the combo's
            ' SelectedIndex, which load uses again as an index.
            myQuery &= ", InsText = '" & headerTextBox.Text.Trim.Replace("'", "''") & "', CompanyFormat = " & CStr(headerComboBox.SelectedIndex)
            myQuery &= " WHERE HDRFTRPgNumID = 1"
            _mainForm.PMFile.Database.ExecuteNonQuery(myQuery)

            '=========================================================================================
            ' Saving the Footer Information
            '=========================================================================================

            ' Check if the Footer Check Box is checked

            If footerCheckBox.Checked Then
                nVal = 1
            Else
                nVal = 0
            End If

            ' Update the Footer information
            myQuery = "UPDATE HDRFTRPgNum SET InsChecked = " & CStr(nVal)
            ' The footer index is saved as it is. The cap to 2 outside Consult happens only when
            ' loading.
            myQuery &= ", InsText = '" & footerTextBox.Text.Trim.Replace("'", "''") & "', CompanyFormat = " & CStr(footerComboBox.SelectedIndex)
            myQuery &= " WHERE HDRFTRPgNumID = 2"
            _mainForm.PMFile.Database.ExecuteNonQuery(myQuery)

            '=========================================================================================
            ' Saving the Page Number Information
            '=========================================================================================

            ' Check if the Page Number Check Box is checked

            If pageNumberCheckBox.Checked Then
                nVal = 1
            Else
                nVal = 0
            End If

            ' Update the Page Number information
            myQuery = "UPDATE HDRFTRPgNum SET InsChecked = " & CStr(nVal)
            ' The page number row gets only its flag updated; its text and format columns are left
            ' as they are.
            myQuery &= " WHERE HDRFTRPgNumID = 3"

            _mainForm.PMFile.Database.ExecuteNonQuery(myQuery)

            '=========================================================================================
            ' Saving the Details Loc information
            '=========================================================================================

            ' Store The Details Loc for Handbook Print and Reset Values
            If loc1RadioButton.Checked Then
                ' Mirrors the load mapping, loc1 to loc4 becoming 1 to 4. If no button is checked,
                ' locVal stays 0 and 0 is written, which load matches to no button.
                locVal = 1
            ElseIf loc2RadioButton.Checked Then
                locVal = 2
            ElseIf loc3RadioButton.Checked Then
                locVal = 3
            ElseIf loc4RadioButton.Checked Then
                locVal = 4
            End If
            ' update DetaLoc value
            myQuery = "UPDATE HDRFTRPgNum SET DetailsLoc = " & CStr(locVal)
            myQuery &= " WHERE HDRFTRPgNumID = 4"
            _mainForm.PMFile.Database.ExecuteNonQuery(myQuery)

            '=========================================================================================
            ' Saving the Tags and Approved by information
            '=========================================================================================

            'Update the Tags and Approved by info
            myQuery = "UPDATE HDRFTRPgNum SET InsChecked = " & CheckBox1.Checked.ToString & " WHERE HDRFTRPgNumID = 6"
            ' Boolean.ToString puts True or False into the statement, unlike the 1 and 0 used
            ' above. Load reads both forms through CBool.
            _mainForm.PMFile.Database.ExecuteNonQuery(myQuery)

            myQuery = "UPDATE HDRFTRPgNum SET InsChecked = " & CheckBox2.Checked.ToString & " WHERE HDRFTRPgNumID = 7"
            _mainForm.PMFile.Database.ExecuteNonQuery(myQuery)


        Catch ex As Exception
            'code here when an exception is thrown  (DO NOT REMOVE OR STRIP OUT THIS COMMENT)
            MessageBox.Show(ex.Message, "Error in SaveHDRFTRToDBTables", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub closeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles closeButton.Click

        ' Nothing is written to the database on this path.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub backButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles backButton.Click

        ' Mirrors the skips in nextButton_Click. HTML output goes from tab 3 back to tab 1, over
        ' the header and footer step, and publish mode goes from tab 4 back to tab 1. Otherwise it
        ' steps back one tab, and on tab 0 nothing happens.
        If TabControl1.SelectedIndex > 0 Then
            If TabControl1.SelectedIndex = 3 And RadioButton2.Checked = True Then
                ' display page tab to select should amender table be inserted or not
                TabControl1.SelectedIndex = TabControl1.SelectedIndex - 2
            ElseIf TabControl1.SelectedIndex = 4 And _isPublishTool = True Then
                ' it only have compile next(for quick and full publish tool)
                TabControl1.SelectedIndex = 1
                Exit Sub
            Else
                TabControl1.SelectedIndex = TabControl1.SelectedIndex - 1
            End If

        End If
    End Sub

    Private Sub nextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nextButton.Click

        ' Tabs 0 to 3 advance and tab 4 compiles. On tab 1 the selection is collected first, and
        ' an empty partial selection keeps the user on that tab.
        If TabControl1.SelectedIndex < 4 Then

            If TabControl1.SelectedIndex = 1 Then
                If (RadioButton3.Checked = True) OrElse (RadioButton5.Checked = True) Then

                    'need to clear its content for repeatative click
                    _whatToCompileArr = New ArrayList
                    ' A fresh list each time, so going back and forth does not pile up IDs. With
                    ' iTreeType 0 the policy tree is read recursively; with 1 the tag tree is
                    ' read, whose roots are tags and whose children are policies.
                    If iTreeType = 0 Then
                        TraverseTreeControlToPopArrayList()
                    Else
                        Dim iPath As Integer
                        Dim iChildPath As Integer
                        Dim tblCurrent As DataTable
                        Dim tChildNode As Node
                        Dim iCurPNodeID As Integer
                        Dim sSQL As String

                        ' Only the children of checked tag roots are looked at. A checked policy
                        ' under an unchecked tag is skipped.
                        For iPath = 0 To TreeControl2.Nodes.Count - 1
                            tChildNode = TreeControl2.Nodes(iPath)
                            If tChildNode.Checked = True Then
                                For iChildPath = 0 To tChildNode.Nodes.Count - 1
                                    If tChildNode.Nodes(iChildPath).Checked = True Then
                                        ' The policy's own ID is added straight from its Tag. Only
                                        ' the ancestor IDs added below are checked with Contains
                                        ' first.
                                        _whatToCompileArr.Add(tChildNode.Nodes(iChildPath).Tag)

                                        iCurPNodeID = CInt(tChildNode.Nodes(iChildPath).Tag) 'ppm.PolicyTreeID = ppt.PNodeID
                                        ' Climbs the PNodeID links one query at a time, adding
                                        ' each parent ID, until a lookup does not return exactly
                                        ' one row. Example: 42 has PNodeID 7, 7 has 3, 3 has 0,
                                        ' and no row has ID 0. The list gets 42, then 7, 3 and 0,
                                        ' then the loop stops.
                                        Do
                                            sSQL = "SELECT PolicyTree.PNodeID AS PolicyTreeID FROM PolicyTree "
                                            sSQL &= "WHERE PolicyTree.PolicyTreeID = " & iCurPNodeID & " "
                                            tblCurrent = _mainForm.PMFile.Database.ExecuteReader(sSQL)
                                            If tblCurrent.Rows.Count = 1 Then

                                                iCurPNodeID = CInt(tblCurrent.Rows(0)("PolicyTreeID"))
                                                If Not _whatToCompileArr.Contains(iCurPNodeID) Then
                                                    _whatToCompileArr.Add(iCurPNodeID)

                                                End If
                                            Else
                                                Exit Do
                                            End If
                                        Loop


                                        tblCurrent = Nothing
                                    End If
                                Next
                            End If
                        Next

                    End If

                    ' An empty selection in either tree shows the message and stays on the
                    ' selection tab.
                    If Me._whatToCompileArr.Count = 0 Then
                        MessageBox.Show("No policy has been selected in the above.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        Exit Sub

                    End If
                ElseIf RadioButton4.Checked = True Then
                    ' entire manual compile - not need to populate the arraylist
                    _whatToCompileArr = Nothing
                End If

            End If

            ' In publish mode, tab 1 is the last step. For a new publish the list is rebuilt from
            ' the locked policy tree, replacing whatever the block above built, and Compile runs.
            If (TabControl1.SelectedIndex = 1) And (_isPublishTool = True) Then
                If _isNewPublish Then
                    _whatToCompileArr = New ArrayList
                    TraverseTreeControlToPopArrayList()
                End If
                Compile()
            ElseIf (TabControl1.SelectedIndex = 1) And (RadioButton2.Checked = True) Then
                ' display page tab to select should amender table be inserted or not
                TabControl1.SelectedIndex = TabControl1.SelectedIndex + 2
            Else
                ' HTML output jumps from tab 1 to tab 3 (above); every other case advances one
                ' tab.
                TabControl1.SelectedIndex = TabControl1.SelectedIndex + 1
            End If

        ElseIf (TabControl1.SelectedIndex = 4) Then
            Compile()
        End If
    End Sub

    Private Sub editStyleButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles editStyleButton.Click

        ' The style editor is modal. Only an OK result changes anything here.
        Dim frmEditCoverHeaderPolicy As New EditCoverHeaderPolicyForm

        frmEditCoverHeaderPolicy.MainForm = _mainForm
        If frmEditCoverHeaderPolicy.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            _isStyleEdited = True

            ' Reinitialises the shared PageStyle, Pages, FontSet and Logo data so the list, built
            ' from PageStyle.StyleDataTable, shows the edits. The list is then rebuilt and its
            ' default reselected.
            PageStyle.Initialize()
            Pages.Initialize()
            FontSet.Initialize()
            Logo.Initialize()
            PopulateTreeControl1()
        End If

    End Sub

    Private Sub TabControl1_SelectionChanged(ByVal sender As Crownwood.DotNetMagic.Controls.TabControl, ByVal oldPage As Crownwood.DotNetMagic.Controls.TabPage, ByVal newPage As Crownwood.DotNetMagic.Controls.TabPage) Handles TabControl1.SelectionChanged

        ' Only updates the buttons for each step. Index 5 has no case and leaves them as they
        ' were, which is why Load's detour through 5 changes nothing visible.
        Select Case TabControl1.SelectedIndex
            Case 0
                backButton.Enabled = False
                nextButton.Text = "Next"
                nextButton.Enabled = True

            Case 1
                backButton.Enabled = True
                nextButton.Text = "Next"
                nextButton.Enabled = True

            Case 2
                backButton.Enabled = True

                nextButton.Text = "Next"
                nextButton.Enabled = True

            Case 3
                backButton.Enabled = True
                nextButton.Text = "Next"
                nextButton.Enabled = True

            Case 4
                backButton.Enabled = True
                ' Publish callers see Next instead of Compile. In a demo version the button is
                ' disabled on this tab, and the earlier cases enable it again.
                nextButton.Text = IIf(_isPublishTool, "Next", "Compile") 'is this compile call from publish tool
                If IsDemoVersion Then
                    nextButton.Enabled = False
                End If
                TreeControl1.Focus()
        End Select

    End Sub

    Private Sub headerCheckBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles headerCheckBox.Click
        ' Enables the header text and company format only while the box is checked. Once Load has
        ' finished, a demo version refuses the uncheck: the box is ticked again and
        ' _mainForm.Timer6 is started.
        If headerCheckBox.Checked Then
            headerTextBox.Enabled = True
            headerComboBox.Enabled = True
        Else
            If _isFormLoaded AndAlso IsDemoVersion Then
                headerCheckBox.Checked = True
                _mainForm.Timer6.Enabled = True
                Exit Sub
            End If
            headerTextBox.Enabled = False
            headerComboBox.Enabled = False
        End If
    End Sub

    Private Sub footerCheckBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles footerCheckBox.Click
        ' Same rules as the header: the text and combo are enabled only when checked, and after
        ' load a demo version re-ticks the box.
        If footerCheckBox.Checked Then
            footerTextBox.Enabled = True
            footerComboBox.Enabled = True
        Else
            If _isFormLoaded AndAlso IsDemoVersion Then
                footerCheckBox.Checked = True
                _mainForm.Timer6.Enabled = True
                Exit Sub
            End If
            footerTextBox.Enabled = False
            footerComboBox.Enabled = False
        End If
    End Sub

    Private Sub pageNumberCheckBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pageNumberCheckBox.Click
        ' Page number has no dependent controls, so only the demo-version re-check applies.
        If Not pageNumberCheckBox.Checked Then
            If _isFormLoaded AndAlso IsDemoVersion Then
                pageNumberCheckBox.Checked = True
                _mainForm.Timer6.Enabled = True
                Exit Sub
            End If
        End If
    End Sub

    Private Sub TreeControl1_AfterSelect(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal e As Crownwood.DotNetMagic.Controls.NodeEventArgs) Handles TreeControl1.AfterSelect
        ' Any selection in the style tree counts as a style change for isStyleEdited.
        _isStyleEdited = True
    End Sub

    Private Sub TreeControl2_AfterCheck(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal e As Crownwood.DotNetMagic.Controls.NodeEventArgs) Handles TreeControl2.AfterCheck
        Dim i As Integer
        Dim bflag As Boolean
        Dim bFlag2 As Boolean
        Dim bCurChecked As Boolean
        Try
            ' Cascades a check change. Checking a node checks all its descendants and every
            ' ancestor. Unchecking clears its descendants and clears the parent only when no
            ' sibling stays checked, repeating upward. The guard stops the changes made here from
            ' cascading again.
            If Not _afterCheckDisalbled Then
                ' This branch handles the tag tree. It follows the same rules, but does not switch
                ' the radio buttons.
                If iTreeType = 1 Then
                    _afterCheckDisalbled = True
                    CheckOrUncheckChildNode(e.Node, e.Node.Checked)

                    If e.Node.Checked Then
                        CheckOrUncheckParentNode(e.Node, True)
                    Else
                        bflag = True
                        If Not e.Node.Parent Is Nothing Then
                            For i = 0 To e.Node.Parent.Nodes.Count - 1
                                If e.Node.Parent.Nodes(i).Checked Then
                                    bflag = False
                                    Exit For
                                End If
                            Next
                        Else
                            ' A root node has no parent to update.
                            bflag = False
                        End If

                        If bflag Then
                            CheckOrUncheckParentNode(e.Node, False)
                        End If
                    End If

                    _afterCheckDisalbled = False
                End If

                ' After the tag branch resets the guard, iTreeType is still 1, so the policy-tree
                ' branch below is skipped.
                If Not _afterCheckDisalbled Then
                    If iTreeType = 0 Then
                        _afterCheckDisalbled = True
                        ' Captured before RadioButton3 is checked. Moving from RadioButton4 runs
                        ' RadioButton4_CheckedChanged, which unchecks the first root and its
                        ' descendants and resets the guard in its Finally.
                        bCurChecked = e.Node.Checked
                        ' Ticking anything in the policy tree switches the wizard to the
                        ' part-of-handbook option.
                        RadioButton3.Checked = True
                        _afterCheckDisalbled = True
                        e.Node.Checked = bCurChecked
                        CheckOrUncheckChildNode(e.Node, bCurChecked)

                        If bCurChecked Then
                            CheckOrUncheckParentNode(e.Node, True)
                        Else
                            bFlag2 = True
                            If Not e.Node.Parent Is Nothing Then
                                For i = 0 To e.Node.Parent.Nodes.Count - 1
                                    If e.Node.Parent.Nodes(i).Checked Then
                                        bFlag2 = False
                                        Exit For
                                    End If
                                Next
                            Else
                                bFlag2 = False
                            End If

                            If bFlag2 Then
                                CheckOrUncheckParentNode(e.Node, False)
                            End If

                        End If

                        _afterCheckDisalbled = False


                    End If
                End If

            End If
        Catch ex As Exception
            ' The guard is reset here so a failed cascade does not block every later check.
            _afterCheckDisalbled = False
            MessageBox.Show(ex.Message, "Error in TreeControl1_AfterCheck", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    Private Sub CheckOrUncheckChildNode(ByVal curNode As Node, ByVal checked As Boolean)
        Dim i As Integer

        ' Sets every descendant to the given state, depth first. curNode is expanded once per
        ' child, so only nodes that have children get expanded; leaves are left alone.
        For i = 0 To curNode.Nodes.Count - 1
            curNode.Nodes(i).Checked = checked

            'recursif
            CheckOrUncheckChildNode(curNode.Nodes(i), checked)

            curNode.Expand()

        Next

    End Sub

    Private Sub CheckOrUncheckParentNode(ByVal curNode As Node, ByVal checked As Boolean)
        Dim i As Integer
        ' Walks from curNode up to the root. Checking sets each ancestor. Unchecking stops at the
        ' first parent that still has a checked child, so unchecking one of two checked siblings
        ' leaves the parent and everything above it checked.
        Dim flag As Boolean = True

        'Recursif
        Try
            If Not curNode.Parent Is Nothing Then
                If Not checked Then


                    'if unchecked then check if any siblingnode is still checked,
                    'and if so don't uncheck the parentnode

                    For i = 0 To curNode.Parent.Nodes.Count - 1
                        If curNode.Parent.Nodes(i).Checked Then
                            flag = False
                            Exit For
                        End If
                    Next
                End If

                'if one of the sibling of child is checked, so dont uncheck parent
                If flag Then
                    ' Setting Checked raises AfterCheck again. Both callers have the guard set, so
                    ' it does not cascade.
                    curNode.Parent.Checked = checked
                    CheckOrUncheckParentNode(curNode.Parent, checked)
                End If
            End If

        Catch ex As Exception
            'code here when an exception is thrown  (DO NOT REMOVE OR STRIP OUT THIS COMMENT)
            MessageBox.Show(ex.Message, "Error in CheckOrUncheckParentNode", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged

        ' Acts only when the button becomes checked. Both policy-tree options then share the reset
        ' in RadioButton4_CheckedChanged.
        If RadioButton3.Checked Then
            RadioButton4_CheckedChanged(sender, e)
        End If
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged

        Try
            ' A new publish keeps the locked selection that Load set up.
            If _isPublishTool And _isNewPublish Then ' could not compile a part of handbook when publish tool
                Exit Sub
            End If
            ' this sub will be executed twice and unchecked 
            If Not RadioButton3.Checked AndAlso Not RadioButton4.Checked Then
                ' Reached for the event of the button being unchecked when the user moves to
                ' RadioButton5, whose own handler builds the tag tree.
                Exit Sub
            End If
            ' Coming from the tag tree, the policy tree is rebuilt before the checks are cleared.
            If iTreeType = 1 Then
                PopulateTreeControl2()
            End If

            If RadioButton3.Checked OrElse RadioButton4.Checked Then
                iTreeType = 0
            End If

            ' With the guard on, clearing the checks neither cascades nor re-selects RadioButton3.
            ' The Finally turns it off even if clearing throws.
            _afterCheckDisalbled = True

            ' Only the first root node and its descendants are cleared; any other roots keep their
            ' checks.
            TreeControl2.Nodes.GetFirstNode.Checked = False

            CheckOrUncheckChildNode(TreeControl2.Nodes.GetFirstNode, False)

            TreeControl2.ClearSelection()
        Finally
            _afterCheckDisalbled = False
        End Try
    End Sub

    Private Sub loc3RadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles loc3RadioButton.CheckedChanged
        ' The tags and approved-by group is shown only when details are included (loc1 to loc3).
        ' loc4 hides it, yet its two checkboxes are still saved.
        GroupBox2.Visible = True
    End Sub

    Private Sub loc2RadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles loc2RadioButton.CheckedChanged
        GroupBox2.Visible = True
    End Sub

    Private Sub loc1RadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles loc1RadioButton.CheckedChanged
        GroupBox2.Visible = True
    End Sub

    Private Sub loc4RadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles loc4RadioButton.CheckedChanged
        ' Hiding the group does not change CheckBox1 or CheckBox2.
        GroupBox2.Visible = False
    End Sub


    ''' <summary>
    ''' Runs on every mouse move over the tree, so hovering takes keyboard focus from whichever
    ''' control had it.
    ''' </summary>
    Private Sub TreeControl2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeControl2.MouseMove
        ' to solve scroll problem with window while open Wordhandler 
        TreeControl2.Focus()
    End Sub



    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged
        ' The tag tree is built before iTreeType becomes 1, the value read by
        ' RadioButton4_CheckedChanged, AfterCheck and nextButton_Click.
        If RadioButton5.Checked Then
            PopulateTreeControl2ByTags()
            iTreeType = 1
        End If
    End Sub

    Private Sub PopulateTreeControl2ByTags()

        ' Replaces the contents of TreeControl2. ArrangeBy fills one root per tag with the tag ID
        ' in Tag. Each root then gets one child per non-deleted policy carrying that tag, ordered
        ' by PolicyTreeID, with the PolicyTreeID in Tag. A policy with several tags appears under
        ' each of them.
        Dim iPath As Integer
        Dim sSQL As String, tblCurrent As DataTable
        Dim rowCurrent As DataRow
        Dim tmpNewNode As Node, tChildNode As Node

        TreeControl2.Nodes.Clear()

        ArrangeBy.RefreshTreeControl(_mainForm, TreeControl2, ArrangeBy.ArrangeType.Tags)

        Try
            ' The loop counts from 1, so iPath - 1 is the node index.
            For iPath = 1 To TreeControl2.Nodes.Count
                tChildNode = TreeControl2.Nodes(iPath - 1)
                sSQL = "SELECT PolicyTree.PolicyTreeID AS PolicyTreeID, PolicyTree.PolicyName AS PolicyName, PolicyTree.NodeType AS NodeType, PolicyTree.EvalShow AS EvalShow FROM PolicyTree "
                sSQL &= "INNER JOIN PolicyTreeTags "
                sSQL &= "ON PolicyTree.PolicyTreeID = PolicyTreeTags.PolicyTreeID "
                ' The root's Tag goes straight into the query as the numeric TagsID.
                sSQL &= "WHERE PolicyTreeTags.TagsID = " & tChildNode.Tag & " "
                sSQL &= "AND PolicyTree.Deleted = False "
                sSQL &= "ORDER BY PolicyTreeTags.PolicyTreeID ASC"
                tblCurrent = _mainForm.PMFile.Database.ExecuteReader(sSQL)

                For Each rowCurrent In tblCurrent.Rows

                    tmpNewNode = New Node(CStr(rowCurrent("PolicyName")))

                    tmpNewNode.Tag = rowCurrent("PolicyTreeID")

                    tChildNode.Nodes.Add(tmpNewNode)

                Next

            Next

        Catch ex As System.Exception
            ' The error is shown as information. Nodes added before the failure stay in the tree.
            MsgBox("Runtime error in PopulateTreeControl2ByTags." & vbCrLf & ex.Message, MsgBoxStyle.Information)
        Finally
            tblCurrent = Nothing
        End Try
    End Sub

    Private Sub chkAmendment_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAmendment.CheckedChanged
        If chkAmendment.Checked = False Then
            ' Unticking the amendment table also unticks and disables the version option, so the
            ' version can be on only while the table is on. The designer starts the version box
            ' disabled, and this handler is the only place that enables it.
            chkAmendmentVer.Checked = False : chkAmendmentVer.Enabled = False
        Else
            chkAmendmentVer.Enabled = True
        End If
    End Sub
End Class
