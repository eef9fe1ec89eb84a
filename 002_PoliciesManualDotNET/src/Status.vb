Public Class Status

    ''' <summary>
    ''' Holds Status rows joined with Terminology, so each row carries its Singular wording.
    ''' Initialize must run before GetSingular, which selects on this table directly.
    ''' </summary>
    Public Shared StatusDataTable As DataTable

    Public Shared Function GetSingular(ByVal statusId As Integer) As String
        Dim tmpStatusName As String = String.Empty

        ' Returns the first matching row's Singular, or an empty string when no row has that
        ' StatusID.
        Dim foundRows() As DataRow = StatusDataTable.Select("StatusID = " & statusId)
        If foundRows.GetLength(0) > 0 Then
            Dim row As DataRow = foundRows(0)
            tmpStatusName = row.Item("Singular").ToString
        End If

        Return tmpStatusName
    End Function

    Public Shared Sub Initialize()
        Dim selectSQL As String = "SELECT * FROM Status INNER JOIN Terminology ON Status.TerminologyID = Terminology.TerminologyID " & _
            "ORDER BY Status.StatusID ASC"

        StatusDataTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader(selectSQL)

    End Sub
End Class
