Imports Excel = Microsoft.Office.Interop.Excel    'Excel 2007 or later version of Interop library
Imports Excel9 = Old.Excel9.Interop               'Excel 2000 or earlier version of Interop library
Imports Word = Microsoft.Office.Interop.Word      'Word 2007 or later version of Interop library
Imports Word9 = Old.Word9.Interop                 'Word 2000 or earlier version of Interop library
Imports Microsoft.Office.Core
Imports System.IO
Imports System.Reflection


''' <summary>
''' A three-page wizard whose tab headers are hidden, so only the buttons move between pages: page 0
''' holds the policy tree, page 1 confirms and starts the export, and page 2 shows a picture while
''' slow work runs. The three timers are one-shot: each is enabled by other code and turns itself
''' off on its first tick, so its work runs after the current event returns and the form has
''' repainted.
''' </summary>
Public Class ExportPoliciesForm

#Region "Global Variables"

   ''' <summary>
   ''' Must be set before the form loads, because Load fills the tree from _mainForm.PolicyTree, and
   ''' later steps read ProdTitle and PMFile from it.
   ''' </summary>
   Private _mainForm As MainForm
   Public Property MainForm() As MainForm
      Get
         Return _mainForm
      End Get
      Set(ByVal value As MainForm)
         _mainForm = value
      End Set
   End Property

   ''' <summary>
   ''' Changing SelectedIndex raises SelectionChanged, so setting this also sets the button states
   ''' for that page.
   ''' </summary>
   WriteOnly Property InitTabPageIndex As Integer
      Set(ByVal value As Integer)
         TabControl1.SelectedIndex = value
      End Set
   End Property

   ''' <summary>
   ''' _wordAppInitialized becomes True only after InitWordApp finishes without an exception; while
   ''' it is False, every Next click kills Word and Excel again and restarts Word. _jointDt is
   ''' fetched from the policy tree once per form instance and then reused.
   ''' </summary>
   Private _wordAppInitialized As Boolean, _
           _jointDt As DataTable

   Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

      Me.Close()

   End Sub

   ''' <summary>
   ''' Re-entrancy guard: setting Checked during the cascade raises AfterCheck again, and the guard
   ''' makes those nested events return at once, so only the user's own click drives the cascade.
   ''' </summary>
   Private _afterCheckDisalbled As Boolean

   ''' <summary>
   ''' PolicyTreeIDs of the checked nodes, parents before their children; rebuilt from scratch on
   ''' each Next click.
   ''' </summary>
   Private _whatToExportArr As ArrayList
