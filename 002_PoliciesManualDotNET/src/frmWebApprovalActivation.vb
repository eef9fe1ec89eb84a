Imports System.IO
''' <summary>
''' Lets the user switch the WebApproval entry of the encrypted settings file on or off. Load checks
''' that the file exists and shows the current state read from the main form. OK decrypts the file
''' to a temporary copy, writes Yes or No under Application Info, encrypts the copy back to the
''' settings path and deletes the copy. MainForm must be set before Load.
''' </summary>
Public Class frmWebApprovalActivation
    Private _mainform As MainForm
    Public WriteOnly Property MainForm As MainForm
        Set(value As MainForm)
            _mainform = value
        End Set
    End Property

    Private Sub frmWebApprovalActivation_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        If Not File.Exists(Path.Combine(CommonAppDataProductDir, PSettingsINIFileName)) Then
            MsgBox("File " & SettingsINIFileName & " is missing.")
            ' With the file missing, OK stays disabled, so Button1_Click never runs and the
            ' checkbox keeps its default.
            Button1.Enabled = False
            Exit Sub
        End If
        cb1.Checked = _mainform.IsWebApprovalActivated()

    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim srandVar As String = ""
        ' A new GUID gives each decrypted copy its own file name in Decrypted_FileDir.
        srandVar = Guid.NewGuid.ToString
        If Not DecryptFile(Path.Combine(CommonAppDataProductDir, PSettingsINIFileName), Path.Combine(Decrypted_FileDir, srandVar & ".ini")) Then
            Throw New Exception("File Decryption failed!")
        End If
        INIAcc.INIWrite(Path.Combine(Decrypted_FileDir, srandVar & ".ini"), "Application Info", "WebApproval", CStr(IIf(cb1.Checked, "Yes", "No")))
        If Not EncryptFile(Path.Combine(Decrypted_FileDir, srandVar & ".ini"), Path.Combine(CommonAppDataProductDir, PSettingsINIFileName)) Then
            File.Delete(Path.Combine(Decrypted_FileDir, srandVar & ".ini"))
            Throw New Exception("File Encryption failed!")
        End If

        ' This is reached only after decryption and encryption both succeed, because either
        ' failure throws first.
        If File.Exists(Path.Combine(Decrypted_FileDir, srandVar & ".ini")) Then
            FileSystem.Kill(Path.Combine(Decrypted_FileDir, srandVar & ".ini"))
        End If
        Me.Close()
    End Sub
End Class
