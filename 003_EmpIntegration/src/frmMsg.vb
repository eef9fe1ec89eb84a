''' <summary>
''' The progress message that Form1 and Form2 show through its default instance while they copy
''' (lblMsg holds the current step).
''' </summary>
Public Class frmMsg

End Class