#End Region

   Private Sub ExportPoliciesForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

      Me.Text = "Export Wizard"

      ' Hides the tab headers so the user cannot jump straight to the Browse page without the
      ' checks in NextButton_Click.
      TabControl1.HideTabsMode = Crownwood.DotNetMagic.Controls.HideTabsModes.HideAlways


      ExportItemListView.Visible = False

      TreeControl1.AutoEdit = False
      TreeControl1.LineVisibility = Crownwood.DotNetMagic.Controls.LineBoxVisibility.Everywhere
      TreeControl1.CheckStates = Crownwood.DotNetMagic.Controls.CheckStates.TwoStateCheck
      ExportItemListView.View = View.Details
      ExportItemListView.HeaderStyle = ColumnHeaderStyle.Nonclickable
      ExportItemListView.MultiSelect = False
      ExportItemListView.FullRowSelect = True
      ExportItemListView.HideSelection = False

      ' Column widths scale from a 96 DPI base, e.g. GCurDpi 144 gives 305 * 1.5 = 457.5, which
      ' CInt rounds to 458, and 70 * 1.5 = 105 for Status.
      Dim myWidth As Int32 = CInt(305 * (GCurDpi / 96))
      ExportItemListView.Columns.Add("Item", myWidth, HorizontalAlignment.Center)
      myWidth = CInt(70 * (GCurDpi / 96))
      ExportItemListView.Columns.Add("Status", myWidth, HorizontalAlignment.Center)


      PopulateTreeControl1()
      ' The running Word/Excel prompt is deferred to Timer3, so it appears over the shown wizard
      ' instead of during Load.
      Timer3.Enabled = True
   End Sub

   Private Sub TabControl1_SelectionChanged(ByVal sender As Crownwood.DotNetMagic.Controls.TabControl, _
                                            ByVal oldPage As Crownwood.DotNetMagic.Controls.TabPage, _
                                            ByVal newPage As Crownwood.DotNetMagic.Controls.TabPage) Handles TabControl1.SelectionChanged
      ' NextButton.Text is also the state that NextButton_Click branches on, so these texts must
      ' match the strings tested there; page 2 leaves the text unchanged, so it still reads
      ' "Next".
      Select Case TabControl1.SelectedIndex
         Case 0 ''TAB PAGE 1: select sheets
            BackButton.Enabled = False
            NextButton.Enabled = True
            NextButton.Text = "Next"
            btnCancel.Enabled = True
         Case 1 ''TAB PAGE 2: browse
            BackButton.Enabled = True
            NextButton.Enabled = True
            NextButton.Text = "Export"
            btnCancel.Enabled = True
         Case 2 ''TAB PAGE 3: export pending
            BackButton.Enabled = False
            NextButton.Enabled = False
            btnCancel.Enabled = False
      End Select
   End Sub

   Private Function PopulateExportItemListView() As Boolean

      Dim successful As Boolean


      Return successful
   End Function

   Private Sub NextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click
      Try

         If NextButton.Text = "Next" Then
            Me.TabControl1.SelectedIndex = 2 ''show "Export Comment Pending" tab page

            ' Refresh paints the pending picture right away, before the tree walk, the process
            ' kills and the Word start-up block the UI thread.
            PictureBox1.Refresh()

            _whatToExportArr = New ArrayList
            TraverseTreeControlToPopArrayList()

            ' With nothing ticked, the wizard returns to page 0 before any process is killed or
            ' Word is started.
            If _whatToExportArr.Count = 0 Then
               TabControl1.SelectedIndex = 0
               MessageBox.Show("No policy has been selected.", _mainForm.ProdTitle, _
                     MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
               Exit Sub
            End If

            If _wordAppInitialized = False Then
               KillWordAndExcelProcess()
               InitWordApp()
            End If

            If _jointDt Is Nothing Then
               _mainForm.PolicyTree.InitJointDt()
               _jointDt = _mainForm.PolicyTree.JointDt
            End If

            TabControl1.SelectedIndex = 1 ''show "Browse" tab page

         ElseIf NextButton.Text = "Export" Then
            SaveFileDialog1.Title = "Export to Excel"
            SaveFileDialog1.Filter = _mainForm.ProdTitle & " File (*.xls)|*.xls"
            ' Suggests "Exp_" plus the policy file's base name, e.g. a PmFilePath ending in
            ' Manual.pm gives Exp_Manual, saved with the .xls filter.
            SaveFileDialog1.FileName = "Exp_" & Path.GetFileNameWithoutExtension(_mainForm.PMFile.PmFilePath)
            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
               ' The export runs from Timer2's tick, so the save dialog has closed and the form
               ' has repainted before the long export starts.
               Timer2.Enabled = True
            End If
         End If
      Catch ex As Exception
         If TabControl1.SelectedIndex = 2 Then TabControl1.SelectedIndex = 0
         MessageBox.Show(ex.Message, "Error in NextButton_Click", _
                         MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
      End Try
   End Sub

   ''' <summary>
   ''' Depth-first, pre-order walk: called with no node it loops over the roots, otherwise over
   ''' pNode's children. It descends into unchecked nodes too, so a checked child under an unchecked
   ''' parent is still collected.
   ''' </summary>
   Private Sub TraverseTreeControlToPopArrayList(Optional ByVal pNode As Crownwood.DotNetMagic.Controls.Node = Nothing)

      Dim curNode As Crownwood.DotNetMagic.Controls.Node, curNodeInfo As PolicyTree.TNodeInfo
      If pNode Is Nothing Then
         For i As Int32 = 0 To TreeControl1.Nodes.Count - 1
            curNode = TreeControl1.Nodes(i)
            If curNode.Checked Then
               curNodeInfo = curNode.Tag
               _whatToExportArr.Add(curNodeInfo.PolicyTreeID)
            End If
            TraverseTreeControlToPopArrayList(curNode)
         Next i
      Else
         For i As Int32 = 0 To pNode.Nodes.Count - 1
            curNode = pNode.Nodes(i)
            If curNode.Checked Then
               curNodeInfo = curNode.Tag
               _whatToExportArr.Add(curNodeInfo.PolicyTreeID)
            End If
            TraverseTreeControlToPopArrayList(curNode)
         Next i
      End If
   End Sub

   ''' <summary>
   ''' This will kill ALL processes with these names.
   ''' Assumption:  Excel and Word are only apps the user will 
   ''' open to do work.  If they have crashed, then "EXCEL"
   ''' and "WINWORD" are the names that are likely to come up.
   ''' </summary>
   ''' <remarks></remarks>
   Public Sub KillWordAndExcelProcess()
      ' Kill does not wait for the process to exit, and unsaved work in these processes is lost;
      ' the only warning is the prompt shown once from Timer3 at load.
      Dim prcsses() As System.Diagnostics.Process = System.Diagnostics.Process.GetProcessesByName("WINWORD")
      For Each pros As System.Diagnostics.Process In prcsses

         pros.Kill()
      Next pros

      prcsses = System.Diagnostics.Process.GetProcessesByName("EXCEL")
      For Each pros As System.Diagnostics.Process In prcsses

         pros.Kill()
      Next pros

   End Sub

   Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
      ' Steps back one page but never below page 0.
      If TabControl1.SelectedIndex - 1 > -1 Then TabControl1.SelectedIndex = TabControl1.SelectedIndex - 1
   End Sub

   Private Sub PopulateTreeControl1()

      _mainForm.PolicyTree.RefreshPolicyTree(TreeControl1)
   End Sub

   Private Function GetTheNumberOfTicked(ByRef AnyRTFSelected As Boolean) As Integer

   End Function

   Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
      Timer1.Enabled = False
      ' Checks that the file exists first, so a failed export does not try to launch a missing
      ' file; the file opens with whatever program the shell associates with it.
      If File.Exists(SaveFileDialog1.FileName) Then Process.Start(SaveFileDialog1.FileName)

   End Sub

   Private Sub InitWordApp()
      Try
         ' The interop branch is chosen by excelVersion, not by a detected Word version: the
         ' pre-2000 value uses the Word9 interop, and every other value uses the newer one.
         If excelVersion = XlVersionStatus.VersionBeforeExcel2000 Then 'V8
            Dim word As Word9.Application, doc As Word9.Document
            word = New Word9.Application
            word.Visible = True
            doc = word.Documents.Add(Missing.Value, Missing.Value, Missing.Value, Missing.Value)
            word.Left = 0
            word.Top = 0
            word.Width = 400
            word.Height = 150

            ' Word is quit right after the blank document is added and the window is placed;
            ' nothing here keeps a reference to it.
            word.Quit(Missing.Value, Missing.Value, Missing.Value)

         Else  ' Word 2003 or later
            Dim word As Word.Application, doc2 As Word.Document
            word = New Word.Application
            ' File validation is skipped only when excelVersion is 2007 or later.
            If excelVersion = XlVersionStatus.VersionExcel2007OrLater Then word.FileValidation = MsoFileValidationMode.msoFileValidationSkip
            word.Visible = True
            doc2 = word.Documents.Add(Missing.Value, Missing.Value, Missing.Value, Missing.Value)
            word.WindowState = Microsoft.Office.Interop.Word.WdWindowState.wdWindowStateNormal
            word.Left = 0
            word.Top = 0
            word.Width = 400
            word.Height = 150
            word.Quit(Missing.Value, Missing.Value, Missing.Value)
         End If
         _wordAppInitialized = True

      Catch ex As Exception
         ' On failure the flag stays False, so the next Next click kills Word and Excel and tries
         ' again.
         MessageBox.Show(ex.Message, "Error in InitWordApp", _
                         MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
      End Try
   End Sub

   Private Sub Export()

      Try
         ' Checks run in this order: Excel missing, then target file in use (tested only if the
         ' file already exists); either one returns with the wizard still open on page 1.
         If excelVersion = XlVersionStatus.NoExcel Then
            MessageBox.Show("There is no Microsoft Excel application installed on the computer." + ControlChars.NewLine + _
                              "Please, install Microsoft Excel 2000 or later first in order to use this feature.", _mainForm.ProdTitle, _
                           MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
         End If

         If File.Exists(SaveFileDialog1.FileName) AndAlso CFileInfo.FileInUse(SaveFileDialog1.FileName) Then
            MessageBox.Show(Path.GetFileName(SaveFileDialog1.FileName) & " is being used by another process.", _mainForm.ProdTitle, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Sub
         End If

         BackButton.Enabled = False
         NextButton.Enabled = False
         btnCancel.Enabled = False

         Dim expData As New ExportData()
         expData.ExportPoliciesForm = Me

         ' Any excelVersion value above VersionBeforeExcel2000 takes the newer export path;
         ' NoExcel has already returned above.
         If excelVersion = XlVersionStatus.VersionBeforeExcel2000 Then
            If expData.ExportEx9(SaveFileDialog1.FileName) Then
               MessageBox.Show("Exported successfully!", _mainForm.ProdTitle, MessageBoxButtons.OK, _
                               MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
               Timer1.Enabled = True
            End If
         ElseIf excelVersion > XlVersionStatus.VersionBeforeExcel2000 Then
            If expData.Export(SaveFileDialog1.FileName) Then
               MessageBox.Show("Exported successfully!", _mainForm.ProdTitle, MessageBoxButtons.OK, _
                            MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
               Timer1.Enabled = True
            End If
         End If
         ' The form closes whether the export reports success or not, but not when it throws: then
         ' only Close is enabled again through Finally, while Back and Next stay disabled.
         Me.Close()
      Catch ex As Exception
         MessageBox.Show(ex.Message, "Error in Export", _
                         MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
      Finally
         btnCancel.Enabled = True
      End Try
   End Sub

   Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
      Timer3.Enabled = False
      ' Only checks whether any WINWORD or EXCEL process exists; if none do, no prompt is shown,
      ' and the kill on Next later does not ask again.
      Dim prcsses() As System.Diagnostics.Process = System.Diagnostics.Process.GetProcessesByName("WINWORD"), NgBoToExit As Boolean

      If prcsses.Length > 0 Then NgBoToExit = True

      prcsses = System.Diagnostics.Process.GetProcessesByName("EXCEL")
      If prcsses.Length > 0 Then NgBoToExit = True

      If NgBoToExit AndAlso MessageBox.Show("Word/Excel application is currently running on the computer." + ControlChars.NewLine + _
                              "All Word/Excel documents must be closed before running export." & ControlChars.NewLine & ControlChars.NewLine & _
                              "Would you like the program to force them to be closed when it starts exporting?" & _
                              ControlChars.NewLine & ControlChars.NewLine & _
                              "(Alert!: Please, make sure to save all your current work before clicking 'Next' button.)", _mainForm.ProdTitle, _
                           MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
         ' Answering No closes the wizard; answering Yes keeps it open, and the processes are
         ' killed only when the user clicks Next.
         Me.Close()
      End If
   End Sub

   Private Sub TreeControl1_AfterCheck(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal e As Crownwood.DotNetMagic.Controls.NodeEventArgs) Handles TreeControl1.AfterCheck
      Try
         If _afterCheckDisalbled Then Exit Sub

         _afterCheckDisalbled = True

         ' Descendants always follow the node. Checking a node also checks every ancestor up to
         ' the root. Unchecking it clears its parent only when no sibling is still checked, e.g.
         ' with A and B checked under P, unchecking A leaves P checked, and then unchecking B
         ' clears P.
         CheckOrUncheckChildNode(e.Node, e.Node.Checked)

         If e.Node.Checked Then
            CheckOrUncheckParentNode(e.Node, True)
         Else
            Dim alLChildNodesNotChecked As Boolean = True
            If Not e.Node.Parent Is Nothing Then
               For k As Int32 = 0 To e.Node.Parent.Nodes.Count - 1
                  If e.Node.Parent.Nodes(k).Checked Then
                     alLChildNodesNotChecked = False
                     Exit For
                  End If
               Next k
            Else
               ' A root node has no parent to clear, so the upward step is skipped.
               alLChildNodesNotChecked = False
            End If

            If alLChildNodesNotChecked Then
               CheckOrUncheckParentNode(e.Node, False)
            End If
         End If

         _afterCheckDisalbled = False
      Catch ex As Exception
         ' Clears the guard on error so that later clicks still cascade.
         _afterCheckDisalbled = False
         MessageBox.Show(ex.Message, "Error in TreeControl1_AfterCheck", _
                         MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
      End Try
   End Sub

   ''' <summary>
   ''' Recursive, depth-first, setting each child before its own children, and expanding every node
   ''' that has children so the cascaded ticks are visible.
   ''' </summary>
   Private Sub CheckOrUncheckChildNode(ByVal curNode As Crownwood.DotNetMagic.Controls.Node, ByVal checked As Boolean)
      For i As Int32 = 0 To curNode.Nodes.Count - 1
         curNode.Nodes(i).Checked = checked
         CheckOrUncheckChildNode(curNode.Nodes(i), checked)
         curNode.Expand()
      Next i
   End Sub

   ''' <summary>
   ''' When checking, AllNodesUncheck stays True, so every ancestor up to the root is checked. When
   ''' unchecking, it climbs only while the whole sibling set at that level is unchecked and stops
   ''' at the first level that still has a checked sibling.
   ''' </summary>
   Private Sub CheckOrUncheckParentNode(ByVal curNode As Crownwood.DotNetMagic.Controls.Node, ByVal checked As Boolean)

      Dim AllNodesUncheck As Boolean = True
      Try
         If Not curNode.Parent Is Nothing Then
            If Not checked Then
               For i As Int32 = 0 To curNode.Parent.Nodes.Count - 1
                  If curNode.Parent.Nodes(i).Checked Then
                     AllNodesUncheck = False
                     Exit For
                  End If
               Next i
            End If

            If AllNodesUncheck Then
               curNode.Parent.Checked = checked
               CheckOrUncheckParentNode(curNode.Parent, checked)
            End If
         End If
      Catch ex As Exception
         MessageBox.Show(ex.Message, "Error in CheckOrUncheckParentNode", _
                         MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
      End Try
   End Sub

   Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
      Timer2.Enabled = False
      ' Runs the export on the UI thread, so the form does not respond until Export returns.
      Export()
   End Sub

End Class
