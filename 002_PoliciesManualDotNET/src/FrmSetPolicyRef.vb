''' <summary>
''' Renumbers the PolicyNo column of PolicyTree in one of two styles, chosen by the selected tab.
''' nextButton_Click asks for confirmation and then runs ProcessStyle1 or ProcessStyle2. Both
''' disable the buttons and show progress in lblProgress. Both send one UPDATE per policy through
''' the database of the form given to the MainForm property, so that property must be set before
''' Next is clicked. On success the dialog closes; on an exception it shows the message and
''' re-enables the buttons, and any updates already sent stay in place.
''' </summary>
Public Class FrmSetPolicyRef

    Dim dt As DataTable
    Dim sql As String
    Dim strPolRef As String

    Dim _mainForm As MainForm
    Public WriteOnly Property MainForm() As MainForm
        Set(ByVal value As MainForm)
            _mainForm = value
        End Set
    End Property

    Private Sub nextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nextButton.Click
        ' Answering No returns before any change is made.
        If MsgBox("Do you want to set with style " & TabStyle.SelectedTab.Title, MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        ' Tab index 0 is "Group and Sequence"; any other tab uses the single running sequence.
        If TabStyle.SelectedIndex = 0 Then
            Call ProcessStyle1()
        Else
            Call ProcessStyle2()
        End If

    End Sub

    Private Sub ProcessStyle1()

        Dim dtGrp As New DataTable
        Dim drGrp, drPy As DataRow
        Dim strPrefGrp As String

        Try

            lblProgress.Text = ""
            lblProgress.Visible = True
            ' Only groups directly under node 1 are read, so only policies whose parent is one of
            ' these groups get renumbered.
            sql = "SELECT * FROM PolicyTree WHERE NodeType='GROUP' and PNodeID=1 order by NodeOrder"
            dtGrp = _mainForm.PMFile.Database.ExecuteReader(sql)

            ' The buttons are disabled because Application.DoEvents in the loop pumps messages,
            ' and a click at that point would run the handlers again.
            nextButton.Enabled = False
            cancelButton.Enabled = False

            For Each drGrp In dtGrp.Rows

                lblProgress.Text = "Updating " & drGrp("PolicyName").ToString.Trim & " ...."
                lblProgress.Refresh()
                Application.DoEvents()

                sql = "SELECT * FROM PolicyTree WHERE NodeType='Policy' and PNodeID=" & drGrp("PolicyTreeID") & " order by NodeOrder"
                dt = _mainForm.PMFile.Database.ExecuteReader(sql)

                ' For prefix "PN", a group with NodeOrder 1 and a policy with NodeOrder 2, the
                ' result is "PN1.2", with no space after the prefix.
                strPrefGrp = txtPrefix.Text & drGrp("NodeOrder")

                For Each drPy In dt.Rows

                    strPolRef = strPrefGrp & "." & drPy("NodeOrder")

                    ' Doubling single quotes keeps a quote in the prefix from ending the SQL
                    ' literal.
                    sql = "Update PolicyTree set PolicyNo = '" & strPolRef.Replace("'", "''") & "' where PolicyTreeID = " & drPy("PolicyTreeID")
                    _mainForm.PMFile.Database.ExecuteNonQuery(sql)

                Next
            Next
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            MsgBox("Fail to reset Policy Ref No with style " & TabStyle.SelectedTab.Title & vbCrLf & ex.Message, MsgBoxStyle.Information)
        Finally
            nextButton.Enabled = True
            cancelButton.Enabled = True
        End Try

    End Sub

    Private Sub ProcessStyle2()

        Dim iStart As Integer = 0
        Try
            ' A start number that is not an integer exits here, before the buttons are disabled or
            ' any row is read.
            iStart = Convert.ToInt32(txtStartNo.Text)
        Catch ex As Exception
            MsgBox("Invalid start number.", MsgBoxStyle.Information)
            Exit Sub
        End Try

        Dim iMax As Integer
        Dim sDigit As String
        Dim strNum As String
        Dim strPar As String
        Dim strCurPar As Integer
        Dim iCurNo As Integer

        Dim drRef As DataRow
      
        Try
            nextButton.Enabled = False
            cancelButton.Enabled = False

            sql = "SELECT * FROM PolicyTree WHERE NodeType='Policy' order by PNodeID, NodeOrder"
            dt = _mainForm.PMFile.Database.ExecuteReader(sql)

            strNum = "" : sDigit = ""
            iMax = 0

            ' With 5 digits, strNum is "00000" and iMax is 99999. A digit count of 0, or of 10 or
            ' more, makes the conversion at the next step throw, and the catch reports the error.
            For i As Integer = 1 To NumDigit.Value
                strNum = strNum & "0"
                sDigit = sDigit & "9"
            Next
            iMax = Convert.ToInt32(sDigit)

            strPar = ""
            strCurPar = -1
            For Each drRef In dt.Rows
                ' Rows are sorted by PNodeID, so the label changes once per parent. The -1 start
                ' value makes the first row always load its parent's name.
                If strCurPar <> drRef("PNodeID") Then
                    sql = "select PolicyName from PolicyTree where PolicyTreeID = " & drRef("PNodeID")
                    lblProgress.Text = _mainForm.PMFile.Database.ExecuteReader(sql).Rows(0)("PolicyName")
                    lblProgress.Refresh()
                    Application.DoEvents()

                    strCurPar = drRef("PNodeID")
                End If

                ' With start 7 and 5 digits, Right("000007", 5) gives "PN00007". Once the number
                ' reaches iMax, it is used without padding.
                strPolRef = txtPrefix.Text & IIf(iStart >= iMax, iStart, Strings.Right(strNum & iStart, NumDigit.Value))

                sql = "Update PolicyTree set PolicyNo = '" & strPolRef.Replace("'", "''") & "' where PolicyTreeID = " & drRef("PolicyTreeID")
                _mainForm.PMFile.Database.ExecuteNonQuery(sql)

                iStart += 1

            Next
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            MsgBox("Fail to reset Policy Ref No with style " & TabStyle.SelectedTab.Title & vbCrLf & ex.Message, MsgBoxStyle.Information)
        Finally
            nextButton.Enabled = True
            cancelButton.Enabled = True
        End Try
    End Sub

    Private Sub cancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cancelButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


End Class
