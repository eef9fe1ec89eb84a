' Stand-in for the activation library's clsActivation, the product's licence check. It always
' refuses: CheckActivationStatus answers asNOTActivated and DblCheckActivationStatus reports a
' failure, whatever the settings say. The product information (title, edition, year version,
' last update check) comes from the product settings INI it is given, which is encrypted as the
' program's Crypto writes it: hex text of a 16-byte IV and the Rijndael cipher text under the
' SHA-256 hash of the key the program's clsCommonMod uses.

Imports System.Security.Cryptography
Imports System.Windows.Forms

Namespace BRADANOR_Product_Activation

    Public Class clsActivation

        Public Enum ProductEdition
            Demo = 0
            Basic = 1
            Professional = 2
            Consultant = 3
            ConsultantAuthor
            Pro
            Standard
            Starter
            Business
            Business_Premium
            Enterprise
            Gold
            Consult
            CPD
            Local
            PM_ANDS
            WithSharedEmployee
        End Enum

        Public Enum ActivationResultStatus
            asNOTActivated
            asActivationFinished
            asReActivationFinished
            SUCCESS
        End Enum

        Public Event DblCheckActStatusComplete(ByVal ActivationResult As ActivationResultStatus, ByVal rtnMsg As String)

        Private _myProdInfo As New ProdInfo
        Private _pSettingsINI As PSettingsINIFile
        Private _lastUpdateCheckDate As Date

        Public Sub New(ByVal commonAppDataProductDir As String, ByVal pSettingsINIFileName As String)
            _pSettingsINI = New PSettingsINIFile(Path.Combine(commonAppDataProductDir, pSettingsINIFileName))
        End Sub

        Public ReadOnly Property MyProdInfo() As ProdInfo
            Get
                Return _myProdInfo
            End Get
        End Property

        Public ReadOnly Property PSettingsINI() As PSettingsINIFile
            Get
                Return _pSettingsINI
            End Get
        End Property

        ''' <summary>
        ''' Nothing when no update check has been recorded.
        ''' </summary>
        Public ReadOnly Property LastUpdateCheckDate() As Date
            Get
                Return _lastUpdateCheckDate
            End Get
        End Property

        ''' <summary>
        ''' Reads [Product Info] (Product Title, Edition, Edition Code, Year Version) and
        ''' [Update Info] from the product settings INI. False when the INI cannot be decrypted or
        ''' names no known edition.
        ''' </summary>
        Public Function InitializeProductInfo(ByVal progLabel As Label) As Boolean
            progLabel.Text = " Reading product information..."
            progLabel.Refresh()

            If Not _pSettingsINI.DecryptPSINI() Then Return False
            Try
                Dim edition As ProductEdition
                If Not [Enum].TryParse(_pSettingsINI.ReadValue("Product Info", "Edition"), True, edition) Then Return False

                _myProdInfo.CurProdEdition = edition
                _myProdInfo.IsDemoVersion = (edition = ProductEdition.Demo)
                _myProdInfo.ProductTitle = _pSettingsINI.ReadValue("Product Info", "Product Title")
                _myProdInfo.EditionCode = _pSettingsINI.ReadValue("Product Info", "Edition Code")
                _myProdInfo.YearVersion = _pSettingsINI.ReadValue("Product Info", "Year Version")
                _lastUpdateCheckDate = _pSettingsINI.UpdateCheckDate
                Return True
            Finally
                _pSettingsINI.EncryptPSINI(False)
            End Try
        End Function

        ''' <summary>
        ''' The copy is never activated, whether asked at start-up or from the menu.
        ''' </summary>
        Public Function CheckActivationStatus(ByVal fromMenu As Boolean) As ActivationResultStatus
            Return ActivationResultStatus.asNOTActivated
        End Function

        Public Sub DblCheckActivationStatus()
            RaiseEvent DblCheckActStatusComplete(ActivationResultStatus.asNOTActivated, "This copy of " & _myProdInfo.ProductTitle & " is not activated.")
        End Sub

    End Class

    Public Class ProdInfo
        Public Property ProductTitle As String = String.Empty
        Public Property EditionCode As String = String.Empty
        Public Property CurProdEdition As clsActivation.ProductEdition
        Public Property YearVersion As String = String.Empty
        Public Property IsDemoVersion As Boolean
    End Class

    ''' <summary>
    ''' The encrypted product settings INI. DecryptPSINI writes a plain copy to
    ''' DecryptedINIFilePath; EncryptPSINI(True) writes UpdateCheckDate into it and encrypts it back,
    ''' and either call removes the plain copy.
    ''' </summary>
    Public Class PSettingsINIFile
        Private Const FileKey As String = "YOUR_FILE_ENCRYPTION_KEY"

        Private _encryptedINIFilePath As String
        Private _decryptedINIFilePath As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString & ".ini")
        Private _updateCheckDate As Date

        Public Sub New(ByVal encryptedINIFilePath As String)
            _encryptedINIFilePath = encryptedINIFilePath
        End Sub

        Public ReadOnly Property EncryptedINIFilePath() As String
            Get
                Return _encryptedINIFilePath
            End Get
        End Property

        Public ReadOnly Property DecryptedINIFilePath() As String
            Get
                Return _decryptedINIFilePath
            End Get
        End Property

        Public Property UpdateCheckDate() As Date
            Get
                Return _updateCheckDate
            End Get
            Set(ByVal value As Date)
                _updateCheckDate = value
            End Set
        End Property

        Public Function DecryptPSINI() As Boolean
            Try
                Dim data() As Byte = FromHex(File.ReadAllText(_encryptedINIFilePath).Trim)
                File.WriteAllBytes(_decryptedINIFilePath, Transform(data, False))
                Try
                    _updateCheckDate = New Date(CInt(ReadValue("Update Info", "Update Check Year")), CInt(ReadValue("Update Info", "Update Check Month")), CInt(ReadValue("Update Info", "Update Check Day")))
                Catch ex As Exception
                    _updateCheckDate = Nothing
                End Try
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Sub EncryptPSINI(ByVal saveChanges As Boolean)
            If Not File.Exists(_decryptedINIFilePath) Then Exit Sub
            If saveChanges Then
                WriteValue("Update Info", "Update Check Day", CStr(_updateCheckDate.Day))
                WriteValue("Update Info", "Update Check Month", CStr(_updateCheckDate.Month))
                WriteValue("Update Info", "Update Check Year", CStr(_updateCheckDate.Year))
                File.WriteAllText(_encryptedINIFilePath, ToHex(Transform(File.ReadAllBytes(_decryptedINIFilePath), True)))
            End If
            File.Delete(_decryptedINIFilePath)
        End Sub

        Friend Function ReadValue(ByVal section As String, ByVal key As String) As String
            Dim lines As List(Of String) = File.ReadAllLines(_decryptedINIFilePath).ToList()
            Dim i As Integer = FindKey(lines, section, key)
            If i < 0 Then Return String.Empty
            Return lines(i).Substring(lines(i).IndexOf("="c) + 1).Trim
        End Function

        Private Sub WriteValue(ByVal section As String, ByVal key As String, ByVal value As String)
            Dim lines As List(Of String) = File.ReadAllLines(_decryptedINIFilePath).ToList()
            Dim i As Integer = FindKey(lines, section, key)
            If i >= 0 Then
                lines(i) = key & "=" & value
            Else
                Dim s As Integer = lines.FindIndex(Function(l) String.Equals(l.Trim, "[" & section & "]", StringComparison.OrdinalIgnoreCase))
                If s < 0 Then
                    lines.Add("[" & section & "]")
                    s = lines.Count - 1
                End If
                lines.Insert(s + 1, key & "=" & value)
            End If
            File.WriteAllLines(_decryptedINIFilePath, lines)
        End Sub

        ''' <summary>
        ''' Index of the key's line within the section, or -1.
        ''' </summary>
        Private Function FindKey(ByVal lines As List(Of String), ByVal section As String, ByVal key As String) As Integer
            Dim inSection As Boolean = False
            For i As Integer = 0 To lines.Count - 1
                Dim t As String = lines(i).Trim
                If t.StartsWith("[") Then
                    inSection = String.Equals(t, "[" & section & "]", StringComparison.OrdinalIgnoreCase)
                ElseIf inSection AndAlso t.Contains("=") AndAlso String.Equals(t.Substring(0, t.IndexOf("="c)).Trim, key, StringComparison.OrdinalIgnoreCase) Then
                    Return i
                End If
            Next
            Return -1
        End Function

        Private Shared Function Transform(ByVal data() As Byte, ByVal encrypt As Boolean) As Byte()
            Using rij As New RijndaelManaged, sha As SHA256 = SHA256.Create()
                rij.Key = sha.ComputeHash(System.Text.Encoding.UTF8.GetBytes(FileKey))
                If encrypt Then
                    rij.GenerateIV()
                    Return rij.IV.Concat(rij.CreateEncryptor().TransformFinalBlock(data, 0, data.Length)).ToArray()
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

End Namespace
