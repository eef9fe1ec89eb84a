''' <summary>
''' The "Detail 2" page of the email log forms for a compliance entry recorded by hand: where
''' (SentEmail.aWhere) and when (SentEmail.aWhen) the policies were explained, and the notes
''' (SentEmail.Notes). The log forms fill the labels and the notes box themselves.
''' </summary>
Public Class ComplianceDetail2

End Class
