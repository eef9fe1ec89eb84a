Imports System.IO

''' <summary>
''' Asked when a handbook names no employee database while the folder given to New already holds
''' some. RadioButton1 leaves it to the caller to create a new database; RadioButton2 uses the
''' database selected in the list, whose file name SelectedDbFileName returns (the folder stays
''' the one given to New).
''' </summary>
Public Class ChooseEmployeeDatabaseForm
    Private _mainForm As MainForm
    Private _empDbFilePath As String

    Public Sub New(ByVal empDbFilePath As String)
        InitializeComponent()
        _empDbFilePath = empDbFilePath
    End Sub

    Public WriteOnly Property MainForm() As MainForm
        Set(ByVal value As MainForm)
            _mainForm = value
        End Set
    End Property

    ''' <summary>
    ''' File name only, for example Policies_AB12CD3.kpd; empty when nothing is selected.
    ''' </summary>
    Public ReadOnly Property SelectedDbFileName() As String
        Get
            If ListView1.SelectedItems.Count = 0 Then
                Return String.Empty
            End If
            Return ListView1.SelectedItems(0).Text
        End Get
    End Property

    Private Sub ChooseEmployeeDatabaseForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim listItemx As ListViewItem

        Me.Text = "Employee Database for the " & Terminology.Handbook
        Try
            ListView1.Columns.Add("Employee Database", CInt(250 * (GCurDpi / 96)), HorizontalAlignment.Left)
            ListView1.Columns.Add("Last Modified", CInt(140 * (GCurDpi / 96)), HorizontalAlignment.Left)

            For Each empDbFile As String In BradanorCommonData.GetEmpDbFiles(_empDbFilePath)
                listItemx = ListView1.Items.Add(Path.GetFileName(empDbFile))
                listItemx.SubItems.Add(File.GetLastWriteTime(empDbFile).ToString())
            Next
            If ListView1.Items.Count > 0 Then
                ListView1.Items(0).Selected = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ChooseEmployeeDatabaseForm_Load", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        ListView1.Enabled = RadioButton2.Checked
    End Sub

    ''' <summary>
    ''' Using an existing database needs one selected, since the caller takes its name.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If RadioButton2.Checked AndAlso ListView1.SelectedItems.Count = 0 Then
            MessageBox.Show("Please, select an employee database.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            ListView1.Focus()
            Return
        End If

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
