' Moves business-entity and consultant details between the detail forms and one-row tables in the
' program's databases. The caller first attaches a form through the write-only properties; the
' Load methods then fill its text boxes from the first table row and set the button captions and
' disposal type, and the Store methods read the boxes back and create, insert into or update the
' table. Business-entity tables live in a PMFile's database when one is passed and in the global
' database otherwise, while consultant details always use the global database. The Exist checks
' return whether a usable row is there, and two of them drop a table missing expected columns.
Imports System.Data
Imports System.Data.OleDb
Imports Microsoft.VisualBasic
Imports System.Windows.Forms

Public Class clsUserDetails

#Region "Class Variables"

    ''' <summary>
    ''' Set through ClientDetailsForm; LoadBusiEntityDetails and StoreBusiEntityDetailsInTable read
    ''' and write it directly, so it must be attached before either is called.
    ''' </summary>
    Private _clientDetailsForm As frmClientDetails
    ''' <summary>
    ''' Set through ConsultantDetailsForm and used the same way by the consultant Load and Store
    ''' methods.
    ''' </summary>
    Private _consultantDetailsForm As frmConsultantDetails

#End Region

#Region "Properties"

    Public WriteOnly Property ClientDetailsForm() As frmClientDetails
        Set(ByVal Value As frmClientDetails)
            _clientDetailsForm = Value
        End Set
    End Property

    Public WriteOnly Property ConsultantDetailsForm() As frmConsultantDetails
        Set(ByVal Value As frmConsultantDetails)
            _consultantDetailsForm = Value
        End Set
    End Property

#End Region

