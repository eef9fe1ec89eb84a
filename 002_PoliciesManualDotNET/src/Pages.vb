''' <summary>
''' Looks up page records by style ID and page name. The shared methods search one table that
''' Initialize loads from the global settings database, so Initialize must run before them. The
''' methods ending in 2 search only the table handed to an instance's constructor and never
''' touch the database.
''' </summary>
Public Class Pages

#Region "Member Variables"

    Private Shared _pagesDataTable As DataTable
    Private _pagesDataTable2 As DataTable

#End Region

#Region "Methods"

    ''' <summary>
    ''' Returns the PagesID of the first row matching both the page name and the style, or 0
    ''' when none matches.
    ''' </summary>
    Public Shared Function GetPageId(ByVal styleId As Integer, ByVal page As String) As Integer
        Dim pageDr() As DataRow
        pageDr = _pagesDataTable.Select("Page = '" & page & "' AND StyleID = " & styleId)
        If pageDr.GetLength(0) > 0 Then
            Return CInt(pageDr(0).Item("PagesID"))
        Else
            Return 0
        End If
    End Function

    Public Function GetPageId2(ByVal styleId As Integer, ByVal page As String) As Integer
        Dim pageDr() As DataRow
        pageDr = _pagesDataTable2.Select("Page = '" & page & "' AND StyleID = " & styleId)
        If pageDr.GetLength(0) > 0 Then
            Return CInt(pageDr(0).Item("PagesID"))
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Uses the same match as GetPageId but returns the whole row, or Nothing when no row
    ''' matches. Filter errors are shown in a message box and also give Nothing.
    ''' </summary>
    Public Shared Function GetPagesDataRow(ByVal styleId As Integer, ByVal page As String) As DataRow
        Dim pageDataRow As DataRow = Nothing
        Dim pageDr() As DataRow
        Try
            pageDr = _pagesDataTable.Select("Page = '" & page & "' AND StyleID = " & styleId)
            If pageDr.GetLength(0) > 0 Then
                pageDataRow = pageDr(0)
            End If
            Return pageDataRow
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetPagesDataRow", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try
    End Function

    Public Function GetPagesDataRow2(ByVal styleId As Integer, ByVal page As String) As DataRow
        Dim pageDataRow As DataRow = Nothing
        Dim pageDr() As DataRow
        Try
            pageDr = _pagesDataTable2.Select("Page = '" & page & "' AND StyleID = " & styleId)
            If pageDr.GetLength(0) > 0 Then
                pageDataRow = pageDr(0)
            End If
            Return pageDataRow
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetPagesDataRow2", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Replaces the shared table with a fresh read of Pages, so the shared lookups see rows
    ''' changed in the database since the last call.
    ''' </summary>
    Public Shared Sub Initialize()
        Dim sql As String

        sql = "SELECT * FROM Pages"
        _pagesDataTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader(sql)

    End Sub

    Public Sub New(ByVal pagesDataTable As DataTable)
        _pagesDataTable2 = pagesDataTable
    End Sub

#End Region

End Class
