''' <summary>
''' Dialog that edits the consultancy details through a clsUserDetails instance. The caller learns
''' how it closed from FormDispType or from the ConsultantDetailsFormFinished event.
''' </summary>
Public Class frmConsultantDetails
    ''' <summary>
    ''' Starts as Close until the OK or Cancel path changes it. Both the
    ''' timer-raised event and the FormDispType property report this value.
    ''' </summary>
    Private _formDispType As FormDisposeType = FormDisposeType.Close
    Private _isFromMainProgram As Boolean
    ''' <summary>
    ''' Must be assigned through UserDetailsInst before the form loads, because Load calls
    ''' LoadConsultantDetails on it and OK calls StoreConsultantDetailsInTable.
    ''' </summary>
    Private _userDetailsInst As clsUserDetails
    ''' <summary>
    ''' Supplies the message box titles in btnOK_Click. If it is unset, the NullReferenceException
    ''' is caught there and shown as an error instead of the validation message.
    ''' </summary>
    Private _mainForm As MainForm
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
#Region "Property"
    Public WriteOnly Property MainForm() As MainForm
        Set(ByVal value As MainForm)
            _mainForm = value
        End Set
    End Property
    Public Property FormDispType() As FormDisposeType
        Get
            Return _formDispType
        End Get
        Set(ByVal Value As FormDisposeType)
            _formDispType = Value
        End Set
    End Property
 
    Public Property IsFromMainProgram() As Boolean
        Get
            Return _isFromMainProgram
        End Get
        Set(ByVal Value As Boolean)
            _isFromMainProgram = Value
        End Set
    End Property
    Public WriteOnly Property UserDetailsInst() As clsUserDetails
        Set(ByVal value As clsUserDetails)
            _userDetailsInst = value
            ' Registers this dialog on the instance as its ConsultantDetailsForm, so the pairing
            ' exists before Load runs.
            _userDetailsInst.ConsultantDetailsForm = Me
        End Set
    End Property
    
#End Region
#Region "Form Events"
    Private Sub frmConsultantDetails_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Runs each time the dialog is activated, including after one of its message boxes closes.
        ' Focus therefore returns to the first field after every validation message.
        ConLongTextBox.Focus()
    End Sub
    Private Sub frmConsultantDetails_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing only starts the timer. The finish event is raised on a later tick, outside this
        ' closing handler.
        Timer2.Enabled = True ''Otherwise there is error while saving collaboration changes
    End Sub
    Private Sub frmConsultantDetails_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.Text = "Consultant Details"
        _userDetailsInst.LoadConsultantDetails()
    End Sub
#End Region
#Region "Events"
    ''' <summary>
    ''' Required fields are checked top to bottom, and only the first empty one is reported. Trim
    ''' makes a field holding only spaces count as empty.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            If String.IsNullOrEmpty(Trim(ConLongTextBox.Text)) Then
                MessageBox.Show("Please type the Name of Business Consultant.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            ElseIf String.IsNullOrEmpty(Trim(ConShortTextBox.Text)) Then
                MessageBox.Show("Please type the Name of Business Consultant (Short).", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            ElseIf String.IsNullOrEmpty(Trim(ConEmailTextBox.Text)) Then
                MessageBox.Show("Please type the Email Address of Consultant.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            ElseIf String.IsNullOrEmpty(Trim(ContactNameTextBox.Text)) Then
                MessageBox.Show("Please type the Contact Name.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            Else
                ' Phone and fax are optional. Spaces are stripped before IsNumeric, so "02 9876
                ' 5432" passes as "0298765432", while "02-9876-5432" is rejected.
                Dim integerValue As String = Trim(PhoneTextBox.Text)
                integerValue = Replace(integerValue, " ", String.Empty)
                If Not String.IsNullOrEmpty(integerValue) AndAlso Not (IsNumeric(integerValue)) Then
                    MessageBox.Show("Phone number must be numeric.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
                integerValue = Trim(FaxTextBox.Text)
                integerValue = Replace(integerValue, " ", String.Empty)
                If Not String.IsNullOrEmpty(integerValue) AndAlso Not (IsNumeric(integerValue)) Then
                    MessageBox.Show("Fax number must be numeric.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
                ' When the store succeeds, the global ConsultantDetails table is re-read and the
                ' dialog closes with OK. Otherwise it closes through the Cancel handler's rules.
                If _userDetailsInst.StoreConsultantDetailsInTable() Then
                    GINIConsultantDetailsDtTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM ConsultantDetails")
                    _formDispType = FormDisposeType.OK
                    Me.Close()
                Else
                    btnCancel_Click(sender, e)
                End If
            End If
            
        Catch ex As Exception
            ' Any exception leaves the dialog open with its fields intact.
            MessageBox.Show(ex.Message, "Error in btnOK_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    ''' <summary>
    ''' The result depends on the button text. With the designer's text "Cancel", the close type
    ''' is Close.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        If btnCancel.Text.ToUpper = "CLOSE" Then
            _formDispType = FormDisposeType.Close
        ElseIf btnCancel.Text.ToUpper = "EXIT" Then
            _formDispType = FormDisposeType.ProgramEnd
        Else
            _formDispType = FormDisposeType.Close
        End If
        Me.Close()

    End Sub
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' Disabling first means each enabling of the timer raises the event only once.
        Timer2.Enabled = False
        RaiseEvent ConsultantDetailsFormFinished(_formDispType)
    End Sub
    Private Sub ConLongTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ConLongTextBox.KeyDown, ConAddr1TextBox.KeyDown, ConAddr2TextBox.KeyDown, CountryTextBox.KeyDown, FaxTextBox.KeyDown, PhoneTextBox.KeyDown, WebAddrTextBox.KeyDown, ConEmailTextBox.KeyDown, ContactNameTextBox.KeyDown, ConShortTextBox.KeyDown, BusiAgentLicTextBox.KeyDown
        ' Pressing Enter in any of the eleven text boxes runs the same validation and save as
        ' clicking OK.
        If e.KeyCode = Keys.Enter Then ' Enter key is down
            'Add Button Click Event
            btnOK_Click(sender, System.EventArgs.Empty)
        End If
    End Sub

#End Region
#Region "Event Handler"
    ''' <summary>
    ''' OK is 0, so it is also the value of an unset field.
    ''' </summary>
    Public Enum FormDisposeType As Integer
        OK = 0
        Close = 1
        ProgramEnd = 2
    End Enum
    ''' <summary>
    ''' Raised from Timer2_Tick after the form has closed, carrying the recorded close type.
    ''' </summary>
    Public Event ConsultantDetailsFormFinished(ByVal formDispType As FormDisposeType)
#End Region
 
End Class
