''' <summary>
''' Exports policies to RTF files in one of two modes chosen by isUpdateResourceFolder: into a
''' folder the user picks, or into the Resources folder beside the executable after recycling its
''' contents. The Generate click only chooses the target and enables Timer1, and the Tick handler
''' does the export. Tick reads PolicyTree and ProdTitle through the MainForm property, so that must
''' be set before Generate is pressed. isUpdateResourceFolder must be set before Load, because Load
''' reads it to pick the title and label text.
''' </summary>
Public Class GenerateResRtfFilesForm
    Private _mainForm As MainForm

    ''' <summary>
    ''' Nothing here makes the folder-mode Tick throw, because that branch sits outside any Try.
    ''' </summary>
    Public WriteOnly Property MainForm() As MainForm
        Set(ByVal value As MainForm)
            _mainForm = value
        End Set
    End Property

    Private _designatedDirPath As String
    Private _isUpdateResourceFolder As Boolean = False
    ''' <summary>
    ''' Chosen by the caller; Load, the Generate click and Tick all branch on it.
    ''' </summary>
    Public Property isUpdateResourceFolder() As Boolean
        Get
            Return _isUpdateResourceFolder
        End Get
        Set(ByVal value As Boolean)
            _isUpdateResourceFolder = value
        End Set
    End Property


    Private Sub GenerateResRtfFilesForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Me.Text = "Generate Resource Files"
            ' Collapses the summary row until an export finishes; only folder mode sets it back to
            ' 80.
            Me.TableLayoutPanel2.RowStyles(2).Height = 0

            InitListView1()

            If isUpdateResourceFolder Then
                Me.Text = "Update Resource Folder"
                Me.Label1.Text = "This feature extracts all the policies in the current database and saves " & _
                "to rtf files in the " & My.Application.Info.DirectoryPath & "\Resources."
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GenerateResRtfFilesForm_Load", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub InitListView1()
        ListView1.View = View.Details
        ListView1.HeaderStyle = ColumnHeaderStyle.Nonclickable
        ListView1.MultiSelect = False
        ListView1.FullRowSelect = True
        ListView1.HideSelection = False
        ListView1.Columns.Add("Policy", 305, HorizontalAlignment.Center)
        ListView1.Columns.Add("Status", 70, HorizontalAlignment.Center)
    End Sub

    Private Sub generateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles generateButton.Click
        ' In folder mode, cancelling the folder dialog leaves Timer1 off, so nothing runs.
        If Not isUpdateResourceFolder Then
            If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                _designatedDirPath = FolderBrowserDialog1.SelectedPath
                ' Starting through the timer lets this click handler return before the long export
                ' runs on the UI thread.
                Timer1.Enabled = True
            End If
        Else
            Timer1.Enabled = True
        End If
    End Sub


    Private Sub cancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cancelButton.Click
        Me.Close()
    End Sub


    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Turning the timer off first makes the tick run once; Generate stays disabled afterwards,
        ' so the dialog exports only once.
        Timer1.Enabled = False
        generateButton.Enabled = False
        cancelButton.Enabled = False

        If Not isUpdateResourceFolder Then
            Resources.ExtractAllPoliciesToRtfFiles(FolderBrowserDialog1.SelectedPath, _mainForm, ListView1)

            Label2.Text = "Total number of policies : " & _mainForm.PolicyTree.NoOfTotalPolicies & vbCrLf & vbCrLf

            Label2.Text &= "Number of completed policies : " & _mainForm.PolicyTree.NoOfCompletedPolicies & vbCrLf

            ' Failed count is derived, for example 120 total minus 117 completed gives 3 failed.
            Label2.Text &= "Number of failed policies : " & _mainForm.PolicyTree.NoOfTotalPolicies - _mainForm.PolicyTree.NoOfCompletedPolicies


            Me.TableLayoutPanel2.RowStyles(2).Height = 80

            ' Scrolls to the last row so the final status is visible.
            If ListView1.Items.Count > 0 Then ListView1.Items(ListView1.Items.Count - 1).EnsureVisible()

            cancelButton.Text = "Close"
            cancelButton.Enabled = True

            MessageBox.Show("Extracting policies done!", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)

            Process.Start("explorer.exe", FolderBrowserDialog1.SelectedPath)
        Else
            Try
                ' Exit Try skips the rest of the work but still reaches the code that re-enables
                ' Cancel as Close.
                If MsgBox("This will delete all files in Resources folder." & vbCrLf & _
                    "Do you want to continue ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Try

                Dim resFolderPath As String = My.Application.Info.DirectoryPath & "\Resources"

                If Not IO.Directory.Exists(resFolderPath) Then
                    MsgBox("Directory not exist." & vbCrLf & resFolderPath)
                    Exit Try
                End If

                ' With AllDialogs, cancelling the shell's confirmation raises an exception, which
                ' the Catch below reports.
                My.Computer.FileSystem.DeleteDirectory(resFolderPath, FileIO.UIOption.AllDialogs, FileIO.RecycleOption.SendToRecycleBin)

                ' The Resources path is written again right after it was recycled.
                _mainForm.PolicyTree.TraversePolicyTreeToExtractToRtf(resFolderPath, ListView1, True)

                Process.Start("explorer.exe", resFolderPath)

            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error in ExtractAllPoliciesToRtfFiles", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End Try

            ' Runs after success, refusal or error alike, so the dialog can always be closed; this
            ' mode never shows the summary row.
            cancelButton.Text = "Close"
            cancelButton.Enabled = True
        End If
    End Sub

End Class
