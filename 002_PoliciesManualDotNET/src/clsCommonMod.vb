Imports System.Data.SqlClient
Imports System.Text
Imports System.Security.Cryptography
Public Class clsCommonMod

#Region "Methods"
	''' <summary>
	''' Sets the shared Crypto settings (Rijndael, the key held here, hex encoding), decrypts
	''' SourceFilePath into TargetFilePath, calls Clear and returns Crypto's success flag. Keep
	''' these settings identical to EncryptFile's.
	''' </summary>
	Public Shared Function DecryptFile(ByVal SourceFilePath As String, ByVal TargetFilePath As String) As Boolean
		Dim localed_ED_Algorithm As Crypto.Algorithm = Crypto.Algorithm.Rijndael
		Dim localed_ED_Key As String = "YOUR_FILE_ENCRYPTION_KEY"
		' Crypto is configured through shared properties, so all three settings are written on
		' every call before the operation runs.
		Crypto.EncryptionAlgorithm = localed_ED_Algorithm
		Crypto.Key = localed_ED_Key
		Crypto.Encoding = Crypto.EncodingType.HEX
		Dim blReturn As Boolean = Crypto.DecryptFile(SourceFilePath, TargetFilePath)
		Crypto.Clear()
		Return blReturn
	End Function

	''' <summary>
	''' Mirrors DecryptFile with the same settings and the same Clear afterwards, and returns
	''' Crypto's result.
	''' </summary>
	Public Shared Function EncryptFile(ByVal SourceFilePath As String, ByVal TargetFilePath As String) As Boolean
		Dim localed_ED_Algorithm As Crypto.Algorithm = Crypto.Algorithm.Rijndael
		Dim localed_ED_Key As String = "YOUR_FILE_ENCRYPTION_KEY"
		Crypto.EncryptionAlgorithm = localed_ED_Algorithm
		Crypto.Key = localed_ED_Key
		Crypto.Encoding = Crypto.EncodingType.HEX
		Dim blReturn As Boolean = Crypto.EncryptFile(SourceFilePath, TargetFilePath)
		Crypto.Clear()
		Return blReturn
	End Function

	''' <summary>
	''' Returns counter tab characters, so 3 gives three tabs. Zero or a negative count skips the
	''' loop and returns String.Empty.
	''' </summary>
	Public Shared Function AddvbTab(ByVal counter As Integer) As String
		AddvbTab = String.Empty
		For i As Integer = 0 To counter - 1
			AddvbTab &= vbTab
		Next
	End Function

#End Region

End Class
