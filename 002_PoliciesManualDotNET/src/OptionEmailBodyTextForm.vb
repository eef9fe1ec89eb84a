''' <summary>
''' Edits the body of the notification e-mail: the BodyText of the first EmailBodyText row in the
''' handbook database, which Email.CreateEmailMessageWithAttachment reads and in which it replaces
''' &lt;COMPANY&gt; with the company name. MainForm must be set before Load.
''' </summary>
Public Class OptionEmailBodyTextForm
    Private _mainForm As MainForm
    ''' <summary>
    ''' ID of the row shown, or 0 when the table has no row yet and OK must insert one.
    ''' </summary>
    Private _emailBodyTextId As Integer

    Public WriteOnly Property MainForm() As MainForm
        Set(ByVal value As MainForm)
            _mainForm = value
        End Set
    End Property

    Private Sub OptionEmailBodyTextForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim datatbl As DataTable = _mainForm.PMFile.Database.ExecuteReader("SELECT * FROM EmailBodyText")
            If datatbl.Rows.Count > 0 Then
                _emailBodyTextId = CInt(datatbl.Rows(0).Item("EmailBodyTextID"))
                If Not IsDBNull(datatbl.Rows(0).Item("BodyText")) Then
                    bodyTextBox.Text = datatbl.Rows(0).Item("BodyText").ToString
                End If
            End If
            bodyTextBox.SelectionStart = 0
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in OptionEmailBodyTextForm_Load", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim oConn As OleDb.OleDbConnection = Nothing
        Try
            oConn = _mainForm.PMFile.Database.Connection
            oConn.Open()

            Dim oComm As OleDb.OleDbCommand = oConn.CreateCommand()
            If _emailBodyTextId = 0 Then
                oComm.CommandText = "INSERT INTO EmailBodyText (BodyText) VALUES (@BodyText)"
                oComm.Parameters.Add("@BodyText", OleDb.OleDbType.VarChar).Value = bodyTextBox.Text
            Else
                oComm.CommandText = "UPDATE EmailBodyText SET BodyText = @BodyText WHERE EmailBodyTextID = @EmailBodyTextID"
                oComm.Parameters.Add("@BodyText", OleDb.OleDbType.VarChar).Value = bodyTextBox.Text
                oComm.Parameters.Add("@EmailBodyTextID", OleDb.OleDbType.Integer).Value = _emailBodyTextId
            End If
            oComm.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in btnOK_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return
        Finally
            If oConn IsNot Nothing AndAlso oConn.State <> ConnectionState.Closed Then
                oConn.Close()
            End If
        End Try

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
