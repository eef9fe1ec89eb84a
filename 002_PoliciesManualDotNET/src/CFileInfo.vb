Imports System.IO

Public Class CFileInfo

	''' <summary>
	''' True when the file cannot be opened for exclusive use, for example while another program
	''' holds it open.
	''' </summary>
	Public Shared Function FileInUse(ByVal filePath As String) As Boolean
		Try
			Using fs As New FileStream(filePath, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
			End Using
			Return False
		Catch ex As IOException
			Return True
		End Try
	End Function

	''' <summary>
	''' Waits, for at most five minutes, until a printer has written the file: it exists, is not in
	''' use, is not empty, and its size no longer changes between two checks half a second apart.
	''' </summary>
	Public Shared Sub WaitUntilWritten(ByVal filePath As String)
		Dim lastLength As Long = -1
		For check As Integer = 1 To 600
			Threading.Thread.Sleep(500)
			Application.DoEvents()
			If File.Exists(filePath) AndAlso Not FileInUse(filePath) Then
				Dim length As Long = New FileInfo(filePath).Length
				If length > 0 AndAlso length = lastLength Then Exit For
				lastLength = length
			End If
		Next
	End Sub

End Class
