Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices

''' <summary>
''' Runs the spreadsheet import against the list view on the assigned ImportPoliciesForm. Row 0 is
''' the step that opens the workbook and database, rows 1 to Count-2 are one row per imported item,
''' and the last row is a closing step. Column 1 of each row shows its status.
''' </summary>
Public Class ImportData
    ''' <summary>
    ''' Must be set through the property below before Import or ImportEx9 is called, because both
    ''' methods read the list view, MainForm and the cleanup routine from it.
    ''' </summary>
    Private _importPoliciesForm As ImportPoliciesForm

    Public WriteOnly Property ImportPoliciesForm() As ImportPoliciesForm
        Set(ByVal Value As ImportPoliciesForm)
            _importPoliciesForm = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns True only if every list item is processed without an exception. The first exception
    ''' shows a message box, stops all remaining items and returns False, so items already updated
    ''' stay updated.
    ''' </summary>
    Public Function Import(ByVal impXlsFilePath As String) As Boolean
        Dim xlApp As Excel.Application = Nothing
        Dim xlBook As Excel.Workbook = Nothing
        Dim xlSheet As Excel.Worksheet = Nothing
        Dim wdApp As Word.Application = Nothing
        Dim cell2, cell4 As Excel.Range
        Dim item As ImportPoliciesForm.ItemInfo
        Dim dbConn As OleDbConnection = Nothing
        Dim dbAdap As OleDbDataAdapter
        Dim dbComd As OleDbCommand
        Dim dt As DataTable
        cell2 = Nothing : cell4 = Nothing
        dbConn = Nothing : wdApp = Nothing


        Try

            ' Item 0 covers starting Excel, opening the workbook and opening the database. It is
            ' marked "Completed" only after all three succeed.
            Dim itm0 As ListViewItem = _importPoliciesForm.ImportItemListView.Items(0)
            itm0.Selected = True : itm0.EnsureVisible()
            itm0.SubItems.Item(1).Text = "In progress"
            ' Refresh repaints the list at once, because the whole import runs on the UI thread
            ' and a normal invalidate would not be painted until the loop ends.
            _importPoliciesForm.ImportItemListView.Refresh()

            xlApp = New Excel.Application

            If excelVersion = ExcelVersion.Excel2007 Then
                ' Skipping Office file validation lets Workbooks.Open go ahead without the
                ' validation check when excelVersion reports Excel 2007.
                xlApp.FileValidation = Microsoft.Office.Core.MsoFileValidationMode.msoFileValidationSkip
            End If

            ' The second argument is UpdateLinks = False, so external links in the workbook are
            ' not refreshed when it opens.
            xlBook = xlApp.Workbooks.Open(impXlsFilePath, False)

            ' The connection belongs to PMFile's database. It is opened here and closed in
            ' Finally, so it must be closed when Import is called or Open will throw.
            dbConn = _importPoliciesForm.MainForm.PMFile.Database.Connection
            dbConn.Open()
            dbComd = dbConn.CreateCommand
            itm0.SubItems.Item(1).Text = "Completed"
            _importPoliciesForm.ImportItemListView.Refresh()

            dt = New DataTable
            ' Skips the first and last list rows, which are the opening and closing steps. With 5
            ' rows, i runs 1, 2, 3.
            For i As Integer = 1 To (_importPoliciesForm.ImportItemListView.Items.Count - 2)
                Dim itm As ListViewItem = _importPoliciesForm.ImportItemListView.Items(i)
                itm.Selected = True : itm.EnsureVisible()
                itm.SubItems.Item(1).Text = "In progress"
                _importPoliciesForm.ImportItemListView.Refresh()
                ' Each middle row's Tag carries the ItemInfo that names its worksheet (WSName),
                ' its type and its database ID.
                item = CType(itm.Tag, ImportPoliciesForm.ItemInfo)
                ' Looks the worksheet up by name. A name that is not in the workbook raises a COM
                ' error, which ends the whole import in the Catch block.
                xlSheet = xlBook.Worksheets.Item(item.WSName)

                'if this is a policy item
                If String.Compare(item.ItemType, "Policy", True) = 0 Then
                    Dim al As New ArrayList

                    'if can extract word doc from worksheet
                    If WorkSheet.ExtractWordDocToFile(wdApp, xlSheet, al) Then
                        Try
                        dbAdap = New OleDb.OleDbDataAdapter("SELECT * FROM PolicyText WHERE PolicyTreeID = " & item.ItemID, dbConn)
                        ' Loads the stored PolicyText row for this item, so the columns not
                        ' replaced below keep their database values when the row is updated.
                        dt = New DataTable
                        dbAdap.Fill(dt)
                        Dim cnt As Integer

                        For j As Integer = 0 To al.Count - 1
                            ' Clears the shared TempTern buffer before each file is read, so text
                            ' from the previous file cannot carry over.
                            _importPoliciesForm.MainForm.TempTern.Data = String.Empty
                            _importPoliciesForm.MainForm.TempTern.ReadTerFile(CStr(al.Item(j)))
                            cnt = _importPoliciesForm.MainForm.TempTern.TerGetWordCount(1)
                            ' The position in al decides the column. If al has 2 paths, only
                            ' Description and Purpose are set and Scope and Document keep their
                            ' loaded values. Paths beyond index 3 are read but stored nowhere.
                            Select Case j
                                Case 0
                                    If cnt > 0 Then
                                        dt.Rows(0)("Description") = _importPoliciesForm.MainForm.TempTern.GetTerBuffer
                                    Else
                                        ' In Import, an extracted section with no words stores
                                        ' Nothing in the column. ImportEx9 leaves the loaded value
                                        ' unchanged in that case.
                                        dt.Rows(0)("Description") = Nothing
                                    End If
                                Case 1
                                    If cnt > 0 Then
                                        dt.Rows(0)("Purpose") = _importPoliciesForm.MainForm.TempTern.GetTerBuffer
                                    Else
                                        dt.Rows(0)("Purpose") = Nothing
                                    End If
                                Case 2
                                    If cnt > 0 Then
                                        dt.Rows(0)("Scope") = _importPoliciesForm.MainForm.TempTern.GetTerBuffer
                                    Else
                                        dt.Rows(0)("Scope") = Nothing
                                    End If
                                Case 3  'Document
                                    If cnt > 0 Then
                                        dt.Rows(0)("Document") = _importPoliciesForm.MainForm.TempTern.GetTerBuffer
                                    Else
                                        dt.Rows(0)("Document") = Nothing
                                    End If
                            End Select
                        Next

                        ' The item ID is concatenated into the WHERE clause. The four text values
                        ' go in as parameters filled from the row's columns.
                        dbComd.CommandText = "UPDATE PolicyText SET " & _
                                "Description" & " = @Description, " & _
                                "Purpose" & " = @Purpose, " & _
                                "Scope" & " = @Scope, " & _
                                "Document" & " = @Document " & _
                                "WHERE PolicyTreeID" & " = " & item.ItemID

                        ' OLE DB uses positional "?"-style binding, so these parameters bind in
                        ' the order added. That order must match the order of the placeholders in
                        ' the SET clause.
                        dbComd.Parameters.Clear()
                        dbComd.Parameters.Add("@Description", OleDbType.Char).SourceColumn = "Description"
                        dbComd.Parameters.Add("@Purpose", OleDbType.Char).SourceColumn = "Purpose"
                        dbComd.Parameters.Add("@Scope", OleDbType.Char).SourceColumn = "Scope"
                        dbComd.Parameters.Add("@Document", OleDbType.Char).SourceColumn = "Document"
                        dbAdap.UpdateCommand = dbComd
                        ' DataAdapter.Update runs UpdateCommand only for rows whose state is
                        ' Modified. Each parameter takes its value from the column named in its
                        ' SourceColumn.
                        dbAdap.Update(dt)

                        Finally
                        'delete temp files
                        For k As Integer = 0 To al.Count - 1
                            ' Temporary files are deleted whether or not the update succeeds.
                            If IO.File.Exists(CStr(al.Item(k))) Then
                                Kill(CStr(al.Item(k)))
                            End If
                        Next
                        End Try
                    End If

                End If

                itm.SubItems.Item(1).Text = "Completed"
                _importPoliciesForm.ImportItemListView.Refresh()
            Next

            ' The last list row is a closing step with no work of its own, so it goes straight
            ' from "In progress" to "Completed".
            Dim itm1 As ListViewItem = _importPoliciesForm.ImportItemListView.Items(_importPoliciesForm.ImportItemListView.Items.Count - 1)
            itm1.Selected = True : itm1.EnsureVisible()
            itm1.SubItems.Item(1).Text = "In progress"
            _importPoliciesForm.ImportItemListView.Refresh()
            itm1.SubItems.Item(1).Text = "Completed"
            _importPoliciesForm.ImportItemListView.Refresh()

            Import = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in Import", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Import = False
        Finally
            ' Word is quit only if wdApp holds an instance at this point.
            If Not wdApp Is Nothing Then
                wdApp.Quit()
            End If

            ' Runs on success and on failure, so the connection borrowed from PMFile is closed
            ' after every run.
            If dbConn IsNot Nothing AndAlso dbConn.State <> ConnectionState.Closed Then dbConn.Close()

            ' Runs last on every path, after Word has been asked to quit and the database is
            ' closed.
            _importPoliciesForm.KillWordAndExcelProcess()
        End Try

    End Function


    ''' <summary>
    ''' Follows the same list-view and database flow as Import, but with the Office 9 interop types.
    ''' It sets no file-validation mode, loads from PolicyText by PolicyTreeID, and leaves a column
    ''' unchanged when its extracted section has no words.
    ''' </summary>
    Public Function ImportEx9(ByVal ImpXlsFilePath As String) As Boolean
        Dim xlApp As Old.Excel9.Interop.Application = Nothing
        Dim xlBook As Old.Excel9.Interop.Workbook = Nothing
        Dim xlSheet As Old.Excel9.Interop.Worksheet = Nothing
        Dim wdApp As Old.Word9.Interop.Application = Nothing
        Dim cell2, cell4 As Old.Excel9.Interop.Range
        Dim item As ImportPoliciesForm.ItemInfo
        Dim dbConn As OleDbConnection = Nothing
        Dim dbAdap As OleDbDataAdapter
        Dim dbComd As OleDbCommand
        Dim dt As DataTable
        cell2 = Nothing : cell4 = Nothing
        dbConn = Nothing : wdApp = Nothing

        Try

            Dim itm0 As ListViewItem = _importPoliciesForm.ImportItemListView.Items(0)
            itm0.Selected = True : itm0.EnsureVisible()
            itm0.SubItems.Item(1).Text = "In progress"
            _importPoliciesForm.ImportItemListView.Refresh()

            xlApp = New Old.Excel9.Interop.Application
            xlBook = xlApp.Workbooks.Open(ImpXlsFilePath, False)

            dbConn = _importPoliciesForm.MainForm.PMFile.Database.Connection
            dbConn.Open()
            dbComd = dbConn.CreateCommand
            itm0.SubItems.Item(1).Text = "Completed"
            _importPoliciesForm.ImportItemListView.Refresh()

            dt = New DataTable
            For i As Integer = 1 To (_importPoliciesForm.ImportItemListView.Items.Count - 2)
                Dim itm As ListViewItem = _importPoliciesForm.ImportItemListView.Items(i)
                itm.Selected = True : itm.EnsureVisible()
                itm.SubItems.Item(1).Text = "In progress"
                _importPoliciesForm.ImportItemListView.Refresh()
                item = CType(itm.Tag, ImportPoliciesForm.ItemInfo)
                xlSheet = xlBook.Worksheets.Item(item.WSName)

                'if this is a policy item
                If String.Compare(item.ItemType, "Policy", True) = 0 Then
                    Dim al As New ArrayList

                    'if can extract word doc from worksheet
                    If WorkSheet.ExtractWordDocToFile(wdApp, xlSheet, al) Then
                        ' The row is loaded from PolicyText by PolicyTreeID, the same row the
                        ' UPDATE below targets using the same item ID.
                        Try
                        dbAdap = New OleDb.OleDbDataAdapter("SELECT * FROM PolicyText WHERE PolicyTreeID = " & item.ItemID, dbConn)
                        dt = New DataTable
                        dbAdap.Fill(dt)
                        Dim cnt As Integer

                        For j As Integer = 0 To al.Count - 1
                            _importPoliciesForm.MainForm.TempTern.Data = String.Empty
                            _importPoliciesForm.MainForm.TempTern.ReadTerFile(CStr(al.Item(j)))
                            cnt = _importPoliciesForm.MainForm.TempTern.TerGetWordCount(1)
                            Select Case j
                                Case 0
                                    ' Only a section with at least one word replaces the loaded
                                    ' value. An empty section keeps whatever Fill loaded.
                                    If cnt > 0 Then
                                        dt.Rows(0)("Description") = _importPoliciesForm.MainForm.TempTern.GetTerBuffer
                                    End If
                                Case 1
                                    If cnt > 0 Then
                                        dt.Rows(0)("Purpose") = _importPoliciesForm.MainForm.TempTern.GetTerBuffer
                                    End If
                                Case 2
                                    If cnt > 0 Then
                                        dt.Rows(0)("Scope") = _importPoliciesForm.MainForm.TempTern.GetTerBuffer
                                    End If
                                Case 3  'Document
                                    If cnt > 0 Then
                                        dt.Rows(0)("Document") = _importPoliciesForm.MainForm.TempTern.GetTerBuffer
                                    End If
                            End Select
                        Next

                        dbComd.CommandText = "UPDATE PolicyText SET " & _
                                "Description" & " = @Description, " & _
                                "Purpose" & " = @Purpose, " & _
                                "Scope" & " = @Scope, " & _
                                "Document" & " = @Document " & _
                                "WHERE PolicyTreeID" & " = " & item.ItemID

                        dbComd.Parameters.Clear()
                        dbComd.Parameters.Add("@Description", OleDbType.Char).SourceColumn = "Description"
                        dbComd.Parameters.Add("@Purpose", OleDbType.Char).SourceColumn = "Purpose"
                        dbComd.Parameters.Add("@Scope", OleDbType.Char).SourceColumn = "Scope"
                        dbComd.Parameters.Add("@Document", OleDbType.Char).SourceColumn = "Document"
                        dbAdap.UpdateCommand = dbComd
                        ' Update sends only the rows changed in the loop above. Columns left
                        ' untouched are still written back with their loaded values.
                        dbAdap.Update(dt)

                        Finally
                        'delete temp files
                        For k As Integer = 0 To al.Count - 1
                            If IO.File.Exists(CStr(al.Item(k))) Then
                                Kill(CStr(al.Item(k)))
                            End If
                        Next
                        End Try
                    End If

                End If

                itm.SubItems.Item(1).Text = "Completed"
                _importPoliciesForm.ImportItemListView.Refresh()
            Next

            Dim itm1 As ListViewItem = _importPoliciesForm.ImportItemListView.Items(_importPoliciesForm.ImportItemListView.Items.Count - 1)
            itm1.Selected = True : itm1.EnsureVisible()
            itm1.SubItems.Item(1).Text = "In progress"
            _importPoliciesForm.ImportItemListView.Refresh()
            itm1.SubItems.Item(1).Text = "Completed"
            _importPoliciesForm.ImportItemListView.Refresh()

            ImportEx9 = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in Import", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ImportEx9 = False
        Finally
            If Not wdApp Is Nothing Then
                wdApp.Quit()
            End If

            If dbConn IsNot Nothing AndAlso dbConn.State <> ConnectionState.Closed Then dbConn.Close()

            _importPoliciesForm.KillWordAndExcelProcess()
        End Try

    End Function

    ''' <summary>
    ''' Calls Marshal.ReleaseComObject on the given COM wrapper and ignores any exception from it.
    ''' It then forces a garbage collection whether or not the release succeeded.
    ''' </summary>
    Private Sub releaseObject(ByVal obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            System.GC.Collect()
        End Try
    End Sub

End Class


''' <summary>
''' Wraps the Win32 private-profile functions, which read and write sections and keys in a given INI
''' file.
''' </summary>
Public Class INIAccess

    Public Shadows Function INIRead(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String, ByVal DefaultValue As String) As String
        Dim sPadStr As String    ' allocate to receive return string
        Dim x As Integer ' ret val

        ' Reserves a 1024-character buffer for the API to fill. Longer values come back cut to fit
        ' the buffer.
        sPadStr = Space(1024)
        x = GetPrivateProfileString(SectionName, KeyName, _
                  DefaultValue, sPadStr, sPadStr.Length, INIPath)
        ' Keeps only the characters the API reported. A return of 0 (a missing key with an empty
        ' default) gives "". A missing key with a non-empty default returns that default.
        If x > 0 Then INIRead = sPadStr.Substring(0, x) _
                    Else INIRead = ""
    End Function

    Public Shadows Function INIRead(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String) As String
        Return INIRead(INIPath, SectionName, KeyName, "")
    End Function

    Public Shadows Function INIRead(ByVal INIPath As String, ByVal SectionName As String) As String
        ' A Nothing key name makes the API return all key names in the section, separated by null
        ' characters. Those separators stay in the returned string.
        Return INIRead(INIPath, SectionName, Nothing, "")
    End Function

    Public Shadows Function INIRead(ByVal INIPath As String) As String
        ' A Nothing section name makes the API return all section names in the file, separated by
        ' nulls.
        Return INIRead(INIPath, Nothing, Nothing, "")
    End Function

    ''' <summary>
    ''' Creates the section and key if they do not exist. The function's return value is not
    ''' checked, so a failed write goes unreported.
    ''' </summary>
    Public Shadows Sub INIWrite(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String, ByVal TheValue As String)
        Call WritePrivateProfileString(SectionName, KeyName, TheValue, INIPath)
    End Sub

    Public Shadows Sub INIDelete(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String)
        ' Passing Nothing as the value makes the API remove the key from the section.
        Call WritePrivateProfileString(SectionName, KeyName, Nothing, INIPath)
    End Sub

    Public Shadows Sub INIDelete(ByVal INIPath As String, ByVal SectionName As String)
        ' Passing Nothing as the key makes the API remove the whole section with all its keys.
        Call WritePrivateProfileString(SectionName, Nothing, Nothing, INIPath)
    End Sub

End Class

''' <summary>
''' Finds the Logo row for a style's page, either from a shared table loaded by Initialize or from a
''' table and Pages instance given to the constructor. It also copies logo image files into a Logo
''' folder beside the application.
''' </summary>
Public Class Logo
    ''' <summary>
    ''' Filled only by Initialize, so GetLogoDataRow throws, and shows its error box, if called
    ''' before Initialize.
    ''' </summary>
    Private Shared _logoDataTable As DataTable
    Private _logoDataTable2 As DataTable
    Private _pages As Pages

    ''' <summary>
    ''' Turns the style and page into a PagesID through Pages.GetPageId, then filters the shared
    ''' table on it. It returns the first matching row, or Nothing when no row matches or an error
    ''' occurs.
    ''' </summary>
    Public Shared Function GetLogoDataRow(ByVal styleId As Integer, ByVal page As String) As DataRow
        Dim DR As DataRow = Nothing
        Dim rows() As DataRow

        Try
            Dim pageId As Integer = Pages.GetPageId(styleId, page)
            ' For pageId 7 the filter is "PagesID = 7". If several rows match, only the first one
            ' the Select call returns is used.
            rows = _logoDataTable.Select("PagesID = " & pageId)
            If rows.GetLength(0) > 0 Then
                DR = rows(0)
            End If

            Return DR

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetLogoDataRow", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Does the same lookup as GetLogoDataRow, but uses the Pages instance and logo table this
    ''' object was built with.
    ''' </summary>
    Public Function GetLogoDataRow2(ByVal styleId As Integer, ByVal page As String) As DataRow
        Dim DR As DataRow = Nothing
        Dim rows() As DataRow

        Try
            Dim pageId As Integer = _pages.GetPageId2(styleId, page)
            rows = _logoDataTable2.Select("PagesID = " & pageId)
            If rows.GetLength(0) > 0 Then
                DR = rows(0)
            End If

            Return DR

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetLogoDataRow2", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Copies the file into a "Logo" folder under the application's startup directory and
    ''' overwrites any file with the same name. For example, C:\Images\a.png becomes
    ''' &lt;startup&gt;\Logo\a.png. It returns False after showing a message on any error.
    ''' </summary>
    Public Shared Function CopyLogoFileToSubDirectory(ByVal filePath As String) As Boolean
        Try
            Dim PMLogoPath As String = IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "Logo")
            If Not IO.Directory.Exists(PMLogoPath) Then
                IO.Directory.CreateDirectory(PMLogoPath)
            End If
            ' Only the file name is kept from the source path, so files with the same name from
            ' different folders replace each other.
            IO.File.Copy(filePath, IO.Path.Combine(PMLogoPath, IO.Path.GetFileName(filePath)), True)
            CopyLogoFileToSubDirectory = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CopyLogoFileToSubDirectory", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            CopyLogoFileToSubDirectory = False
        End Try
    End Function

    ''' <summary>
    ''' Loads every row of the Logo table through GlobalINIInst's database instance into the shared
    ''' table. It must run before GetLogoDataRow, and calling it again replaces the earlier table.
    ''' </summary>
    Public Shared Sub Initialize()
        Dim sql As String = "SELECT * FROM Logo"
        _logoDataTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader(sql)
    End Sub

    ''' <summary>
    ''' Keeps references to the given table and Pages, which GetLogoDataRow2 reads later.
    ''' </summary>
    Public Sub New(ByVal logoDataTable As DataTable, ByVal pages As Pages)
        _logoDataTable2 = logoDataTable
        _pages = pages
    End Sub
End Class
