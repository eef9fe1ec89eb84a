Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Opens an employee database file and brings its EmployeeTree table into shape. The
''' constructor builds the connection from a folder and a file name, then
''' InitEmployeeListDatabase either creates the tree, filling it with a root group, any rows
''' from an older Employees table and five default groups, or upgrades an existing tree. Callers
''' then reach the database through EmpListDb, and CheckIfEmployeesAreSet reads the tree for
''' role flags. The shared members work on files instead: CreateEmployeeDatabase copies
''' blank.kpd under a new name built with GetUniqueKey, retrying until EmployeeDatabaseExists
''' finds no clash.
''' </summary>
Public Class BradanorCommonData

#Region "Member Variables"

    ''' <summary>
    ''' Owns the connection used by every query here; it is created once in the constructor and
    ''' exposed read-only through EmpListDb.
    ''' </summary>
    Private _empListDb As clsDatabase
    Private _empListDbFileName As String
    ''' <summary>
    ''' Folder holding the employee database, kept exactly as passed to the constructor.
    ''' </summary>
    Private _employeeDbFilePath As String

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Runs the table setup at once, so the EmployeeTree is created or upgraded before the
    ''' caller touches EmpListDb. Setup errors are shown in a message box and not thrown, so
    ''' construction still completes.
    ''' </summary>
    Public Sub New(ByVal employeeDbFilePath As String, ByVal empListDbFileName As String)
        _employeeDbFilePath = employeeDbFilePath
        _empListDb = New clsDatabase(Path.Combine(employeeDbFilePath, empListDbFileName), "", "")
        InitEmployeeListDatabase()
    End Sub

#End Region

