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

End Class
