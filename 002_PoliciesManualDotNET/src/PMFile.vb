Imports System.IO
Imports System.Data.OleDb

''' <summary>
''' One PMFile serves one handbook file through a clsDatabase built on its path. The constructor
''' only classifies the file as legacy or not. CreateAllPMDatabaseTables must run before
''' DatabaseGuid holds a value and before the EmployeeDatabase members find their single row.
''' </summary>
Public Class PMFile

#Region "Variables"
    ''' <summary>
    ''' Path given to the constructor; InitHandbook derives the handbook title from its file
    ''' name.
    ''' </summary>
    Private _pmFilePath As String
    ''' <summary>
    ''' All SQL in this class goes through this object, and UpdateEmployeeDatabaseBinaryInPMFile
    ''' also borrows its Connection directly.
    ''' </summary>
    Private _database As clsDatabase
    ''' <summary>
    ''' Set once in the constructor by CheckLegacyDatabase and not recomputed when tables change
    ''' later.
    ''' </summary>
    Private _isLegacyDatabase As Boolean
    ''' <summary>
    ''' Stays Nothing until CreateAllPMDatabaseTables either creates a new GUID row or reads the
    ''' existing one.
    ''' </summary>
    Private _databaseGuid As String
    ''' <summary>
    ''' Counts depth-2 nodes met by TraversePolicyTreeForEvalShow; it starts at 0 with the
    ''' object and is never reset, so the three-node cut-off applies once per PMFile instance.
    ''' </summary>
    Private _depth2NodeCount As Integer

    ''' <summary>
    ''' Only written through the HandbookNeedToBeInitialised property and cleared by
    ''' InitHandbook; nothing in this class reads it to decide anything.
    ''' </summary>
    Private _handbookNeedToBeInitialised As Boolean
#End Region

#Region "Properties"
    ''' <summary>
    ''' Returns Nothing until CreateAllPMDatabaseTables has run on this instance.
    ''' </summary>
    Public ReadOnly Property DatabaseGuid() As String
        Get
            Return _databaseGuid
        End Get
    End Property

    Public ReadOnly Property IsLegacyDatabase() As Boolean
        Get
            Return _isLegacyDatabase
        End Get
    End Property

    Public ReadOnly Property Database() As clsDatabase
        Get
            Return _database
        End Get
    End Property

    Public ReadOnly Property PmFilePath() As String
        Get
            Return _pmFilePath
        End Get
    End Property

    ''' <summary>
    ''' Each Get runs a fresh query and reads only the first row; a missing row or null column
    ''' yields an empty string, and surrounding spaces are trimmed.
    ''' </summary>
    Public Property EmployeeDbFileName() As String
        Get
            Dim sqlString As String
            Dim dataTable As DataTable
            Dim empDbFileName As String = String.Empty

            sqlString = "SELECT * FROM EmployeeDatabase"
            dataTable = _database.ExecuteReader(sqlString)

            If dataTable.Rows.Count > 0 Then
                If Not IsDBNull(dataTable.Rows(0).Item("DbFileName")) = True Then
                    empDbFileName = dataTable.Rows(0).Item("DbFileName").ToString
                End If
            End If

            ' Assigning to the property name inside Get sets the value it returns.
            EmployeeDbFileName = empDbFileName.Trim

        End Get
        Set(ByVal Value As String)
            Dim sqlString As String

            ' There is no WHERE clause, so every row is updated; the table is seeded with
            ' exactly one row, and with no rows the update silently changes nothing. Quotes
            ' are doubled so a name like Policy's.mdb stays a valid SQL literal.
            sqlString = "UPDATE EmployeeDatabase SET DbFileName = '" + Replace(Value, "'", "''") + "'"
            _database.ExecuteNonQuery(sqlString)

        End Set
    End Property

    ''' <summary>
    ''' Same pattern as EmployeeDbFileName but for the DbFilePath memo column;
    ''' UpdateEmployeeDatabaseBinaryInPMFile combines the two to locate the file on disk.
    ''' </summary>
    Public Property EmployeeDbFilePath() As String
        Get
            Dim sqlString As String
            Dim dataTable As DataTable
            Dim empDbFilePath As String = String.Empty

            sqlString = "SELECT * FROM EmployeeDatabase"
            dataTable = _database.ExecuteReader(sqlString)

            If dataTable.Rows.Count > 0 Then
                If Not IsDBNull(dataTable.Rows(0).Item("DbFilePath")) = True Then
                    empDbFilePath = dataTable.Rows(0).Item("DbFilePath").ToString()
                End If

            End If

            EmployeeDbFilePath = empDbFilePath.Trim

        End Get
        Set(ByVal Value As String)
            Dim sqlString As String

            ' Like the file-name setter, this rewrites every row of EmployeeDatabase.
            sqlString = "UPDATE EmployeeDatabase SET DbFilePath = '" + Replace(Value, "'", "''") + "'"
            _database.ExecuteNonQuery(sqlString)

        End Set
    End Property

    ''' <summary>
    ''' Reads back the timestamp that UpdateEmployeeDatabaseBinaryInPMFile stores after
    ''' embedding the file.
    ''' </summary>
    Public ReadOnly Property EmployeeDbLastUpdatedDate() As DateTime
        Get
            Dim sqlString As String
            Dim dataTable As DataTable
            Dim lastUpdatedDate As DateTime

            ' Nothing for a DateTime is its default value, 1 January of year 1 at midnight,
            ' which callers get when there is no row or the column is null.
            lastUpdatedDate = Nothing
            sqlString = "SELECT * FROM EmployeeDatabase"
            dataTable = _database.ExecuteReader(sqlString)

            If dataTable.Rows.Count > 0 Then
                If Not IsDBNull(dataTable.Rows(0).Item("LastUpdatedDate")) = True Then
                    ' The value goes through ToString and then CDate, so it is parsed with the
                    ' current culture's date format.
                    lastUpdatedDate = CDate(dataTable.Rows(0).Item("LastUpdatedDate").ToString())
                End If
            End If

            EmployeeDbLastUpdatedDate = lastUpdatedDate

        End Get
    End Property

    ''' <summary>
    ''' Plain flag kept for callers; InitHandbook sets it back to False.
    ''' </summary>
    Public Property HandbookNeedToBeInitialised() As Boolean
        Get
            Return _handbookNeedToBeInitialised
        End Get
        Set(ByVal value As Boolean)
            _handbookNeedToBeInitialised = value
        End Set
    End Property
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Only the legacy check touches the file here; no tables are created or read until
    ''' CreateAllPMDatabaseTables is called.
    ''' </summary>
    Public Sub New(ByVal pmFilePath As String)
        _pmFilePath = pmFilePath
        ' Both extra clsDatabase arguments are passed as empty strings.
        _database = New clsDatabase(pmFilePath, "", "")
        CheckLegacyDatabase()
    End Sub
#End Region

#Region "Class Methods"
    ''' <summary>
    ''' Brings the file up to the current schema in a fixed order, creating each missing table
    ''' and patching existing ones, so running it again on an up-to-date file only reads the
    ''' GUID. The whole body shares one Try: the first failing statement shows a message box and
    ''' skips every later table, leaving earlier changes in place.
    ''' </summary>
    Public Sub CreateAllPMDatabaseTables(Optional ByVal policyName As String = "", Optional ByVal isNew As Boolean = False)

        Dim sqlString As String
        Dim dataTable1 As DataTable
        Dim empAttestMessage As String

        Dim typeOfField As String = String.Empty

        Dim dataTable3 As DataTable
        Dim dataRow As DataRow

        Try
            'Create basic tables

            'PolicyTree table
            If _database.CheckIfTableExists("PolicyTree") = False Then
                sqlString = "CREATE TABLE PolicyTree (PolicyTreeID AUTOINCREMENT PRIMARY KEY, PolicyName TEXT(100), PolicyNo TEXT(50), PolicyMajor INTEGER, PolicyMinor INTEGER, PolicyBuild INTEGER, PolicyRevision INTEGER, Depth INTEGER, NodeOrder INTEGER, PNodeID INTEGER, NodeType TEXT(20), CreatedDate DATETIME, ModifiedDate DATETIME, EffectiveDate DATETIME, RevisionDate DATETIME, CreatedBy TEXT(50), ModifiedBy TEXT(50), ApprovedBy TEXT(50), StatusID INTEGER, EvalShow BIT, Deleted BIT)"
                _database.ExecuteNonQuery(sqlString)

                ' The root row gets Depth 1, NodeOrder 1 and PNodeID 0, which is the parent id
                ' TraversePolicyTreeForEvalShow starts from. Its NodeType is the enum member
                ' name, the same text InitHandbook filters on.
                If Not String.IsNullOrEmpty(policyName) Then
                    'create the Handbook node too
                    Dim nodeType As String = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook)
                    sqlString = "INSERT INTO PolicyTree (PolicyName, Depth, NodeOrder, PNodeID, NodeType, StatusID) VALUES ('" + policyName.Replace("'", "''") + "', 1, 1, 0, '" + nodeType + "', 0)"
                    _database.ExecuteNonQuery(sqlString)
                End If
            Else
                'Make all the fields in PolicyTree with Date datatype be OleDbType.Date instead of String
                'thanks to the accursed Access
                'CreatedDate
                If _database.DoesFieldExist("PolicyTree", "CreatedDate", typeOfField) = True Then
                    If String.Compare(typeOfField, "String", True) = 0 Then
                        'convert into datetime
                        sqlString = "ALTER TABLE PolicyTree ALTER COLUMN CreatedDate DATETIME"
                        _database.ExecuteNonQuery(sqlString)
                    End If
                End If

                'ModifiedDate
                If _database.DoesFieldExist("PolicyTree", "ModifiedDate", typeOfField) = True Then
                    If String.Compare(typeOfField, "String", True) = 0 Then
                        'convert into datetime
                        sqlString = "ALTER TABLE PolicyTree ALTER COLUMN ModifiedDate DATETIME"
                        _database.ExecuteNonQuery(sqlString)
                    End If
                End If

                'EffDate
                If _database.DoesFieldExist("PolicyTree", "EffectiveDate", typeOfField) = True Then
                    If String.Compare(typeOfField, "String", True) = 0 Then
                        'convert into datetime
                        sqlString = "ALTER TABLE PolicyTree ALTER COLUMN EffectiveDate DATETIME"
                        _database.ExecuteNonQuery(sqlString)
                    End If
                End If

                'Rev Date
                If _database.DoesFieldExist("PolicyTree", "RevisionDate", typeOfField) = True Then
                    If String.Compare(typeOfField, "String", True) = 0 Then
                        'convert into datetime
                        sqlString = "ALTER TABLE PolicyTree ALTER COLUMN RevisionDate DATETIME"
                        _database.ExecuteNonQuery(sqlString)
                    End If
                End If

                'PolicyMajor, PolicyMinor, PolicyBuild, PolicyRevision fields
                If _database.DoesFieldExist("PolicyTree", "PolicyMajor") = False Then
                    _database.ExecuteNonQuery("ALTER TABLE PolicyTree ADD PolicyMajor INTEGER")
                End If

                If _database.DoesFieldExist("PolicyTree", "PolicyMinor") = False Then
                    _database.ExecuteNonQuery("ALTER TABLE PolicyTree ADD PolicyMinor INTEGER")
                End If

                If _database.DoesFieldExist("PolicyTree", "PolicyBuild") = False Then
                    _database.ExecuteNonQuery("ALTER TABLE PolicyTree ADD PolicyBuild INTEGER")
                End If

                If _database.DoesFieldExist("PolicyTree", "PolicyRevision") = False Then
                    _database.ExecuteNonQuery("ALTER TABLE PolicyTree ADD PolicyRevision INTEGER")
                End If

                'add EvalShow field if missing
                If _database.DoesFieldExist("PolicyTree", "EvalShow") = False Then
                    _database.ExecuteNonQuery("ALTER TABLE PolicyTree ADD EvalShow BIT")

                    'set eval to true
                    sqlString = "SELECT * FROM PolicyTree ORDER BY NodeOrder ASC"
                    dataTable1 = _database.ExecuteReader(sqlString)
                    TraversePolicyTreeForEvalShow(dataTable1, 0)
                End If

                If _database.DoesFieldExist("PolicyTree", "Deleted") = False Then
                    _database.ExecuteNonQuery("ALTER TABLE PolicyTree ADD Deleted BIT")
                End If

            End If

            'PolicyText table
            If _database.CheckIfTableExists("PolicyText") = False Then
                sqlString = "CREATE TABLE PolicyText (PolicyTextID AUTOINCREMENT PRIMARY KEY, Description MEMO, Purpose MEMO, Scope MEMO, Document MEMO, BodyTextStyleModified BIT, PolicyTreeID INTEGER)"
                _database.ExecuteNonQuery(sqlString)
            Else
                ' Older PolicyText tables gain the flag column, and rows added before it hold
                ' null.
                If _database.DoesFieldExist("PolicyText", "BodyTextStyleModified") = False Then
                    _database.ExecuteNonQuery("ALTER TABLE PolicyText ADD BodyTextStyleModified BIT")
                End If
            End If

            'HDRFTRPgNum table 
            If _database.CheckIfTableExists("HDRFTRPgNum") = False Then

                'create
                sqlString = "CREATE TABLE HDRFTRPgNum (HDRFTRPgNumID INTEGER PRIMARY KEY, Item TEXT(50), InsChecked BIT, InsText TEXT(200), CompanyFormat INTEGER, DetailsLoc INTEGER, StyleId INTEGER)"
                _database.ExecuteNonQuery(sqlString)

                'create all rows
                sqlString = "INSERT INTO HDRFTRPgNum(HDRFTRPgNumID, Item, InsChecked, InsText, CompanyFormat) VALUES (1, 'Header', 1, 'Policies and Procedures Prepared For:', 1)"
                _database.ExecuteNonQuery(sqlString)

                sqlString = "INSERT INTO HDRFTRPgNum(HDRFTRPgNumID, Item, InsChecked, InsText, CompanyFormat) VALUES (2, 'Footer', 1, 'Copyright. All Rights Reserved.', 4)"
                _database.ExecuteNonQuery(sqlString)

                sqlString = "INSERT INTO HDRFTRPgNum(HDRFTRPgNumID, Item, InsChecked) VALUES (3, 'PageNum', 1)"
                _database.ExecuteNonQuery(sqlString)

                ' Rows 4 and 5 set only DetailsLoc and StyleId respectively, and their
                ' InsChecked and InsText stay null.
                sqlString = "INSERT INTO HDRFTRPgNum(HDRFTRPgNumID, Item, DetailsLoc) VALUES (4, 'Details', 1)"
                _database.ExecuteNonQuery(sqlString)

                sqlString = "INSERT INTO HDRFTRPgNum(HDRFTRPgNumID, Item, StyleId) VALUES (5, 'Style', 1)"
                _database.ExecuteNonQuery(sqlString)

                'added in v6.3 - whether to show tags
                sqlString = "INSERT INTO HDRFTRPgNum(HDRFTRPgNumID, Item, InsChecked) VALUES (6, 'Include Tags', True)"
                _database.ExecuteNonQuery(sqlString)

                'added in v6.3 - whether to show approved by
                sqlString = "INSERT INTO HDRFTRPgNum(HDRFTRPgNumID, Item, InsChecked) VALUES (7, 'Include Approved By', True)"
                _database.ExecuteNonQuery(sqlString)

            Else
                ' For an existing table, rows 6 and 7 are back-filled separately, so a table
                ' that has one but not the other gains only the missing row.
                sqlString = "SELECT * FROM HDRFTRPgNum WHERE HDRFTRPgNumID = 6"
                dataTable1 = _database.ExecuteReader(sqlString)
                If dataTable1.Rows.Count = 0 Then
                    sqlString = "INSERT INTO HDRFTRPgNum(HDRFTRPgNumID, Item, InsChecked) VALUES (6, 'Include Tags', True)"
                    _database.ExecuteNonQuery(sqlString)
                End If

                sqlString = "SELECT * FROM HDRFTRPgNum WHERE HDRFTRPgNumID = 7"
                dataTable1 = _database.ExecuteReader(sqlString)
                If dataTable1.Rows.Count = 0 Then
                    sqlString = "INSERT INTO HDRFTRPgNum(HDRFTRPgNumID, Item, InsChecked) VALUES (7, 'Include Approved By', True)"
                    _database.ExecuteNonQuery(sqlString)
                End If
            End If

            'EmailAssocTables table
            If _database.CheckIfTableExists("EmailAssocTables2") = False Then

                ' Each drop is guarded because any of these tables may be absent in a given
                ' file.
                If _database.CheckIfTableExists("SentEmail") = True Then
                    sqlString = "DROP TABLE SentEmail"
                    _database.ExecuteNonQuery(sqlString)
                End If

                If _database.CheckIfTableExists("SentEmailPolicyTree") = True Then
                    sqlString = "DROP TABLE SentEmailPolicyTree"
                    _database.ExecuteNonQuery(sqlString)
                End If

                If _database.CheckIfTableExists("SentEmailEmployees") = True Then
                    sqlString = "DROP TABLE SentEmailEmployees"
                    _database.ExecuteNonQuery(sqlString)
                End If

                If _database.CheckIfTableExists("SentEmailEmployeeTree") = True Then
                    sqlString = "DROP TABLE SentEmailEmployeeTree"
                    _database.ExecuteNonQuery(sqlString)
                End If

                If _database.CheckIfTableExists("EmployeesPolicyTree") = True Then
                    sqlString = "DROP TABLE EmployeesPolicyTree"
                    _database.ExecuteNonQuery(sqlString)
                End If

                If _database.CheckIfTableExists("EmployeeTreePolicyTree") = True Then
                    sqlString = "DROP TABLE EmployeeTreePolicyTree"
                    _database.ExecuteNonQuery(sqlString)
                End If

                'Create
                sqlString = "CREATE TABLE EmailAssocTables2 (EmailAssocTablesID AUTOINCREMENT PRIMARY KEY, UpdateCounter INTEGER)"
                _database.ExecuteNonQuery(sqlString)

            End If

            'SentEmail
            If _database.CheckIfTableExists("SentEmail") = False Then
                sqlString = "CREATE TABLE SentEmail (SentEmailID AUTOINCREMENT PRIMARY KEY, UniqueID TEXT(20), DraftedDate DATETIME, EmailedDate DATETIME, aWhere TEXT(200), aWhen DATETIME, Notes MEMO)"
                _database.ExecuteNonQuery(sqlString)
            End If

            'SentEmailPolicyTree
            If _database.CheckIfTableExists("SentEmailPolicyTree") = False Then
                sqlString = "CREATE TABLE SentEmailPolicyTree (SentEmailPolicyTreeID AUTOINCREMENT PRIMARY KEY, SentEmailID INTEGER, PolicyTreeID INTEGER, EmailedPolicyName TEXT(200), EmailedPolicyMajor INTEGER, EmailedPolicyMinor INTEGER, EmailedPolicyBuild INTEGER, EmailedPolicyRevision INTEGER)"
                _database.ExecuteNonQuery(sqlString)
            End If

            'SentEmailEmployeeTree
            If _database.CheckIfTableExists("SentEmailEmployeeTree") = False Then
                sqlString = "CREATE TABLE SentEmailEmployeeTree (SentEmailEmployeeTreeID AUTOINCREMENT PRIMARY KEY, SentEmailID INTEGER, EmployeeTreeID INTEGER, EmailedName TEXT(200), EmailedAddress TEXT(200))"
                _database.ExecuteNonQuery(sqlString)
            End If

            'EmployeeTreePolicyTree
            If _database.CheckIfTableExists("EmployeeTreePolicyTree") = False Then
                sqlString = "CREATE TABLE EmployeeTreePolicyTree (EmployeeTreePolicyTreeID AUTOINCREMENT PRIMARY KEY, Confirmation INTEGER, SentEmailEmployeeTreeID INTEGER, SentEmailPolicyTreeID INTEGER)"
                _database.ExecuteNonQuery(sqlString)
            End If

            'EmailBodyText
            If _database.CheckIfTableExists("EmailBodyText") = False Then
                sqlString = "CREATE TABLE EmailBodyText (EmailBodyTextID AUTOINCREMENT PRIMARY KEY, BodyText MEMO)"
                _database.ExecuteNonQuery(sqlString)

                ' The seeded body keeps the literal <COMPANY> placeholder, and nothing in this
                ' class substitutes it.
                empAttestMessage = "These Policies and Procedures have been sent to you by <COMPANY>."
                empAttestMessage = empAttestMessage + vbNewLine + "It is your responsibility to ensure that you have read those policies that relate to your department or area."
                empAttestMessage = empAttestMessage + vbNewLine + "Please confirm that you understand and agree to abide by these policies and procedures whilst you are retained by <COMPANY>"
                empAttestMessage = empAttestMessage + vbNewLine + vbNewLine + "TO CONFIRM THAT YOU HAVE READ AND AGREE WITH THESE POLICIES"
                empAttestMessage = empAttestMessage + vbNewLine + "    1. Select REPLY on this email"
                empAttestMessage = empAttestMessage + vbNewLine + "    2. Do not change the subject heading or body and then press SEND"
                empAttestMessage = empAttestMessage + vbNewLine + vbNewLine + "IF YOU DO NOT AGREE WITH THIS POLICY"
                empAttestMessage = empAttestMessage + vbNewLine + "    1. Notify your supervisor immediately"
                empAttestMessage = empAttestMessage + vbNewLine + vbNewLine + "Regards,"
                empAttestMessage = empAttestMessage + vbNewLine + vbNewLine + "Administrator"
                ' Single quotes in the message are doubled to keep the SQL literal valid.
                sqlString = "INSERT INTO EmailBodyText(BodyText) VALUES ('" + empAttestMessage.Replace("'", "''") + "')"
                _database.ExecuteNonQuery(sqlString)
            End If

            'PolicyVersionControlMode
            If _database.CheckIfTableExists("PolicyVersionControlMode") = False Then
                ' One row with ModeOn False is seeded so readers of the mode find a row from
                ' the start.
                sqlString = "CREATE TABLE PolicyVersionControlMode (PolicyVersionControlModeID AUTOINCREMENT PRIMARY KEY, ModeOn BIT)"
                _database.ExecuteNonQuery(sqlString)

                'add 1 default row 
                sqlString = "INSERT INTO PolicyVersionControlMode(ModeOn) VALUES (False)"
                _database.ExecuteNonQuery(sqlString)

            End If

            'DatabaseGuid
            If isNew = True Then
                If _database.CheckIfTableExists("DatabaseGuid") = True Then
                    sqlString = "DROP TABLE DatabaseGuid"
                    _database.ExecuteNonQuery(sqlString)
                End If

            End If

            If _database.CheckIfTableExists("DatabaseGuid") = False Then 'added in v5.0
                sqlString = "CREATE TABLE DatabaseGuid (DatabaseGuidID AUTOINCREMENT PRIMARY KEY, GuidString TEXT)"
                _database.ExecuteNonQuery(sqlString)

                _databaseGuid = Guid.NewGuid.ToString

                sqlString = "INSERT INTO DatabaseGuid(GuidString) VALUES ('" + _databaseGuid + "')"
                _database.ExecuteNonQuery(sqlString)
            Else
                'get existing GUID
                sqlString = "SELECT * FROM DatabaseGuid"
                ' Only the first row is read. An empty DatabaseGuid table makes Rows(0) throw,
                ' which lands in the shared Catch and skips every table after this one.
                dataTable1 = _database.ExecuteReader(sqlString)

                _databaseGuid = dataTable1.Rows(0)("GuidString").ToString

            End If

            'Created PolicyTreeEmployeeTree - nodes to employees association table
            If _database.CheckIfTableExists("PolicyTreeEmployeeTree") = False Then
                sqlString = "CREATE TABLE PolicyTreeEmployeeTree (PolicyTreeEmployeeTreeID AUTOINCREMENT PRIMARY KEY, PolicyTreeID INTEGER, EmployeeTreeID INTEGER)"
                _database.ExecuteNonQuery(sqlString)

                'add all existing policy nodes to all employees
                sqlString = "SELECT * FROM PolicyTree WHERE NodeType = 'Policy' ORDER BY PolicyTreeID ASC"
                dataTable3 = _database.ExecuteReader(sqlString)

                For i As Integer = 0 To dataTable3.Rows.Count - 1
                    dataRow = dataTable3.Rows(i)

                    sqlString = "INSERT INTO PolicyTreeEmployeeTree (PolicyTreeID, EmployeeTreeID) VALUES (" + dataRow("PolicyTreeID").ToString + ", 1)"
                    _database.ExecuteNonQuery(sqlString)
                Next
            End If

            'Added Tags
            If _database.CheckIfTableExists("Tags") = False Then
                sqlString = "CREATE TABLE Tags (TagsID AUTOINCREMENT PRIMARY KEY, TagName TEXT, TagOrder INTEGER)"
                _database.ExecuteNonQuery(sqlString)

                sqlString = "INSERT INTO Tags(TagName, TagOrder) VALUES ('OHS', 1)"
                _database.ExecuteNonQuery(sqlString)

                sqlString = "INSERT INTO Tags(TagName, TagOrder) VALUES ('QA', 2)"
                _database.ExecuteNonQuery(sqlString)

                sqlString = "INSERT INTO Tags(TagName, TagOrder) VALUES ('IT', 3)"
                _database.ExecuteNonQuery(sqlString)

                sqlString = "INSERT INTO Tags(TagName, TagOrder) VALUES ('Sales', 4)"
                _database.ExecuteNonQuery(sqlString)

                sqlString = "INSERT INTO Tags(TagName, TagOrder) VALUES ('Legislation', 5)"
                _database.ExecuteNonQuery(sqlString)

                sqlString = "INSERT INTO Tags(TagName, TagOrder) VALUES ('High Priority', 6)"
                _database.ExecuteNonQuery(sqlString)

            End If

            'Add PolicyTreeTags table
            If _database.CheckIfTableExists("PolicyTreeTags") = False Then
                sqlString = "CREATE TABLE PolicyTreeTags (PolicyTreeTagsID AUTOINCREMENT PRIMARY KEY, PolicyTreeID INTEGER, TagsID INTEGER)"
                _database.ExecuteNonQuery(sqlString)
            End If

            'added in v5.0 - stores employee database that is shared to employees using the app.
            If isNew = True Then
                If _database.CheckIfTableExists("EmployeeDatabase") = True Then
                    sqlString = "DROP TABLE EmployeeDatabase"
                    _database.ExecuteNonQuery(sqlString)
                End If

            End If

            If _database.CheckIfTableExists("EmployeeDatabase") = False Then 'added in v5.0
                sqlString = "CREATE TABLE EmployeeDatabase (EmployeeDatabaseID INTEGER PRIMARY KEY, DbFileName TEXT(200), DbFilePath MEMO, DbFileBinary OLEOBJECT, LastUpdatedDate DATETIME)"
                _database.ExecuteNonQuery(sqlString)

                ' This single row with ID 1 is what the EmployeeDb properties and the extract
                ' and update methods read as Rows(0).
                sqlString = "INSERT INTO EmployeeDatabase(EmployeeDatabaseID) VALUES (1)"
                _database.ExecuteNonQuery(sqlString)
            End If

        Catch ex As Exception
            ' Errors are shown rather than rethrown, so the caller cannot tell from the call
            ' whether the schema finished.
            MessageBox.Show(ex.Message(), "Error in CreateAllPMDatabaseTables", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' remove EvalShow from PolicyTree
    Public Sub RemoveEvalShowField()

        ' Guarded so that calling it on a file without the column does nothing.
        If _database.DoesFieldExist("PolicyTree", "EvalShow") = True Then
            _database.ExecuteNonQuery("ALTER TABLE PolicyTree DROP COLUMN EvalShow")
        End If

    End Sub
    'check if EvalShow field is set with true
    'this is meant for the legacy databases  created in versions v2.0 - v5.1.0
    'if true, returns true.
    'if false, returns false
    Public Function IsEvalShowFieldSetWithTrue() As Boolean
        Dim sqlString As String
        Dim dataTable As DataTable

        ' Returns True only when the column exists and at least one row holds True; a missing
        ' column and an all-False or all-null column both give False.
        If _database.DoesFieldExist("PolicyTree", "EvalShow") = True Then
            sqlString = "SELECT * FROM PolicyTree WHERE EvalShow = True"
            dataTable = _database.ExecuteReader(sqlString)

            If dataTable.Rows.Count > 0 Then 'it is officially an old database
                Return True
            Else
                Return False
            End If

        Else
            Return False
        End If

    End Function


    ''' <summary>
    ''' Titles the handbook after the file and stamps every Policy node with the current time
    ''' and with the names returned by EmployeeTree.GetCreatedBy and GetModifiedBy.
    ''' </summary>
    Public Sub InitHandbook()
        Dim handbookTitle As String
        Dim nodeType As String
        Dim sqlString As String

        ' For a path such as C:\Docs\Staff Handbook.pm, the title becomes Staff Handbook.
        handbookTitle = Path.GetFileNameWithoutExtension(_pmFilePath)

        ' The flag is cleared before any update runs, so it stays False even if an update
        ' below throws.
        _handbookNeedToBeInitialised = False

        'update the HB name
        nodeType = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Handbook)

        ' Renames every row whose NodeType is the Handbook member name, not just the first.
        sqlString = "UPDATE PolicyTree SET PolicyName = '" + handbookTitle.Replace("'", "''") + "' WHERE NodeType = '" + nodeType + "'"
        _database.ExecuteNonQuery(sqlString)

        'set the created and modified dates of the Policy nodes
        nodeType = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Policy)

        ' Dates are sent as text in the current culture's format for Access to convert. The
        ' two Now calls are evaluated separately, so CreatedDate and ModifiedDate can differ
        ' slightly.
        sqlString = "UPDATE PolicyTree SET" +
                        " CreatedDate = '" + Now().ToString + "'" +
                        ", ModifiedDate = '" + Now().ToString + "'" +
                        " WHERE NodeType = '" + nodeType + "'"

        _database.ExecuteNonQuery(sqlString)

        'update
        nodeType = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Policy)

        ' Quotes in the returned names are doubled before they are placed in the SQL literals.
        sqlString = "UPDATE PolicyTree SET" +
                        " CreatedBy = '" + Replace(EmployeeTree.GetCreatedBy(BradanorCommData.EmpListDb), "'", "''") + "'" +
                        ", ModifiedBy = '" + Replace(EmployeeTree.GetModifiedBy(BradanorCommData.EmpListDb), "'", "''") + "'" +
                         " WHERE NodeType = '" + nodeType + "'"

        _database.ExecuteNonQuery(sqlString)
    End Sub

    ''' <summary>
    ''' Performs the same date and author stamping as InitHandbook, without renaming the
    ''' handbook node or touching the initialisation flag.
    ''' </summary>
    Public Sub InitSampleManual()
        Dim nodeType As String
        Dim sqlString As String

        nodeType = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Policy)

        'init
        sqlString = "UPDATE PolicyTree SET" +
                        " CreatedDate = '" + Now().ToString + "'" +
                        ", ModifiedDate = '" + Now().ToString + "'" +
                        " WHERE NodeType = '" + nodeType + "'"

        _database.ExecuteNonQuery(sqlString)

        sqlString = "UPDATE PolicyTree SET" +
                        " CreatedBy = '" + Replace(EmployeeTree.GetCreatedBy(BradanorCommData.EmpListDb), "'", "''") + "'" +
                        ", ModifiedBy = '" + Replace(EmployeeTree.GetModifiedBy(BradanorCommData.EmpListDb), "'", "''") + "'" +
                        " WHERE NodeType = '" + nodeType + "'"
        _database.ExecuteNonQuery(sqlString)

    End Sub

    ''' <summary>
    ''' Rewrites only the author columns of every Policy node and leaves all dates unchanged.
    ''' </summary>
    Public Sub UpdateCreatedByModifiedByForAllPolicies()
        Dim nodeType As String
        Dim sqlString As String

        'update
        nodeType = [Enum].GetName(GetType(EnumNodeType), EnumNodeType.Policy)
        sqlString = "UPDATE PolicyTree SET" +
                        " CreatedBy = '" + Replace(EmployeeTree.GetCreatedBy(BradanorCommData.EmpListDb), "'", "''") + "'" +
                        ", ModifiedBy = '" + Replace(EmployeeTree.GetModifiedBy(BradanorCommData.EmpListDb), "'", "''") + "'" +
                        " WHERE NodeType = '" + nodeType + "'"
        _database.ExecuteNonQuery(sqlString)

    End Sub

    Private Sub CheckLegacyDatabase()

        'check for legacy database:
        'if Procedures and StatusMap tables exists, the PM file is from previous version
        If _database.CheckIfTableExists("Procedures") = True And _database.CheckIfTableExists("StatusMap") = True Then
            _isLegacyDatabase = True
        Else
            _isLegacyDatabase = False
        End If

    End Sub

    ''' <summary>
    ''' Performs a depth-first walk over the already loaded table. Each call scans every row for
    ''' children of pNodeId and recurses into each child before moving on, so n rows cost about
    ''' n squared checks. EvalShow is set on every node visited while fewer than three depth-2
    ''' nodes have been counted.
    ''' </summary>
    Private Sub TraversePolicyTreeForEvalShow(ByVal dataTable1 As DataTable, ByVal pNodeId As Integer)
        Dim dataRow As DataRow
        Dim depth As Integer
        Dim sqlString As String

        For i As Integer = 0 To dataTable1.Rows.Count - 1
            dataRow = dataTable1.Rows(i)

            If CInt(dataRow("PNodeID")) <> pNodeId Then Continue For

            'is parent
            depth = CInt(dataRow("Depth"))
            ' Example: the root at depth 1 is updated with the count at 0. The first depth-2
            ' node raises it to 1, so it and its subtree are updated, and the second raises it
            ' to 2 and is updated too. The third raises it to 3, so neither it nor any later
            ' node is updated, since the count never falls.
            If depth = 2 Then
                _depth2NodeCount += 1
            End If

            If _depth2NodeCount < 3 Then
                'update
                sqlString = "UPDATE PolicyTree SET EvalShow = True WHERE PolicyTreeID = " & dataRow("PolicyTreeID")
                _database.ExecuteNonQuery(sqlString)
            End If

            'recall - fill children
            TraversePolicyTreeForEvalShow(dataTable1, CInt(dataRow("PolicyTreeID")))
        Next
    End Sub

    ''' <summary>
    ''' Writes the embedded employee database to empDbFilePath, overwriting any file there. It
    ''' returns False after a message box when no row exists, the stored bytes are null, or
    ''' writing fails.
    ''' </summary>
    Public Function ExtractEmployeeDatabaseFromPMFile(ByVal empDbFilePath As String) As Boolean
        Dim sqlString As String
        Dim dataTable As DataTable
        Dim dataRow As DataRow

        Dim fs As FileStream = Nothing
        Dim empDbFileBinary() As Byte
        Dim numElements As Long

        Try
            'extract
            sqlString = "SELECT * FROM EmployeeDatabase"
            dataTable = _database.ExecuteReader(sqlString)

            If dataTable.Rows.Count = 0 Then
                ' A bare Exception is thrown only to reach the Catch, so the message box shows
                ' the generic exception text.
                Throw New Exception
            End If

            dataRow = dataTable.Rows(0)

            'if DbFileBinary is dbnull, throw errors
            If IsDBNull(dataRow("DbFileBinary")) = True Then
                Throw New Exception
            End If

            empDbFileBinary = CType(dataRow("DbFileBinary"), Byte())
            ' UBound is the last index, one less than the element count. Because
            ' UpdateEmployeeDatabaseBinaryInPMFile stores one extra trailing byte, writing
            ' UBound bytes reproduces the original: a 2048-byte file is stored as 2049 bytes,
            ' and 2048 are written back.
            numElements = UBound(empDbFileBinary)

            fs = New FileStream(empDbFilePath, FileMode.Create, FileAccess.Write)
            ' An empty byte array gives UBound -1, a negative count that makes Write throw, so
            ' the method returns False.
            fs.Write(empDbFileBinary, 0, CInt(numElements))
            fs.Close()

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ExtractEmployeeDatabaseFromPMFile", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            If fs Is Nothing = False Then
                fs.Close()
            End If
        End Try
    End Function

    'Updates the employee database blob in pm file
    Public Function UpdateEmployeeDatabaseBinaryInPMFile() As Boolean
        Dim conn As OleDbConnection = Nothing
        Dim dataAdapter As OleDbDataAdapter = Nothing
        Dim objCommandBuilder As OleDbCommandBuilder
        Dim dataSet As DataSet
        Dim dataTable As DataTable
        Dim dataRow As DataRow
        Dim empDbFilePath As String

        Dim fs As FileStream = Nothing
        Dim fsBin() As Byte
        Dim fileInfo As FileInfo

        Try

            ' Both properties query the table, so the location is whatever the setters last
            ' stored. With an empty DbFilePath, Path.Combine yields just the file name,
            ' resolved against the current directory.
            empDbFilePath = IO.Path.Combine(EmployeeDbFilePath, EmployeeDbFileName)
            dataSet = New DataSet

            ' The connection belongs to _database; it is opened here and closed in Finally.
            conn = _database.Connection

            conn.Open()

            dataAdapter = New OleDbDataAdapter("SELECT * FROM EmployeeDatabase", conn)
            ' The command builder derives its UPDATE from the SELECT, which needs the
            ' EmployeeDatabaseID primary key that FillSchema loads.
            objCommandBuilder = New OleDbCommandBuilder(dataAdapter)
            dataAdapter.FillSchema(dataSet, SchemaType.Source)

            ' FillSchema names its table "Table". Renaming it lets Fill with
            ' "EmployeeDatabase" load rows into this same schema-bearing table instead of
            ' adding a second one.
            dataTable = dataSet.Tables("Table")
            dataTable.TableName = "EmployeeDatabase"

            dataAdapter.Fill(dataSet, "EmployeeDatabase")

            If dataTable.Rows.Count = 0 Then
                Throw New Exception
            End If

            dataRow = dataTable.Rows(0)

            fs = New FileStream(empDbFilePath, FileMode.Open, FileAccess.Read)

            ' ReDim takes the last index, so the array has fs.Length + 1 elements, and the
            ' final one stays zero; ExtractEmployeeDatabaseFromPMFile drops that extra byte
            ' again.
            ReDim fsBin(CInt(fs.Length))

            fs.Read(fsBin, 0, CInt(fs.Length))
            fs.Close()

            dataRow("DbFileBinary") = fsBin

            'Get the last write time of the employee database and save this
            'information in the PM file.
            fileInfo = New FileInfo(empDbFilePath)
            ' Stored as local-time text, which EmployeeDbLastUpdatedDate parses back with
            ' CDate under the current culture.
            dataRow("LastUpdatedDate") = fileInfo.LastWriteTime.ToString

            ' Only this call writes the new bytes and date into the file, through the
            ' generated UPDATE.
            dataAdapter.Update(dataTable)

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpdateEmployeeDatabaseBinaryInPMFile", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            ' Runs on success and on failure alike, so the borrowed connection is closed even
            ' when the employee file could not be read.
            If dataAdapter Is Nothing = False Then
                dataAdapter.Dispose()
            End If

            If conn Is Nothing = False Then
                conn.Close()
            End If

            If fs Is Nothing = False Then
                fs.Close()
            End If

        End Try

    End Function

#End Region


End Class
