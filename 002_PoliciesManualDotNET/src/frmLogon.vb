''' <summary>
''' Asks for the admin password and compares it, case and all, with UserPWD of the ADMIN row of
''' mstUserID in oDB, the employee database. OK closes the form with DialogResult.OK only on a
''' match; a wrong password is reported and may be typed again. oDB must be set before OK.
''' </summary>
Public Class frmLogon
    Public oDB As clsDatabase

    ''' <summary>
    ''' UserPWD of the ADMIN row of mstUserID in oDB: String.Empty where it is NULL, Nothing where
    ''' there is no ADMIN row. An error reading it is thrown to the caller, the connection closed.
    ''' FrmChangePassword reads the current password through it too.
    ''' </summary>
    Friend Shared Function ReadAdminPassword(ByVal oDB As clsDatabase) As String
        Dim oConn As OleDb.OleDbConnection = Nothing
        Dim oReader As OleDb.OleDbDataReader = Nothing
        Dim adminPwd As String = Nothing

        Try
            oConn = oDB.Connection
            oConn.Open()
            Dim oComm As OleDb.OleDbCommand = oConn.CreateCommand()
            oComm.CommandText = "SELECT UserPWD FROM mstUserID WHERE UserID = @UserID"
            oComm.Parameters.Add("@UserID", OleDb.OleDbType.VarChar).Value = "ADMIN"
            oReader = oComm.ExecuteReader()
            ' No ADMIN row leaves adminPwd Nothing, which matches no typed password.
            If oReader.Read Then
                If IsDBNull(oReader(0)) Then
                    adminPwd = String.Empty
                Else
                    adminPwd = oReader(0).ToString
                End If
            End If
            oReader.Close()
        Finally
            If oConn IsNot Nothing AndAlso oConn.State <> ConnectionState.Closed Then
                oConn.Close()
            End If
        End Try
        Return adminPwd
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim adminPwd As String = Nothing

        Try
            adminPwd = ReadAdminPassword(oDB)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in btnOK_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return
        End Try

        If String.Equals(adminPwd, txtPassword.Text) Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            MessageBox.Show("The admin password is not correct.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            txtPassword.SelectAll()
            txtPassword.Focus()
        End If
    End Sub

End Class
