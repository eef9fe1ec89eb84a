''' <summary>
''' Changes the admin password: UserPWD of the ADMIN row of mstUserID in oDB, the employee
''' database. The menu item that opens it asks no password first, so the current password must be
''' typed here and match, and the new one must be typed twice alike. OK closes the form with
''' DialogResult.OK once the row is updated. oDB must be set before OK.
''' </summary>
Public Class FrmChangePassword
    Public oDB As clsDatabase

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim oConn As OleDb.OleDbConnection = Nothing

        Try
            Dim adminPwd As String = frmLogon.ReadAdminPassword(oDB)

            If Not String.Equals(adminPwd, txtOldPwd.Text) Then
                MessageBox.Show("The current password is not correct.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                txtOldPwd.SelectAll()
                txtOldPwd.Focus()
                Return
            End If

            If Not String.Equals(txtNewPwd.Text, txtConfirmPwd.Text) Then
                MessageBox.Show("The new password and its confirmation do not match.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                txtConfirmPwd.SelectAll()
                txtConfirmPwd.Focus()
                Return
            End If

            oConn = oDB.Connection
            oConn.Open()
            Dim oComm As OleDb.OleDbCommand = oConn.CreateCommand()
            oComm.CommandText = "UPDATE mstUserID SET UserPWD = @UserPWD WHERE UserID = @UserID"
            oComm.Parameters.Add("@UserPWD", OleDb.OleDbType.VarChar).Value = txtNewPwd.Text
            oComm.Parameters.Add("@UserID", OleDb.OleDbType.VarChar).Value = "ADMIN"
            oComm.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in btnOK_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return
        Finally
            If oConn IsNot Nothing AndAlso oConn.State <> ConnectionState.Closed Then
                oConn.Close()
            End If
        End Try

        MessageBox.Show("The admin password has been changed.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
