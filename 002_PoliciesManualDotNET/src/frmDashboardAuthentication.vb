''' <summary>
''' Signs in to the dashboard service and picks the company to work for. Load shows the user ID
''' and password kept in the handbook's DashBoard_Config table; Log On checks them with the
''' service's CheckAuthentication, which returns the account's companies; OK stores the signed-in
''' user ID and password back in DashBoard_Config and closes with DialogResult.OK, leaving them and
''' the chosen company in User, Password and CompanyID. MainForm must be set before Load, and the
''' DashBoard_Config table must exist (both callers create it).
''' </summary>
Public Class frmDashboardAuthentication
    Private _mainForm As MainForm
    Private _user As String = ""
    Private _password As String = ""
    Private _companyID As String = ""
    Private dsCompany As DataSet = Nothing

    Public WriteOnly Property MainForm() As MainForm
        Set(ByVal value As MainForm)
            _mainForm = value
        End Set
    End Property

    Public ReadOnly Property User() As String
        Get
            Return _user
        End Get
    End Property

    Public ReadOnly Property Password() As String
        Get
            Return _password
        End Get
    End Property

    Public ReadOnly Property CompanyID() As String
        Get
            Return _companyID
        End Get
    End Property

    ''' <summary>
    ''' Signs in with email and pwd and returns how many companies the account may work for. With
    ''' exactly one, its ID is put in company, so no choice is needed. A failed sign-in is reported
    ''' and counts as 0.
    ''' </summary>
    Public Shared Function TotalCompany(ByRef email As String, ByRef pwd As String, ByRef company As String) As Integer
        Dim dashboardService As New kpidashboard.KPIDashBoard
        Dim errstr As String = ""
        Dim ds As DataSet = Nothing
        Try
            If Not dashboardService.CheckAuthentication(email, pwd, errstr, ds) Then
                Err.Raise(400, , errstr)
            End If
            If ds.Tables("Company").Rows.Count = 1 Then
                company = ds.Tables("Company").Rows(0)("CompanyID").ToString
            End If
            Return ds.Tables("Company").Rows.Count
        Catch ex As Exception
            MsgBox("Fail to check authentication." & vbCrLf & ex.Message, MsgBoxStyle.Information)
            Return 0
        End Try
    End Function

    Private Sub frmDashboardAuthentication_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtUser.Text = _mainForm.GetDashboardConfigValue("email")
        txtPwd.Text = _mainForm.GetDashboardConfigValue("pwd")
    End Sub

    ''' <summary>
    ''' On success the companies fill the list and OK is enabled; the user ID and password that
    ''' signed in are the ones OK keeps, even if the boxes are edited afterwards.
    ''' </summary>
    Private Sub btnLogon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogon.Click
        Dim dashboardService As New kpidashboard.KPIDashBoard
        Dim errstr As String = ""

        Try
            Cursor = Cursors.WaitCursor
            If Not dashboardService.CheckAuthentication(txtUser.Text.Trim, txtPwd.Text.Trim, errstr, dsCompany) Then
                Err.Raise(400, , errstr)
            End If
            _user = txtUser.Text.Trim
            _password = txtPwd.Text.Trim

            cboCompany.DataSource = dsCompany.Tables("Company")
            cboCompany.DisplayMember = "CompanyName"
            cboCompany.ValueMember = "CompanyID"
            If dsCompany.Tables("Company").Rows.Count < 1 Then
                cboCompany.SelectedIndex = -1
            Else
                cboCompany.SelectedIndex = 0
            End If
            cboCompany.Enabled = True
            btnOK.Enabled = True
        Catch ex As Exception
            MsgBox("Fail to check authentication." & vbCrLf & ex.Message, MsgBoxStyle.Information)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If cboCompany.SelectedValue Is Nothing Then
            MsgBox("Please select company from the list.", MsgBoxStyle.Information)
            Exit Sub
        End If
        _companyID = cboCompany.SelectedValue.ToString

        _mainForm.SaveDashboardConfigValue("email", _user)
        _mainForm.SaveDashboardConfigValue("pwd", _password)

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
