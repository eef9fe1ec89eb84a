''' <summary>
''' Wraps one settings database. Getters and setters read and write its preference tables. The
''' Init methods create missing tables and fill them with defaults, and GetSetAppInfoInINI loads
''' two cached flags. Every query goes through the single clsDatabase instance built in the
''' constructor.
''' </summary>
Public Class clsGlobalINI

#Region "Constructor Code"
    ''' <summary>
    ''' Builds the database wrapper once. Every property and Init method below uses this same
    ''' instance, so nothing here works until the constructor has run with a usable path.
    ''' </summary>
    Public Sub New(ByVal GlobalINIPath As String)
        ' The two empty strings are passed through to clsDatabase unchanged; this class never
        ' supplies other values for them.
        _globalINIDBInst = New clsDatabase(GlobalINIPath, "", "")
    End Sub

#End Region


#Region "Properties Code"
    ''' <summary>
    ''' Unlike TipofTheDay and DoDisplayUG, this property has no cached field. Each Get runs a
    ''' fresh SELECT, so a value written by other code through GlobalINIDBInst shows up at once.
    ''' </summary>
    Public Property UseWizard() As Boolean
        Get
            Dim tbl As DataTable
            Dim strSQL As String
            strSQL = "SELECT * FROM ConfigureHandbook"
            tbl = _globalINIDBInst.ExecuteReader(strSQL)
            ' Only the first row is read. InitConfigureHandbook seeds exactly one row, and an
            ' empty table yields False instead of an error.
            If tbl.Rows.Count > 0 Then
                UseWizard = CBool(tbl.Rows(0).Item("UseWizard"))
            Else : UseWizard = False
            End If
        End Get
        Set(ByVal value As Boolean)
            Dim strSQL As String
            ' Boolean.ToString gives "True" or "False", which the SQL text uses as literal
            ' values. With no WHERE clause, every row in ConfigureHandbook gets the new value.
            strSQL = "UPDATE ConfigureHandbook SET UseWizard = " & value.ToString
            _globalINIDBInst.ExecuteNonQuery(strSQL)
        End Set
    End Property

    ''' <summary>
    ''' Works like UseWizard but against TreeBackGroundImage.Display. It reads the database on
    ''' every Get and returns False when the table has no rows, which matches the False that
    ''' InitTreeBackGroundImage seeds.
    ''' </summary>
    Public Property UseBackGroundImageForTreeView() As Boolean
        Get
            Dim tbl As DataTable
            Dim strSQL As String
            strSQL = "SELECT * FROM TreeBackGroundImage"
            tbl = _globalINIDBInst.ExecuteReader(strSQL)
            If tbl.Rows.Count > 0 Then
                UseBackGroundImageForTreeView = CBool(tbl.Rows(0).Item("Display"))
            Else : UseBackGroundImageForTreeView = False
            End If
        End Get
        Set(ByVal value As Boolean)
            Dim strSQL As String
            ' With no WHERE clause this updates every row. InitTreeBackGroundImage creates
            ' just one row, with ID 1.
            strSQL = "UPDATE TreeBackGroundImage SET Display = " & value.ToString
            _globalINIDBInst.ExecuteNonQuery(strSQL)
        End Set
    End Property

    ''' <summary>
    ''' Get returns only the cached field. That field stays at the Boolean default of False
    ''' until GetSetAppInfoInINI has loaded it from the TipofTheDay table.
    ''' </summary>
    Public Property TipofTheDay() As Boolean
        Get
            TipofTheDay = _tipofTheDay
        End Get
        Set(ByVal value As Boolean)
            ' The cache is updated before the database write. If ExecuteNonQuery throws, the
            ' in-memory value already holds the new setting.
            _tipofTheDay = value
            Dim strSQL As String
            ' Concatenating a Boolean into the string turns it into "True" or "False", the
            ' same text UseWizard's setter produces with ToString.
            strSQL = "UPDATE TipofTheDay SET Display = " & value
            _globalINIDBInst.ExecuteNonQuery(strSQL)
        End Set
    End Property

    Public ReadOnly Property QuickStartGuideString() As String
        Get
            QuickStartGuideString = _quickStartGuideString
        End Get
    End Property

    ''' <summary>
    ''' Exposes the shared database wrapper, so callers can run their own queries against the
    ''' same file this class maintains.
    ''' </summary>
    Public ReadOnly Property GlobalINIDBInst() As clsDatabase
        Get
            GlobalINIDBInst = _globalINIDBInst
        End Get
    End Property

    ''' <summary>
    ''' Cached flag backed by QuickStartGuide.Display. The column stores the text 'Show' or
    ''' 'Hide', not a bit, and GetSetAppInfoInINI loads it.
    ''' </summary>
    Public Property DoDisplayUG() As Boolean
        Get
            DoDisplayUG = _doDisplayUG
        End Get
        Set(ByVal value As Boolean)
            ' The cache is set first, then the matching text is written to every row of
            ' QuickStartGuide. Reading it back treats only 'Show' (in any case) as True.
            _doDisplayUG = value
            If value Then
                _globalINIDBInst.ExecuteNonQuery("UPDATE QuickStartGuide SET Display = 'Show'")
            Else
                _globalINIDBInst.ExecuteNonQuery("UPDATE QuickStartGuide SET Display = 'Hide'")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Assigned only in the constructor and shared by every member.
    ''' </summary>
    Private _globalINIDBInst As clsDatabase
    Private _quickStartGuideString As String
    ''' <summary>
    ''' Loaded by GetSetAppInfoInINI and changed by the DoDisplayUG setter. It is False before
    ''' either runs.
    ''' </summary>
    Private _doDisplayUG As Boolean
    ''' <summary>
    ''' Loaded by GetSetAppInfoInINI and changed by the TipofTheDay setter. It is False before
    ''' either runs.
    ''' </summary>
    Private _tipofTheDay As Boolean

#End Region

