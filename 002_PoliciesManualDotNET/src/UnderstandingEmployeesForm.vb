''' <summary>
''' Explains how employees are told of policies and how their agreement is tracked. It only shows
''' text, written in the user's own terms for policy and handbook.
''' </summary>
Public Class UnderstandingEmployeesForm

    ''' <summary>
    ''' The wording is built when the form loads, from whatever words Terminology holds at that
    ''' moment.
    ''' </summary>
    Private Sub UnderstandingEmployeesForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both terms are read once into locals, so every mention in the long text below uses the
        ' same words.
        Dim policy As String = Terminology.Policy
        Dim handbook As String = Terminology.Handbook

        ' Everything goes into one label: a double vbCrLf leaves a blank line between sections,
        ' and a single vbCrLf puts each section title on its own line. The titles and "Edit
        ' Employees" are fixed text and do not follow Terminology.
        Label1.Text = "Employee notification tells your employees about each new or changed " & policy & " of the " & handbook & _
            " and keeps a record of who has agreed to it." & vbCrLf & vbCrLf & _
            "Notification [Via Email]" & vbCrLf & _
            "Select what to send and the employees or groups to notify. What you select is compiled into one document" & _
            " and attached to an e-mail to those employees. Each e-mail carries a reference in its subject. An employee" & _
            " agrees by replying without changing the subject." & vbCrLf & vbCrLf & _
            "Notification [General]" & vbCrLf & _
            "Records a notification given in person, for example at a meeting: what was notified, to whom, where and" & _
            " when, notes, and whether they agreed." & vbCrLf & vbCrLf & _
            "View Agreement by Policies / by Employees" & vbCrLf & _
            "Shows, for each " & policy & " or each employee, who has been notified and who has agreed. Replies are read" & _
            " from the e-mail inbox, and a reminder can be sent to those who have not agreed yet." & vbCrLf & vbCrLf & _
            "Employees and groups are kept in the employee database (Edit Employees); an employee needs an e-mail" & _
            " address to be notified by e-mail. The text of the e-mail is set under Options, Email Body Text."
    End Sub

End Class
