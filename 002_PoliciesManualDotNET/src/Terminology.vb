Public Class Terminology
    ' get Terminology unique words
    Public Shared Handbook As String
    ''' <summary>
    ''' Each of these fields holds the user's Singular wording for one fixed term. Initialize sets
    ''' it from the row whose DefaultTerm matches. A term with no row keeps its previous value,
    ''' which is Nothing before the first load.
    ''' </summary>
    Public Shared Heading As String
    Public Shared Policy As String
    Public Shared PolicyRef As String
    Public Shared CreatedBy As String
    Public Shared CreatedDate As String
    Public Shared ModifiedBy As String
    Public Shared ModifiedDate As String
    Public Shared ApprovedBy As String
    Public Shared Status As String
    Public Shared Description As String
    Public Shared Purpose As String
    Public Shared Scope As String
    Public Shared Procedure As String
    Public Shared Accepted As String
    Public Shared InProgress As String
    Public Shared Superceded As String
    Public Shared NotApplicable As String
    Public Shared ToBeDeleted As String

    ''' <summary>
    ''' The full Terminology table as last loaded, replaced on every Initialize.
    ''' </summary>
    Public Shared TerminologyDataTable As DataTable

    Public Shared Sub Initialize()
        Dim terminologyDR As DataRow
        Dim selectSQL As String = "SELECT * FROM Terminology ORDER BY TerminologyID ASC"

        TerminologyDataTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader(selectSQL)

        ' Rows are read in ascending TerminologyID order. If two rows share a DefaultTerm, the
        ' later row's wording wins. DefaultTerm values outside the list below are ignored.
        For x As Integer = 0 To TerminologyDataTable.Rows.Count - 1
            terminologyDR = TerminologyDataTable.Rows(x)

            Select Case terminologyDR.Item("DefaultTerm").ToString
                Case "Handbook"
                    Handbook = terminologyDR.Item("Singular").ToString
                Case "Heading"
                    Heading = terminologyDR.Item("Singular").ToString
                Case "Policy"
                    Policy = terminologyDR.Item("Singular").ToString
                Case "Policy Ref"
                    PolicyRef = terminologyDR.Item("Singular").ToString
                Case "Created By"
                    CreatedBy = terminologyDR.Item("Singular").ToString
                Case "Created Date"
                    CreatedDate = terminologyDR.Item("Singular").ToString
                Case "Modified By"
                    ModifiedBy = terminologyDR.Item("Singular").ToString
                Case "Modified Date"
                    ModifiedDate = terminologyDR.Item("Singular").ToString
                Case "Approved By"
                    ApprovedBy = terminologyDR.Item("Singular").ToString
                Case "Status"
                    Status = terminologyDR.Item("Singular").ToString
                Case "Description"
                    Description = terminologyDR.Item("Singular").ToString
                Case "Purpose"
                    Purpose = terminologyDR.Item("Singular").ToString
                Case "Scope"
                    Scope = terminologyDR.Item("Singular").ToString
                Case "Procedure"
                    Procedure = terminologyDR.Item("Singular").ToString
                Case "Accepted"
                    Accepted = terminologyDR.Item("Singular").ToString
                Case "In Progress"
                    InProgress = terminologyDR.Item("Singular").ToString
                Case "Superceded"
                    Superceded = terminologyDR.Item("Singular").ToString
                Case "Not Applicable"
                    NotApplicable = terminologyDR.Item("Singular").ToString
                Case "To Be Deleted"
                    ToBeDeleted = terminologyDR.Item("Singular").ToString
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Stores the new wording with quotes doubled, then reruns Initialize so every shared field
    ''' matches the database. Status.StatusDataTable is not reloaded here, so its joined Singular
    ''' column keeps the old wording until Status.Initialize runs again.
    ''' </summary>
    Public Shared Sub UpdateTerm(ByVal updatedTerm As String, ByVal terminologyId As Integer)
        Dim updateSQL As String = "UPDATE Terminology SET Singular = '" & updatedTerm.Replace("'", "''") & "' WHERE TerminologyID = " & terminologyId

        ' update local database's terminology files
        GlobalINIInst.GlobalINIDBInst.ExecuteNonQuery(updateSQL)

        ' get updated terminology files
        Initialize()
    End Sub

End Class
