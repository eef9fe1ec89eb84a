' Stand-in for the Microsoft Outlook interop library (Outlook is a host program and is not to be had).
' Mail folders are plain folders under the user's local application data, "Outlook" (or the folder
' that the environment variable OUTLOOK_FOLDER names): Inbox, Outbox and Sent Items. Each mail item
' is a message file <id>.eml there: header lines (From, To, Subject, Date, X-Message-Class,
' Content-Type, one X-Attachment line for each attachment), a blank line, then the body; its
' attachments are copied into the folder <id> beside it. Display writes the item to Outbox, for the
' user to send; Send writes it to Outbox, for delivery, and with its SentOn to Sent Items. Inbox and
' Sent Items list the .eml files found there, such as replies dropped into Inbox.
' The sender's address is the first line of account.txt in that folder, or user@machine without it.
Imports System.Globalization

Namespace Microsoft.Office.Interop.Outlook

    Public Enum OlItemType
        olMailItem = 0
    End Enum

    Public Enum OlDefaultFolders
        olFolderSentMail = 5
        olFolderInbox = 6
    End Enum

    Public Enum OlBodyFormat
        olFormatPlain = 1
        olFormatHTML = 2
    End Enum

    Public Class Application
        Private ReadOnly _session As New _NameSpace

        Public Function CreateItem(ByVal ItemType As OlItemType) As Object
            Return New MailItem With {.Session = _session}
        End Function

        Public Function GetNamespace(ByVal Type As String) As _NameSpace
            Return _session
        End Function
    End Class

    Public Class _NameSpace
        Friend ReadOnly Root As String = If(Environment.GetEnvironmentVariable("OUTLOOK_FOLDER"),
            Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Outlook"))

        Public Sub New()
            For Each name As String In {"Inbox", "Outbox", "Sent Items"}
                FolderPath(name)
            Next
        End Sub

        Public Sub Logon(Optional ByVal Profile As Object = Nothing, Optional ByVal Password As Object = Nothing, Optional ByVal ShowDialog As Object = Nothing, Optional ByVal NewSession As Object = Nothing)
        End Sub

        Public Function GetDefaultFolder(ByVal FolderType As OlDefaultFolders) As MAPIFolder
            Dim folder As New MAPIFolder
            Dim folderDirectory As String = FolderPath(If(FolderType = OlDefaultFolders.olFolderInbox, "Inbox", "Sent Items"))
            For Each mailFile As String In Directory.GetFiles(folderDirectory, "*.eml").OrderBy(Function(fileName) File.GetLastWriteTimeUtc(fileName))
                folder.Items.List.Add(MailItem.Load(mailFile, Me))
            Next
            Return folder
        End Function

        Public ReadOnly Property CurrentUser As Recipient
            Get
                Dim account As String = Path.Combine(Root, "account.txt")
                Return New Recipient(If(File.Exists(account), File.ReadAllLines(account).FirstOrDefault(), Environment.UserName & "@" & Environment.MachineName))
            End Get
        End Property

        Friend Function FolderPath(ByVal name As String) As String
            Return Directory.CreateDirectory(Path.Combine(Root, name)).FullName
        End Function
    End Class

    Public Class MAPIFolder
        Public ReadOnly Property Items As New Items
    End Class

    Public Class Items
        Friend ReadOnly List As New List(Of Object)

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As Object
            Get
                Return List(CInt(Index) - 1)
            End Get
        End Property
    End Class

    Public Class _MailItem
        Private ReadOnly _id As String = Guid.NewGuid().ToString()
        Private ReadOnly _files As New List(Of String)
        Public Property Session As _NameSpace
        Public Property [To] As String = ""
        Public Property Subject As String = ""
        Public Property Body As String = ""
        Public Property HTMLBody As String = ""
        Public Property BodyFormat As OlBodyFormat = OlBodyFormat.olFormatPlain
        Public Property MessageClass As String = "IPM.Note"
        Public Property SentOn As Date
        Public Property SenderEmailAddress As String = ""
        Public ReadOnly Property Attachments As New Attachments

        Public ReadOnly Property SenderEmailType As String
            Get
                Return "SMTP"
            End Get
        End Property

        ''' <summary>One recipient for each address in To (separated by ; or ,).</summary>
        Public ReadOnly Property Recipients As Recipients
            Get
                Dim recipientList As New Recipients
                For Each address As String In [To].Split({";"c, ","c}, StringSplitOptions.RemoveEmptyEntries)
                    recipientList.List.Add(New Recipient(address.Trim()))
                Next
                Return recipientList
            End Get
        End Property

        Public Sub Display(Optional ByVal Modal As Object = Nothing)
            Write("Outbox")
        End Sub

        Public Sub Send()
            SentOn = Now
            SenderEmailAddress = Session.CurrentUser.Address
            Write("Outbox")
            Write("Sent Items")
        End Sub

        ''' <summary>A new, unsaved reply to the sender.</summary>
        Public Function Reply() As MailItem
            Return New MailItem With {.Session = Session, .To = SenderEmailAddress, .Subject = "RE: " & Subject}
        End Function

        ''' <summary>Removes the item's files from its folders.</summary>
        Public Sub Delete()
            For Each mailFile As String In _files
                If File.Exists(mailFile) Then File.Delete(mailFile)
                If Directory.Exists(Path.ChangeExtension(mailFile, Nothing)) Then Directory.Delete(Path.ChangeExtension(mailFile, Nothing), True)
            Next
            _files.Clear()
        End Sub

        Private Sub Write(ByVal folder As String)
            Dim file As String = Path.Combine(Session.FolderPath(folder), _id & ".eml")
            Dim isHtml As Boolean = BodyFormat = OlBodyFormat.olFormatHTML
            Dim text As New Text.StringBuilder
            text.AppendLine("From: " & If(SenderEmailAddress = "", Session.CurrentUser.Address, SenderEmailAddress))
            text.AppendLine("To: " & [To]).AppendLine("Subject: " & Subject)
            If SentOn <> Nothing Then text.AppendLine("Date: " & SentOn.ToUniversalTime().ToString("r"))
            text.AppendLine("X-Message-Class: " & MessageClass)
            text.AppendLine("Content-Type: " & If(isHtml, "text/html", "text/plain") & "; charset=utf-8")
            If Attachments.List.Count > 0 Then
                Dim attachmentDirectory As String = Directory.CreateDirectory(Path.ChangeExtension(file, Nothing)).FullName
                For Each attachment As String In Attachments.List
                    IO.File.Copy(attachment, Path.Combine(attachmentDirectory, Path.GetFileName(attachment)), True)
                    text.AppendLine("X-Attachment: " & Path.GetFileName(attachment))
                Next
            End If
            text.AppendLine().Append(If(isHtml, HTMLBody, Body))
            IO.File.WriteAllText(file, text.ToString())
            If Not _files.Contains(file) Then _files.Add(file)
        End Sub

        Friend Shared Function Load(ByVal file As String, ByVal session As _NameSpace) As MailItem
            Dim item As New MailItem With {.Session = session}
            item._files.Add(file)
            Dim lines() As String = IO.File.ReadAllLines(file)
            Dim lineIndex As Integer = 0
            Do While lineIndex < lines.Length AndAlso lines(lineIndex) <> ""
                Dim colonAt As Integer = lines(lineIndex).IndexOf(":"c)
                Dim value As String = If(colonAt < 0, "", lines(lineIndex).Substring(colonAt + 1).Trim())
                Select Case If(colonAt < 0, "", lines(lineIndex).Substring(0, colonAt).ToLowerInvariant())
                    Case "from"
                        item.SenderEmailAddress = If(value.Contains("<"), value.Split("<"c, ">"c)(1), value)
                    Case "to"
                        item.To = value
                    Case "subject"
                        item.Subject = value
                    Case "date"
                        item.SentOn = Date.Parse(value, CultureInfo.InvariantCulture)
                    Case "x-message-class"
                        item.MessageClass = value
                    Case "content-type"
                        If value.StartsWith("text/html") Then item.BodyFormat = OlBodyFormat.olFormatHTML
                    Case "x-attachment"
                        item.Attachments.List.Add(Path.Combine(Path.ChangeExtension(file, Nothing), value))
                End Select
                lineIndex += 1
            Loop
            Dim body As String = String.Join(vbCrLf, lines.Skip(lineIndex + 1))
            If item.BodyFormat = OlBodyFormat.olFormatHTML Then item.HTMLBody = body Else item.Body = body
            Return item
        End Function
    End Class

    Public Class MailItem
        Inherits _MailItem
    End Class

    Public Class Attachments
        Friend ReadOnly List As New List(Of String)

        ''' <summary>Attaches the file Source; it is copied when the item is written.</summary>
        Public Sub Add(ByVal Source As Object, Optional ByVal Type As Object = Nothing, Optional ByVal Position As Object = Nothing, Optional ByVal DisplayName As Object = Nothing)
            List.Add(CStr(Source))
        End Sub
    End Class

    Public Class Recipients
        Friend ReadOnly List As New List(Of Recipient)

        Default Public ReadOnly Property Item(ByVal Index As Object) As Recipient
            Get
                Return List(CInt(Index) - 1)
            End Get
        End Property
    End Class

    ''' <summary>An address entry; the stand-in's recipients are plain SMTP addresses, each its own entry.</summary>
    Public Class AddressEntry
        Public ReadOnly Property Address As String

        Public Sub New(ByVal address As String)
            Me.Address = address
        End Sub

        Public ReadOnly Property Type As String
            Get
                Return "SMTP"
            End Get
        End Property

        ''' <summary>No Exchange server stands behind the stand-in: Nothing, as for any SMTP entry.</summary>
        Public Function GetExchangeUser() As ExchangeUser
            Return Nothing
        End Function
    End Class

    Public Class Recipient
        Inherits AddressEntry

        Public Sub New(ByVal address As String)
            MyBase.New(address)
        End Sub

        Public ReadOnly Property AddressEntry As AddressEntry
            Get
                Return Me
            End Get
        End Property
    End Class

    Public Class ExchangeUser
        Public ReadOnly Property PrimarySmtpAddress As String
    End Class

End Namespace
