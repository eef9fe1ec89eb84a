Imports System.IO
Imports System.Security.Cryptography

''' <summary>
''' Shared encryption settings and operations: set EncryptionAlgorithm, Key and Encoding, run one
''' operation, then Clear. Cipher text is written as hex text: the 16-byte initialisation vector,
''' then the Rijndael cipher text (128-bit blocks, PKCS7 padding) under the SHA-256 hash of Key.
''' </summary>
Public Class Crypto

	Public Enum Algorithm
		Rijndael
	End Enum

	Public Enum EncodingType
		HEX
	End Enum

	Public Shared Property EncryptionAlgorithm As Algorithm = Algorithm.Rijndael
	Public Shared Property Key As String
	Public Shared Property Encoding As EncodingType = EncodingType.HEX
	''' <summary>
	''' The result of EncryptString.
	''' </summary>
	Public Shared Property Content As String

	Public Shared Function EncryptString(ByVal text As String) As Boolean
		Try
			Content = ToHex(Transform(System.Text.Encoding.UTF8.GetBytes(text), True))
			Return True
		Catch ex As Exception
			Return False
		End Try
	End Function

	Public Shared Function EncryptFile(ByVal SourceFilePath As String, ByVal TargetFilePath As String) As Boolean
		Try
			File.WriteAllText(TargetFilePath, ToHex(Transform(File.ReadAllBytes(SourceFilePath), True)))
			Return True
		Catch ex As Exception
			Return False
		End Try
	End Function

	Public Shared Function DecryptFile(ByVal SourceFilePath As String, ByVal TargetFilePath As String) As Boolean
		Try
			File.WriteAllBytes(TargetFilePath, Transform(FromHex(File.ReadAllText(SourceFilePath).Trim), False))
			Return True
		Catch ex As Exception
			Return False
		End Try
	End Function

	Public Shared Sub Clear()
		Key = Nothing
		Content = Nothing
	End Sub

	''' <summary>
	''' Encrypting puts a fresh IV in front of the cipher text; decrypting takes it from there.
	''' </summary>
	Private Shared Function Transform(ByVal data() As Byte, ByVal encrypt As Boolean) As Byte()
		Using rij As New RijndaelManaged, sha As SHA256 = SHA256.Create()
			rij.Key = sha.ComputeHash(System.Text.Encoding.UTF8.GetBytes(Key))
			If encrypt Then
				rij.GenerateIV()
				Dim cipher() As Byte = rij.CreateEncryptor().TransformFinalBlock(data, 0, data.Length)
				Return rij.IV.Concat(cipher).ToArray()
			End If
			rij.IV = data.Take(16).ToArray()
			Return rij.CreateDecryptor().TransformFinalBlock(data, 16, data.Length - 16)
		End Using
	End Function

	Private Shared Function ToHex(ByVal data() As Byte) As String
		Return BitConverter.ToString(data).Replace("-", "")
	End Function

	Private Shared Function FromHex(ByVal text As String) As Byte()
		Dim data(text.Length \ 2 - 1) As Byte
		For i As Integer = 0 To data.Length - 1
			data(i) = Convert.ToByte(text.Substring(i * 2, 2), 16)
		Next
		Return data
	End Function

End Class