#Region "Property Procedures"

    Public ReadOnly Property EmpListDb() As clsDatabase
        Get
            Return _empListDb
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Branches on whether EmployeeTree exists: a missing table is created and seeded, and an
    ''' existing one is patched in place. The tree is stored flat, each row pointing to its
    ''' parent through PNodeID. The single root has PNodeID 0 and Depth 1, and every group and
    ''' employee added here sits below it at Depth 2. Any exception stops the remaining steps
    ''' and is reported in a message box, so a failure midway can leave only part of the seed
    ''' data written.
    ''' </summary>
    Private Sub InitEmployeeListDatabase()
        Dim sql As String
        Dim empDt As DataTable
        Dim empId As Integer

        Try

            If _empListDb.CheckIfTableExists("EmployeeTree") = False Then

                Dim createdYn As String
                Dim modifiedYn As String
                Dim empDr As DataRow
                Dim fullName As String
                Dim firstName As String
                Dim lastName As String
                Dim strArr() As String
                Dim i As Integer
                Dim destDt As DataTable
                Dim destDrArr() As DataRow

                ' Schema for new trees; CreatedBy, ModifiedBy and ApprovedBy are per-row BIT
                ' flags marking which employees hold those roles.
                sql = "CREATE TABLE EmployeeTree (EmployeeTreeID AUTOINCREMENT PRIMARY KEY, GroupName TEXT(200), FirstName TEXT(200), LastName TEXT(200), " & _
                    "Email TEXT(200), EmployeeID TEXT(200), DateOfBirth DATETIME, Gender BIT, Depth INTEGER, NodeOrder INTEGER, PNodeID INTEGER, NodeType TEXT(20), " & _
                    "CreatedBy BIT, ModifiedBy BIT, ApprovedBy BIT, Deleted BIT)"
                _empListDb.ExecuteNonQuery(sql)

                ' The root group goes in first so that its generated ID can serve as the
                ' parent of every row added below.
                sql = "INSERT INTO EmployeeTree (GroupName, Depth, NodeOrder, PNodeID, NodeType) "
                sql = sql & "VALUES ('Company Name', 1, 1, 0, 'Group')"
                _empListDb.ExecuteNonQuery(sql)

                ' The table was just created and holds only the root row, so the largest ID is
                ' the root's ID.
                sql = "SELECT MAX(EmployeeTreeID) FROM EmployeeTree"
                empDt = _empListDb.ExecuteReader(sql)
                empId = CInt(empDt.Rows(0).Item(0))

                ' Older files kept staff in a flat Employees table. Each of its rows becomes a
                ' Depth 2 Employee node under the root, keeping its place through NodeOrder i
                ' + 1, and the old table is dropped once all rows are copied.
                If _empListDb.CheckIfTableExists("Employees") = True Then
                    ' Move records from Employees to EmployeeTree as employees
                    sql = "SELECT * FROM Employees ORDER BY EmployeesID ASC"
                    empDt = _empListDb.ExecuteReader(sql)
                    For i = 0 To empDt.Rows.Count - 1
                        empDr = empDt.Rows.Item(i)
                        fullName = empDr.Item("FullName").ToString
                        ' Splits on single spaces and keeps only the first and last pieces, so
                        ' "first middle last" gives FirstName "first" and LastName "last"; a
                        ' one-word name gives an empty LastName.
                        strArr = fullName.Split(CChar(" "))
                        If strArr.GetLength(0) > 1 Then
                            firstName = strArr.GetValue(0).ToString
                            lastName = strArr.GetValue(strArr.GetLength(0) - 1).ToString
                        Else
                            firstName = strArr.GetValue(0).ToString
                            lastName = ""
                        End If

                        ' The flags are written into the SQL as the bare words True or False,
                        ' not as quoted text.
                        If CBool(empDr.Item("CreatedBy")) = True Then
                            createdYn = "True"
                        Else
                            createdYn = "False"
                        End If

                        If CBool(empDr.Item("ModifiedBy")) = True Then
                            modifiedYn = "True"
                        Else
                            modifiedYn = "False"
                        End If
                        ' Insert record
                        sql = "INSERT INTO EmployeeTree (FirstName, LastName, Depth, NodeOrder, PNodeID, NodeType, CreatedBy, ModifiedBy) "
                        ' Single quotes in names are doubled so they stay inside the SQL
                        ' string literals.
                        sql = sql & "VALUES ('" & firstName.Replace("'", "''") & "', '" & lastName.Replace("'", "''") & "', 2, " & (i + 1).ToString & ", " & empId & ", 'Employee', " & createdYn & ", " & modifiedYn & ")"
                        _empListDb.ExecuteNonQuery(sql)
                    Next
                    ' Drop Employees table
                    sql = "DROP TABLE Employees"
                    _empListDb.ExecuteNonQuery(sql)
                End If

                ' Default groups are added after any migrated employees, under the root with
                ' NodeOrder continuing after them; i holds the number of migrated rows.
                sql = "INSERT INTO EmployeeTree (GroupName, Depth, NodeOrder, PNodeID, NodeType) "
                sql = sql & "VALUES ('Sales Department', 2, " & (i + 1).ToString & ", " & empId & ", 'Group')"
                _empListDb.ExecuteNonQuery(sql)

                sql = "INSERT INTO EmployeeTree (GroupName, Depth, NodeOrder, PNodeID, NodeType) "
                sql = sql & "VALUES ('Administration Department', 2, " & (i + 2).ToString & ", " & empId & ", 'Group')"
                _empListDb.ExecuteNonQuery(sql)

                sql = "INSERT INTO EmployeeTree (GroupName, Depth, NodeOrder, PNodeID, NodeType) "
                sql = sql & "VALUES ('IT Department', 2, " & (i + 3).ToString & ", " & empId & ", 'Group')"
                _empListDb.ExecuteNonQuery(sql)

                sql = "INSERT INTO EmployeeTree (GroupName, Depth, NodeOrder, PNodeID, NodeType) "
                sql = sql & "VALUES ('HR Department', 2, " & (i + 4).ToString & ", " & empId & ", 'Group')"
                _empListDb.ExecuteNonQuery(sql)

                sql = "INSERT INTO EmployeeTree (GroupName, Depth, NodeOrder, PNodeID, NodeType) "
                sql = sql & "VALUES ('Contractors', 2, " & (i + 5).ToString & ", " & empId & ", 'Group')"
                _empListDb.ExecuteNonQuery(sql)
            Else
                Dim empDr As DataRow
                Dim rolesDt As DataTable
                ' Trees made before the Deleted column existed get it added here, so old files
                ' match the schema created above.
                If _empListDb.DoesFieldExist("EmployeeTree", "Deleted", "") = False Then
                    _empListDb.ExecuteNonQuery("ALTER TABLE EmployeeTree ADD Deleted BIT")
                End If
                sql = "SELECT * FROM EmployeeTree"
                ' One snapshot of the whole table serves every lookup below. Rows inserted
                ' later in this branch do not appear in it, which does no harm because each
                ' group name is checked only once.
                rolesDt = _empListDb.ExecuteReader(sql)
                Dim maxNodeOrder As Integer
                Dim nodeOrderDr() As DataRow
                Dim empGroupDr() As DataRow
                ' The root is the row with PNodeID 0; if no such row exists, nothing further
                ' is added.
                empGroupDr = rolesDt.Select("PNodeID = 0")
                ' Get the ID of the Company Name
                If empGroupDr.GetLength(0) > 0 Then
                    empId = CInt(empGroupDr(0)("EmployeeTreeID"))
                    ' Get the maximum node order
                    nodeOrderDr = rolesDt.Select("PNodeID = " & empId, "NodeOrder ASC")
                    If nodeOrderDr.GetLength(0) > 0 Then
                        maxNodeOrder = CInt(nodeOrderDr(nodeOrderDr.GetLength(0) - 1)("NodeOrder"))
                    Else
                        maxNodeOrder = 0
                    End If
                    ' Check for groups
                    empGroupDr = rolesDt.Select("GroupName = 'Sales Department' AND NodeType = 'Group'")
                    If empGroupDr.GetLength(0) = 0 Then
                        maxNodeOrder = maxNodeOrder + 1
                        sql = "INSERT INTO EmployeeTree (GroupName, Depth, NodeOrder, PNodeID, NodeType) "
                        sql = sql & "VALUES ('Sales Department', 2, " & maxNodeOrder & ", " & empId & ", 'Group')"
                        _empListDb.ExecuteNonQuery(sql)
                    End If
                    empGroupDr = rolesDt.Select("GroupName = 'Administration Department' AND NodeType = 'Group'")
                    If empGroupDr.GetLength(0) = 0 Then
                        maxNodeOrder = maxNodeOrder + 1
                        sql = "INSERT INTO EmployeeTree (GroupName, Depth, NodeOrder, PNodeID, NodeType) "
                        sql = sql & "VALUES ('Administration Department', 2, " & maxNodeOrder & ", " & empId & ", 'Group')"
                        _empListDb.ExecuteNonQuery(sql)
                    End If
                    empGroupDr = rolesDt.Select("GroupName = 'IT Department' AND NodeType = 'Group'")
                    If empGroupDr.GetLength(0) = 0 Then
                        maxNodeOrder = maxNodeOrder + 1
                        sql = "INSERT INTO EmployeeTree (GroupName, Depth, NodeOrder, PNodeID, NodeType) "
                        sql = sql & "VALUES ('IT Department', 2, " & maxNodeOrder & ", " & empId & ", 'Group')"
                        _empListDb.ExecuteNonQuery(sql)
                    End If
                    empGroupDr = rolesDt.Select("GroupName = 'HR Department' AND NodeType = 'Group'")
                    If empGroupDr.GetLength(0) = 0 Then
                        maxNodeOrder = maxNodeOrder + 1
                        sql = "INSERT INTO EmployeeTree (GroupName, Depth, NodeOrder, PNodeID, NodeType) "
                        sql = sql & "VALUES ('HR Department', 2, " & maxNodeOrder & ", " & empId & ", 'Group')"
                        _empListDb.ExecuteNonQuery(sql)
                    End If
                    empGroupDr = rolesDt.Select("GroupName = 'Contractors' AND NodeType = 'Group'")
                    If empGroupDr.GetLength(0) = 0 Then
                        maxNodeOrder = maxNodeOrder + 1
                        sql = "INSERT INTO EmployeeTree (GroupName, Depth, NodeOrder, PNodeID, NodeType) "
                        sql = sql & "VALUES ('Contractors', 2, " & maxNodeOrder & ", " & empId & ", 'Group')"
                        _empListDb.ExecuteNonQuery(sql)
                    End If
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in InitEmployeeListDatabase", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when at least one Employee row has CreatedBy set and at least one has
    ''' ModifiedBy set; these may be different employees. With no Employee rows it returns False
    ''' at once.
    ''' </summary>
    Public Function CheckIfEmployeesAreSet() As Boolean
        Dim empDt As DataTable
        Dim sql As String
        Dim i As Integer
        Dim flagCreate As Boolean
        Dim flagModify As Boolean

        sql = "SELECT * FROM EmployeeTree WHERE NodeType = 'Employee'"
        empDt = _empListDb.ExecuteReader(sql)
        If empDt.Rows.Count = 0 Then
            Return False
        Else
            For i = 0 To empDt.Rows.Count - 1
                If CBool(empDt.Rows.Item(i)("CreatedBy")) = True Then
                    flagCreate = True
                End If
                If CBool(empDt.Rows.Item(i)("ModifiedBy")) = True Then
                    flagModify = True
                End If
            Next
            ' Both flags start False, so a role that no employee holds keeps the result False.
            Return (flagCreate And flagModify)
        End If
    End Function

    ''' <summary>
    ''' Returns full paths of every file in the folder with no filter on extension, so callers
    ''' also see files that are not databases.
    ''' </summary>
    Public Shared Function GetEmpDbFiles(ByVal bradanorCommonDataDir As String) As String()
        Return Directory.GetFiles(bradanorCommonDataDir)
    End Function

    ''' <summary>
    ''' Builds a new database file for a manual and returns its bare file name, or String.Empty
    ''' after showing an error. The name is the manual's file name without extension, cut to 8
    ''' characters, then an underscore, a 7-character key and .kpd. For example, a manual named
    ''' PoliciesManual2 with any extension yields Policies_ followed by the key and .kpd.
    ''' </summary>
    Public Shared Function CreateEmployeeDatabase(ByVal pmFilePath As String, ByVal employeeDbFilePath As String) As String
        Try
            Dim pmFileName As String
            Dim empDbFileName As String
            Dim uniqueKey As String

            pmFileName = Path.GetFileNameWithoutExtension(pmFilePath)
            If pmFileName.Length > 8 Then
                pmFileName = Left(pmFileName, 8)
            End If

            ' Draws fresh keys until no file of that name exists in the target folder, so an
            ' existing database is not picked as the new name.
            Do
                uniqueKey = GetUniqueKey()
                empDbFileName = pmFileName & "_" & uniqueKey & ".kpd"
            Loop While (EmployeeDatabaseExists(employeeDbFilePath, empDbFileName))
            ' Copies the blank.kpd template from the application's startup folder. Overwrite
            ' is allowed, but the loop above has already picked an unused name.
            File.Copy(Path.Combine(Application.StartupPath, "blank.kpd"), Path.Combine(employeeDbFilePath, empDbFileName), True)
            Return empDbFileName

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CreateEmployeeDatabase", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return String.Empty
        End Try

    End Function

    ''' <summary>
    ''' Builds a 7-character key from the 36 capital letters and digits. Each random byte is
    ''' reduced modulo 36 to pick a character, so a byte of 200 gives index 20, the letter U.
    ''' GetNonZeroBytes rules out byte 0, but values such as 36 or 72 still map to index 0, the
    ''' letter A.
    ''' </summary>
    Private Shared Function GetUniqueKey() As String
        Dim maxSize As Integer = 7
        Dim chars As Char() = New Char(36) {}
        Dim a As String
        a = "ABCDEFGHIJKLMNOPQRSTUVWXYZ1234567890"
        chars = a.ToCharArray()
        Dim size As Integer = maxSize
        Dim data As Byte() = New Byte(size - 1) {}
        Dim crypto As New RNGCryptoServiceProvider()
        crypto.GetNonZeroBytes(data)
        Dim result As New StringBuilder()
        Dim cntr As Integer = 0
        For Each b As Byte In data
            result.Append(chars.GetValue(b Mod (chars.Length)))
        Next
        Return result.ToString()
    End Function

    ''' <summary>
    ''' Checks the combined folder and file name on disk; CreateEmployeeDatabase uses it to
    ''' reject keys that are already taken.
    ''' </summary>
    Public Shared Function EmployeeDatabaseExists(ByVal employeeDbFilePath As String, ByVal empDbFileName As String) As Boolean
        Return File.Exists(Path.Combine(employeeDbFilePath, empDbFileName))
    End Function

#End Region

End Class
