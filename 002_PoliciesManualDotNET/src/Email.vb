' Drafts or sends policy-change notices through Outlook, records each batch in the policy-manual
' database, and later reads Sent Items, Inbox replies or web approvals back into that database.
' Before any instance method runs, the caller sets MainForm, the recipient list, the policy list
' and, for web approval, the dashboard credentials. A send or draft uses a unique id that is
' embedded in the subject, then RegisterDraftedEmailsInPMFile writes a SentEmail row, one
' SentEmailEmployeeTree row per recipient, one SentEmailPolicyTree row per policy and the
' recipient-by-policy EmployeeTreePolicyTree rows. CheckSentItemsAndUpdateDatabase fills
' EmailedDate by finding the id in sent subjects, and the inbox or dashboard checks set
' Confirmation to 1 or 2 on the linked rows. The shared functions read these same tables to
' produce last-emailed dates and read, sent and agreed percentages for the statistics views.
Imports Microsoft.Office.Interop
Imports Policies_Manual_DotNET.PolicyTree

Public Class Email

    ''' <summary>
    ''' Each element is cast to Dictionary(Of String, String) and read through the keys "Email",
    ''' "FullName" and "EmployeeTreeID". It must be set before any send, register or
    ''' manual-compliance call, because those methods loop over it without a null check.
    ''' </summary>
    Dim _whomToEmailArr As ArrayList
    ''' <summary>
    ''' Each element is cast to PolicyTree.PolicyStatus, and its id, name and four version parts are
    ''' copied into SentEmailPolicyTree. The statistics functions later compare emailed policies by
    ''' exactly that four-part version.
    ''' </summary>
    Dim _whatToEmailArr As ArrayList
    ''' <summary>
    ''' Supplies PMFile.Database with its connection and DatabaseGuid, plus the activation edition.
    ''' Nearly every instance method dereferences it, so it has to be assigned first.
    ''' </summary>
    Dim _mainForm As MainForm
    ''' <summary>
    ''' The three dashboard values are read only on the web-approval path, where they are packed
    ''' into each link code and passed to the dashboard service calls.
    ''' </summary>
    Dim _DashBoardUser As String = ""
    Dim _DashBoadrPwd As String = ""
    Dim _DashboadCompany As String = ""
    ''' <summary>
    ''' Chooses the branch in CreateEmailMessageWithAttachment and makes CheckInboxAndUpdateDatabase
    ''' hand its work to VerifiedDashboardApproval instead of scanning the Inbox.
    ''' </summary>
    Dim _isUsingWebApproval As Boolean = False

    Public WriteOnly Property MainForm() As MainForm
        Set(ByVal value As MainForm)
            _mainForm = value
        End Set
    End Property

    Public WriteOnly Property WhomToEmailArr() As ArrayList
        Set(ByVal value As ArrayList)
            _whomToEmailArr = value
        End Set
    End Property

    Public WriteOnly Property WhatToEmailArr() As ArrayList
        Set(ByVal value As ArrayList)
            _whatToEmailArr = value
        End Set
    End Property

    Public WriteOnly Property DashboardUser() As String
        Set(ByVal value As String)
            _DashBoardUser = value
        End Set
    End Property

    Public WriteOnly Property DashboardPwd() As String
        Set(ByVal value As String)
            _DashBoadrPwd = value
        End Set
    End Property

    Public WriteOnly Property DashboardCompany() As String
        Set(ByVal value As String)
            _DashboadCompany = value
        End Set
    End Property

    Public Property isUsingWebApproval() As Boolean
        Get
            Return _isUsingWebApproval
        End Get
        Set(ByVal value As Boolean)
            _isUsingWebApproval = value
        End Set
    End Property

    ''' <summary>
    ''' Builds one draft addressed to every recipient, shows it without blocking, and registers the
    ''' batch in the database only if the draft was shown. The message is not sent here; the user
    ''' sends it from Outlook, and EmailedDate is filled later by CheckSentItemsAndUpdateDatabase.
    ''' </summary>
    Public Sub CreateEmailMessage(ByVal emailUniqueId As String)
        Dim registered As Boolean = False

        Try
            Dim outlookApp As Outlook.Application = New Outlook.Application()
            Dim oMail As Outlook._MailItem = outlookApp.CreateItem(Outlook.OlItemType.olMailItem)

            Dim toEmail As String = String.Empty
            Dim dictionary As Dictionary(Of String, String)
            For empIndex As Integer = 0 To _whomToEmailArr.Count - 1
                dictionary = _whomToEmailArr(empIndex)
                ' The first address starts the list, and each later one is appended after a
                ' semicolon. For example, a@x and b@x give "a@x;b@x". An empty Email on the first
                ' entry leaves toEmail empty, so the next address starts the list instead.
                If String.IsNullOrEmpty(toEmail) Then
                    toEmail = dictionary("Email")
                Else
                    toEmail &= ";" & dictionary("Email")
                End If
            Next
            oMail.To = toEmail
            ' The bracketed unique id is what the Sent Items and Inbox scans search for, so any
            ' new subject format must still contain the id text. The word "Agreed" in it is also
            ' seen by the reply check in CheckInboxAndUpdateDatabase, which looks for "agreed"
            ' anywhere in a reply's subject.
            oMail.Subject = "[" & emailUniqueId & "][Agreed] Notice of Policies Changed"
            oMail.BodyFormat = Outlook.OlBodyFormat.olFormatHTML
            ' GetString returns an empty string for an empty path or a read error, after showing a
            ' message box. In either case the draft still opens, just with an empty HTML body.
            oMail.HTMLBody = GetString(EmailContentHtmFilePath)

            ' Display(False) opens the inspector non-modally and returns at once, so execution
            ' continues while the user is still editing the draft.
            oMail.Display(False)

            ' The flag is set only after the draft was shown. An exception before this point skips
            ' registration, but one raised during the COM release steps below still registers the
            ' batch.
            registered = True

            ' Release comobject
            Do While System.Runtime.InteropServices.Marshal.IsComObject(oMail) AndAlso System.Runtime.InteropServices.Marshal.ReleaseComObject(oMail) > 0
            Loop
            oMail = Nothing
            ' Forcing a collection and then waiting for finalizers lets the runtime release the
            ' COM wrappers that were dropped above.
            GC.Collect()
            GC.WaitForPendingFinalizers()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CreateEmailMessage", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            ' Registration sits in Finally so that it runs even if the release steps throw, as
            ' long as drafting had completed.
            If registered Then
                RegisterDraftedEmailsInPMFile(emailUniqueId)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Has two modes chosen by isUsingWebApproval. Without web approval it makes one draft to all
    ''' recipients, attaches the compiled policies and takes the body from the EmailBodyText table.
    ''' With web approval it sends one message per recipient who has an address, each carrying an
    ''' encrypted approval link. Both modes register the batch afterwards through the Finally block.
    ''' </summary>
    Public Sub CreateEmailMessageWithAttachment(ByVal emailUniqueId As String)
        Dim registered As Boolean = False

        Try
            Dim outlookApp As Outlook.Application = New Outlook.Application()
            Dim oMail As Outlook._MailItem = outlookApp.CreateItem(Outlook.OlItemType.olMailItem)

            If Not isUsingWebApproval Then

                Dim toEmail As String = String.Empty
                Dim dictionary As Dictionary(Of String, String)
                For empIndex As Integer = 0 To _whomToEmailArr.Count - 1
                    dictionary = _whomToEmailArr(empIndex)
                    If String.IsNullOrEmpty(toEmail) Then
                        toEmail = dictionary("Email")
                    Else
                        toEmail &= ";" & dictionary("Email")
                    End If
                Next
                oMail.To = toEmail
                oMail.Subject = "[" & emailUniqueId & "][Agreed] Notice of Policies Changed"
                ' The compiled policies file is attached. If that file is missing, Attachments.Add
                ' throws, the catch shows the message and nothing is registered.
                oMail.Attachments.Add(CompiledPoliciesPath)

                Dim PMclientTblName As String = ""
                ' Only the first row of EmailBodyText is used. When the table is empty or BodyText
                ' is null, the draft keeps an empty body but is still shown and registered.
                Dim datatbl As DataTable = _mainForm.PMFile.Database.ExecuteReader("SELECT * FROM EmailBodyText")
                If datatbl.Rows.Count > 0 Then
                    If Not IsDBNull(datatbl.Rows(0).Item("BodyText")) Then
                        Dim htmlbodytext As String = datatbl.Rows(0).Item("BodyText").ToString
                        ' The product edition decides where the company name comes from: Gold
                        ' reads PMClientDetailsDtTable, and every other edition reads
                        ' GINICompanyDetailsDtTable. Both read column BusiEntityName from row 0,
                        ' so an empty table throws here.
                        If _mainForm.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.Gold Then
                            PMclientTblName = PMClientDetailsDtTable.Rows(0).Item("BusiEntityName")
                        Else
                            PMclientTblName = GINICompanyDetailsDtTable.Rows(0).Item("BusiEntityName")
                        End If
                        ' Each "<COMPANY>" placeholder in the stored text becomes the company
                        ' name. The result is assigned to the plain Body property, whereas
                        ' CreateEmailMessage sets HTMLBody.
                        htmlbodytext = htmlbodytext.Replace("<COMPANY>", PMclientTblName)
                        oMail.Body = htmlbodytext
                    End If
                End If

                ' As in CreateEmailMessage, the draft is shown without blocking and left for the
                ' user to send. registered is then set so that the Finally block records the
                ' batch.
                oMail.Display(False)
                registered = True
                ' Release comobject
                Do While System.Runtime.InteropServices.Marshal.IsComObject(oMail) AndAlso System.Runtime.InteropServices.Marshal.ReleaseComObject(oMail) > 0
                Loop
            Else

                Dim PMclientTblName As String = ""

                ' Same edition-based choice of company name as the non-web branch, read before the
                ' body text is built.
                If _mainForm.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.Gold Then
                    PMclientTblName = PMClientDetailsDtTable.Rows(0).Item("BusiEntityName")
                Else
                    PMclientTblName = GINICompanyDetailsDtTable.Rows(0).Item("BusiEntityName")
                End If

                Dim bodytext As String = ""

                ' The plain-text body uses vbCrLf line breaks and ends with a prompt. The approval
                ' link is appended after one more line break when each message is built.
                bodytext = "These Policies and Procedures have been sent to you from " & PMclientTblName.Trim & "." & vbCrLf & _
                "It is your responsibility to ensure that you have read those policies that relate to your department or area. " & vbCrLf & vbCrLf & _
                "Please confirm that you understand and agree to abide by these policies and procedures whilst you are retained or engaged in the employ of " & PMclientTblName.Trim & "." & vbCrLf & vbCrLf & _
                "TO CONFIRM THAT YOU HAVE READ AND AGREED WITH THESE POLICIES " & vbCrLf & _
                "    1. Click on the link below" & vbCrLf & _
                "    2.  When the page opens select the button 'Yes, I agree'" & vbCrLf & vbCrLf & _
                "IF YOU DO NOT AGREE WITH THESE POLICIES " & vbCrLf & _
                "    1.  Contact your supervisor immediately." & vbCrLf & vbCrLf & vbCrLf & vbCrLf & _
                "Click on the link below" & vbCrLf

                Dim senderUserEmail As String = ""

                ' The database GUID goes into every link code, and the same value is passed to
                ' GetDesktopApproval. That is how dashboard approvals are matched back to this
                ' policy file.
                Dim databaseGlobalID As String = _mainForm.PMFile.DatabaseGuid

                Dim sender As String = _DashBoardUser
                Dim senderPWd As String = _DashBoadrPwd
                Dim senderCompany As String = _DashboadCompany

                Dim receiver As String = ""
                ' The product type string is placed in the link code and is also sent with the
                ' later dashboard calls.
                Dim productType As String = gbProdType.ToString()

                ' The sender's own SMTP address is needed for the link code. Exchange entries
                ' (Type "EX") do not carry a plain SMTP Address, so the primary SMTP address is
                ' read through GetExchangeUser. Every other type uses Address directly.
                Dim auth_user As Outlook.AddressEntry = oMail.Session.CurrentUser.AddressEntry
                If auth_user.Type = "EX" Then
                    senderUserEmail = auth_user.GetExchangeUser().PrimarySmtpAddress
                Else
                    senderUserEmail = auth_user.Address
                End If

                Dim dictionary As Dictionary(Of String, String)
                ' Sends one message per recipient, because each link code carries that recipient's
                ' own address and full name.
                For empIndex As Integer = 0 To _whomToEmailArr.Count - 1

                    dictionary = _whomToEmailArr(empIndex)

                    receiver = dictionary("FullName")

                    ' Recipients without an address are skipped and get no message.
                    ' RegisterDraftedEmailsInPMFile still records them, because it walks the full
                    ' recipient list.
                    If Not String.IsNullOrEmpty(dictionary("Email")) Then
                        oMail.To = dictionary("Email")
                        oMail.Subject = "[" & emailUniqueId & "][Agreed] Notice of Policies Changed"
                        oMail.Attachments.Add(CompiledPoliciesPath)

                        ' The encrypted code is appended directly after the query parameter at the
                        ' end of this base address.
                        Dim emailurl As String = "http://www.approvals.example/Approval/frmDesktopApproval.aspx?xcode="

                        'senderDBLoginUID|senderDBLoginPWD|senderDBCompany|DBGid|performSendingDTS|recipientEmail|EmailSubject|senderEmailAddress|ProductType|recipientName

                        Dim code As String = sender & "|" & senderPWd & "|" & senderCompany & "|" & databaseGlobalID & "|" & emailUniqueId & "|" & dictionary("Email") & "|" & oMail.Subject & "|" & senderUserEmail & "|" & productType & "|" & receiver

                        ' The shared Crypto settings are set again before every encryption. Hex
                        ' output and a fixed key with Rijndael make the code URL-safe and readable
                        ' by the same key holder. EncryptString leaves its result in
                        ' Crypto.Content rather than returning it.
                        Crypto.Encoding = Crypto.EncodingType.HEX
                        Crypto.EncryptionAlgorithm = Crypto.Algorithm.Rijndael
                        Crypto.Key = "YOUR_DASHBOARD_KEY"
                        Crypto.EncryptString(code)

                        ' Body text, a line break, the base link and the hex code are joined. The
                        ' recipient's link therefore differs only in the code part.
                        oMail.Body = bodytext & vbCrLf & emailurl & Crypto.Content

                        ' Send() dispatches immediately, unlike the draft paths. After this call
                        ' the item can no longer be reused, which is why a fresh one is created
                        ' below.
                        oMail.Send()

                        ' A new item is created only if more recipients remain, so the last pass
                        ' leaves no spare item. When a recipient is skipped for an empty address,
                        ' the unsent item carries over to the next recipient.
                        If empIndex < _whomToEmailArr.Count - 1 Then
                            oMail = outlookApp.CreateItem(Outlook.OlItemType.olMailItem)
                        End If


                    End If


                Next
                ' Set after the loop finishes, even if every recipient was skipped. An exception
                ' partway through leaves it False, so messages already sent in that run are not
                ' registered.
                registered = True

            End If


            ' Drops the last mail reference, then collects and waits for finalizers so that its
            ' COM wrapper is released.
            oMail = Nothing
            GC.Collect()
            GC.WaitForPendingFinalizers()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CreateEmailMessageWithAttachment", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If registered Then
                RegisterDraftedEmailsInPMFile(emailUniqueId)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Returns ConfigValue for the given configType from DashBoard_Config. It returns an empty
    ''' string when the table does not exist, when no row matches or when any error occurs, since
    ''' the catch is empty. Single quotes are doubled for the SQL literal, so O'Neil is sent as
    ''' 'O''Neil'.
    ''' </summary>
    Private Function GetDashboardConfigValue(ByVal ConfigType As String) As String
        Dim result As String = ""
        Dim datatbl As DataTable = Nothing
        Try

            If _mainForm.PMFile.Database.CheckIfTableExists("DashBoard_Config") Then
                Dim command As Object = "select ConfigValue from DashBoard_Config where configType = '" & Replace(ConfigType, "'", "''") & "'"
                datatbl = _mainForm.PMFile.Database.ExecuteReader(command)
                If datatbl.Rows.Count > 0 Then
                    ' Only the first matching row is used when several rows share the same
                    ' configType.
                    result = datatbl.Rows(0).Item("Configvalue")
                End If
                datatbl = Nothing
            End If


        Catch ex As Exception
        Finally
            datatbl = Nothing
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Records compliance gathered without email, such as a signed form. All three dates are set to
    ''' aWhen, and every recipient-by-policy row gets the given confirmation value. Because aWhen is
    ''' filled, the Inbox scans skip this batch, and GetAgreedPercentage lets its confirmation take
    ''' priority.
    ''' </summary>
    Public Sub SetupManualCompliance(ByVal confirmation As Integer, ByVal aWhere As String, ByVal aWhen As Date, ByVal notes As String)
        Dim oConn As OleDb.OleDbConnection = Nothing
        Dim sentEmailId As Integer
        Try

            Dim uniqueId As String = String.Empty
            ' GetUniqueIdForEmail opens and closes the connection it gets from
            ' Database.Connection. It therefore runs before this method opens that connection
            ' itself. If id generation fails, an empty id is stored.
            uniqueId = GetUniqueIdForEmail()

            Dim oReader As OleDb.OleDbDataReader = Nothing

            ' Open database connection
            oConn = _mainForm.PMFile.Database.Connection

            ' Opened here and closed in Finally before the populate step, which runs its queries
            ' through Database.ExecuteReader and ExecuteNonQuery rather than this connection.
            oConn.Open()

            Dim oComm As OleDb.OleDbCommand = oConn.CreateCommand()

            ' Add row in table "SentEmail"

            oComm.CommandText = "INSERT INTO SentEmail (UniqueID, DraftedDate, EmailedDate, aWhere, aWhen, Notes) VALUES (@UniqueID, @DraftedDate, @EmailedDate, @aWhere, @aWhen, @Notes)"
            oComm.Parameters.Clear()
            ' OleDb binds parameters by position, not by name. The Add calls must therefore follow
            ' the order of the placeholders in CommandText.
            oComm.Parameters.Add("@UniqueID", OleDb.OleDbType.Char).Value = uniqueId
            ' The date parameters receive aWhen as a string, which the provider converts to a date
            ' under the current culture.
            oComm.Parameters.Add("@DraftedDate", OleDb.OleDbType.Date).Value = aWhen.ToString()
            oComm.Parameters.Add("@EmailedDate", OleDb.OleDbType.Date).Value = aWhen.ToString()
            oComm.Parameters.Add("@aWhere", OleDb.OleDbType.Char).Value = aWhere
            oComm.Parameters.Add("@aWhen", OleDb.OleDbType.Date).Value = aWhen.ToString()
            oComm.Parameters.Add("@Notes", OleDb.OleDbType.VarChar).Value = notes

            oComm.ExecuteNonQuery()

            oComm.Parameters.Clear()
            ' The new row's id is taken as the largest SentEmailID. This relies on the row just
            ' inserted carrying the highest id.
            oComm.CommandText = "SELECT MAX(SentEmailID) FROM SentEmail"
            oReader = oComm.ExecuteReader()

            ' If nothing is read, sentEmailId stays 0. The child inserts are then skipped, and the
            ' populate call in Finally reports "SentEmailID was not issued."
            If oReader.Read Then
                sentEmailId = oReader(0)
            End If
            oReader.Close()

            If sentEmailId > 0 Then
                ' Add rows in table "SentEmailEmployeeTree"
                oComm.CommandText = "INSERT INTO SentEmailEmployeeTree (SentEmailID, EmployeeTreeID, EmailedName, EmailedAddress) VALUES (@SentEmailID, @EmployeeTreeID, @EmailedName, @EmailedAddress)"
                Dim dictionary As Dictionary(Of String, String)
                ' Adds one row per recipient, including those without an address, so later
                ' statistics see every intended recipient.
                For empIndex As Integer = 0 To _whomToEmailArr.Count - 1
                    dictionary = _whomToEmailArr(empIndex)
                    oComm.Parameters.Clear()
                    oComm.Parameters.Add("@SentEmailID", OleDb.OleDbType.Integer).Value = sentEmailId
                    oComm.Parameters.Add("@EmployeeTreeID", OleDb.OleDbType.Integer).Value = dictionary("EmployeeTreeID")
                    oComm.Parameters.Add("@EmailedName", OleDb.OleDbType.Char).Value = dictionary("FullName")
                    oComm.Parameters.Add("@EmailedAddress", OleDb.OleDbType.Char).Value = dictionary("Email")
                    oComm.ExecuteNonQuery()
                Next

                Dim policyTreeStatus As PolicyTree.PolicyStatus
                ' Add rows in table "SentEmailPolicyTree"
                oComm.CommandText = "INSERT INTO SentEmailPolicyTree (SentEmailID, PolicyTreeID, EmailedPolicyName, EmailedPolicyMajor, EmailedPolicyMinor, EmailedPolicyBuild, EmailedPolicyRevision) VALUES (@SentEmailID, @PolicyTreeID, @EmailedPolicyName, @EmailedPolicyMajor, @EmailedPolicyMinor, @EmailedPolicyBuild, @EmailedPolicyRevision)"
                ' Each policy row keeps a snapshot of the policy's name and major, minor, build
                ' and revision numbers. GetSentPercentage and GetAgreedPercentage match batches on
                ' that exact version.
                For polIndex As Integer = 0 To _whatToEmailArr.Count - 1
                    policyTreeStatus = _whatToEmailArr(polIndex)
                    oComm.Parameters.Clear()
                    oComm.Parameters.Add("@SentEmailID", OleDb.OleDbType.Integer).Value = sentEmailId
                    oComm.Parameters.Add("@PolicyTreeID", OleDb.OleDbType.Integer).Value = policyTreeStatus.PolicyTreeID
                    oComm.Parameters.Add("@EmailedPolicyName", OleDb.OleDbType.Char).Value = policyTreeStatus.PolicyName
                    oComm.Parameters.Add("@EmailedPolicyMajor", OleDb.OleDbType.Integer).Value = policyTreeStatus.PolicyMajor
                    oComm.Parameters.Add("@EmailedPolicyMinor", OleDb.OleDbType.Integer).Value = policyTreeStatus.PolicyMinor
                    oComm.Parameters.Add("@EmailedPolicyBuild", OleDb.OleDbType.Integer).Value = policyTreeStatus.PolicyBuild
                    oComm.Parameters.Add("@EmailedPolicyRevision", OleDb.OleDbType.Integer).Value = policyTreeStatus.PolicyRevision
                    oComm.ExecuteNonQuery()
                Next
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SetupManualCompliance", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally

            ' The connection is closed before the junction rows are written. The populate call
            ' then runs even after an error, and with a 0 id it only shows its own message.
            If oConn IsNot Nothing Then
                oConn.Close()
            End If

            '' Now let's populate the "EmployeeTreePolicyTree" table, so we can actually trace which employee was sent which policy
            PopulateEmployeeTreePolicyTreeTableForManualCompliance(sentEmailId, confirmation)
        End Try
    End Sub

    ''' <summary>
    ''' Scans the default Sent Items folder and, for every item whose subject contains a SentEmail
    ''' UniqueID, stores the item's SentOn as that row's EmailedDate. With 250 sent items and 4
    ''' SentEmail rows this makes up to 1000 substring checks, and the progress bar runs to 250.
    ''' </summary>
    Public Function CheckSentItemsAndUpdateDatabase(ByVal progressBar1 As ProgressBar) As Boolean
        Try
            Dim oApp As Outlook.Application = New Outlook.Application()
            Dim oNS As Outlook._NameSpace = oApp.GetNamespace("MAPI")
            ' Logs on to MAPI with no profile or password, allows the profile dialog to appear and
            ' asks for a new session.
            oNS.Logon(Nothing, Nothing, True, True)

            Dim oSent As Outlook.MAPIFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderSentMail)
            Dim oMail As Outlook._MailItem = Nothing
            Dim emailedDate As DateTime

            progressBar1.Maximum = oSent.Items.Count
            progressBar1.Value = 0
            ' All SentEmail rows are loaded once, before the folder loop, instead of being queried
            ' per item.
            Dim sentEmail As DataTable = _mainForm.PMFile.Database.ExecuteReader("SELECT * FROM SentEmail ORDER BY SentEmailID ASC")
            Dim dr As DataRow
            Dim uniqueId As String

            ' Outlook item collections are 1-based, so the loop runs from 1 to Count.
            For i As Integer = 1 To oSent.Items.Count
                progressBar1.Value = progressBar1.Value + 1
                ' Assigning an item that is not a mail item to _MailItem throws. The empty catch
                ' then skips it, together with any failed update.
                Try
                    oMail = oSent.Items(i)
                    For j As Integer = 0 To sentEmail.Rows.Count - 1
                        dr = sentEmail.Rows(j)
                        uniqueId = dr("UniqueID").ToString
                        ' CompareMethod.Text makes the search ignore case, and any subject
                        ' containing the id matches, including replies. When several items match,
                        ' each later one in folder order overwrites EmailedDate, so the last match
                        ' wins.
                        If InStr(oMail.Subject, uniqueId, CompareMethod.Text) > 0 Then
                            emailedDate = oMail.SentOn
                            ' The date is written into the SQL text in the current culture's
                            ' string form.
                            _mainForm.PMFile.Database.ExecuteNonQuery("UPDATE SentEmail SET EmailedDate = '" & emailedDate.ToString & "' WHERE SentEmailID = " & dr("SentEmailID"))
                        End If
                    Next
                Catch ex As Exception
                End Try
            Next

            ' Only the mail item referenced last is released here. Earlier ones are left to the
            ' forced collection below.
            If oMail IsNot Nothing Then
                Do While System.Runtime.InteropServices.Marshal.IsComObject(oMail) AndAlso System.Runtime.InteropServices.Marshal.ReleaseComObject(oMail) > 0
                Loop
            End If
            oMail = Nothing

            ' Release comobject from memory
            GC.Collect()
            GC.WaitForPendingFinalizers()

            ' Returns True even if some items were skipped by the inner catch. False comes only
            ' from a failure outside the item loop.
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CheckSentItemsAndUpdateDatabase", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Asks the dashboard service for desktop approvals of this database and records each one in
    ''' EmployeeTreePolicyTree. Each approval row is matched to a SentEmail by UniqueID and to
    ''' recipients by address prefix. Every local update is reported back to the dashboard with the
    ''' approval row's id.
    ''' </summary>
    Private Function VerifiedDashboardApproval(ByVal progressBar1 As ProgressBar) As Boolean
        Dim returnDS As DataSet = Nothing
        Dim errmsg As String = ""
        Dim dashboard As New Policies_Manual_DotNET.kpidashboard.KPIDashBoard

        Try
            'Get desktop application confirm data from dash board
            If Not dashboard.GetDesktopApproval(_DashBoardUser, _DashBoadrPwd, _DashboadCompany, gbProdType.ToString(), _mainForm.PMFile.DatabaseGuid, errmsg, returnDS) Then
                MsgBox("Fail to verified Dashboard approval data." & vbCrLf & errmsg)
                Return False
            End If

            Dim senderemailAddrStr As String = ""
            Dim istoconfirm As Integer = 0
            Dim grandparentQuery As String = ""

            Dim emailDT As DataTable = returnDS.Tables("Approval")
            progressBar1.Maximum = emailDT.Rows.Count
            progressBar1.Value = 0
            For Each row As DataRow In emailDT.Rows

                progressBar1.Value = progressBar1.Value + 1

                senderemailAddrStr = row.Item("agreedby")
                senderemailAddrStr = senderemailAddrStr.Substring(0, senderemailAddrStr.IndexOf("."))

                ' The confirmation codes are 2 for agreed (agreests "Y") and 1 for any other
                ' answer. Rows that never got an answer keep their stored value, which
                ' GetAgreedPercentage does not count as agreed.
                If row.Item("agreests") = "Y" Then
                    istoconfirm = 2
                Else
                    istoconfirm = 1
                End If

                ' The UniqueID is quoted with its single quotes doubled. If no SentEmail row
                ' matches, the approval row is ignored and is not reported back.
                Dim emaildata As DataTable = _mainForm.PMFile.Database.ExecuteReader("select * from SentEmail where UniqueID='" & Replace(row.Item("UniqueID").ToString(), "'", "''") & "'")
                If emaildata.Rows.Count > 0 Then

                    ' Only the first SentEmail row with that UniqueID is used.
                    Dim sentEmailID As Integer = emaildata.Rows.Item(0).Item("SentEmailID")

                    grandparentQuery = "SELECT * FROM SentEmailEmployeeTree "
                    grandparentQuery &= "INNER JOIN EmployeeTreePolicyTree ON SentEmailEmployeeTree.SentEmailEmployeeTreeID = EmployeeTreePolicyTree.SentEmailEmployeeTreeID "
                    grandparentQuery &= "WHERE SentEmailID = " & sentEmailID & " AND EmailedAddress LIKE '" & Replace(senderemailAddrStr, "'", "''") & "%'"
                    Dim detaildata As DataTable = _mainForm.PMFile.Database.ExecuteReader(grandparentQuery)

                    ' Each joined row is one recipient-policy pair, so a batch with three policies
                    ' gets three updates and three UpdateDesktopApproval calls for the same
                    ' dashboard row.
                    For updateindex As Integer = 0 To detaildata.Rows.Count - 1
                        grandparentQuery = "UPDATE EmployeeTreePolicyTree SET Confirmation = " & istoconfirm & " WHERE EmployeeTreePolicyTreeID = " & detaildata.Rows.Item(updateindex).Item("EmployeeTreePolicyTreeID")
                        _mainForm.PMFile.Database.ExecuteNonQuery(grandparentQuery)

                        '' Update the desktop application confirm status
                        dashboard.UpdateDesktopApproval(_DashBoardUser, _DashBoadrPwd, _DashboadCompany, gbProdType.ToString(), _mainForm.PMFile.DatabaseGuid, row.Item("id"), errmsg)

                    Next
                End If

            Next row

            ' Returns True once every approval row has been processed, whether or not any of them
            ' matched a local row.
            Return True
        Catch ex As Exception
            MsgBox("Runtime error in VerifiedDashboardApproval()" & vbCrLf & ex.Message)
            Return False
        End Try

    End Function

    ''#################################################################################################
    ''------------------------------------------------------------------------------------------------
    '' Get the sender's SMTP email address; Work for both SMTP and Microsoft Exchange email
    '' mail paRamter is the Outlook emailed called during the Outlook inbox integration scan proces
    ''------------------------------------------------------------------------------------------------
    Private Function GetSenderSMTPAddress(ByVal mail As Outlook.MailItem) As String
        Const PR_SMTP_ADDRESS As String = _
            "http://schemas.microsoft.com/mapi/proptag/0x39FE001E"
        ' A null mail throws ArgumentNullException. The Inbox scan calls this inside its own
        ' per-item try, so the item is simply skipped.
        If mail Is Nothing Then
            Throw New ArgumentNullException()
        End If

        ' An Exchange sender has no plain SMTP address on the item. A reply is created so that its
        ' first recipient, the original sender, resolves to an ExchangeUser, and the temporary
        ' reply is then deleted. Any failure returns an empty string, which makes the caller's
        ' LIKE pattern just "%".
        If mail.SenderEmailType = "EX" Then
            Try
                Dim oMail As Outlook._MailItem = mail.Reply()
                Dim usermail As String = oMail.Recipients.Item(1).AddressEntry.GetExchangeUser().PrimarySmtpAddress
                oMail.Delete()
                Return usermail
            Catch ex As Exception
                Return ""
            End Try

        Else
            ' For every sender type other than "EX", SenderEmailAddress already holds the SMTP
            ' address.
            Return mail.SenderEmailAddress
        End If

    End Function

    ''' <summary>
    ''' With web approval on, confirmations come from the dashboard instead. Otherwise every
    ''' ordinary mail in the default Inbox is checked for a SentEmail id in a reply subject, and the
    ''' sender's linked rows get Confirmation 2 if the subject contains "agreed" and 1 if it does
    ''' not.
    ''' </summary>
    Public Function CheckInboxAndUpdateDatabase(ByVal progressBar1 As ProgressBar) As Boolean

        Try
            If isUsingWebApproval Then
                Return VerifiedDashboardApproval(progressBar1)

            End If

            Dim oApp As Outlook.Application = New Outlook.Application()
            Dim oNS As Outlook._NameSpace = oApp.GetNamespace("MAPI")
            oNS.Logon(Nothing, Nothing, True, True)

            Dim oInbox As Outlook.MAPIFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox)
            Dim oMail As Outlook._MailItem = Nothing
            Dim oMailReply As Outlook._MailItem = Nothing
            Dim oRecipient As Outlook.Recipient = Nothing
            Dim senderEmailAddress As String
            Dim subject As String

            progressBar1.Maximum = oInbox.Items.Count
            progressBar1.Value = 0
            Dim sentEmail As DataTable = _mainForm.PMFile.Database.ExecuteReader("SELECT * FROM SentEmail ORDER BY SentEmailID ASC")
            Dim dr As DataRow
            Dim uniqueId As String
            Dim grandparentQuery As String
            Dim triStatedConfirmation As Integer
            Dim employeeTreeData As DataTable

            For i As Integer = 1 To oInbox.Items.Count
                progressBar1.Value = progressBar1.Value + 1

                ' The type check skips items that are not mail, such as meeting requests, without
                ' raising an exception.
                If TypeOf oInbox.Items.Item(i) Is Microsoft.Office.Interop.Outlook.MailItem Then
                    Try
                        oMail = oInbox.Items.Item(i)
                        subject = oMail.Subject
                        ' Only the ordinary message class "IPM.NOTE" is processed. Delivery
                        ' reports and receipts carry other classes and are passed over.
                        If oMail.MessageClass.Trim.ToUpper = "IPM.NOTE" Then

                            For j As Integer = 0 To sentEmail.Rows.Count - 1
                                dr = sentEmail.Rows(j)
                                ' Only batches with a null aWhen are considered. These are the
                                ' email batches, since SetupManualCompliance always fills aWhen.
                                If IsDBNull(dr("aWhen")) Then
                                    uniqueId = dr("UniqueID").ToString
                                    If InStr(subject, uniqueId, CompareMethod.Text) > 0 Then

                                        ' From the table "Inbox" we get the actual email address of the sender of the reply email
                                        ' We do this because fullNames can be duplicates. Also, AliasNames may not be dependable
                                        senderEmailAddress = GetSenderSMTPAddress(oMail)

                                        ' Only subjects starting with "re:" in any letter case
                                        ' count as replies. Forwards and the original notices are
                                        ' ignored even when they contain the id.
                                        If subject.StartsWith("re:", True, System.Globalization.CultureInfo.CurrentCulture) Then ' Meaning the subject begins with "re:", so that we know a reply
                                            ' For example, "RE: [AB12CD3][Agreed] Notice of
                                            ' Policies Changed" contains "agreed", so it gives 2.
                                            ' A reply whose subject lacks the word gives 1.
                                            If InStr(subject.ToLower(), "agreed", CompareMethod.Text) > 0 Then
                                                triStatedConfirmation = 2
                                            Else
                                                triStatedConfirmation = 1
                                            End If
                                            grandparentQuery = "SELECT * FROM SentEmailEmployeeTree "
                                            grandparentQuery &= "INNER JOIN EmployeeTreePolicyTree ON SentEmailEmployeeTree.SentEmailEmployeeTreeID = EmployeeTreePolicyTree.SentEmailEmployeeTreeID "
                                            ' Recipients are matched by their emailed address
                                            ' starting with the sender's SMTP address, with quotes
                                            ' doubled. An empty sender address matches every
                                            ' recipient of the batch.
                                            grandparentQuery &= "WHERE SentEmailID = " & dr("SentEmailID") & " AND EmailedAddress LIKE '" & Replace(senderEmailAddress, "'", "''") & "%'"
                                            employeeTreeData = _mainForm.PMFile.Database.ExecuteReader(grandparentQuery)
                                            ' Every policy row for that recipient in the batch
                                            ' gets the same value. A later reply in folder order
                                            ' overwrites an earlier one.
                                            For k As Integer = 0 To employeeTreeData.Rows.Count - 1
                                                grandparentQuery = "UPDATE EmployeeTreePolicyTree SET Confirmation = " & triStatedConfirmation & " WHERE EmployeeTreePolicyTreeID = " & employeeTreeData.Rows(k).Item("EmployeeTreePolicyTreeID")
                                                _mainForm.PMFile.Database.ExecuteNonQuery(grandparentQuery)
                                            Next
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Catch ex As Exception
                    End Try
                End If
            Next

            If oRecipient IsNot Nothing Then
                Do While System.Runtime.InteropServices.Marshal.IsComObject(oRecipient) AndAlso System.Runtime.InteropServices.Marshal.ReleaseComObject(oRecipient) > 0
                Loop
            End If
            oRecipient = Nothing

            If oMailReply IsNot Nothing Then
                Do While System.Runtime.InteropServices.Marshal.IsComObject(oMailReply) AndAlso System.Runtime.InteropServices.Marshal.ReleaseComObject(oMailReply) > 0
                Loop
            End If
            oMailReply = Nothing

            ' The last mail item referenced is released before the forced collection.
            If oMail IsNot Nothing Then
                Do While System.Runtime.InteropServices.Marshal.IsComObject(oMail) AndAlso System.Runtime.InteropServices.Marshal.ReleaseComObject(oMail) > 0
                Loop
            End If
            oMail = Nothing

            ' Release comobject from memory
            GC.Collect()
            GC.WaitForPendingFinalizers()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CheckInboxAndUpdateDatabase", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    Public Function OldCheckInboxAndUpdateDatabase(ByVal progressBar1 As ProgressBar) As Boolean
        Try
            Dim oApp As Outlook.Application = New Outlook.Application()
            Dim oNS As Outlook._NameSpace = oApp.GetNamespace("MAPI")
            oNS.Logon(Nothing, Nothing, True, True)

            Dim oInbox As Outlook.MAPIFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox)
            Dim oMail As Outlook._MailItem = Nothing
            Dim oMailReply As Outlook._MailItem = Nothing
            Dim oRecipient As Outlook.Recipient = Nothing
            Dim returnAddress As String
            Dim subject As String

            progressBar1.Maximum = oInbox.Items.Count
            progressBar1.Value = 0
            Dim sentEmail As DataTable = _mainForm.PMFile.Database.ExecuteReader("SELECT * FROM SentEmail ORDER BY SentEmailID ASC")
            Dim dr As DataRow
            Dim uniqueId As String
            Dim grandparentQuery As String
            Dim triStatedConfirmation As Integer
            Dim employeeTreeData As DataTable

            For i As Integer = 1 To oInbox.Items.Count
                progressBar1.Value = progressBar1.Value + 1
                Try
                    ' Items that are not mail fail on this assignment and fall to the empty catch
                    ' below.
                    oMail = oInbox.Items(i)
                    subject = oMail.Subject

                    For j As Integer = 0 To sentEmail.Rows.Count - 1
                        dr = sentEmail.Rows(j)
                        If IsDBNull(dr("aWhen")) Then
                            uniqueId = dr("UniqueID").ToString
                            If InStr(subject, uniqueId, CompareMethod.Text) > 0 Then

                                oMailReply = oMail.Reply()
                                oRecipient = oMailReply.Recipients(1)
                                ' The reply's first recipient is the original sender. An address
                                ' with no dot makes Substring throw, and the item is skipped.
                                returnAddress = oRecipient.Address

                                ' Translate the "NAME" found in outlook, to an actual email address
                                returnAddress = returnAddress.Substring(0, returnAddress.IndexOf("."))

                                If subject.StartsWith("re:", True, System.Globalization.CultureInfo.CurrentCulture) Then ' Meaning the subject begins with "re:", so that we know a reply
                                    ' CompareMethod.Text makes this test ignore case, so "Agreed"
                                    ' and "AGREED" both give 2.
                                    If InStr(subject, "agreed", CompareMethod.Text) > 0 Then
                                        triStatedConfirmation = 2
                                    Else
                                        triStatedConfirmation = 1
                                    End If
                                    grandparentQuery = "SELECT * FROM SentEmailEmployeeTree "
                                    grandparentQuery &= "INNER JOIN EmployeeTreePolicyTree ON SentEmailEmployeeTree.SentEmailEmployeeTreeID = EmployeeTreePolicyTree.SentEmailEmployeeTreeID "
                                    grandparentQuery &= "WHERE SentEmailID = " & dr("SentEmailID") & " AND EmailedAddress LIKE '" & Replace(returnAddress, "'", "''") & "%'"
                                    employeeTreeData = _mainForm.PMFile.Database.ExecuteReader(grandparentQuery)
                                    For k As Integer = 0 To employeeTreeData.Rows.Count - 1
                                        grandparentQuery = "UPDATE EmployeeTreePolicyTree SET Confirmation = " & triStatedConfirmation & " WHERE EmployeeTreePolicyTreeID = " & employeeTreeData.Rows(k)("EmployeeTreePolicyTreeID")
                                        _mainForm.PMFile.Database.ExecuteNonQuery(grandparentQuery)
                                    Next
                                End If
                            End If
                        End If
                    Next
                Catch ex As Exception
                    ' Just ignore and move on to the next folder item
                End Try
            Next

            If oRecipient IsNot Nothing Then
                Do While System.Runtime.InteropServices.Marshal.IsComObject(oRecipient) AndAlso System.Runtime.InteropServices.Marshal.ReleaseComObject(oRecipient) > 0
                Loop
            End If
            oRecipient = Nothing

            If oMailReply IsNot Nothing Then
                Do While System.Runtime.InteropServices.Marshal.IsComObject(oMailReply) AndAlso System.Runtime.InteropServices.Marshal.ReleaseComObject(oMailReply) > 0
                Loop
            End If
            oMailReply = Nothing

            If oMail IsNot Nothing Then
                Do While System.Runtime.InteropServices.Marshal.IsComObject(oMail) AndAlso System.Runtime.InteropServices.Marshal.ReleaseComObject(oMail) > 0
                Loop
            End If
            oMail = Nothing

            ' Release comobject from memory
            GC.Collect()
            GC.WaitForPendingFinalizers()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CheckInboxAndUpdateDatabase", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Draws 7-character keys from GetUniqueKey until one is not yet used as a SentEmail.UniqueID,
    ''' then returns it. On any error it shows a message and returns an empty string.
    ''' </summary>
    Public Function GetUniqueIdForEmail() As String
        Dim oConn As OleDb.OleDbConnection = Nothing
        Dim oReader As OleDb.OleDbDataReader = Nothing

        Try
            ' Open database connection
            Dim oComm As OleDb.OleDbCommand

            oConn = _mainForm.PMFile.Database.Connection
            oConn.Open()
            oComm = oConn.CreateCommand()

            ' Generate random UniqueIds until a non-encountered one is found
            Dim uniqueId As String

            oComm.CommandText = "SELECT * FROM SentEmail WHERE UniqueID = @UniqueID"
            ' The reader from the previous attempt is closed before the next ExecuteReader,
            ' because an OleDb connection allows only one open data reader.
            Do
                If oReader IsNot Nothing Then
                    oReader.Close()
                End If
                uniqueId = GetUniqueKey() ' Get the random Id
                oComm.Parameters.Clear()
                oComm.Parameters.Add("@UniqueID", OleDb.OleDbType.Char).Value = uniqueId
                ' The loop condition reads one row. If a row exists the key is taken and another
                ' is drawn; if none exists, the key is free and the loop ends.
                oReader = oComm.ExecuteReader()
            Loop While oReader.Read
            ' When we reach this point the UniqueId is not used, so we close the reader
            oReader.Close()

            ' Return the unique id found
            Return uniqueId
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetUniqueIdForEmail", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return String.Empty
        Finally
            ' The Finally block closes the reader and the connection on both the success and the
            ' error path.
            If oReader IsNot Nothing Then
                oReader.Close()
            End If
            ' Close connection
            If oConn IsNot Nothing Then
                oConn.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Records a batch that was just drafted or sent. It stores the id with DraftedDate set to now
    ''' and leaves EmailedDate and aWhen null. Later scans fill EmailedDate from Sent Items and
    ''' match replies, because a null aWhen marks an email batch.
    ''' </summary>
    Public Sub RegisterDraftedEmailsInPMFile(ByVal uniqueId As String)
        Dim oConn As OleDb.OleDbConnection = Nothing
        Dim oReader As OleDb.OleDbDataReader = Nothing
        Dim sentEmailId As Integer

        Try


            ' Open database connection
            Dim oComm As OleDb.OleDbCommand
            oConn = _mainForm.PMFile.Database.Connection
            oConn.Open()
            oComm = oConn.CreateCommand()

            ' Add row in table "SentEmail"
            oComm.CommandText = "INSERT INTO SentEmail (UniqueID, DraftedDate) VALUES (@UniqueID, @DraftedDate)"
            oComm.Parameters.Clear()
            oComm.Parameters.Add("@UniqueID", OleDb.OleDbType.Char).Value = uniqueId
            ' The current time is passed as a culture-formatted string, which the provider
            ' converts to a date.
            oComm.Parameters.Add("@DraftedDate", OleDb.OleDbType.Date).Value = Now.ToString()
            oComm.ExecuteNonQuery()

            oComm.Parameters.Clear()
            ' As in SetupManualCompliance, the new id is read back as the largest SentEmailID.
            oComm.CommandText = "SELECT MAX(SentEmailID) FROM SentEmail"
            oReader = oComm.ExecuteReader()

            If oReader.Read Then
                sentEmailId = oReader(0)
            End If
            oReader.Close()

            ' A 0 id skips every child insert. The populate call in Finally then reports that no
            ' id was issued.
            If sentEmailId > 0 Then
                ' Add rows in table "SentEmailEmployeeTree"
                oComm.CommandText = "INSERT INTO SentEmailEmployeeTree (SentEmailID, EmployeeTreeID, EmailedName, EmailedAddress) VALUES (@SentEmailID, @EmployeeTreeID, @EmailedName, @EmailedAddress)"
                Dim dictionary As Dictionary(Of String, String)
                ' Every recipient gets a row, including those without an address who were skipped
                ' on the web-approval path.
                For empIndex As Integer = 0 To _whomToEmailArr.Count - 1
                    dictionary = _whomToEmailArr(empIndex)
                    oComm.Parameters.Clear()
                    oComm.Parameters.Add("@SentEmailID", OleDb.OleDbType.Integer).Value = sentEmailId
                    oComm.Parameters.Add("@EmployeeTreeID", OleDb.OleDbType.Integer).Value = dictionary("EmployeeTreeID")
                    oComm.Parameters.Add("@EmailedName", OleDb.OleDbType.Char).Value = dictionary("FullName")
                    oComm.Parameters.Add("@EmailedAddress", OleDb.OleDbType.Char).Value = dictionary("Email")
                    oComm.ExecuteNonQuery()
                Next

                Dim policyTreeStatus As PolicyTree.PolicyStatus
                ' Add rows in table "SentEmailPolicyTree"
                oComm.CommandText = "INSERT INTO SentEmailPolicyTree (SentEmailID, PolicyTreeID, EmailedPolicyName, EmailedPolicyMajor, EmailedPolicyMinor, EmailedPolicyBuild, EmailedPolicyRevision) VALUES (@SentEmailID, @PolicyTreeID, @EmailedPolicyName, @EmailedPolicyMajor, @EmailedPolicyMinor, @EmailedPolicyBuild, @EmailedPolicyRevision)"
                ' Policy version numbers are copied as they were at send time. Later edits to a
                ' policy do not change what this batch records.
                For polIndex As Integer = 0 To _whatToEmailArr.Count - 1
                    policyTreeStatus = _whatToEmailArr(polIndex)
                    oComm.Parameters.Clear()
                    oComm.Parameters.Add("@SentEmailID", OleDb.OleDbType.Integer).Value = sentEmailId
                    oComm.Parameters.Add("@PolicyTreeID", OleDb.OleDbType.Integer).Value = policyTreeStatus.PolicyTreeID
                    oComm.Parameters.Add("@EmailedPolicyName", OleDb.OleDbType.Char).Value = policyTreeStatus.PolicyName
                    oComm.Parameters.Add("@EmailedPolicyMajor", OleDb.OleDbType.Integer).Value = policyTreeStatus.PolicyMajor
                    oComm.Parameters.Add("@EmailedPolicyMinor", OleDb.OleDbType.Integer).Value = policyTreeStatus.PolicyMinor
                    oComm.Parameters.Add("@EmailedPolicyBuild", OleDb.OleDbType.Integer).Value = policyTreeStatus.PolicyBuild
                    oComm.Parameters.Add("@EmailedPolicyRevision", OleDb.OleDbType.Integer).Value = policyTreeStatus.PolicyRevision
                    oComm.ExecuteNonQuery()
                Next
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in RegisterDraftedEmailsInPMFile", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            ' The connection is closed before the junction rows are written through the database
            ' helper. That step runs even if the inserts above failed.
            If oConn IsNot Nothing Then
                oConn.Close()
            End If

            ' Now let's populate the "EmployeeTreePolicyTree" table, so we can actually trace which employee was sent which policy
            PopulateEmployeeTreePolicyTreeTable(sentEmailId)
        End Try
    End Sub


    ''' <summary>
    ''' Writes one EmployeeTreePolicyTree row for every pairing of this batch's recipient rows with
    ''' its policy rows. For example, 3 recipients and 4 policies give 12 rows. Confirmation is not
    ''' supplied, so it takes the column's default until a reply or approval sets it.
    ''' </summary>
    Private Sub PopulateEmployeeTreePolicyTreeTable(ByVal sentEmailId As Integer)
        Try
            ' A 0 id means no SentEmail row was found. Throwing sends the flow to the message box
            ' without inserting anything.
            If sentEmailId = 0 Then
                Throw New Exception("SentEmailID was not issued.")
            End If

            Dim tableSentEmailEmployeeTree As DataTable = _mainForm.PMFile.Database.ExecuteReader("SELECT * FROM SentEmailEmployeeTree WHERE SentEmailID = " & sentEmailId)
            Dim tableSentEmailPolicyTree As DataTable = _mainForm.PMFile.Database.ExecuteReader("SELECT * FROM SentEmailPolicyTree WHERE SentEmailID = " & sentEmailId)
            Dim sqlStatement As String

            For i1 As Integer = 0 To tableSentEmailEmployeeTree.Rows.Count - 1
                For i2 As Integer = 0 To tableSentEmailPolicyTree.Rows.Count - 1
                    sqlStatement = "INSERT INTO EmployeeTreePolicyTree (SentEmailEmployeeTreeID, SentEmailPolicyTreeID) VALUES (" & tableSentEmailEmployeeTree.Rows(i1)("SentEmailEmployeeTreeID") & ", " & tableSentEmailPolicyTree.Rows(i2)("SentEmailPolicyTreeID") & ")"
                    _mainForm.PMFile.Database.ExecuteNonQuery(sqlStatement)
                Next
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateEmployeeTreePolicyTreeTable", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the same recipient-by-policy pairs as PopulateEmployeeTreePolicyTreeTable but stores
    ''' the given confirmation on each row. A manual compliance batch is therefore complete without
    ''' any reply.
    ''' </summary>
    Private Sub PopulateEmployeeTreePolicyTreeTableForManualCompliance(ByVal sentEmailId As Integer, ByVal confirmation As Integer)
        Try
            If sentEmailId = 0 Then
                Throw New Exception("SentEmailID was not issued.")
            End If

            Dim tableSentEmailEmployeeTree As DataTable = _mainForm.PMFile.Database.ExecuteReader("SELECT * FROM SentEmailEmployeeTree WHERE SentEmailID = " & sentEmailId)
            Dim tableSentEmailPolicyTree As DataTable = _mainForm.PMFile.Database.ExecuteReader("SELECT * FROM SentEmailPolicyTree WHERE SentEmailID = " & sentEmailId)
            Dim sqlStatement As String

            For i1 As Integer = 0 To tableSentEmailEmployeeTree.Rows.Count - 1
                For i2 As Integer = 0 To tableSentEmailPolicyTree.Rows.Count - 1
                    sqlStatement = "INSERT INTO EmployeeTreePolicyTree (Confirmation, SentEmailEmployeeTreeID, SentEmailPolicyTreeID) VALUES (" & confirmation & ", " & tableSentEmailEmployeeTree.Rows(i1)("SentEmailEmployeeTreeID") & ", " & tableSentEmailPolicyTree.Rows(i2)("SentEmailPolicyTreeID") & ")"
                    _mainForm.PMFile.Database.ExecuteNonQuery(sqlStatement)
                Next
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateEmployeeTreePolicyTreeTableForManualCompliance", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub


    ''' <summary>
    ''' Returns the whole text of the named file. It returns an empty string for a null or empty
    ''' name, and after showing a message box if the file cannot be opened or read.
    ''' </summary>
    Private Function GetString(ByVal filename As String) As String
        Dim line_string As String = ""
        Dim returnstring As String = ""

        Try
            If String.IsNullOrEmpty(filename) Then
                Return String.Empty
            End If

            Dim filestream As IO.Stream = IO.File.OpenRead(filename)
            Dim str_reader As New IO.StreamReader(filestream)
            ' The text is read in one call, using the reader's default encoding detection.
            line_string = str_reader.ReadToEnd()
            returnstring += line_string
            ' Closing the reader also closes the stream opened on the file.
            str_reader.Close()

            Return returnstring
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetString", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return String.Empty
        End Try
     End Function

    ''' <summary>
    ''' Builds a 7-character key from cryptographically random bytes, mapping each byte into the 36
    ''' letters and digits by remainder. Non-zero bytes range from 1 to 255, so byte 1 gives 'B',
    ''' byte 36 gives 'A' and byte 37 gives 'B'. There are 36^7, about 78 billion, possible keys,
    ''' and GetUniqueIdForEmail retries on collision.
    ''' </summary>
    Private Function GetUniqueKey() As String
        Dim baseUniqueKey As String
        Dim PasswordLength As Integer = 7
        Dim chars() As Char = New Char(36) {}

        baseUniqueKey = "ABCDEFGHIJKLMNOPQRSTUVWXYZ1234567890"

        ' ToCharArray replaces the preallocated array with one of exactly 36 characters, so
        ' chars.Length is 36 in the remainder below.
        chars = baseUniqueKey.ToCharArray()

        Dim data() As Byte = New Byte(PasswordLength - 1) {}
        Dim crypto As New System.Security.Cryptography.RNGCryptoServiceProvider()
        crypto.GetNonZeroBytes(data)
        Dim result As New Text.StringBuilder()
        Dim s As Integer = Nothing
        Dim j As Integer = 0
        For Each b As Byte In data
            result.Append(chars.GetValue(b Mod (chars.Length)))
        Next

        Return result.ToString()
    End Function

    ''#################################################################################################
    '' Use by EmployeeTraining ver 3.2.0.0
    Public Shared Function GetLastEmailedDate(ByVal PmDatabase As clsDatabase, ByVal policyTreeId As Integer, Optional ByRef lastSentEmailId As Integer = 0, Optional ByRef sent As Boolean = False, Optional ByVal policyVersion1 As PolicyVersion = Nothing) As DateTime
        ' Finds every batch that included the policy, newest SentEmailID first, and returns the
        ' EmailedDate of the first one actually emailed. If none was, it returns the default
        ' DateTime. When policyVersion1 is given it also sets lastSentEmailId and sets sent to
        ' whether that batch's major version equals the given one. Example: batch 9 not emailed
        ' and batch 7 emailed with major 2, given major 2, yields batch 7's date, lastSentEmailId
        ' 7 and sent True.
        Try
            Dim i As Integer
            Dim g As Integer ' 2.1 Generic variable
            Dim lastEmailedDate As DateTime
            Dim sqlCmd As String
            sqlCmd = "SELECT "
            sqlCmd &= "SentEmail.SentEmailID AS SentEmailID, "
            sqlCmd &= "SentEmail.EmailedDate AS EmailedDate, "
            sqlCmd &= "SentEmailPolicyTree.EmailedPolicyMajor AS EmailedPolicyMajor, "
            sqlCmd &= "SentEmailPolicyTree.EmailedPolicyMinor AS EmailedPolicyMinor, "
            sqlCmd &= "SentEmailPolicyTree.EmailedPolicyBuild AS EmailedPolicyBuild, "
            sqlCmd &= "SentEmailPolicyTree.EmailedPolicyRevision AS EmailedPolicyRevision "
            sqlCmd &= "FROM SentEmail "
            sqlCmd &= "INNER JOIN SentEmailPolicyTree ON SentEmail.SentEmailID = SentEmailPolicyTree.SentEmailID "
            sqlCmd &= "WHERE SentEmailPolicyTree.PolicyTreeID = " & policyTreeId & " "
            sqlCmd &= "ORDER BY SentEmail.SentEmailID DESC"

            Dim dr As DataRow
            Dim oTable As DataTable = PmDatabase.ExecuteReader(sqlCmd)

            For i = 0 To oTable.Rows.Count - 1
                dr = oTable.Rows(i)
                If Not IsDBNull(dr("EmailedDate")) Then

                    ' Without a version, the ByRef outputs keep whatever values the caller passed
                    ' in.
                    If Not policyVersion1 Is Nothing Then
                        g = dr("EmailedPolicyMajor")
                        If g = policyVersion1.PolicyMajor Then
                            sent = True
                        Else
                            sent = False
                        End If
                        lastSentEmailId = dr("SentEmailID")
                    End If

                    lastEmailedDate = dr("EmailedDate")
                    Exit For
                End If
            Next

            Return lastEmailedDate
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetLastEmailedDate", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ' Returning Nothing from a DateTime function gives DateTime.MinValue, the same value
            ' returned when no emailed batch exists.
            Return Nothing
        End Try
    End Function
    ''#################################################################################################
    '' Use by EmployeeTraining ver 3.2.0.0
    Public Shared Function GetReadReceiptPercentage(ByVal PmDatabase As clsDatabase, ByVal lastSentEmailId As Integer) As Integer
        ' Returns the percentage of a batch's recipients whose ReadReceiptDate is filled, and 0
        ' for a batch with no recipients. For example, 3 of 4 gives 75. A fraction such as 2 of 3,
        ' which is 66.67, is rounded to 67 when assigned to the Integer result.
        Try
            Dim sqlCmd As String
            Dim receiptReadCounter As Integer
            Dim readReceiptData As DataTable
            Dim i As Integer
            Dim result As Integer
            sqlCmd = "SELECT * FROM SentEmailEmployeeTree WHERE SentEmailID = " & lastSentEmailId
            readReceiptData = PmDatabase.ExecuteReader(sqlCmd)
            For i = 0 To readReceiptData.Rows.Count - 1
                If Not IsDBNull(readReceiptData.Rows(i)("ReadReceiptDate")) Then
                    receiptReadCounter = receiptReadCounter + 1
                End If
            Next
            If readReceiptData.Rows.Count > 0 Then
                result = 100 * (receiptReadCounter / readReceiptData.Rows.Count)
            Else
                result = 0
            End If
            Return result
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetReadReceiptPercentage", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return 0
        End Try
    End Function

    ''#################################################################################################
    '' Use by EmployeeTraining ver 3.2.0.0
    '' Get the actual SentPercentage of the selected node
    '' Using node.employeeTreeIds because we only want to count the Sent of only the terminal nodes
    Public Shared Function GetSentPercentage(ByVal pmDatabase As clsDatabase, ByVal lastSentEmailId As Integer, ByVal policyTreeId As Integer, ByVal employeeTreeIdsArrayListUnderGroupIds As ArrayList) As Integer
        ' Looks up the version at which the policy went out in lastSentEmailId. It then collects
        ' all emailed batches that carried the same policy at that exact version and counts how
        ' many of the given employee ids appear in them. With 5 ids and 2 found the result is 40.
        ' If the policy is not in that batch, the thrown exception shows a message and the
        ' function ends without a return, giving 0.
        Try
            Dim result As Integer
            Dim n As Integer
            Dim sqlCmd As String
            Dim employeeTreeIdsSelected As DataTable
            Dim sentPercentageCounter As Integer
            Dim emailedPolicyMajor As Integer
            Dim emailedPolicyMinor As Integer
            Dim emailedPolicyBuild As Integer
            Dim emailedPolicyRevision As Integer
            sqlCmd = "SELECT * FROM SentEmailPolicyTree WHERE SentEmailID = " & lastSentEmailId & " AND PolicyTreeID = " & policyTreeId
            employeeTreeIdsSelected = pmDatabase.ExecuteReader(sqlCmd)
            If employeeTreeIdsSelected.Rows.Count = 0 Then
                Throw New Exception()
            Else
                emailedPolicyMajor = employeeTreeIdsSelected.Rows(0)("EmailedPolicyMajor")
                emailedPolicyMinor = employeeTreeIdsSelected.Rows(0)("EmailedPolicyMinor")
                emailedPolicyBuild = employeeTreeIdsSelected.Rows(0)("EmailedPolicyBuild")
                emailedPolicyRevision = employeeTreeIdsSelected.Rows(0)("EmailedPolicyRevision")
            End If
            sqlCmd = "SELECT * "
            sqlCmd &= "FROM ((SentEmailEmployeeTree "
            sqlCmd &= "INNER JOIN EmployeeTreePolicyTree ON SentEmailEmployeeTree.SentEmailEmployeeTreeID = EmployeeTreePolicyTree.SentEmailEmployeeTreeID) "
            sqlCmd &= "INNER JOIN SentEmailPolicyTree ON EmployeeTreePolicyTree.SentEmailPolicyTreeID = SentEmailPolicyTree.SentEmailPolicyTreeID) "
            sqlCmd &= "INNER JOIN SentEmail ON SentEmailPolicyTree.SentEmailID = SentEmail.SentEmailID "
            sqlCmd &= "WHERE SentEmailPolicyTree.EmailedPolicyMajor = " & emailedPolicyMajor & " "
            sqlCmd &= "AND SentEmailPolicyTree.EmailedPolicyMinor = " & emailedPolicyMinor & " "
            sqlCmd &= "AND SentEmailPolicyTree.EmailedPolicyBuild = " & emailedPolicyBuild & " "
            sqlCmd &= "AND SentEmailPolicyTree.EmailedPolicyRevision = " & emailedPolicyRevision & " "
            sqlCmd &= "AND SentEmailPolicyTree.PolicyTreeID = " & policyTreeId & " "
            sqlCmd &= "AND SentEmail.EmailedDate IS NOT NULL"
            employeeTreeIdsSelected = pmDatabase.ExecuteReader(sqlCmd)
            Dim searchResult() As DataRow
            sentPercentageCounter = 0
            For n = 0 To employeeTreeIdsArrayListUnderGroupIds.Count - 1
                ' Each id is searched in the joined rows. Any matching row, from any qualifying
                ' batch, counts that employee once.
                searchResult = employeeTreeIdsSelected.Select("EmployeeTreeID = " & employeeTreeIdsArrayListUnderGroupIds(n))
                If searchResult.GetLength(0) > 0 Then
                    sentPercentageCounter += 1
                End If
            Next
            If employeeTreeIdsArrayListUnderGroupIds.Count > 0 Then
                ' CInt rounds to the nearest integer, so 1 of 3 gives 33 and 2 of 3 gives 67.
                result = CInt(100 * (sentPercentageCounter / employeeTreeIdsArrayListUnderGroupIds.Count))
            Else
                result = 0
            End If
            Return result
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetSentPercentage", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Function

    ''#################################################################################################
    '' Use by EmployeeTraining ver 3.2.0.0
    '' In version-3, some employees might have differing confirmations among the children/grandchildren
    '' of the same node in the policy tree. For example, some may have been confirmed while some may
    '' have not (depending on whether they read the emailed policies or not). However, in the statistics
    '' we are concerned with the latest version of the policies, and the latest batch of emails (uniqueId).
    '' Here, we will investigate the confirmation status of employees (and policies) since the last sent email,
    '' and get the agreed percentage. In unit of percent (%).
    Public Shared Function GetAgreedPercentage(ByVal pmDatabase As clsDatabase, ByVal lastSentEmailId As Integer, ByVal policyTreeId As Integer, ByVal sent As Boolean, ByVal policyTreeCol As Collection, ByVal employeeTreeIdsArrayListUnderGroupIds As ArrayList) As Integer
        ' Works out each recipient's confirmation for the policy at the version sent in
        ' lastSentEmailId and reports the share of the given employees who agreed. Rows from every
        ' batch that carried that exact version are considered. A per-employee PolicyStatus2
        ' collection is stored in policyTreeCol under the policy id for callers to read.
        Try
            Dim i As Integer
            Dim result As Integer
            Dim emailedPolicyMajor As Integer
            Dim emailedPolicyMinor As Integer
            Dim emailedPolicyBuild As Integer
            Dim emailedPolicyRevision As Integer
            Dim dr As DataRow
            Dim n As Integer
            Dim sqlCmd As String
            Dim employeeTreeIdsSelected As DataTable
            Dim employeeTreeIds As ArrayList
            Dim agreedPercentageCounter As Integer
            Dim confirmationStatus As PolicyTree.PolicyStatus2
            Dim emailedEmployeeTree As DataTable
            Dim EmployeeTreePolicyTree As Collection
            Dim searchResult() As DataRow
            Dim searchResultForLastViewedDate() As DataRow
            ' 2008.05.26;
            Dim confirmation As Integer
            sqlCmd = "SELECT * FROM SentEmailPolicyTree WHERE SentEmailID = " & lastSentEmailId & " AND PolicyTreeID = " & policyTreeId
            employeeTreeIdsSelected = pmDatabase.ExecuteReader(sqlCmd)
            ' The policy must be part of lastSentEmailId. Otherwise the thrown exception leads to
            ' the message box and a result of 0.
            If employeeTreeIdsSelected.Rows.Count = 0 Then
                Throw New Exception()
            Else
                emailedPolicyMajor = employeeTreeIdsSelected.Rows(0)("EmailedPolicyMajor")
                emailedPolicyMinor = employeeTreeIdsSelected.Rows(0)("EmailedPolicyMinor")
                emailedPolicyBuild = employeeTreeIdsSelected.Rows(0)("EmailedPolicyBuild")
                emailedPolicyRevision = employeeTreeIdsSelected.Rows(0)("EmailedPolicyRevision")
            End If
            ' 2008.05.26; Changed from "SentEmailEmployeeTree.SentEmailEmployeeTreeID AS SentEmailEmployeeTreeID" to "SentEmailEmployeeTree.SentEmailID AS SentEmailID"
            sqlCmd = "SELECT "
            sqlCmd &= "SentEmailEmployeeTree.SentEmailID AS SentEmailID, "
            sqlCmd &= "SentEmailEmployeeTree.EmployeeTreeID AS EmployeeTreeID, "
            sqlCmd &= "EmployeeTreePolicyTree.Confirmation AS Confirmation "
            sqlCmd &= "FROM (SentEmailEmployeeTree "
            sqlCmd &= "INNER JOIN EmployeeTreePolicyTree ON SentEmailEmployeeTree.SentEmailEmployeeTreeID = EmployeeTreePolicyTree.SentEmailEmployeeTreeID) "
            sqlCmd &= "INNER JOIN SentEmailPolicyTree ON EmployeeTreePolicyTree.SentEmailPolicyTreeID = SentEmailPolicyTree.SentEmailPolicyTreeID "
            sqlCmd &= "WHERE SentEmailPolicyTree.EmailedPolicyMajor = " & emailedPolicyMajor & " "
            sqlCmd &= "AND SentEmailPolicyTree.EmailedPolicyMinor = " & emailedPolicyMinor & " "
            sqlCmd &= "AND SentEmailPolicyTree.EmailedPolicyBuild = " & emailedPolicyBuild & " "
            sqlCmd &= "AND SentEmailPolicyTree.EmailedPolicyRevision = " & emailedPolicyRevision & " "
            sqlCmd &= "AND SentEmailPolicyTree.PolicyTreeID = " & policyTreeId & " "
            ' 2008.05.26; Changed from "EmployeeTreePolicyTree.SentEmailPolicyTreeID AS SentEmailPolicyTreeID" to "SentEmailPolicyTree.SentEmailID AS SentEmailID"
            sqlCmd &= "ORDER BY SentEmailPolicyTree.SentEmailID DESC"
            employeeTreeIdsSelected = pmDatabase.ExecuteReader(sqlCmd)
            ' We are only concerned with who is getting the latest version in the latest batch of email
            employeeTreeIds = New ArrayList
            For i = 0 To employeeTreeIdsSelected.Rows.Count - 1
                dr = employeeTreeIdsSelected.Rows(i)
                ' Builds a list of distinct employee ids. Without it, the same employee would
                ' appear once per batch row.
                If Not employeeTreeIds.Contains(dr("EmployeeTreeID")) Then
                    employeeTreeIds.Add(dr("EmployeeTreeID"))
                End If
            Next
            ' This table is needed to correctly assess the confirmation status of employees
            emailedEmployeeTree = pmDatabase.ExecuteReader("SELECT * FROM SentEmail")
            ' To store all the confirmations of the employees in the policy tree
            EmployeeTreePolicyTree = New Collection
            For n = 0 To employeeTreeIds.Count - 1
                ' Get the "SentEmailEmployeeTreeID" of the latest batch of email (and its policies)
                confirmationStatus.EmployeeTreeID = employeeTreeIds(n)
                ' Every entry gets the same Sent flag, taken from the caller.
                confirmationStatus.Sent = sent
                confirmationStatus.Confirmation = 0
                ' 2008.05.26; Changed from "SentEmailEmployeeTreeID = " to "EmployeeTreeID = "
                searchResult = employeeTreeIdsSelected.Select("EmployeeTreeID = " & employeeTreeIds(n))
                ' 20081025 Step back and start over; taking the whole job
                For versionCounter As Integer = 0 To searchResult.GetLength(0) - 1
                    ' Because confirmation is reset at the start of every pass, the value kept is
                    ' the one from the last row examined, unless a positive confirmation from a
                    ' batch with aWhen set ends the loop first. Example: rows (batch 9, 1, aWhen
                    ' null) then (batch 6, 2, aWhen set) give 1 on the first pass, then 2 with
                    ' exit.
                    confirmation = 0
                    If Not IsDBNull(searchResult(versionCounter)("Confirmation")) Then
                        If searchResult(versionCounter)("Confirmation") > 0 Then
                            ' This is crucial! So as not to penalize , by bringing down the Agreed percentage,  the employees who got the latest versions from the latest batch. Meaning, if they have already read the latest version and agreed to it in the past but was confused by subsequent editorial changes, we shouldn't count them as among the disagreed, and therefore, their names should not turn Red in the statistics.
                            searchResultForLastViewedDate = emailedEmployeeTree.Select("SentEmailID = " & searchResult(versionCounter)("SentEmailID"))
                            If Not IsDBNull(searchResultForLastViewedDate(0)("aWhen")) Then
                                confirmation = searchResult(versionCounter)("Confirmation")
                                Exit For
                            ElseIf confirmation = 0 Then
                                confirmation = searchResult(versionCounter)("Confirmation")
                            End If
                        End If
                    End If
                Next
                confirmationStatus.Confirmation = confirmation
                ' Entries are keyed by the employee id as a string. The ids are distinct, so
                ' Collection.Add never meets a duplicate key here.
                EmployeeTreePolicyTree.Add(confirmationStatus, employeeTreeIds(n).ToString)
            Next
            ' Adding to policyTreeCol throws if that collection already holds this policy id,
            ' which ends in the message box and a result of 0.
            policyTreeCol.Add(EmployeeTreePolicyTree, policyTreeId.ToString)

            ' Now, agreedPercetageCounter should be incremented in terms of the employeeTreeIds of employees
            agreedPercentageCounter = 0

            For employeeTreeIdsUnderGroups As Integer = 0 To employeeTreeIdsArrayListUnderGroupIds.Count - 1
                ' Since this agreedPercetageCounter counting is only for the latest batch of email and policies, it is not necessary that all the particpants have all confirmed...some will read and agree it while some may read it all but disagree to the newer versions of the policies (due to editorial reasons, such as just to correct typo, to rearrage some, text, to add some paragraphs, etc.)...also, some may still be yet to view, read and give consent to the policies. That is why it is safer this way ( several routines downstream  calls for the agreed of the latest batch of email and policies. We only care aboue the latest).
                ' in cases when some employee or policy is removed IN THE PM FILE but is still in the database table (by unpatriotic insider, or is removed due to data corrupiton or mishandling, etc)
                ' 20081025 Put s simple gurad for this
                If EmployeeTreePolicyTree.Contains(employeeTreeIdsArrayListUnderGroupIds(employeeTreeIdsUnderGroups).ToString) Then
                    confirmationStatus = CType(EmployeeTreePolicyTree.Item(employeeTreeIdsArrayListUnderGroupIds(employeeTreeIdsUnderGroups).ToString), PolicyTree.PolicyStatus2)
                    ' Only 2, agreed, counts. 1 (answered but not agreed) and 0 (no answer) do
                    ' not.
                    If confirmationStatus.Confirmation > 1 Then
                        agreedPercentageCounter += 1

                    End If
                End If
            Next
            If employeeTreeIdsArrayListUnderGroupIds.Count > 0 Then
                ' For example, 3 agreed out of 4 group employees gives CInt(75.0), which is 75.
                result = CInt(100 * (agreedPercentageCounter / employeeTreeIdsArrayListUnderGroupIds.Count))
            Else
                result = 0
            End If
            Return result
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetAgreedPercentage", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return 0
        End Try
    End Function

    ' 2008.03.24 Target
    ''#################################################################################################
    '' Use by EmployeeTraining ver 3.2.0.0
    '' This function is used to receive all the employees that a particular policy was emailed to
    '' Put their SentEmailEmployeeTreeID in an arraylist and return that arraylist to the caller
    Public Shared Function GetToEmployeeArrayListForEmail(ByVal PmDatabase As clsDatabase, ByVal sentEmailId As Integer) As ArrayList
        ' Returns the EmployeeTreeID of every recipient row in the batch, in table order. An
        ' employee listed twice in the batch appears twice. On error it shows a message and
        ' returns Nothing.
        Try
            Dim emailedEmployeeTree As DataTable
            Dim toEmployeeArrayList As ArrayList
            Dim sqlCmd As String
            Dim i As Integer
            sqlCmd = "SELECT * FROM SentEmailEmployeeTree WHERE SentEmailID = " & sentEmailId
            emailedEmployeeTree = PmDatabase.ExecuteReader(sqlCmd)
            toEmployeeArrayList = New ArrayList
            For i = 0 To emailedEmployeeTree.Rows.Count - 1
                toEmployeeArrayList.Add(emailedEmployeeTree.Rows(i)("EmployeeTreeID"))
            Next
            Return toEmployeeArrayList
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetToEmployeeArrayListForEmail", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return Nothing
        End Try
    End Function

    ''#################################################################################################
    '' Use by EmployeeTraining ver 3.2.0.0
    '' Check if even a single employee was ever emailed (Sent is checked for False) in the past
    Public Shared Function EmailedEverBefore(ByVal pmDatabase As clsDatabase, ByVal policyTreeId As Integer) As Boolean
        ' Returns True as soon as any batch containing the policy has EmailedDate filled. Drafted
        ' batches that never showed up in Sent Items do not count, while manual compliance batches
        ' do, since they store EmailedDate.
        Try
            Dim sqlCmd As String
            Dim emailedEverBeforeTbl As DataTable
            Dim returnValue As Boolean
            Dim dr As DataRow
            Dim i As Integer

            ' 2011 Remove selection of vies sending without confirmation request
            sqlCmd = "SELECT * " & _
                    "FROM SentEmailPolicyTree " & _
                    "INNER JOIN SentEmail " & _
                    "ON SentEmailPolicyTree.SentEmailID = SentEmail.SentEmailID " & _
                    "WHERE policyTreeId = " & policyTreeId
            emailedEverBeforeTbl = pmDatabase.ExecuteReader(sqlCmd)

            ' An empty join result leaves returnValue at its default of False.
            If emailedEverBeforeTbl.Rows.Count > 0 Then
                For i = 0 To emailedEverBeforeTbl.Rows.Count - 1
                    dr = emailedEverBeforeTbl.Rows(i)
                    If Not IsDBNull(dr("EmailedDate")) Then
                        returnValue = True : Exit For
                    End If
                Next
            End If
            Return returnValue
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in EmailedEverBefore", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Walks the child nodes depth-first. For each child it checks whether that child's policy was
    ''' ever emailed and then recurses into the child's descendants, stopping at the first True. The
    ''' selected node itself is not checked. Example: root, then A (not emailed), then A1 (emailed)
    ''' returns True from the recursion into A.
    ''' </summary>
    Public Shared Function AnySubNodeEmailedEverBefore(ByVal pmDatabase As clsDatabase, ByVal selectedNode As Crownwood.DotNetMagic.Controls.Node) As Boolean

        Try
            Dim subNode As PolicyTree.TNodeInfo
            Dim emailedEverBeforeResult As Boolean

            Dim i As Integer
            Dim result As Boolean
            For i = 0 To selectedNode.Nodes.Count - 1

                ' Each child's Tag must hold a PolicyTree.TNodeInfo. Any other value makes the
                ' cast fail, which shows a message and returns False.
                subNode = selectedNode.Nodes(i).Tag

                emailedEverBeforeResult = EmailedEverBefore(pmDatabase, subNode.PolicyTreeID)

                If emailedEverBeforeResult = True Then
                    result = True
                    Exit For 'so we save some loading processing time!
                End If
                ' what if the recursive call dont identify that it is True?  if the node is yellow, then traverse its parent until the root for true?
                ' if the original parent_node (star of the all calls in the recursive process) is yellow, it calls to traverse the decendants inorder DEPTH PIRST
                result = AnySubNodeEmailedEverBefore(pmDatabase, selectedNode.Nodes(i))
                If result = True Then
                    Exit For
                End If
            Next
            Return result
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in AnySubNodeEmailedEverBefore", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True if at least one recipient has a non-empty Email, and False for an empty list.
    ''' Because there is no try block, a Nothing list or an entry without an "Email" key throws to
    ''' the caller.
    ''' </summary>
    Public Shared Function EmailAddressExistsInWhomToEmail(ByVal whomToEmailArr As ArrayList) As Boolean
        Dim status As Boolean = False
        Dim dictionary As Dictionary(Of String, String)
        For empIndex As Integer = 0 To whomToEmailArr.Count - 1
            dictionary = whomToEmailArr(empIndex)
            If Not String.IsNullOrEmpty(dictionary("Email")) Then
                status = True
                Exit For
            End If

        Next
        Return status
    End Function
End Class
