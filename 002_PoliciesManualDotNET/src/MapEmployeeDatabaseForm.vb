Imports System.IO

''' <summary>
''' Lists the employee databases of the common data folder, as BradanorCommonData finds them, with
''' the handbook's current database selected. Each item's Tag holds the database's full path,
''' which the caller reads from SelectedItems(0) after an OK result. MainForm must be set before
''' Load.
''' </summary>
Public Class MapEmployeeDatabaseForm
    Private _mainForm As MainForm

    Public WriteOnly Property MainForm() As MainForm
        Set(ByVal value As MainForm)
            _mainForm = value
        End Set
    End Property

    Private Sub MapEmployeeDatabaseForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim listItemx As ListViewItem
        Dim empDbDir As String = Path.Combine(CommonAppDataCompanyDir, "BRADANOR Common Data")
        Dim currEmpDbFile As String = Path.Combine(_mainForm.PMFile.EmployeeDbFilePath, _mainForm.PMFile.EmployeeDbFileName)

        Try
            ListView1.Columns.Add("Employee Database", CInt(250 * (GCurDpi / 96)), HorizontalAlignment.Left)
            ListView1.Columns.Add("Last Modified", CInt(150 * (GCurDpi / 96)), HorizontalAlignment.Left)

            For Each empDbFile As String In BradanorCommonData.GetEmpDbFiles(empDbDir)
                listItemx = ListView1.Items.Add(Path.GetFileName(empDbFile))
                listItemx.SubItems.Add(File.GetLastWriteTime(empDbFile).ToString())
                listItemx.Tag = empDbFile
                ' The database the handbook uses now starts selected.
                If String.Compare(empDbFile, currEmpDbFile, True) = 0 Then
                    listItemx.Selected = True
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in MapEmployeeDatabaseForm_Load", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' The caller indexes SelectedItems(0) on OK, so OK is refused until a database is selected.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If ListView1.SelectedItems.Count = 0 Then
            MessageBox.Show("Please, select an employee database.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            ListView1.Focus()
            Return
        End If

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
