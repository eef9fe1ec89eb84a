Option Explicit On

Imports System.Data.OleDb
Imports System.Math
Imports System.IO

''' <summary>
''' Holds one Jet OLE DB connection string, built in New, that every instance method uses. Each
''' method opens its own short-lived connection, does its work and closes it in Finally, so no
''' connection stays open between calls. Most methods show an error dialog and return a default
''' value (0, Nothing or False) instead of rethrowing.
''' </summary>
Public Class clsDatabase
    ''' <summary>
    ''' Built once in New from the path, user and password. The Shared methods at the end ignore
    ''' it and build their own string with empty credentials.
    ''' </summary>
    Private _connectionString As String
    Private _connection As OleDbConnection
    Private _command As OleDbCommand
    Private _adapter As OleDbDataAdapter
    Private _dbPath As String

    Public ReadOnly Property Connection() As OleDbConnection
        Get
            ' Each Get creates a fresh, unopened connection and overwrites _connection, so two
            ' reads return two different objects. The caller must open and close whatever it
            ' receives.
            _connection = New OleDbConnection(_connectionString)
            Connection = _connection
        End Get
    End Property

    Public ReadOnly Property DataSourcePath() As String
        Get
            ' Returns the path exactly as it was passed to New.
            DataSourcePath = _dbPath
        End Get
    End Property

    Public Sub New(ByVal dbPath As String, ByVal uId As String, ByVal pwd As String)
        Me._dbPath = dbPath
        ' The three values are joined into the string as they are, so their contents become
        ' part of the provider's key/value list.
        Me._connectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + dbPath + ";User Id=" + uId + ";Password=" + pwd + ";"
    End Sub

    'GetNextNodeIDFromDtTable
    Public Function GetNextNodeIDFromDtTable(ByVal dtTable As DataTable, ByVal columnID As String) As Integer
        'Rows collection of data table contains zero based index
        'So our FOR loop should start from 0
        Dim rowItem As DataRow
        ' Starts at 0, so an empty table, or one holding only deleted rows, yields 1.
        Dim nextAvailableID As Integer
        For i As Integer = 0 To dtTable.Rows.Count - 1
            rowItem = dtTable.Rows(i)
            ' Deleted rows are skipped because reading Item on a row in the Deleted state
            ' throws in ADO.NET.
            If (rowItem.RowState <> DataRowState.Deleted) Then
                If (nextAvailableID < rowItem.Item(columnID)) Then
                    nextAvailableID = CInt(rowItem.Item(columnID))
                End If
            End If
        Next

        ' Worked example: live IDs 3, 7 and 5 give a maximum of 7, so the method returns 8.
        ' Gaps below the maximum are never reused.
        Return nextAvailableID + 1
    End Function

    'GetNextNodeIDInTreeNodes
    Public Function GetNextNodeIDInTreeNodes() As Integer
        Dim connection As OleDbConnection = Nothing
        Dim dbCmd As OleDbCommand
        Dim reader As OleDbDataReader = Nothing
        Dim nextAvailableID As Integer

        Try
            connection = New OleDbConnection(_connectionString)
            dbCmd = New OleDbCommand
            dbCmd.Connection = connection
            connection.Open()

            ' MAX over an empty table still returns one row, holding NULL, which is why the
            ' IsDBNull check follows.
            dbCmd.CommandText = "SELECT MAX(NodeID) AS MaxNodeID FROM TreeNodes"
            reader = dbCmd.ExecuteReader()
            reader.Read()

            If reader.IsDBNull(0) Then
                nextAvailableID = 1
            Else
                ' Example: a largest NodeID of 41 returns 42.
                nextAvailableID = CInt(reader(0)) + 1
            End If

            reader.Close()
            connection.Close()

            Return nextAvailableID
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetNextNodeIDInTreeNodes", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ' If the failure came before either assignment, the variable still holds its
            ' default, so the caller receives 0.
            Return nextAvailableID
        Finally
            ' Finally runs even after the Return statements, so the reader and connection are
            ' closed on every path.
            If (reader IsNot Nothing AndAlso reader.IsClosed = False) Then
                reader.Close()
            End If

            If (connection IsNot Nothing AndAlso Not connection.State = ConnectionState.Closed) Then
                connection.Close()
            End If
        End Try
    End Function

    Public Function ExecuteReader(ByVal sql As String) As DataTable
        Dim connection As OleDbConnection = Nothing
        Dim dbCmd As OleDbCommand
        Dim reader As OleDbDataReader = Nothing
        Dim dataTbl As DataTable

        Try
            connection = New OleDbConnection(_connectionString)
            dbCmd = New OleDbCommand
            dbCmd.Connection = connection
            connection.Open()

            dbCmd.CommandText = sql
            reader = dbCmd.ExecuteReader()
            dataTbl = New DataTable
            ' Load reads the whole result and builds the columns from the result schema, so a
            ' query with no rows still returns a table that has columns.
            dataTbl.Load(reader)

            reader.Close()
            connection.Close()

            Return dataTbl
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ExecuteReader", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ' After the dialog, callers get Nothing rather than an empty table.
            Return Nothing
        Finally
            If (reader IsNot Nothing AndAlso reader.IsClosed = False) Then
                reader.Close()
            End If

            If (connection IsNot Nothing AndAlso Not connection.State = ConnectionState.Closed) Then
                connection.Close()
            End If
        End Try
    End Function

    'ExecuteNonQuery
    Public Sub ExecuteNonQuery(ByVal sql As String)
        Dim connection As OleDbConnection = Nothing
        Dim dbCmd As OleDbCommand

        Try
            connection = New OleDbConnection(_connectionString)
            dbCmd = New OleDbCommand
            dbCmd.Connection = connection
            connection.Open()

            dbCmd.CommandText = sql
            dbCmd.ExecuteNonQuery()

            connection.Close()
        Catch ex As Exception
            ' Inside Catch, the VB Err object reflects the caught exception, so its
            ' Description is the same text as ex.Message.
            MessageBox.Show("Error Number: " & Err.Number & vbCrLf & "Error Description: " & Err.Description, "Error in ExecuteNonQuery", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If (connection IsNot Nothing AndAlso Not connection.State = ConnectionState.Closed) Then
                connection.Close()
            End If
        End Try

    End Sub

    'ExecuteScalar
    Public Function ExecuteScalar(ByVal sql As String) As Object
        Dim connection As OleDbConnection = Nothing
        Dim dbCmd As OleDbCommand

        Try
            connection = New OleDbConnection(_connectionString)
            dbCmd = New OleDbCommand
            dbCmd.Connection = connection
            connection.Open()

            dbCmd.CommandText = sql
            ' The first column of the first row, or Nothing when the query returns no rows.
            Return dbCmd.ExecuteScalar()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ExecuteScalar", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return Nothing
        Finally
            If (connection IsNot Nothing AndAlso Not connection.State = ConnectionState.Closed) Then
                connection.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Keeps a single workbook slot in the SpreadSheet row with ID 1, so each call replaces the
    ''' previously stored file. It also creates that row, and adds the ExcelFileName column,
    ''' when either is missing.
    ''' </summary>
    Public Function WriteXLSToAccessAsBLOB(ByVal XlsFilePath As String, ByVal XlsFileNameOnly As String) As Boolean

        Dim connection As OleDbConnection
        Dim dbCmd As OleDbCommand
        Dim reader As OleDbDataReader = Nothing
        Dim dataTbl As DataTable
        Dim noOfRecs As Integer

        connection = Nothing
        Try
            connection = New OleDbConnection(_connectionString)
            dbCmd = New OleDbCommand
            dbCmd.Connection = connection
            connection.Open()
            ' The count taken first decides whether row 1 must be inserted before the UPDATE.
            dbCmd.CommandText = "SELECT COUNT(*) AS NoOfSpreadSheet FROM SpreadSheet"
            reader = dbCmd.ExecuteReader()
            reader.Read()
            noOfRecs = CInt(reader("NoOfSpreadSheet"))
            reader.Close()

            'check if SpreadSheet table has the latest schema
            dbCmd.CommandText = "SELECT * FROM SpreadSheet"
            reader = dbCmd.ExecuteReader()
            dataTbl = New DataTable
            dataTbl.Load(reader)
            reader.Close()
            ' Fewer than three columns is taken to mean the ExcelFileName column is missing.
            ' The SELECT * result is loaded only so its columns can be counted.
            If (dataTbl.Columns.Count < 3) Then  'ExcelFileName field not existing
                ' This runs on a separate connection through ExecuteNonQuery. A failure there
                ' shows that method's own dialog, and this method carries on.
                ExecuteNonQuery("ALTER TABLE SpreadSheet ADD ExcelFileName TEXT(100)")
            End If

            If (noOfRecs = 0) Then
                ' The row is inserted only when the table is empty. The UPDATE below matches
                ' only ID 1, so it changes a row only when a row with that ID exists.
                dbCmd.CommandText = "INSERT INTO SpreadSheet(ID) VALUES (1)"
                dbCmd.ExecuteNonQuery()
            End If

            ' Jet OLE DB binds ? placeholders by position, so the single parameter fills
            ' ExcelFile. The file name is inlined with its quotes doubled: Q1's.xls becomes
            ' 'Q1''s.xls'.
            dbCmd.CommandText = "UPDATE SpreadSheet SET ExcelFile = ?, ExcelFileName = '" + Replace(XlsFileNameOnly, "'", "''") + "' WHERE ID = 1"
            Dim fileStream As New FileStream(XlsFilePath, FileMode.Open, FileAccess.Read)
            ' The upper bound is Length minus 1, so the array holds exactly Length bytes. For
            ' example, a 2048-byte file gives indices 0 to 2047.
            Dim rawData(CInt(fileStream.Length - 1L)) As Byte
            fileStream.Read(rawData, 0, rawData.Length)
            fileStream.Close()

            ' LongVarBinary sends the whole byte array as a long binary value, with its size
            ' set to the file's byte count.
            Dim xlsParameter As New OleDbParameter("@Xls", OleDbType.LongVarBinary, rawData.Length, ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), Nothing, DataRowVersion.Current, rawData)
            dbCmd.Parameters.Add(xlsParameter)
            dbCmd.ExecuteNonQuery()
            connection.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in WriteXLSToAccessAsBLOB", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        Finally
            If (reader IsNot Nothing AndAlso reader.IsClosed = False) Then
                reader.Close()
            End If

            If (connection IsNot Nothing AndAlso Not connection.State = ConnectionState.Closed) Then
                connection.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Does the reverse of WriteXLSToAccessAsBLOB. Through its ByRef arguments it returns the
    ''' path of the file written and the stored workbook name.
    ''' </summary>
    Public Function ReadXLSFromAccessAsBLOB(ByRef XlsFilePath As String, ByRef XlsFileName As String, Optional ByVal DesignatedPath As String = "") As Boolean

        Dim connection As OleDbConnection = Nothing
        Dim dbCmd As OleDbCommand
        Dim reader As OleDbDataReader = Nothing

        Try
            Dim rawDataLength As Integer
            connection = New OleDbConnection(_connectionString)
            ' The code reads fields by position: index 1 is taken as the binary workbook and
            ' index 2 as its file name.
            dbCmd = New OleDbCommand("SELECT * FROM SpreadSheet WHERE ID = 1", connection)
            connection.Open()

            reader = dbCmd.ExecuteReader
            If (reader.Read = True) Then
                ' The late-bound field value is the stored byte array, so its Length is the
                ' exact size to allocate.
                rawDataLength = reader(1).Length
                ' CStr on a NULL name throws, which ends in the Catch and returns False, for
                ' example for a row whose ExcelFileName was never set.
                XlsFileName = CStr(reader(2))
            Else
                ' When no row has ID 1, the method returns False, and Finally still closes the
                ' reader and connection.
                Return False
            End If

            'Populate the data array
            Dim rawData((rawDataLength) - 1) As Byte
            Dim startIndex As Integer
            Dim retBytes As Long

            startIndex = 0
            ' Copies the field from offset 0 into the buffer, up to the buffer's full length.
            retBytes = reader.GetBytes(1, startIndex, rawData, 0, rawData.Length)

            reader.Close()
            connection.Close()

            Dim tmpFilename As String
            ' With no designated path, a new GUID name in the temp folder is used, so each
            ' call writes a distinct file such as Temp\<guid>.xls.
            If String.IsNullOrEmpty(DesignatedPath) Then
                tmpFilename = Guid.NewGuid.ToString()
                XlsFilePath = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & tmpFilename & ".xls"
            Else
                XlsFilePath = DesignatedPath
            End If

            ' FileMode.Create overwrites any existing file at the target path.
            Dim fs As New FileStream(XlsFilePath, FileMode.Create, FileAccess.Write)
            fs.Write(rawData, 0, rawData.Length)
            fs.Close()
            Return True

        Catch ex As Exception
            ' Unlike the other methods, this one shows no dialog, so the caller sees only
            ' False.
            Return False
        Finally
            If (reader IsNot Nothing AndAlso reader.IsClosed = False) Then
                reader.Close()
            End If

            If (connection IsNot Nothing AndAlso Not connection.State = ConnectionState.Closed) Then
                connection.Close()
            End If
        End Try
    End Function

    '****************************************
    '*    QuickStartGuide related Methods   *
    '****************************************
    Public Sub UpdateQuickStartGuideWithParameters(ByVal UpdateStr As String)
        Dim connection As OleDbConnection = Nothing
        Dim dbCmd As OleDbCommand
        Dim dbAdapter As OleDbDataAdapter

        Try
            connection = New OleDbConnection(_connectionString)
            dbCmd = connection.CreateCommand
            connection.Open()

            ' The Fill opens no connection of its own here, because the connection is already
            ' open. Rows(0) below throws, and the dialog is shown, when the table has no rows.
            dbAdapter = New OleDbDataAdapter("SELECT * FROM QuickStartGuide", connection)
            Dim dataTbl As New DataTable
            dbAdapter.Fill(dataTbl)

            ' Changing the cell marks the row Modified, so Update runs the UpdateCommand once
            ' for that row.
            dataTbl.Rows(0).Item("GuideText") = UpdateStr
            ' The UPDATE has no WHERE clause, so it writes the text into every row of
            ' QuickStartGuide.
            dbCmd.CommandText = "UPDATE QuickStartGuide SET GuideText = @GuideText"
            ' OLE DB binds parameters by position, so the name serves only as a label.
            ' SourceColumn makes Update take the value from the modified row's GuideText.
            dbCmd.Parameters.Add("@GuideText", OleDbType.Char).SourceColumn = "GuideText"
            dbAdapter.UpdateCommand = dbCmd
            dbAdapter.Update(dataTbl)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpdateFieldWithParameters", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If (connection IsNot Nothing AndAlso Not connection.State = ConnectionState.Closed) Then
                connection.Close()
            End If
        End Try
    End Sub

    'CheckIfTableExists
    Public Function CheckIfTableExists(ByVal TableName As String) As Boolean
        Dim connection As OleDbConnection = Nothing

        Try
            Dim result As Boolean
            connection = New OleDbConnection(_connectionString)
            connection.Open()
            ' The restriction array holds catalog, schema, table name and type. Only entries
            ' whose type is TABLE count, so a view or system table with that name gives False.
            Dim schemaTable As DataTable = connection.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, TableName, "TABLE"})

            If schemaTable.Rows.Count > 0 Then
                result = True
            Else
                result = False
            End If

            connection.Close()

            Return result
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CheckIfTableExists", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        Finally
            If (connection IsNot Nothing AndAlso Not connection.State = ConnectionState.Closed) Then
                connection.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when SpreadSheet has at least three columns and at least one row, the
    ''' state WriteXLSToAccessAsBLOB leaves behind.
    ''' </summary>
    Public Function IsSpreadSheetTableLatest() As Boolean
        ' Goes through ExecuteReader, so a query failure shows that method's dialog and yields
        ' Nothing here.
        Dim spreadsheetTbl As DataTable = Me.ExecuteReader("SELECT * FROM SpreadSheet")
        If (spreadsheetTbl Is Nothing) Then
            Return False
        End If

        If (spreadsheetTbl.Columns.Count < 3) Then
            Return False
        End If

        If (spreadsheetTbl.Rows.Count = 0) Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' When the field exists, fldType receives the .NET type name of the column, such as String
    ''' or Int32. Otherwise fldType is left unchanged.
    ''' </summary>
    Public Function DoesFieldExist(ByVal tblName As String, ByVal fldName As String, Optional ByRef fldType As String = "") As Boolean
        Dim connection As OleDbConnection = Nothing
        Dim fExist As Boolean = False
        Try
            connection = New OleDbConnection(_connectionString)
            connection.Open()
            Dim dataTbl As DataTable = New DataTable
            Dim adapter As OleDbDataAdapter

            ' TOP 1 limits the transfer to one row. Fill still builds every column from the
            ' schema, so an empty table is checked correctly. The table name is inlined as
            ' given.
            Dim sql As String = "Select TOP 1 * from " + tblName
            adapter = New OleDbDataAdapter(sql, connection)
            adapter.Fill(dataTbl)

            If (dataTbl.Columns.IndexOf(fldName) = -1) Then
                fExist = False
            Else
                fExist = True
                fldType = dataTbl.Columns(fldName).DataType.Name
            End If
            ' The table and connection are released here on success. Finally repeats Close and
            ' Dispose only if the connection is still open.
            dataTbl.Dispose()
            connection.Close()
            connection.Dispose()

            Return fExist
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in DoesFieldExist", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        Finally
            If (connection IsNot Nothing AndAlso Not connection.State = ConnectionState.Closed) Then
                connection.Close()
                connection.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' A Shared version of ExecuteReader for any database path, with empty user and password.
    ''' It needs no instance, and the error dialog and Nothing result work the same way.
    ''' </summary>
    Public Shared Function ExecuteReader2(ByVal dbPath As String, ByVal sql As String) As DataTable
        Dim connection As OleDbConnection = Nothing
        Dim dbCmd As OleDbCommand
        Dim reader As OleDbDataReader = Nothing
        Dim dataTbl As DataTable
        Dim connStr As String

        Try
            connStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + dbPath + ";User Id=;Password=;"
            connection = New OleDbConnection(connStr)
            dbCmd = New OleDbCommand
            dbCmd.Connection = connection
            connection.Open()

            dbCmd.CommandText = sql
            reader = dbCmd.ExecuteReader()
            dataTbl = New DataTable
            dataTbl.Load(reader)

            reader.Close()
            connection.Close()

            Return dataTbl
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ExecuteReader2", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return Nothing
        Finally
            If (reader IsNot Nothing AndAlso reader.IsClosed = False) Then
                reader.Close()
            End If

            If (connection IsNot Nothing AndAlso Not connection.State = ConnectionState.Closed) Then
                connection.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' A Shared version of CheckIfTableExists that opens the database at dbPath with empty
    ''' credentials. It uses the same TABLE-type restriction and returns False after a dialog on
    ''' error.
    ''' </summary>
    Public Shared Function CheckIfTableExists2(ByVal dbPath As String, ByVal TableName As String) As Boolean
        Dim connection As OleDbConnection = Nothing

        Try
            Dim result As Boolean
            Dim connStr As String
            connStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + dbPath + ";User Id=;Password=;"
            connection = New OleDbConnection(connStr)
            connection.Open()

            Dim schemaTable As DataTable = connection.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, TableName, "TABLE"})

            If schemaTable.Rows.Count > 0 Then
                result = True
            Else
                result = False
            End If

            connection.Close()

            Return result
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CheckIfTableExists2", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        Finally
            If (connection IsNot Nothing AndAlso Not connection.State = ConnectionState.Closed) Then
                connection.Close()
            End If
        End Try
    End Function
End Class
