''' <summary>
''' Dialog that edits the own company's or a client company's contact record through a
''' clsUserDetails instance and reports how it closed. The caller sets UserDetailsInst, UsrType,
''' MainForm and, for clients, PMFile before showing it, because Load hands the chosen table to that
''' instance and the OK handler uses MainForm's ProdTitle for its messages. OK checks the fields,
''' stores them through the same instance, rereads the whole table into a global DataTable and
''' closes. Closing starts Timer2 unless IsFromFileNew is set, and its tick raises
''' ClientDetailsFormFinished with the close type the buttons recorded.
''' </summary>
Public Class frmClientDetails

    Private _usrType As UserType
    Private _userDetailsInst As clsUserDetails
    ''' <summary>
    ''' Sent out by ClientDetailsFormFinished; if no button path changes it, it keeps the enum
    ''' default, FormDisposeType.OK.
    ''' </summary>
    Private _formDispType As FormDisposeType
    Private _isFromMainProgram As Boolean
    ''' <summary>
    ''' Used only in the Client case: passed to load and store and reread after a save; the Company
    ''' case passes Nothing and uses the global INI database.
    ''' </summary>
    Private _pmFile As PMFile
    Private _isFromFileNew As Boolean
    Private _mainForm As MainForm
    Public WriteOnly Property MainForm() As MainForm
        Set(ByVal value As MainForm)
            _mainForm = value
        End Set
    End Property

    Public Property IsFromFileNew() As Boolean
        Get
            Return _isFromFileNew
        End Get
        Set(ByVal value As Boolean)
            _isFromFileNew = value
        End Set
    End Property

    Public Property FormDispType() As FormDisposeType
        Get
            Return _formDispType
        End Get
        Set(ByVal value As FormDisposeType)
            _formDispType = value
        End Set
    End Property

    Public WriteOnly Property PMFile() As PMFile
        Set(ByVal value As PMFile)
            _pmFile = value
        End Set
    End Property

    Public Property IsFromMainProgram() As Boolean
        Get
            Return _isFromMainProgram
        End Get
        Set(ByVal value As Boolean)
            _isFromMainProgram = value
        End Set
    End Property

    Public Property UsrType() As UserType
        Get
            Return _usrType
        End Get
        Set(ByVal value As UserType)
            _usrType = value
            ' Label1's text is also quoted in the missing-name message in btnOK_Click, so the
            ' prompt follows the user type.
            If _usrType = UserType.Company Then
                Me.Text = "Company Details"
                Me.Label1.Text = "Company Name*"
            ElseIf _usrType = UserType.Client Then
                Me.Text = "Client Company Details"
                Me.Label1.Text = "Client Company Name*"
            End If
        End Set
    End Property

    Public WriteOnly Property UserDetailsInst() As clsUserDetails
        Set(ByVal value As clsUserDetails)
            _userDetailsInst = value
            ' Gives the details instance a reference back to this form; Load calls into this
            ' instance, so it must be set before the form is shown.
            _userDetailsInst.ClientDetailsForm = Me
        End Set
    End Property

    ''' <summary>
    ''' When True, salutation, first and last name become optional: their checks in btnOK_Click are
    ''' skipped and Load drops the asterisks from their labels.
    ''' </summary>
    Private _isOptionalSaluation As Boolean = False

    Public WriteOnly Property isOptionalSaluation() As Boolean
        Set(ByVal value As Boolean)
            _isOptionalSaluation = value
        End Set
    End Property

    Public Enum UserType
        Company
        Client
    End Enum

    ''' <summary>
    ''' OK marks a successful save, Close also marks a failed save, and the cancel button's caption sets Close or ProgramEnd.
    ''' </summary>
    Public Enum FormDisposeType
        OK
        Close
        ProgramEnd
    End Enum

#Region " Form Events "

    Private Sub frmClientDetails_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Activated fires every time the dialog regains activation, so focus returns to the
        ' company name each time.
        Me.ClientCompNameTextBox.Focus()
    End Sub

    Private Sub frmClientDetails_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The finished event is raised from a later Timer2 tick rather than inside the closing
        ' handler; when opened from a new file no event is raised at all.
        If Not _isFromFileNew Then
            Timer2.Enabled = True
        End If
    End Sub

    Private Sub frmClientDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim tableName As String = String.Empty

        ' Company records come from CompanyDetails with no file; client records come from
        ' ClientDetails in the current PM file.
        If _usrType = UserType.Company Then
            tableName = "CompanyDetails"

            _userDetailsInst.LoadBusiEntityDetails(tableName, Nothing)

        ElseIf _usrType = UserType.Client Then
            tableName = "ClientDetails"

            _userDetailsInst.LoadBusiEntityDetails(tableName, _pmFile)
        End If

        If _isOptionalSaluation Then
            Me.Label2.Text = "Salutation"
            Me.Label3.Text = "First Name"
            Me.Label4.Text = "Last Name"
        End If
    End Sub
