''' <summary>
''' Shows how far the staff have been notified of, and agreed to, each policy. The "By Policies"
''' page lists every policy with its notified and agreed percentages for the latest email; the "By
''' Employees" page lists the same policies against one column per employee. Both grids are filled
''' by PolicyTree (RefreshPolicyDataGridView first, because the employee grid reads the agreement
''' collection it builds) one timer tick after the first Load. The form is kept by the caller and
''' shown again, so a later showing keeps the grids; Update Status reads Outlook's sent items and
''' replies (or the dashboard approvals) into the SentEmail tables and refills them. Ticked rows of
''' the page on view can be sent a reminder through SendEmailForm2, which writes the chosen policies
''' and recipients into WhatToEmailArr and WhomToEmailArr; the form then closes with OK and the
''' caller compiles and emails them. MainForm must be set before the form is shown.
''' </summary>
Public Class ViewComplianceForm
    Private _mainForm As MainForm
    ''' <summary>
    ''' PolicyTree.PolicyStatus of every ticked row, written by SendEmailForm2.PopulateTreeControl1.
    ''' </summary>
    Private _whatToEmailArr As ArrayList
    ''' <summary>
    ''' Dictionary(Of String, String) entries (EmployeeTreeID, FullName, Email), written by
    ''' SendEmailForm2 when its Send button is clicked.
    ''' </summary>
    Private _whomToEmailArr As ArrayList

    Public WriteOnly Property MainForm() As MainForm
        Set(ByVal value As MainForm)
            _mainForm = value
        End Set
    End Property

    ''' <summary>
    ''' 0 opens the "By Policies" page, 1 the "By Employees" page.
    ''' </summary>
    Public WriteOnly Property InitialTabpageIndex() As Integer
        Set(ByVal value As Integer)
            TabControl1.SelectedIndex = value
        End Set
    End Property

    Public Property WhatToEmailArr() As ArrayList
        Get
            Return _whatToEmailArr
        End Get
        Set(ByVal value As ArrayList)
            _whatToEmailArr = value
        End Set
    End Property

    Public Property WhomToEmailArr() As ArrayList
        Get
            Return _whomToEmailArr
        End Get
        Set(ByVal value As ArrayList)
            _whomToEmailArr = value
        End Set
    End Property

    ''' <summary>
    ''' Unticks the first column of both grids, so a reminder chosen at an earlier showing is not
    ''' sent again by mistake.
    ''' </summary>
    Public Sub ClearTicksInDataGridViews()
        For Each row As DataGridViewRow In DataGridView1.Rows
            row.Cells(0).Value = False
        Next
        For Each row As DataGridViewRow In DataGridView2.Rows
            row.Cells(0).Value = False
        Next
    End Sub

    Private Sub ViewComplianceForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Text = "View Agreement"
            Column2.HeaderText = Terminology.Policy
            Label1.Text = String.Empty
            ' The grids are filled on the first tick, once the form is on screen.
            Timer1.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ViewComplianceForm_Load", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        RefreshDataGridViews()
    End Sub

    Private Sub RefreshDataGridViews()
        Me.Cursor = Cursors.WaitCursor
        Try
            Label1.Text = "Loading..."
            Label1.Refresh()
            _mainForm.PolicyTree.RefreshPolicyDataGridView(DataGridView1, ProgressBar1)
            _mainForm.PolicyTree.RefreshPolicyDataGridViewWithEmployees(DataGridView2, ProgressBar1)
            Label1.Text = String.Empty
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Records which drafted emails were sent and which replies agreed, then refills both grids.
    ''' </summary>
    Private Sub updateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles updateButton.Click
        Try
            If outlookVersion = OutlookVersions.Not_Installed Then
                MessageBox.Show("There is no Microsoft Outlook application installed on the computer." & ControlChars.CrLf & _
                    "Please, install Microsoft Outlook 2000 or later first in order to use this feature.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            Dim emailInst As New Email
            emailInst.MainForm = _mainForm
            ' With web approval on, agreements come from the dashboard instead of the inbox.
            emailInst.isUsingWebApproval = _mainForm.IsWebApprovalActivated()
            If emailInst.isUsingWebApproval Then
                Dim dashboardUser As String = "", dashboardPwd As String = "", dashboardCompany As String = ""
                _mainForm.CheckDashboardAuthentication(dashboardUser, dashboardPwd, dashboardCompany)
                emailInst.DashboardUser = dashboardUser
                emailInst.DashboardPwd = dashboardPwd
                emailInst.DashboardCompany = dashboardCompany
            End If

            Me.Cursor = Cursors.WaitCursor
            Label1.Text = "Checking sent items..."
            Label1.Refresh()
            emailInst.CheckSentItemsAndUpdateDatabase(ProgressBar1)
            Label1.Text = "Checking replies..."
            Label1.Refresh()
            emailInst.CheckInboxAndUpdateDatabase(ProgressBar1)
            Me.Cursor = Cursors.Default

            RefreshDataGridViews()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MessageBox.Show(ex.Message, "Error in updateButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' SendEmailForm2 reads the ticked rows of the page on view and, on Send, hands the recipients
    ''' back through WhomToEmailArr. This form then closes with OK so that the caller sends them.
    ''' </summary>
    Private Sub sendButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sendButton.Click
        Try
            If outlookVersion = OutlookVersions.Not_Installed Then
                MessageBox.Show("There is no Microsoft Outlook application installed on the computer." & ControlChars.CrLf & _
                    "Please, install Microsoft Outlook 2000 or later first in order to use this feature.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            ' A tick still being edited is committed first, so it is counted.
            DataGridView1.EndEdit()
            DataGridView2.EndEdit()

            Dim sendForm As New SendEmailForm2
            sendForm.MainForm = _mainForm
            sendForm.ManageEmailsForm = Me
            sendForm.PopulateTreeControl1()
            If sendForm.TreeControl1.Nodes.Count = 0 Then
                MessageBox.Show("Please, select the policies you would like to email.", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            If sendForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                If Email.EmailAddressExistsInWhomToEmail(_whomToEmailArr) = False Then
                    MessageBox.Show("No email address exists!", _mainForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in sendButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub closeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles closeButton.Click
        Me.Close()
    End Sub

    Private Sub ShowPolicyLog(ByVal row As DataGridViewRow)
        Dim status As PolicyTree.PolicyStatus = CType(row.Tag, PolicyTree.PolicyStatus)
        Dim logForm As New EmailLogForPolicyForm(status.PolicyTreeID)
        logForm.MainForm = _mainForm
        logForm.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' The "View" link in the Log column opens the policy's compliance log.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        If e.RowIndex >= 0 AndAlso e.ColumnIndex = 8 AndAlso DataGridView1.Rows(e.RowIndex).Cells(8).Value IsNot Nothing Then
            ShowPolicyLog(DataGridView1.Rows(e.RowIndex))
        End If
    End Sub

    Private Sub DataGridView2_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellContentClick
        If e.RowIndex >= 0 AndAlso e.ColumnIndex = 2 AndAlso DataGridView2.Rows(e.RowIndex).Cells(2).Value IsNot Nothing Then
            ShowPolicyLog(DataGridView2.Rows(e.RowIndex))
        End If
    End Sub

    ''' <summary>
    ''' Each employee column keeps its EmployeeTreeID in its Tag; clicking its header opens that
    ''' employee's compliance log.
    ''' </summary>
    Private Sub DataGridView2_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView2.ColumnHeaderMouseClick
        If e.ColumnIndex >= 3 AndAlso DataGridView2.Columns(e.ColumnIndex).Tag IsNot Nothing Then
            Dim logForm As New EmailLogForEmployeeForm(CInt(DataGridView2.Columns(e.ColumnIndex).Tag))
            logForm.MainForm = _mainForm
            logForm.ShowDialog(Me)
        End If
    End Sub

    ''' <summary>
    ''' Notified and Agreed show the percentages kept in the row's PolicyStatus, only for policies
    ''' that were emailed (Last Notified filled); everyone notified or agreed shows green.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting
        If e.RowIndex < 0 OrElse (e.ColumnIndex <> 6 AndAlso e.ColumnIndex <> 7) Then Exit Sub
        Dim row As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
        If row.Tag Is Nothing OrElse row.Cells(5).Value Is Nothing Then Exit Sub
        Dim status As PolicyTree.PolicyStatus = CType(row.Tag, PolicyTree.PolicyStatus)
        Dim percentage As Integer = If(e.ColumnIndex = 6, status.SentPercentage, status.AgreedPercentage)
        e.Value = percentage.ToString & "%"
        If percentage = 100 Then e.CellStyle.BackColor = Color.Green
        e.FormattingApplied = True
    End Sub

    ''' <summary>
    ''' Each employee cell shows the PolicyStatus2 kept in its Tag for the policy's current version:
    ''' Agreed (green), Disagreed (red) or only Notified (yellow). A cell without a status stays
    ''' empty.
    ''' </summary>
    Private Sub DataGridView2_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DataGridView2.CellFormatting
        If e.RowIndex < 0 OrElse e.ColumnIndex < 3 Then Exit Sub
        Dim cellTag As Object = DataGridView2.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag
        If cellTag Is Nothing Then Exit Sub
        Dim status As PolicyTree.PolicyStatus2 = CType(cellTag, PolicyTree.PolicyStatus2)
        If Not status.Sent Then Exit Sub
        Select Case status.Confirmation
            Case 2
                e.Value = "Agreed"
                e.CellStyle.BackColor = Color.Green
            Case 1
                e.Value = "Disagreed"
                e.CellStyle.BackColor = Color.Red
            Case Else
                e.Value = "Notified"
                e.CellStyle.BackColor = Color.Yellow
        End Select
        e.FormattingApplied = True
    End Sub

End Class