#Region "Getting/Setting App(XYItems) to and from DB Code"
    ''' <summary>
    ''' Runs three steps in order inside one Try: the QuickStartGuide table, a column check on
    ''' ConsultantDetails, then the TipofTheDay table. An exception in any step shows a message
    ''' box and skips the steps after it. If the first step fails, for example, the two cached
    ''' flags may stay False.
    ''' </summary>
    Public Sub GetSetAppInfoInINI()
        Try

            ' On a new database, the table is created with one row so that the Rows(0) read in
            ' the Else branch has a row on later runs.
            If _globalINIDBInst.CheckIfTableExists("QuickStartGuide") = False Then
                _globalINIDBInst.ExecuteNonQuery("CREATE TABLE QuickStartGuide (GuideText MEMO, Display TEXT(10))")
                ' The guide text starts empty and display starts as 'Show', so the cached flag
                ' is set to True to match without reading it back.
                _globalINIDBInst.ExecuteNonQuery("INSERT INTO QuickStartGuide(GuideText, Display) VALUES ('', 'Show')")
                _doDisplayUG = True
                _quickStartGuideString = ""
            Else
                Dim tblQSG As DataTable

                tblQSG = _globalINIDBInst.ExecuteReader("SELECT * FROM QuickStartGuide")
                _quickStartGuideString = tblQSG.Rows(0).Item("GuideText").ToString
                ' The comparison is on upper-cased text: 'Show', 'SHOW' and 'show' all give
                ' True, and 'Hide' or any other value gives False. If the table exists but has
                ' no rows, Rows(0) throws and the Catch below handles it.
                If tblQSG.Rows(0).Item("Display").ToString.ToUpper = "SHOW" Then
                    _doDisplayUG = True
                Else : _doDisplayUG = False
                End If
            End If

            ' This step only changes ConsultantDetails when that table already exists; this
            ' class never creates it.
            If _globalINIDBInst.CheckIfTableExists("ConsultantDetails") = True Then
                If _globalINIDBInst.DoesFieldExist("ConsultantDetails", "WebAddress", "") = False Then
                    _globalINIDBInst.ExecuteNonQuery("ALTER TABLE ConsultantDetails ADD WebAddress TEXT(50)")
                    ' The new column starts Null in rows that already exist. Setting it to an
                    ' empty string means readers get text instead of DBNull.
                    _globalINIDBInst.ExecuteNonQuery("UPDATE ConsultantDetails SET WebAddress = ''")
                End If
            End If

            '****************************************************************************************

            'Adding tip of the day
            If _globalINIDBInst.CheckIfTableExists("TipofTheDay") = False Then
                ' Display is a BIT column seeded with one row whose value 1 means on. The
                ' cache is set to True to match.
                _globalINIDBInst.ExecuteNonQuery("CREATE TABLE TipofTheDay (Display BIT)")
                _globalINIDBInst.ExecuteNonQuery("INSERT INTO TipofTheDay(Display) VALUES (1)")
                _tipofTheDay = True
            Else
                Dim qsg As DataTable
                Dim mysql = "SELECT * FROM TipofTheDay"
                qsg = _globalINIDBInst.ExecuteReader(mysql)
                ' Reads the first row only. CBool turns the stored bit into the cached Boolean
                ' that the TipofTheDay getter returns.
                _tipofTheDay = CBool(qsg.Rows(0).Item("Display"))
            End If

        Catch ex As Exception
            ' Errors here are shown to the user and not rethrown, so the caller carries on
            ' after a failed load.
            MessageBox.Show(ex.Message, "Error in GetSetAppInfoInINI", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

#End Region

#Region "Init Status, Terminology, Style, FontSet, Handbook, & Section Code"
    ''' <summary>
    ''' Seeds five statuses only when the Status table is missing. A table that already exists
    ''' is never re-seeded, so defaults added here would not reach existing databases. This
    ''' method has no Try, so exceptions go to the caller.
    ''' </summary>
    Public Sub InitStatus()
        If Not _globalINIDBInst.CheckIfTableExists("Status") Then
            Dim strSQL As String

            ' Each status only holds a TerminologyID. Its label comes from the Terminology row
            ' with that ID.
            strSQL = "CREATE TABLE Status (StatusID INTEGER PRIMARY KEY, TerminologyID INTEGER)"
            _globalINIDBInst.ExecuteNonQuery(strSQL)
            ' StatusIDs 1–5 map to TerminologyIDs 15–19, which InitTerminology seeds as
            ' Accepted, In Progress, Superceded, Not Applicable and To Be Deleted. For
            ' example, status 3 resolves through ID 17 to 'Superceded'.
            strSQL = "INSERT INTO Status (StatusID, TerminologyID) VALUES (1, 15)"
            _globalINIDBInst.ExecuteNonQuery(strSQL)
            strSQL = "INSERT INTO Status (StatusID, TerminologyID) VALUES (2, 16)"
            _globalINIDBInst.ExecuteNonQuery(strSQL)
            strSQL = "INSERT INTO Status (StatusID, TerminologyID) VALUES (3, 17)"
            _globalINIDBInst.ExecuteNonQuery(strSQL)
            strSQL = "INSERT INTO Status (StatusID, TerminologyID) VALUES (4, 18)"
            _globalINIDBInst.ExecuteNonQuery(strSQL)
            strSQL = "INSERT INTO Status (StatusID, TerminologyID) VALUES (5, 19)"
            _globalINIDBInst.ExecuteNonQuery(strSQL)
        End If

    End Sub

    ''' <summary>
    ''' Seeds nineteen fixed terms with IDs 1–19, only when the Terminology table is missing.
    ''' The IDs are fixed because other rows point at them, such as Status rows pointing at
    ''' 15–19. Like InitStatus it has no Try, so errors go to the caller.
    ''' </summary>
    Public Sub InitTerminology()

        If Not _globalINIDBInst.CheckIfTableExists("Terminology") Then
            Dim strSQL As String

            ' DefaultTerm and Singular are seeded with the same text in every row below. Both
            ' are TEXT(200).
            strSQL = "CREATE TABLE Terminology (TerminologyID INTEGER PRIMARY KEY, DefaultTerm TEXT(200), Singular TEXT(200))"
            _globalINIDBInst.ExecuteNonQuery(strSQL)

            strSQL = "INSERT INTO Terminology (TerminologyID, DefaultTerm, Singular) VALUES (1, 'Handbook', 'Handbook')"
            _globalINIDBInst.ExecuteNonQuery(strSQL)

            strSQL = "INSERT INTO Terminology (TerminologyID, DefaultTerm, Singular) VALUES (2, 'Heading', 'Heading')"
            _globalINIDBInst.ExecuteNonQuery(strSQL)

            strSQL = "INSERT INTO Terminology (TerminologyID, DefaultTerm, Singular) VALUES (3, 'Policy', 'Policy')"
            _globalINIDBInst.ExecuteNonQuery(strSQL)

            strSQL = "INSERT INTO Terminology (TerminologyID, DefaultTerm, Singular) VALUES (4, 'Policy Ref', 'Policy Ref')"
            _globalINIDBInst.ExecuteNonQuery(strSQL)

            strSQL = "INSERT INTO Terminology (TerminologyID, DefaultTerm, Singular) VALUES (5, 'Created By', 'Created By')"
            _globalINIDBInst.ExecuteNonQuery(strSQL)

            strSQL = "INSERT INTO Terminology (TerminologyID, DefaultTerm, Singular) VALUES (6, 'Created Date', 'Created Date')"
            _globalINIDBInst.ExecuteNonQuery(strSQL)

            strSQL = "INSERT INTO Terminology (TerminologyID, DefaultTerm, Singular) VALUES (7, 'Modified By', 'Modified By')"
            _globalINIDBInst.ExecuteNonQuery(strSQL)

            strSQL = "INSERT INTO Terminology (TerminologyID, DefaultTerm, Singular) VALUES (8, 'Modified Date', 'Modified Date')"
            _globalINIDBInst.ExecuteNonQuery(strSQL)

            strSQL = "INSERT INTO Terminology (TerminologyID, DefaultTerm, Singular) VALUES (9, 'Approved By', 'Approved By')"
            _globalINIDBInst.ExecuteNonQuery(strSQL)

            strSQL = "INSERT INTO Terminology (TerminologyID, DefaultTerm, Singular) VALUES (10, 'Status', 'Status')"
            _globalINIDBInst.ExecuteNonQuery(strSQL)

            strSQL = "INSERT INTO Terminology (TerminologyID, DefaultTerm, Singular) VALUES (11, 'Description', 'Description')"
            _globalINIDBInst.ExecuteNonQuery(strSQL)

            strSQL = "INSERT INTO Terminology (TerminologyID, DefaultTerm, Singular) VALUES (12, 'Purpose', 'Purpose')"
            _globalINIDBInst.ExecuteNonQuery(strSQL)

            strSQL = "INSERT INTO Terminology (TerminologyID, DefaultTerm, Singular) VALUES (13, 'Scope', 'Scope')"
            _globalINIDBInst.ExecuteNonQuery(strSQL)

            strSQL = "INSERT INTO Terminology (TerminologyID, DefaultTerm, Singular) VALUES (14, 'Procedure', 'Procedure')"
            _globalINIDBInst.ExecuteNonQuery(strSQL)

            ' IDs 15–19 are the status labels that InitStatus points at. Renumbering them
            ' would break that mapping.
            strSQL = "INSERT INTO Terminology (TerminologyID, DefaultTerm, Singular) VALUES (15, 'Accepted', 'Accepted')"
            _globalINIDBInst.ExecuteNonQuery(strSQL)

            strSQL = "INSERT INTO Terminology (TerminologyID, DefaultTerm, Singular) VALUES (16, 'In Progress', 'In Progress')"
            _globalINIDBInst.ExecuteNonQuery(strSQL)

            strSQL = "INSERT INTO Terminology (TerminologyID, DefaultTerm, Singular) VALUES (17, 'Superceded', 'Superceded')"
            _globalINIDBInst.ExecuteNonQuery(strSQL)

            strSQL = "INSERT INTO Terminology (TerminologyID, DefaultTerm, Singular) VALUES (18, 'Not Applicable', 'Not Applicable')"
            _globalINIDBInst.ExecuteNonQuery(strSQL)

            strSQL = "INSERT INTO Terminology (TerminologyID, DefaultTerm, Singular) VALUES (19, 'To Be Deleted', 'To Be Deleted')"
            _globalINIDBInst.ExecuteNonQuery(strSQL)

        End If
    End Sub

    ''' <summary>
    ''' Creates and seeds four tables in a dependency order: PageStyle, then Pages (which refers
    ''' to style IDs), then FontSet (which refers to page IDs), then Logo. Each table is only
    ''' created if missing. A table created before a failure counts as existing on the next
    ''' call, so its seeding is not retried.
    ''' </summary>
    Public Sub InitStylePagesFontSetLogo()
        Try


            If Not _globalINIDBInst.CheckIfTableExists("PageStyle") Then
                Dim strSQL As String

                ' Reserved and ByDefault are bits. Only the Normal style below sets ByDefault;
                ' the other three styles leave it Null.
                strSQL = "CREATE TABLE PageStyle (PageStyleID INTEGER PRIMARY KEY, PageStyleName TEXT(100), Reserved BIT, ByDefault BIT)"
                _globalINIDBInst.ExecuteNonQuery(strSQL)

                ' Style IDs 1–4 (Normal, Contemporary, Elegant, Professional) are the StyleID
                ' values used by the Pages rows below.
                strSQL = "INSERT INTO PageStyle (PageStyleID, PageStyleName, Reserved, ByDefault) VALUES (1, 'Normal', True, True)"
                _globalINIDBInst.ExecuteNonQuery(strSQL)

                strSQL = "INSERT INTO PageStyle (PageStyleID, PageStyleName, Reserved) VALUES (2, 'Contemporary', True)"
                _globalINIDBInst.ExecuteNonQuery(strSQL)

                strSQL = "INSERT INTO PageStyle (PageStyleID, PageStyleName, Reserved) VALUES (3, 'Elegant', True)"
                _globalINIDBInst.ExecuteNonQuery(strSQL)

                strSQL = "INSERT INTO PageStyle (PageStyleID, PageStyleName, Reserved) VALUES (4, 'Professional', True)"
                _globalINIDBInst.ExecuteNonQuery(strSQL)
            End If

            If Not _globalINIDBInst.CheckIfTableExists("Pages") Then
                Dim strSQL As String

                ' Each style gets three pages: Cover, Header and Policy. BackgroundColor is
                ' not seeded and stays Null.
                strSQL = "CREATE TABLE Pages (PagesID INTEGER PRIMARY KEY, Page TEXT(50), BackgroundColor TEXT(50), StyleID INTEGER)"
                _globalINIDBInst.ExecuteNonQuery(strSQL)

                ' PagesID follows (StyleID − 1) × 3 + n, where n is 1 for Cover, 2 for Header
                ' and 3 for Policy. For Elegant, StyleID 3 gives Cover 7, Header 8 and Policy
                ' 9.
                strSQL = "INSERT INTO Pages (PagesID, Page, StyleID) VALUES (1, 'Cover', 1)"
                _globalINIDBInst.ExecuteNonQuery(strSQL)

                strSQL = "INSERT INTO Pages (PagesID, Page, StyleID) VALUES (2, 'Header', 1)"
                _globalINIDBInst.ExecuteNonQuery(strSQL)

                strSQL = "INSERT INTO Pages (PagesID, Page, StyleID) VALUES (3, 'Policy', 1)"
                _globalINIDBInst.ExecuteNonQuery(strSQL)

                strSQL = "INSERT INTO Pages (PagesID, Page, StyleID) VALUES (4, 'Cover', 2)"
                _globalINIDBInst.ExecuteNonQuery(strSQL)

                strSQL = "INSERT INTO Pages (PagesID, Page, StyleID) VALUES (5, 'Header', 2)"
                _globalINIDBInst.ExecuteNonQuery(strSQL)

                strSQL = "INSERT INTO Pages (PagesID, Page, StyleID) VALUES (6, 'Policy', 2)"
                _globalINIDBInst.ExecuteNonQuery(strSQL)

                strSQL = "INSERT INTO Pages (PagesID, Page, StyleID) VALUES (7, 'Cover', 3)"
                _globalINIDBInst.ExecuteNonQuery(strSQL)

                strSQL = "INSERT INTO Pages (PagesID, Page, StyleID) VALUES (8, 'Header', 3)"
                _globalINIDBInst.ExecuteNonQuery(strSQL)

                strSQL = "INSERT INTO Pages (PagesID, Page, StyleID) VALUES (9, 'Policy', 3)"
                _globalINIDBInst.ExecuteNonQuery(strSQL)

                ' Professional (StyleID 4) gives (4 − 1) × 3 + 1 = 10 for Cover, so its pages
                ' are 10, 11 and 12.
                strSQL = "INSERT INTO Pages (PagesID, Page, StyleID) VALUES (10, 'Cover', 4)"
                _globalINIDBInst.ExecuteNonQuery(strSQL)

                strSQL = "INSERT INTO Pages (PagesID, Page, StyleID) VALUES (11, 'Header', 4)"
                _globalINIDBInst.ExecuteNonQuery(strSQL)

                strSQL = "INSERT INTO Pages (PagesID, Page, StyleID) VALUES (12, 'Policy', 4)"
                _globalINIDBInst.ExecuteNonQuery(strSQL)
            End If

            If Not _globalINIDBInst.CheckIfTableExists("FontSet") Then
                Dim strSQL As String

                ' Each FontSet row describes one text element on one page. One of the flag
                ' bits (EntityName, NodeText, PreparedBy, PolicyTitle, Fields or BodyText)
                ' marks which element the font is for, and PagesID links the row to a Pages
                ' row.
                strSQL = "CREATE TABLE FontSet " & _
                         "(FontID AUTOINCREMENT PRIMARY KEY, " & _
                         "FontName TEXT(50), " & _
                         "FontSize INTEGER, " & _
                         "FontColor TEXT(50), " & _
                         "Bold BIT, " & _
                         "Italic BIT, " & _
                         "Underline BIT, " & _
                         "Align TEXT(50), " & _
                         "EntityName BIT, " & _
                         "NodeText BIT, " & _
                         "PreparedBy BIT, " & _
                         "PolicyTitle BIT, " & _
                         "Fields BIT, " & _
                         "BodyText BIT, " & _
                         "PagesID INTEGER" & _
                         ")"
                _globalINIDBInst.ExecuteNonQuery(strSQL)

                'normal = 1, contemp = 2, elegant = 3, prof = 4
                PopulateFontSetWithNormalStyle(1, 2, 3)
                ' Each call gets the cover, header and policy PagesIDs of its style, using the
                ' numbering seeded in Pages above. Each Populate method catches its own
                ' errors, so one style failing does not stop the others.
                PopulateFontSetWithContemporaryStyle(4, 5, 6)
                PopulateFontSetWithElegantStyle(7, 8, 9)
                PopulateFontSetWithProfessionalStyle(10, 11, 12)
            Else
                ' The FontSet table already exists. If it lacks the BodyText column, the
                ' column is added and every Policy page gets a body-text font row, giving
                ' older tables the same body-text rows a new table would get.
                If Not _globalINIDBInst.DoesFieldExist("FontSet", "BodyText", "") Then
                    Dim strSQL As String

                    strSQL = "ALTER TABLE FontSet ADD BodyText BIT"
                    _globalINIDBInst.ExecuteNonQuery(strSQL)

                    Dim tblFSBT As DataTable
                    Dim z As Integer

                    ' Body text only applies to Policy pages, so only those PagesIDs are
                    ' fetched.
                    strSQL = "SELECT * FROM Pages WHERE Page = 'Policy'"
                    tblFSBT = _globalINIDBInst.ExecuteReader(strSQL)

                    ' Adds one row per Policy page, with the same Arial 11 Black Justify
                    ' settings the Populate methods use for body text. With the four default
                    ' styles this finds pages 3, 6, 9 and 12 and adds four rows. With no
                    ' Policy pages the loop adds nothing.
                    For z = 0 To tblFSBT.Rows.Count - 1
                        strSQL = "INSERT INTO FontSet (FontName, FontSize, FontColor, Align, BodyText, PagesID) VALUES ('Arial', 11, 'Black', 'Justify', True, " & tblFSBT.Rows(z).Item("PagesID") & ")"
                        _globalINIDBInst.ExecuteNonQuery(strSQL)
                    Next
                End If
            End If

            If Not _globalINIDBInst.CheckIfTableExists("Logo") Then
                Dim strSQL As String

                ' The Logo table is created with no rows. LogoID comes from AUTOINCREMENT and
                ' PagesID ties each logo to a page.
                strSQL = "CREATE TABLE Logo (LogoID AUTOINCREMENT PRIMARY KEY, Show BIT, FileName TEXT(255), PagesID INTEGER)"

                _globalINIDBInst.ExecuteNonQuery(strSQL)
            End If
        Catch ex As Exception
            ' Errors are shown and not rethrown. Tables created before the failure stay in the
            ' database.
            MessageBox.Show(ex.Message, "Error in InitStylePagesFontSetLogo", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the Normal style's eight FontSet rows (three cover, two header, three policy) in
    ''' one adapter Update. The caller must pass the three PagesIDs of the Normal pages.
    ''' </summary>
    Private Sub PopulateFontSetWithNormalStyle(ByVal coverPageId As Integer, _
                                               ByVal headerPageId As Integer, _
                                               ByVal policyPageId As Integer)

        Dim oleDbConn As OleDb.OleDbConnection = Nothing
        Try
            Dim oleDbDA As OleDb.OleDbDataAdapter
            Dim oleDbCB As OleDb.OleDbCommandBuilder
            Dim oleDbDS As New DataSet

            ' The connection object comes from the shared wrapper and is opened here. Open
            ' fails if it is already open, and that failure is caught below. The Finally block
            ' closes it whatever happens.
            oleDbConn = _globalINIDBInst.Connection
            oleDbConn.Open()

            ' The SELECT is only used to learn the table layout and to give the command
            ' builder something to derive its INSERT from. No rows are read.
            oleDbDA = New OleDb.OleDbDataAdapter(New OleDb.OleDbCommand("SELECT * FROM FontSet", oleDbConn))
            ' Creating the command builder attaches it to the adapter. The adapter then gets
            ' an INSERT command generated from the SELECT, even though the variable is never
            ' used again.
            oleDbCB = New OleDb.OleDbCommandBuilder(oleDbDA)
            ' FillSchema loads only the columns and their constraints, so the table starts
            ' empty and every row added below counts as new.
            oleDbDA.FillSchema(oleDbDS, System.Data.SchemaType.Source)

            ' FillSchema names the table "Table". It is renamed so that Update(oleDbDS,
            ' "FontSet") can find it by that name.
            Dim oleDbDT As DataTable = oleDbDS.Tables("Table")
            oleDbDT.TableName = "FontSet"

            Dim row As DataRow


            'normal

            'cover----------
            row = oleDbDT.NewRow
            ' Columns not set on a row stay DBNull and are stored as Null. For example,
            ' Italic, Underline and every flag except EntityName remain Null on this row.
            row.Item("FontName") = "Arial"
            row.Item("FontSize") = 24
            row.Item("FontColor") = "Gray"
            row.Item("Bold") = True
            row.Item("Align") = "Center"
            row.Item("EntityName") = True
            row.Item("PagesID") = coverPageId
            ' Adding the row only stages it in memory. Nothing reaches the database until the
            ' Update call at the end.
            oleDbDT.Rows.Add(row)

            row = oleDbDT.NewRow
            row.Item("FontName") = "Arial"
            row.Item("FontSize") = 36
            row.Item("FontColor") = "Red"
            row.Item("Bold") = True
            row.Item("Align") = "Center"
            row.Item("NodeText") = True
            row.Item("PagesID") = coverPageId
            oleDbDT.Rows.Add(row)

            row = oleDbDT.NewRow
            row.Item("FontName") = "Arial"
            row.Item("FontSize") = 12
            row.Item("FontColor") = "Gray"
            row.Item("Bold") = True
            row.Item("Align") = "Center"
            row.Item("PreparedBy") = True
            row.Item("PagesID") = coverPageId
            oleDbDT.Rows.Add(row)

            'header------
            row = oleDbDT.NewRow
            ' The header page repeats the cover's EntityName and NodeText fonts but has no
            ' PreparedBy row, so it gets two rows, not three.
            row.Item("FontName") = "Arial"
            row.Item("FontSize") = 24
            row.Item("FontColor") = "Gray"
            row.Item("Bold") = True
            row.Item("Align") = "Center"
            row.Item("EntityName") = True
            row.Item("PagesID") = headerPageId
            oleDbDT.Rows.Add(row)

            row = oleDbDT.NewRow
            row.Item("FontName") = "Arial"
            row.Item("FontSize") = 36
            row.Item("FontColor") = "Red"
            row.Item("Bold") = True
            row.Item("Align") = "Center"
            row.Item("NodeText") = True
            row.Item("PagesID") = headerPageId
            oleDbDT.Rows.Add(row)

            'policy-------
            row = oleDbDT.NewRow
            ' The policy title row sets no Align, so its Align is stored as Null, unlike the
            ' Center used on the cover and header.
            row.Item("FontName") = "Arial"
            row.Item("FontSize") = 18
            row.Item("FontColor") = "Red"
            row.Item("Bold") = True
            row.Item("PolicyTitle") = True
            row.Item("PagesID") = policyPageId
            oleDbDT.Rows.Add(row)

            row = oleDbDT.NewRow
            row.Item("FontName") = "Arial"
            row.Item("FontSize") = 11
            row.Item("FontColor") = "Black"
            row.Item("Bold") = True
            row.Item("Fields") = True
            row.Item("PagesID") = policyPageId
            oleDbDT.Rows.Add(row)

            ' Same values as the body-text row that InitStylePagesFontSetLogo adds when it
            ' migrates an old FontSet: Arial, 11, Black, Justify.
            row = oleDbDT.NewRow
            row.Item("FontName") = "Arial"
            row.Item("FontSize") = 11
            row.Item("FontColor") = "Black"
            row.Item("Align") = "Justify"
            row.Item("BodyText") = True
            row.Item("PagesID") = policyPageId
            oleDbDT.Rows.Add(row)

            ' All staged rows are sent as INSERTs in one call. If it throws partway, the rows
            ' already sent stay in the table.
            oleDbDA.Update(oleDbDS, "FontSet")

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateFontSetWithNormalStyle", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            ' The null check covers a failure before the connection was fetched, so Close only
            ' runs on a connection that was actually retrieved.
            If Not oleDbConn Is Nothing Then
                oleDbConn.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Same adapter steps as the Normal method, writing eight rows for the Contemporary pages
    ''' in Tahoma.
    ''' </summary>
    Private Sub PopulateFontSetWithContemporaryStyle(ByVal coverPageId As Integer, _
                                                     ByVal headerPageId As Integer, _
                                                     ByVal policyPageId As Integer)

        Dim oleDbConn As OleDb.OleDbConnection = Nothing
        Try
            Dim oleDbDA As OleDb.OleDbDataAdapter
            Dim oleDbCB As OleDb.OleDbCommandBuilder
            Dim oleDbDS As New DataSet

            oleDbConn = _globalINIDBInst.Connection
            oleDbConn.Open()

            oleDbDA = New OleDb.OleDbDataAdapter(New OleDb.OleDbCommand("SELECT * FROM FontSet", oleDbConn))
            oleDbCB = New OleDb.OleDbCommandBuilder(oleDbDA)
            oleDbDA.FillSchema(oleDbDS, System.Data.SchemaType.Source)

            Dim oleDbDT As DataTable = oleDbDS.Tables("Table")
            oleDbDT.TableName = "FontSet"

            Dim row As DataRow

            'contemp

            'cover----------
            row = oleDbDT.NewRow
            ' Contemporary uses Black where Normal uses Gray for the entity name and
            ' prepared-by text.
            row.Item("FontName") = "Tahoma"
            row.Item("FontSize") = 24
            row.Item("FontColor") = "Black"
            row.Item("Bold") = True
            row.Item("Align") = "Center"
            row.Item("EntityName") = True
            row.Item("PagesID") = coverPageId
            oleDbDT.Rows.Add(row)

            row = oleDbDT.NewRow
            row.Item("FontName") = "Tahoma"
            row.Item("FontSize") = 36
            row.Item("FontColor") = "Red"
            row.Item("Bold") = True
            row.Item("Align") = "Center"
            row.Item("NodeText") = True
            row.Item("PagesID") = coverPageId
            oleDbDT.Rows.Add(row)

            row = oleDbDT.NewRow
            row.Item("FontName") = "Tahoma"
            row.Item("FontSize") = 12
            row.Item("FontColor") = "Black"
            row.Item("Bold") = True
            row.Item("Align") = "Center"
            row.Item("PreparedBy") = True
            row.Item("PagesID") = coverPageId
            oleDbDT.Rows.Add(row)

            'header------
            row = oleDbDT.NewRow
            row.Item("FontName") = "Tahoma"
            row.Item("FontSize") = 24
            row.Item("FontColor") = "Black"
            row.Item("Bold") = True
            row.Item("Align") = "Center"
            row.Item("EntityName") = True
            row.Item("PagesID") = headerPageId
            oleDbDT.Rows.Add(row)

            row = oleDbDT.NewRow
            row.Item("FontName") = "Tahoma"
            row.Item("FontSize") = 36
            ' This style is the only one whose header NodeText is Navy; its cover NodeText
            ' stays Red.
            row.Item("FontColor") = "Navy"
            row.Item("Bold") = True
            row.Item("Align") = "Center"
            row.Item("NodeText") = True
            row.Item("PagesID") = headerPageId
            oleDbDT.Rows.Add(row)

            'policy-------
            row = oleDbDT.NewRow
            row.Item("FontName") = "Tahoma"
            row.Item("FontSize") = 18
            row.Item("FontColor") = "Red"
            row.Item("Bold") = True
            row.Item("PolicyTitle") = True
            row.Item("PagesID") = policyPageId
            oleDbDT.Rows.Add(row)

            row = oleDbDT.NewRow
            row.Item("FontName") = "Tahoma"
            row.Item("FontSize") = 11
            row.Item("FontColor") = "Black"
            row.Item("Bold") = True
            row.Item("Fields") = True
            row.Item("PagesID") = policyPageId
            oleDbDT.Rows.Add(row)

            ' Body text stays Arial, not Tahoma, so every style shares one body-text font.
            row = oleDbDT.NewRow
            row.Item("FontName") = "Arial"
            row.Item("FontSize") = 11
            row.Item("FontColor") = "Black"
            row.Item("Align") = "Justify"
            row.Item("BodyText") = True
            row.Item("PagesID") = policyPageId
            oleDbDT.Rows.Add(row)

            oleDbDA.Update(oleDbDS, "FontSet")

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateFontSetWithContemporaryStyle", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not oleDbConn Is Nothing Then
                oleDbConn.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Same adapter steps as the Normal method, writing eight rows for the Elegant pages in
    ''' Calibri.
    ''' </summary>
    Private Sub PopulateFontSetWithElegantStyle(ByVal coverPageId As Integer, _
                                       ByVal headerPageId As Integer, _
                                       ByVal policyPageId As Integer)

        Dim oleDbConn As OleDb.OleDbConnection = Nothing
        Try
            Dim oleDbDA As OleDb.OleDbDataAdapter
            Dim oleDbCB As OleDb.OleDbCommandBuilder
            Dim oleDbDS As New DataSet

            oleDbConn = _globalINIDBInst.Connection
            oleDbConn.Open()

            oleDbDA = New OleDb.OleDbDataAdapter(New OleDb.OleDbCommand("SELECT * FROM FontSet", oleDbConn))
            oleDbCB = New OleDb.OleDbCommandBuilder(oleDbDA)
            oleDbDA.FillSchema(oleDbDS, System.Data.SchemaType.Source)

            Dim oleDbDT As DataTable = oleDbDS.Tables("Table")
            oleDbDT.TableName = "FontSet"

            Dim row As DataRow

            'elegant...

            'cover----------
            row = oleDbDT.NewRow
            row.Item("FontName") = "Calibri"
            row.Item("FontSize") = 24
            row.Item("FontColor") = "Black"
            row.Item("Bold") = True
            row.Item("Align") = "Center"
            row.Item("EntityName") = True
            row.Item("PagesID") = coverPageId
            oleDbDT.Rows.Add(row)

            row = oleDbDT.NewRow
            row.Item("FontName") = "Calibri"
            row.Item("FontSize") = 36
            row.Item("FontColor") = "Blue"
            row.Item("Bold") = True
            ' Elegant is the only style that sets Italic, and only on its NodeText rows. Every
            ' other row leaves Italic Null.
            row.Item("Italic") = True
            row.Item("Align") = "Center"
            row.Item("NodeText") = True
            row.Item("PagesID") = coverPageId
            oleDbDT.Rows.Add(row)

            row = oleDbDT.NewRow
            row.Item("FontName") = "Calibri"
            row.Item("FontSize") = 12
            row.Item("FontColor") = "Black"
            row.Item("Bold") = True
            row.Item("Align") = "Center"
            row.Item("PreparedBy") = True
            row.Item("PagesID") = coverPageId
            oleDbDT.Rows.Add(row)

            'header------
            row = oleDbDT.NewRow
            row.Item("FontName") = "Calibri"
            row.Item("FontSize") = 24
            row.Item("FontColor") = "Black"
            row.Item("Bold") = True
            row.Item("Align") = "Center"
            row.Item("EntityName") = True
            row.Item("PagesID") = headerPageId
            oleDbDT.Rows.Add(row)

            row = oleDbDT.NewRow
            row.Item("FontName") = "Calibri"
            row.Item("FontSize") = 36
            row.Item("FontColor") = "Red"
            row.Item("Bold") = True
            row.Item("Italic") = True
            row.Item("Align") = "Center"
            row.Item("NodeText") = True
            row.Item("PagesID") = headerPageId
            oleDbDT.Rows.Add(row)

            'policy-------
            row = oleDbDT.NewRow
            row.Item("FontName") = "Calibri"
            row.Item("FontSize") = 18
            row.Item("FontColor") = "Red"
            row.Item("Bold") = True
            row.Item("PolicyTitle") = True
            row.Item("PagesID") = policyPageId
            oleDbDT.Rows.Add(row)

            ' Elegant and Professional use size 14 for the policy field labels, where Normal
            ' and Contemporary use 11.
            row = oleDbDT.NewRow
            row.Item("FontName") = "Calibri"
            row.Item("FontSize") = 14
            row.Item("FontColor") = "Black"
            row.Item("Bold") = True
            row.Item("Fields") = True
            row.Item("PagesID") = policyPageId
            oleDbDT.Rows.Add(row)

            row = oleDbDT.NewRow
            row.Item("FontName") = "Arial"
            row.Item("FontSize") = 11
            row.Item("FontColor") = "Black"
            row.Item("Align") = "Justify"
            row.Item("BodyText") = True
            row.Item("PagesID") = policyPageId
            oleDbDT.Rows.Add(row)

            oleDbDA.Update(oleDbDS, "FontSet")

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateFontSetWithElegantStyle", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not oleDbConn Is Nothing Then
                oleDbConn.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Same adapter steps as the Normal method, writing eight rows for the Professional pages
    ''' in Times New Roman.
    ''' </summary>
    Private Sub PopulateFontSetWithProfessionalStyle(ByVal coverPageId As Integer, _
                                           ByVal headerPageId As Integer, _
                                           ByVal policyPageId As Integer)

        Dim oleDbConn As OleDb.OleDbConnection = Nothing
        Try
            Dim oleDbDA As OleDb.OleDbDataAdapter
            Dim oleDbCB As OleDb.OleDbCommandBuilder
            Dim oleDbDS As New DataSet

            oleDbConn = _globalINIDBInst.Connection
            oleDbConn.Open()

            oleDbDA = New OleDb.OleDbDataAdapter(New OleDb.OleDbCommand("SELECT * FROM FontSet", oleDbConn))
            oleDbCB = New OleDb.OleDbCommandBuilder(oleDbDA)
            oleDbDA.FillSchema(oleDbDS, System.Data.SchemaType.Source)

            Dim oleDbDT As DataTable = oleDbDS.Tables("Table")
            oleDbDT.TableName = "FontSet"

            Dim row As DataRow

            'pro..

            'cover----------
            row = oleDbDT.NewRow
            ' Professional matches Elegant's colours (Blue cover title, Red header title) but
            ' sets no Italic.
            row.Item("FontName") = "Times New Roman"
            row.Item("FontSize") = 24
            row.Item("FontColor") = "Black"
            row.Item("Bold") = True
            row.Item("Align") = "Center"
            row.Item("EntityName") = True
            row.Item("PagesID") = coverPageId
            oleDbDT.Rows.Add(row)

            row = oleDbDT.NewRow
            row.Item("FontName") = "Times New Roman"
            row.Item("FontSize") = 36
            row.Item("FontColor") = "Blue"
            row.Item("Bold") = True
            row.Item("Align") = "Center"
            row.Item("NodeText") = True
            row.Item("PagesID") = coverPageId
            oleDbDT.Rows.Add(row)

            row = oleDbDT.NewRow
            row.Item("FontName") = "Times New Roman"
            row.Item("FontSize") = 12
            row.Item("FontColor") = "Black"
            row.Item("Bold") = True
            row.Item("Align") = "Center"
            row.Item("PreparedBy") = True
            row.Item("PagesID") = coverPageId
            oleDbDT.Rows.Add(row)

            'header------
            row = oleDbDT.NewRow
            row.Item("FontName") = "Times New Roman"
            row.Item("FontSize") = 24
            row.Item("FontColor") = "Black"
            row.Item("Bold") = True
            row.Item("Align") = "Center"
            row.Item("EntityName") = True
            row.Item("PagesID") = headerPageId
            oleDbDT.Rows.Add(row)

            row = oleDbDT.NewRow
            row.Item("FontName") = "Times New Roman"
            row.Item("FontSize") = 36
            row.Item("FontColor") = "Red"
            row.Item("Bold") = True
            row.Item("Align") = "Center"
            row.Item("NodeText") = True
            row.Item("PagesID") = headerPageId
            oleDbDT.Rows.Add(row)

            'policy-------
            row = oleDbDT.NewRow
            row.Item("FontName") = "Times New Roman"
            row.Item("FontSize") = 18
            row.Item("FontColor") = "Red"
            row.Item("Bold") = True
            row.Item("PolicyTitle") = True
            row.Item("PagesID") = policyPageId
            oleDbDT.Rows.Add(row)

            row = oleDbDT.NewRow
            row.Item("FontName") = "Times New Roman"
            row.Item("FontSize") = 14
            row.Item("FontColor") = "Black"
            row.Item("Bold") = True
            row.Item("Fields") = True
            row.Item("PagesID") = policyPageId
            oleDbDT.Rows.Add(row)

            ' As in the other styles, body text is Arial 11 Justify, not the style's own font.
            row = oleDbDT.NewRow
            row.Item("FontName") = "Arial"
            row.Item("FontSize") = 11
            row.Item("FontColor") = "Black"
            row.Item("Align") = "Justify"
            row.Item("BodyText") = True
            row.Item("PagesID") = policyPageId
            oleDbDT.Rows.Add(row)

            oleDbDA.Update(oleDbDS, "FontSet")

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateFontSetWithProfessionalStyle", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not oleDbConn Is Nothing Then
                oleDbConn.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Seeds ConfigureHandbook with a single row (ID 1, UseWizard True) when the table is
    ''' missing. That row is the one the UseWizard getter reads first. There is no Try, so
    ''' errors go to the caller.
    ''' </summary>
    Public Sub InitConfigureHandbook()
        If Not _globalINIDBInst.CheckIfTableExists("ConfigureHandbook") Then
            Dim strSQL As String
            strSQL = "CREATE TABLE ConfigureHandbook (ConfigureHandbookID INTEGER PRIMARY KEY, UseWizard BIT)"
            _globalINIDBInst.ExecuteNonQuery(strSQL)
            strSQL = "INSERT INTO ConfigureHandbook (ConfigureHandbookID, UseWizard) VALUES (1, True)"
            _globalINIDBInst.ExecuteNonQuery(strSQL)
        End If
    End Sub

    ''' <summary>
    ''' The messages are seeded only in the same call that creates the ProgramMessages table. A
    ''' table that already exists never gets the default messages added again.
    ''' </summary>
    Public Sub InitProgramMessages()
        Try
            If Not _globalINIDBInst.CheckIfTableExists("ProgramMessages") Then
                Dim strSQL As String
                strSQL = "CREATE TABLE ProgramMessages (ProgramMessagesID AUTOINCREMENT PRIMARY KEY, Name TEXT(50), MsgValue MEMO)"
                _globalINIDBInst.ExecuteNonQuery(strSQL)
                ' Runs after CREATE TABLE because PopulateProgramMessages reads the new
                ' table's schema. It handles its own errors, so a failure there does not reach
                ' this Catch.
                PopulateProgramMessages()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in InitProgramMessages", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Creates a single-row settings table when it is missing. EmployeeDetailsSettingID comes
    ''' from AUTOINCREMENT, so the INSERT lists only the three flags.
    ''' </summary>
    Public Sub InitEmployeeDetailsSetting()
        Try
            If Not _globalINIDBInst.CheckIfTableExists("EmployeeDetailsSetting") Then
                Dim strSQL As String

                strSQL = "CREATE TABLE EmployeeDetailsSetting (EmployeeDetailsSettingID AUTOINCREMENT PRIMARY KEY, FName BIT, LName BIT, Email BIT)"
                _globalINIDBInst.ExecuteNonQuery(strSQL)

                ' FName, LName and Email all start as True.
                strSQL = "INSERT INTO EmployeeDetailsSetting (FName, LName, Email) VALUES (True, True, True)"
                _globalINIDBInst.ExecuteNonQuery(strSQL)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in InitEmployeeDetailsSetting", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Creates the table that UseBackGroundImageForTreeView reads and writes, with one row.
    ''' </summary>
    Public Sub InitTreeBackGroundImage()
        Try
            If Not _globalINIDBInst.CheckIfTableExists("TreeBackGroundImage") Then
                Dim strSQL As String

                strSQL = "CREATE TABLE TreeBackGroundImage (TreeBackGroundImageID INTEGER PRIMARY KEY, Display BIT)"
                _globalINIDBInst.ExecuteNonQuery(strSQL)

                ' The display flag starts False, the same value the property returns for an
                ' empty table.
                strSQL = "INSERT INTO TreeBackGroundImage (TreeBackGroundImageID, Display) VALUES (1, False)"
                _globalINIDBInst.ExecuteNonQuery(strSQL)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in InitTreeBackGroundImage", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same schema-only adapter steps as the FontSet Populate methods to insert the
    ''' default program messages into ProgramMessages. Only InitProgramMessages calls it, right
    ''' after creating that table.
    ''' </summary>
    Private Sub PopulateProgramMessages()
        Dim oleDbConn As OleDb.OleDbConnection = Nothing
        Try
            Dim oleDbDA As OleDb.OleDbDataAdapter
            Dim oleDbCB As OleDb.OleDbCommandBuilder
            Dim oleDbDS As New DataSet

            oleDbConn = _globalINIDBInst.Connection
            oleDbConn.Open()

            ' The SELECT supplies the layout for FillSchema and the basis for the builder's
            ' INSERT. ProgramMessagesID is not set on the new row.
            oleDbDA = New OleDb.OleDbDataAdapter(New OleDb.OleDbCommand("SELECT * FROM ProgramMessages", oleDbConn))
            oleDbCB = New OleDb.OleDbCommandBuilder(oleDbDA)
            oleDbDA.FillSchema(oleDbDS, System.Data.SchemaType.Source)

            Dim oleDbDT As DataTable = oleDbDS.Tables("Table")
            oleDbDT.TableName = "ProgramMessages"

            Dim row As DataRow
            ' A message is found by its Name text, and its MsgValue is a MEMO, so the text is
            ' not held to a TEXT column's length limit.
            row = oleDbDT.NewRow
            row.Item("Name") = "String1"
            row.Item("MsgValue") = "You can customise some terminologies that appear throughout the program. The change will take effect instantly."
            oleDbDT.Rows.Add(row)

            ' The rename to "ProgramMessages" above is what lets this Update find the table by
            ' name.
            oleDbDA.Update(oleDbDS, "ProgramMessages")

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateProgramMessages", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not oleDbConn Is Nothing Then
                oleDbConn.Close()
            End If
        End Try
    End Sub

#End Region

End Class