#End Region

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' Disabled first so the event is raised once per close, not on every interval.
        Timer2.Enabled = False
        RaiseEvent ClientDetailsFormFinished(_formDispType)
    End Sub

    Public Event ClientDetailsFormFinished(ByVal formDispType As FormDisposeType)

    ' Validates the values of the form.
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Stays False if UsrType matches neither value, which sends control to the cancel path
        ' below.
        Dim bl As Boolean

        Dim tableName As String = String.Empty

        Try
            ' Checks stop at the first failure and leave the dialog open so the user can correct
            ' that field.
            If String.IsNullOrEmpty(Trim(Me.ClientCompNameTextBox.Text)) = True Then
                MessageBox.Show("Please type " & Me.Label1.Text & ".", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            If String.IsNullOrEmpty(Trim(Me.ClientCompNameShortTextBox.Text)) = True Then
                MessageBox.Show("Please type short name.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)

                Exit Sub
            End If


            If _isOptionalSaluation = False Then
                If String.IsNullOrEmpty(Trim(Me.SalutationTextBox.Text)) = True Then
                    MessageBox.Show("Please type salutation.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If

                If String.IsNullOrEmpty(Trim(Me.FirstNameTextBox.Text)) = True Then
                    MessageBox.Show("Please type first name.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If

                If String.IsNullOrEmpty(Trim(Me.LastNameTextBox.Text)) = True Then
                    MessageBox.Show("Please type last name.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
            End If

            Dim tStr As String

            '' validation postcode ie integer
            tStr = Trim(Me.PostCodeTextBox.Text)
            ' Spaces are removed before IsNumeric, so "1234 5678" passes as "12345678"; an empty
            ' or all-space field skips the check. IsNumeric also accepts forms such as "12.5" or
            ' "-3".
            tStr = Replace(tStr, " ", String.Empty)
            If String.IsNullOrEmpty(tStr) = False Then
                If Not IsNumeric(tStr) Then
                    MessageBox.Show("Post Code must be numeric.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
            End If

            '' validation for phone no ie integer
            tStr = Trim(Me.PhoneTextBox.Text)
            tStr = Replace(tStr, " ", String.Empty)
            If String.IsNullOrEmpty(tStr) = False Then
                If Not IsNumeric(tStr) Then
                    MessageBox.Show("Phone number must be numeric.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
            End If

            '' validation for fax no ie integer
            tStr = Trim(Me.FaxTextBox.Text)
            tStr = Replace(tStr, " ", String.Empty)
            If String.IsNullOrEmpty(tStr) = False Then
                If Not IsNumeric(tStr) Then
                    MessageBox.Show("Fax number must be numeric.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
            End If

            If _usrType = UserType.Company Then
                tableName = "CompanyDetails"
            ElseIf _usrType = UserType.Client Then
                tableName = "ClientDetails"
            End If

            ' Same split as in Load: the company store gets Nothing, the client store gets the
            ' open PM file.
            If _usrType = UserType.Company Then
                bl = _userDetailsInst.StoreBusiEntityDetailsInTable(tableName, Nothing)
            ElseIf _usrType = UserType.Client Then
                bl = _userDetailsInst.StoreBusiEntityDetailsInTable(tableName, _pmFile)
            End If

            If bl Then
                If _usrType = UserType.Company Then
                    ' Rereads the saved table into the shared DataTable so other parts of the
                    ' program see the new values.
                    GINICompanyDetailsDtTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM CompanyDetails")
                ElseIf _usrType = UserType.Client Then
                    PMClientDetailsDtTable = _pmFile.Database.ExecuteReader("SELECT * FROM ClientDetails")
                End If

                '' standard value for ok ie 0
                _formDispType = FormDisposeType.OK
                ' Close runs FormClosing, which starts Timer2 and later raises the finished event
                ' with OK.
                Me.Close()
            Else
                ' A failed store goes through the cancel handler; with the designer caption
                ' "Cancel" neither branch there matches, so _formDispType stays Close.
                _formDispType = FormDisposeType.Close
                Me.btnCancel_Click(sender, e)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in btnOK_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' The close type depends on the button caption, compared in upper case, so "Close" or
        ' "exit" also match.
        If Me.btnCancel.Text.ToUpper = "CLOSE" Then
            _formDispType = FormDisposeType.Close
        ElseIf Me.btnCancel.Text.ToUpper = "EXIT" Then
            _formDispType = FormDisposeType.ProgramEnd
        End If

        Me.Close()
    End Sub

    Private Sub ClientCompNameTextBox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ClientCompNameTextBox.KeyDown, SalutationTextBox.KeyDown, FirstNameTextBox.KeyDown, LastNameTextBox.KeyDown, CityTextBox.KeyDown, StateTextBox.KeyDown, PostCodeTextBox.KeyDown, CountryTextBox.KeyDown, PhoneTextBox.KeyDown, FaxTextBox.KeyDown, EmailTextBox.KeyDown, WebAddressTextBox.KeyDown, PositionTextBox.KeyDown, Addr1TextBox.KeyDown, Addr2TextBox.KeyDown, ClientCompNameShortTextBox.KeyDown
        ' Enter in any text box runs the full OK validation and save, exactly like clicking OK.
        If e.KeyCode = Keys.Enter Then
            btnOK_Click(sender, EventArgs.Empty)
        End If
    End Sub
End Class
