''' <summary>
''' Turns policy version control on or off for the open handbook. The setting is the ModeOn flag of
''' the handbook's single PolicyVersionControlMode row, mirrored in the shared PolicyVersion.ModeOn
''' that the save prompts and SavePolicyInfo read. MainForm must be set before Load.
''' </summary>
Public Class PolicyVersioningForm
    Private _mainForm As MainForm

    Public WriteOnly Property MainForm() As MainForm
        Set(ByVal value As MainForm)
            _mainForm = value
        End Set
    End Property

    Private Sub PolicyVersioningForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Text = Terminology.Policy & " Version Control"
            Label1.Text = "When version control is on, each saved change to a " & Terminology.Policy & _
                          " raises its version number and keeps a copy of that version in the " & Terminology.Policy & " Log."
            Me.AcceptButton = okButton

            Dim dt As DataTable = _mainForm.PMFile.Database.ExecuteReader("SELECT * FROM PolicyVersionControlMode")
            If dt.Rows.Count > 0 Then
                PolicyVersion.ModeOn = CBool(dt.Rows(0)("ModeOn"))
            End If
            RadioButton1.Checked = PolicyVersion.ModeOn
            RadioButton2.Checked = Not PolicyVersion.ModeOn
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PolicyVersioningForm_Load", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub okButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles okButton.Click
        Dim oConn As OleDb.OleDbConnection = Nothing
        Try
            oConn = _mainForm.PMFile.Database.Connection
            oConn.Open()
            Dim oComm As OleDb.OleDbCommand = oConn.CreateCommand()
            ' The table holds one row, so the update needs no WHERE clause.
            oComm.CommandText = "UPDATE PolicyVersionControlMode SET ModeOn = @ModeOn"
            oComm.Parameters.Add("@ModeOn", OleDb.OleDbType.Boolean).Value = RadioButton1.Checked
            oComm.ExecuteNonQuery()

            PolicyVersion.ModeOn = RadioButton1.Checked
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in okButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If oConn IsNot Nothing Then oConn.Close()
        End Try
    End Sub

End Class