#Region "Functions"

    ''' <summary>
    ''' True only when CompanyDetails has both the BusiEntityNameShort and City columns and at least
    ''' one row. A table lacking either column is dropped and False returned, so the next
    ''' StoreBusiEntityDetailsInTable recreates it with the full column set.
    ''' </summary>
    Public Function CompanyDetailsExist() As Boolean
        If GlobalINIInst.GlobalINIDBInst.CheckIfTableExists("CompanyDetails") Then
            Dim dt As DataTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM CompanyDetails")
            If Not dt.Columns.Contains("BusiEntityNameShort") Or Not dt.Columns.Contains("City") Then GlobalINIInst.GlobalINIDBInst.ExecuteNonQuery("DROP TABLE CompanyDetails") : Return False
            If dt.Rows.Count > 0 Then Return True Else Return False
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same check as CompanyDetailsExist, run against the ClientDetails table of the given file's
    ''' database.
    ''' </summary>
    Public Function ClientDetailsExist(ByVal pmFile As PMFile) As Boolean
        If pmFile.Database.CheckIfTableExists("ClientDetails") Then
            Dim dt As DataTable = pmFile.Database.ExecuteReader("SELECT * FROM ClientDetails")
            If Not dt.Columns.Contains("BusiEntityNameShort") Or Not dt.Columns.Contains("City") Then pmFile.Database.ExecuteNonQuery("DROP TABLE ClientDetails") : Return False
            If dt.Rows.Count > 0 Then Return True Else Return False
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Drops ClientDetails whenever it exists, whatever it holds; a later store then recreates it
    ''' empty and inserts one row.
    ''' </summary>
    Public Sub CheckClientDetailsAndDelete(ByVal pmFile As PMFile)
        If pmFile.Database.CheckIfTableExists("ClientDetails") Then
            pmFile.Database.ExecuteNonQuery("DROP TABLE ClientDetails")
        End If
    End Sub

    ''' <summary>
    ''' Unlike the two checks above, no columns are inspected; any row in ConsultantDetails counts.
    ''' </summary>
    Public Function ConsultantDetailsExist() As Boolean
        If GlobalINIInst.GlobalINIDBInst.CheckIfTableExists("ConsultantDetails") Then
            Dim dt As DataTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM ConsultantDetails")
            If dt.Rows.Count > 0 Then Return True Else Return False
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Only the first row is read. A DBNull in any column makes CStr throw; the catch shows a
    ''' message box, leaving the fields from that column on, and the button captions and disposal
    ''' type, as they were.
    ''' </summary>
    Public Sub LoadBusiEntityDetails(ByVal TblName As String, Optional ByVal pmFile As PMFile = Nothing)
        Try
            Dim dr As DataRow
            Dim dt As DataTable
            Dim db As clsDatabase
            ' Passing a PMFile routes the read to that file's database; Nothing uses the global
            ' database.
            If pmFile IsNot Nothing Then db = pmFile.Database Else db = GlobalINIInst.GlobalINIDBInst

            If db.CheckIfTableExists(TblName) Then
                dt = db.ExecuteReader("SELECT * FROM " & TblName)
                If dt.Rows.Count > 0 Then
                    dr = dt.Rows(0)

                    _clientDetailsForm.ClientCompNameTextBox.Text = CStr(dr("BusiEntityName"))
                    _clientDetailsForm.ClientCompNameShortTextBox.Text = CStr(dr("BusiEntityNameShort"))
                    _clientDetailsForm.SalutationTextBox.Text = CStr(dr("Salutation"))
                    _clientDetailsForm.FirstNameTextBox.Text = CStr(dr("FName"))
                    _clientDetailsForm.LastNameTextBox.Text = CStr(dr("LName"))
                    _clientDetailsForm.PositionTextBox.Text = CStr(dr("Pos"))
                    _clientDetailsForm.Addr1TextBox.Text = CStr(dr("Address1"))
                    _clientDetailsForm.Addr2TextBox.Text = CStr(dr("Address2"))
                    _clientDetailsForm.CityTextBox.Text = CStr(dr("City"))
                    _clientDetailsForm.StateTextBox.Text = CStr(dr("State"))
                    _clientDetailsForm.PostCodeTextBox.Text = CStr(dr("PostCode"))
                    _clientDetailsForm.CountryTextBox.Text = CStr(dr("Country"))
                    _clientDetailsForm.PhoneTextBox.Text = CStr(dr("Phone"))
                    _clientDetailsForm.FaxTextBox.Text = CStr(dr("Fax"))
                    _clientDetailsForm.EmailTextBox.Text = CStr(dr("Email"))
                    _clientDetailsForm.WebAddressTextBox.Text = CStr(dr("WebAddress"))

                    ' With saved details the cancel button reads "Close" and the form disposal
                    ' type is Close; with none it reads "Exit" and the type is ProgramEnd.
                    _clientDetailsForm.btnOK.Text = "OK"
                    _clientDetailsForm.btnCancel.Text = "Close"
                    _clientDetailsForm.FormDispType = frmClientDetails.FormDisposeType.Close
                Else
                    ' When the form was opened from the new-file path the captions are left
                    ' untouched, but the disposal type is still set to ProgramEnd.
                    If Not _clientDetailsForm.IsFromFileNew Then
                        _clientDetailsForm.btnOK.Text = "OK"
                        _clientDetailsForm.btnCancel.Text = "Exit"
                    End If
                    _clientDetailsForm.FormDispType = frmClientDetails.FormDisposeType.ProgramEnd
                End If
            Else
                If Not _clientDetailsForm.IsFromFileNew Then
                    _clientDetailsForm.btnOK.Text = "OK"
                    _clientDetailsForm.btnCancel.Text = "Exit"
                End If
                _clientDetailsForm.FormDispType = frmClientDetails.FormDisposeType.ProgramEnd
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in LoadBusiEntityDetails", MessageBoxButtons.OK, _
                System.Windows.Forms.MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Each value is trimmed and has single quotes doubled so it sits inside a SQL string literal,
    ''' e.g. O'Brien becomes O''Brien. Returns True once the statements have run; any exception is
    ''' shown in a message box and gives False.
    ''' </summary>
    Public Function StoreBusiEntityDetailsInTable(ByVal TblName As String, Optional ByVal pmFile As PMFile = Nothing) As Boolean
        Try
            Dim busiEntityName As String = Trim(_clientDetailsForm.ClientCompNameTextBox.Text).Replace("'", "''")
            Dim busiEntityNameShort As String = Trim(_clientDetailsForm.ClientCompNameShortTextBox.Text).Replace("'", "''")
            Dim salutation As String = Trim(_clientDetailsForm.SalutationTextBox.Text).Replace("'", "''")
            Dim firstName As String = Trim(_clientDetailsForm.FirstNameTextBox.Text).Replace("'", "''")
            Dim lastName As String = Trim(_clientDetailsForm.LastNameTextBox.Text).Replace("'", "''")
            Dim position As String = Trim(_clientDetailsForm.PositionTextBox.Text).Replace("'", "''")
            Dim addr1 As String = Trim(_clientDetailsForm.Addr1TextBox.Text).Replace("'", "''")
            Dim addr2 As String = Trim(_clientDetailsForm.Addr2TextBox.Text).Replace("'", "''")
            Dim city As String = Trim(_clientDetailsForm.CityTextBox.Text).Replace("'", "''")
            Dim state As String = Trim(_clientDetailsForm.StateTextBox.Text).Replace("'", "''")
            Dim postcode As String = Trim(_clientDetailsForm.PostCodeTextBox.Text).Replace("'", "''")
            Dim country As String = Trim(_clientDetailsForm.CountryTextBox.Text).Replace("'", "''")
            Dim phone As String = Trim(_clientDetailsForm.PhoneTextBox.Text).Replace("'", "''")
            Dim fax As String = Trim(_clientDetailsForm.FaxTextBox.Text).Replace("'", "''")
            Dim email As String = Trim(_clientDetailsForm.EmailTextBox.Text).Replace("'", "''")
            Dim webAdd As String = Trim(_clientDetailsForm.WebAddressTextBox.Text).Replace("'", "''")
            Dim dt As DataTable
            Dim db As clsDatabase
            ' Same database choice as LoadBusiEntityDetails, so a load and a store given the same
            ' pmFile touch the same table.
            If pmFile IsNot Nothing Then db = pmFile.Database Else db = GlobalINIInst.GlobalINIDBInst

            ' A missing table is created with an autoincrement ID key and fixed TEXT widths, then
            ' given its single row.
            If Not db.CheckIfTableExists(TblName) Then
                db.ExecuteNonQuery("CREATE TABLE " & TblName & " (ID AUTOINCREMENT PRIMARY KEY, BusiEntityName TEXT(200), BusiEntityNameShort TEXT(200), Salutation TEXT(20), FName TEXT(100), LName TEXT(100), Pos TEXT(100), Address1 TEXT(100), Address2 TEXT(100), City TEXT(50), State TEXT(20), PostCode TEXT(20), Country TEXT(50), Phone TEXT(20), Fax TEXT(20), Email TEXT(50), WebAddress TEXT(50))")
                db.ExecuteNonQuery("INSERT INTO " & TblName & "(BusiEntityName, BusiEntityNameShort, Salutation, FName, LName, Pos, Address1, Address2, City, State, PostCode, Country, Phone, Fax, Email, WebAddress) VALUES ('" & busiEntityName & "', '" & busiEntityNameShort & "', '" & salutation & "', '" & firstName & "', '" & lastName & "', '" & position & "', '" + addr1 + "', '" + addr2 + "', '" + city + "', '" + state + "', '" + postcode + "', '" + country + "', '" + phone + "', '" + fax + "', '" + email + "', '" + webAdd + "')")
            Else
                dt = db.ExecuteReader("SELECT * FROM " & TblName)
                ' The UPDATE carries no WHERE clause and rewrites every row; since rows are only
                ' inserted when the table is empty, the table holds one row of details.
                If dt.Rows.Count > 0 Then
                    db.ExecuteNonQuery("UPDATE " & TblName & " SET BusiEntityName = '" & busiEntityName & "', BusiEntityNameShort = '" & busiEntityNameShort & "', Salutation = '" & salutation & "', FName = '" + firstName + "', LName = '" + lastName + "', Pos = '" + position + "', Address1 = '" + addr1 + "', Address2 = '" + addr2 + "', City = '" + city + "', State = '" + state + "', PostCode = '" + postcode + "', Country = '" + country + "', Phone = '" + phone + "', Fax = '" + fax + "', Email = '" + email + "', WebAddress = '" + webAdd + "'")
                Else
                    db.ExecuteNonQuery("INSERT INTO " & TblName & "(BusiEntityName, BusiEntityNameShort, Salutation, FName, LName, Pos, Address1, Address2, City, State, PostCode, Country, Phone, Fax, Email, WebAddress) VALUES ('" & busiEntityName & "', '" & busiEntityNameShort & "', '" & salutation & "', '" & firstName & "', '" & lastName & "', '" & position & "', '" + addr1 + "', '" + addr2 + "', '" + city + "', '" + state + "', '" + postcode + "', '" + country + "', '" + phone + "', '" + fax + "', '" + email + "', '" + webAdd + "')")
                End If
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in StoreBusiEntityDetailsInTable", MessageBoxButtons.OK, _
                System.Windows.Forms.MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Follows LoadBusiEntityDetails but always reads the global database, and sets the captions in
    ''' every no-data case, with no new-file exception. A DBNull column likewise ends in the message
    ''' box with later fields unset.
    ''' </summary>
    Public Sub LoadConsultantDetails()
        Try
            If GlobalINIInst.GlobalINIDBInst.CheckIfTableExists("ConsultantDetails") Then
                Dim dt As DataTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM ConsultantDetails")
                If dt.Rows.Count > 0 Then
                    Dim dr As DataRow = dt.Rows(0)

                    _consultantDetailsForm.ConLongTextBox.Text = CStr(dr("ConLong"))
                    _consultantDetailsForm.ConShortTextBox.Text = CStr(dr("ConShort"))
                    _consultantDetailsForm.ConEmailTextBox.Text = CStr(dr("ConEmail"))
                    _consultantDetailsForm.ContactNameTextBox.Text = CStr(dr("ContactName"))
                    _consultantDetailsForm.BusiAgentLicTextBox.Text = CStr(dr("BusiAgentLic"))
                    _consultantDetailsForm.ConAddr1TextBox.Text = CStr(dr("ConAddr1"))
                    _consultantDetailsForm.ConAddr2TextBox.Text = CStr(dr("ConAddr2"))
                    _consultantDetailsForm.CountryTextBox.Text = CStr(dr("Country"))
                    _consultantDetailsForm.PhoneTextBox.Text = CStr(dr("Phone"))
                    _consultantDetailsForm.FaxTextBox.Text = CStr(dr("Fax"))
                    _consultantDetailsForm.WebAddrTextBox.Text = CStr(dr("WebAddress"))

                    _consultantDetailsForm.btnOK.Text = "OK"
                    _consultantDetailsForm.btnCancel.Text = "Close"
                    _consultantDetailsForm.FormDispType = frmConsultantDetails.FormDisposeType.Close
                Else
                    _consultantDetailsForm.btnOK.Text = "OK"
                    _consultantDetailsForm.btnCancel.Text = "Exit"
                    _consultantDetailsForm.FormDispType = frmConsultantDetails.FormDisposeType.ProgramEnd
                End If
            Else
                _consultantDetailsForm.btnOK.Text = "OK"
                _consultantDetailsForm.btnCancel.Text = "Exit"
                _consultantDetailsForm.FormDispType = frmConsultantDetails.FormDisposeType.ProgramEnd
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in LoadConsultantDetails", MessageBoxButtons.OK, _
                System.Windows.Forms.MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Same quote doubling and create, insert or update flow as StoreBusiEntityDetailsInTable,
    ''' always on the global ConsultantDetails table; returns False after showing any error.
    ''' </summary>
    Public Function StoreConsultantDetailsInTable() As Boolean
        Try
            Dim conLong As String = Trim(_consultantDetailsForm.ConLongTextBox.Text).Replace("'", "''")
            Dim conShort As String = Trim(_consultantDetailsForm.ConShortTextBox.Text).Replace("'", "''")
            Dim conEmail As String = Trim(_consultantDetailsForm.ConEmailTextBox.Text).Replace("'", "''")
            Dim contactName As String = Trim(_consultantDetailsForm.ContactNameTextBox.Text).Replace("'", "''")
            Dim busiAgent As String = Trim(_consultantDetailsForm.BusiAgentLicTextBox.Text).Replace("'", "''")
            Dim addr1 As String = Trim(_consultantDetailsForm.ConAddr1TextBox.Text).Replace("'", "''")
            Dim addr2 As String = Trim(_consultantDetailsForm.ConAddr2TextBox.Text).Replace("'", "''")
            Dim country As String = Trim(_consultantDetailsForm.CountryTextBox.Text).Replace("'", "''")
            Dim phone As String = Trim(_consultantDetailsForm.PhoneTextBox.Text).Replace("'", "''")
            Dim fax As String = Trim(_consultantDetailsForm.FaxTextBox.Text).Replace("'", "''")
            Dim webAdd As String = Trim(_consultantDetailsForm.WebAddrTextBox.Text).Replace("'", "''")
            Dim dt As DataTable

            If Not GlobalINIInst.GlobalINIDBInst.CheckIfTableExists("ConsultantDetails") Then
                ' This table has no ID key column, unlike the business-entity table.
                GlobalINIInst.GlobalINIDBInst.ExecuteNonQuery("CREATE TABLE ConsultantDetails (ConLong TEXT(200), ConShort TEXT(200), ConEmail TEXT(100), ContactName TEXT(50), BusiAgentLic TEXT(100), ConAddr1 TEXT(100), ConAddr2 TEXT(100), Country TEXT(50), Phone TEXT(50), Fax TEXT(50), WebAddress TEXT(50))")
                GlobalINIInst.GlobalINIDBInst.ExecuteNonQuery("INSERT INTO ConsultantDetails(ConLong, ConShort, ConEmail, ContactName, BusiAgentLic, ConAddr1, ConAddr2, Country, Phone, Fax, WebAddress) VALUES ('" + conLong + "', '" + conShort + "', '" + conEmail + "', '" + contactName + "', '" + busiAgent + "', '" + addr1 + "', '" + addr2 + "', '" + country + "', '" + phone + "', '" + fax + "', '" + webAdd + "')")
            Else
                dt = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM ConsultantDetails")
                ' As with the business-entity table, the update applies to every row and inserts
                ' happen only into an empty table, so one row is kept.
                If dt.Rows.Count > 0 Then
                    GlobalINIInst.GlobalINIDBInst.ExecuteNonQuery("UPDATE ConsultantDetails SET ConLong = '" + conLong + "', ConShort = '" + conShort + "', ConEmail = '" + conEmail + "', ContactName = '" + contactName + "', BusiAgentLic = '" + busiAgent + "', ConAddr1 = '" + addr1 + "', ConAddr2 = '" + addr2 + "', Country = '" & country & "', Phone = '" + phone + "', Fax = '" + fax + "', WebAddress = '" + webAdd + "'")
                Else
                    GlobalINIInst.GlobalINIDBInst.ExecuteNonQuery("INSERT INTO ConsultantDetails(ConLong, ConShort, ConEmail, ContactName, BusiAgentLic, ConAddr1, ConAddr2, Country, Phone, Fax, WebAddress) VALUES ('" + conLong + "', '" + conShort + "', '" + conEmail + "', '" + contactName + "', '" + busiAgent + "', '" + addr1 + "', '" + addr2 + "', '" + country + "', '" + phone + "', '" + fax + "', '" + webAdd + "')")
                End If
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in StoreConsultantDetailsInTable", MessageBoxButtons.OK, _
                System.Windows.Forms.MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

#End Region

End Class
