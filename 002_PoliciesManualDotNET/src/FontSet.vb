Public Class FontSet
    ''' <summary>
    ''' Shared table filled by Initialize and read only by the two Shared lookups, so Initialize
    ''' must run before either of them is called.
    ''' </summary>
    Private Shared _fontSetDataTable As DataTable
    ''' <summary>
    ''' Table passed to the constructor; only the instance lookups read it, together with _pages.
    ''' </summary>
    Private _fontSetDataTable2 As DataTable
    Private _pages As Pages


    ''' <summary>
    ''' Turns the style and page into a page ID, then returns every row with that PagesID. An ID
    ''' with no rows gives an empty array, while any exception is shown in a message box and gives
    ''' Nothing.
    ''' </summary>
    Public Shared Function GetFontSetDataRows(ByVal styleId As Integer, ByVal page As String) As DataRow()
        Try
            Dim pageId As Integer = Pages.GetPageId(styleId, page)
            ' The filter is built by concatenation, so page ID 7 gives "PagesID = 7".
            GetFontSetDataRows = _fontSetDataTable.Select("PagesID = " & pageId)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetFontSetDataRows", _
            MessageBoxButtons.OK, MessageBoxIcon.Error, _
            MessageBoxDefaultButton.Button1)
            GetFontSetDataRows = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Works like GetFontSetDataRows, but reads the instance's own table and looks the page up
    ''' through _pages.
    ''' </summary>
    Public Function GetFontSetDataRows2(ByVal styleId As Integer, ByVal page As String) As DataRow()
        Try
            Dim pageId As Integer = _pages.GetPageId2(styleId, page)
            GetFontSetDataRows2 = _fontSetDataTable2.Select("PagesID = " & pageId)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetFontSetDataRows2", _
            MessageBoxButtons.OK, MessageBoxIcon.Error, _
            MessageBoxDefaultButton.Button1)
            GetFontSetDataRows2 = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns the first row that matches both the page and the text-area flag. Returns Nothing
    ''' when no row matches or an error occurs.
    ''' </summary>
    Public Shared Function GetFontSetDataRow(ByVal styleId As Integer, ByVal page As String, ByVal textArea As String) As DataRow
        Dim dr As DataRow = Nothing
        Try
            Dim pageId As Integer = Pages.GetPageId(styleId, page)
            ' textArea is used as a column name, so it must name a Boolean column; page ID 7 with
            ' "Header" gives "PagesID = 7 AND Header = True".
            Dim drs As DataRow() = _fontSetDataTable.Select("PagesID = " & pageId & " AND " & textArea & " = True")
            ' When nothing matches, Select returns an empty array, which leaves dr as Nothing.
            If drs.GetLength(0) > 0 Then
                dr = drs(0)
            End If
            GetFontSetDataRow = dr

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetFontSetDataRow", _
            MessageBoxButtons.OK, MessageBoxIcon.Error, _
            MessageBoxDefaultButton.Button1)
            GetFontSetDataRow = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Works like GetFontSetDataRow, but uses the instance's table and _pages.
    ''' </summary>
    Public Function GetFontSetDataRow2(ByVal styleId As Integer, ByVal page As String, ByVal textArea As String) As DataRow
        Dim dr As DataRow = Nothing
        Try
            Dim pageId As Integer = _pages.GetPageId2(styleId, page)
            Dim drs As DataRow() = _fontSetDataTable2.Select("PagesID = " & pageId & " AND " & textArea & " = True")
            If drs.GetLength(0) > 0 Then
                dr = drs(0)
            End If
            GetFontSetDataRow2 = dr

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetFontSetDataRow2", _
            MessageBoxButtons.OK, MessageBoxIcon.Error, _
            MessageBoxDefaultButton.Button1)
            GetFontSetDataRow2 = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Loads every FontSet row into the shared table through the global database instance; calling
    ''' it again replaces the table.
    ''' </summary>
    Public Shared Sub Initialize()
        Dim strSQL As String = "SELECT * FROM FontSet"
        _fontSetDataTable = Module1.GlobalINIInst.GlobalINIDBInst.ExecuteReader(strSQL)
    End Sub

    ''' <summary>
    ''' Keeps references to the given table and page set for the instance lookups.
    ''' </summary>
    Public Sub New(ByVal fontSetDataTable As DataTable, ByVal pages As Pages)
        _fontSetDataTable2 = fontSetDataTable
        _pages = pages
    End Sub
End Class
