' Asks a web endpoint whether a newer build of the product exists and, when an update is to be
' run, hands the work to a separate restarter program. UpdateExists sends the product title and
' versions as a query string and reads a YES/NO style reply. ExecuteUpdate writes an
' appSettings-style XML file into the shared product data folder, starts the restarter beside the
' program's executable, and then raises endall. Separately, the SetUpdateCheckDate overloads stamp
' the current date into the encrypted product settings file.
Imports System.Net
Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.Windows.Forms

Public Class clsOnlineUpdateClient
    ' The update addresses are the UpdateURL and FileUpdateURL settings of this program's .config
    ' file, which point at this machine; the fixed addresses stand only for a missing setting.
    Private Shared ReadOnly UpdateURL As String = AppSetting("UpdateURL", "http://updates.example/ProductUpdate/Update.asp")
    Private Shared ReadOnly FileUpdateURL As String = AppSetting("FileUpdateURL", "http://updates.example/ProductUpdate/FileUpdates")
    ''' <summary>
    ''' Raised as the last step of ExecuteUpdate, after the restarter process has been started.
    ''' </summary>
    Public Event endall()
    Private wClient As System.Net.WebClient
    ''' <summary>
    ''' Trimmed text of the server's reply from the most recent UpdateExists call.
    ''' </summary>
    Private t As String
    ''' <summary>
    ''' Returns True only when the trimmed ASCII reply equals YES, ignoring case; any other reply,
    ''' or any exception such as an unreachable server, gives False. '&amp;' in the title becomes
    ''' '*' so the title cannot split the query, e.g. "A&amp;B", "2", "1.0" gives
    ''' ?ProdTitle=A*B&amp;VersionCode=2&amp;AssemVersion=1.0.
    ''' </summary>
    Public Function UpdateExists(ByVal ProdTitle As String, ByVal VersionCode As String, ByVal AssemVersion As String) As Boolean
        Try
            Dim FetchedResultBytes() As Byte
            Dim TmpUpdateURL As String = UpdateURL

            wClient = New System.Net.WebClient()
            FetchedResultBytes = wClient.DownloadData(TmpUpdateURL + "?ProdTitle=" + ProdTitle.Replace("&", "*") + "&VersionCode=" + VersionCode + "&AssemVersion=" + AssemVersion)
            t = Trim(System.Text.Encoding.ASCII.GetString(FetchedResultBytes))
            If t.ToUpper = "YES" Then
                Return True
            Else : Return False
            End If
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' The installer address written into the XML is FileUpdateURL, a slash, then name_version.msi,
    ''' e.g. AssemblyName "PM" and version "1.2" end in "/PM_1.2.msi". StartExe is the assembly name
    ''' plus ".exe".
    ''' </summary>
    Public Sub ExecuteUpdate(ByVal AssemblyName As String, ByVal AssemblyVersion As String)
        Dim RestartInst As String
        Dim StartupExe As String = AssemblyName + ".exe"

        ' Any earlier copy is removed so the XML is rebuilt from scratch on every call.
        If File.Exists(Path.Combine(CommonAppDataProductDir, "ClientUpdater.xml")) = True Then
            File.Delete(Path.Combine(CommonAppDataProductDir, "ClientUpdater.xml"))
        End If
        Dim sw As New StreamWriter(Path.Combine(CommonAppDataProductDir, "ClientUpdater.xml"), False)
        sw.WriteLine("<?xml version=" + Chr(34) + "1.0" + Chr(34) + " encoding=" + Chr(34) + "utf-8" + Chr(34) + " ?>")
        sw.WriteLine("<configuration>")
        sw.WriteLine(vbTab + "<appSettings>")
        sw.WriteLine(vbTab + vbTab + "<add key=" + Chr(34) + "Update" + Chr(34) + " value=" + Chr(34) + "1" + Chr(34) + " />")
        sw.WriteLine(vbTab + vbTab + "<add key=" + Chr(34) + "ProcessName" + Chr(34) + " value=" + Chr(34) + AssemblyName + Chr(34) + " />")
        sw.WriteLine(vbTab + vbTab + "<add key=" + Chr(34) + "WaitParentToExit" + Chr(34) + " value=" + Chr(34) + "1" + Chr(34) + " />")
        sw.WriteLine(vbTab + vbTab + "<add key=" + Chr(34) + "KillParentAfterWait" + Chr(34) + " value=" + Chr(34) + "1" + Chr(34) + " />")
        sw.WriteLine(vbTab + vbTab + "<add key=" + Chr(34) + "UpdateURL" + Chr(34) + " value=" + Chr(34) + FileUpdateURL + "/" + AssemblyName + "_" + AssemblyVersion + ".msi" + Chr(34) + " />")
        sw.WriteLine(vbTab + vbTab + "<add key=" + Chr(34) + "BasePath" + Chr(34) + " value=" + Chr(34) + Path.GetDirectoryName(Application.ExecutablePath) + Chr(34) + " />")
        sw.WriteLine(vbTab + vbTab + "<add key=" + Chr(34) + "StartExe" + Chr(34) + " value=" + Chr(34) + StartupExe + Chr(34) + " />")
        sw.WriteLine(vbTab + vbTab + "<add key=" + Chr(34) + "KillParentAfterWait" + Chr(34) + " value=" + Chr(34) + "1" + Chr(34) + " />")
        sw.WriteLine(vbTab + "</appSettings>")
        sw.WriteLine("</configuration>")
        sw.Flush()
        sw.Close()
        System.Threading.Thread.Sleep(1000)
        ' Arguments are space-separated, so spaces inside each part become underscores to keep it
        ' one argument, e.g. a company name "My Co" is passed as "My_Co".
        RestartInst = "CommonApplicationData " + CommonAppDataCompanyName.Replace(" ", "_") + " " + CommonAppDataProductName.Replace(" ", "_") + " " + StartupExe.Replace(" ", "_")
        Process.Start(Path.GetDirectoryName(Application.ExecutablePath) + "\RestarterPM.exe", RestartInst)
        RaiseEvent endall()
    End Sub

    ''' <summary>
    ''' Works on a decrypted copy with a GUID name in the decrypted-files folder, writes day, month
    ''' and year as separate keys, encrypts the copy back over the original, then deletes the copy.
    ''' Every failure, including a failed decrypt or encrypt, is swallowed without notice.
    ''' </summary>
    Private Sub SetUpdateCheckDate()
        Try
            If File.Exists(Application.StartupPath + "\" + PSettingsINIFileName) Then
                Dim TmpFile As String = Guid.NewGuid.ToString()
                If clsCommonMod.DecryptFile(Application.StartupPath + "\" + PSettingsINIFileName, Decrypted_FileDir + "\" + TmpFile + ".ini") = False Then Throw New Exception("File Decryption failed!")
                INIAcc.INIWrite(Decrypted_FileDir + "\" + TmpFile + ".ini", "Update Info", "Update Check Day", CStr(System.DateTime.Now.Day))
                INIAcc.INIWrite(Decrypted_FileDir + "\" + TmpFile + ".ini", "Update Info", "Update Check Month", CStr(System.DateTime.Now.Month))
                INIAcc.INIWrite(Decrypted_FileDir + "\" + TmpFile + ".ini", "Update Info", "Update Check Year", CStr(System.DateTime.Now.Year))
                If clsCommonMod.EncryptFile(Decrypted_FileDir + "\" + TmpFile + ".ini", Application.StartupPath + "\" + PSettingsINIFileName) = False Then Throw New Exception("File Encryption failed!")
                If File.Exists(Decrypted_FileDir + "\" + TmpFile + ".ini") Then Kill(Decrypted_FileDir + "\" + TmpFile + ".ini")
            End If
        Catch ex As Exception
            ' CATCH VOID!
        End Try
    End Sub
    ''' <summary>
    ''' Writes through the activation object's settings, and only when DecryptPSINI reports success;
    ''' otherwise nothing changes. Errors are shown in a message box rather than passed on.
    ''' </summary>
    Public Sub SetUpdateCheckDate(ByVal ActivationInst As BRADANOR_Product_Activation.clsActivation)
        Try
            If ActivationInst.PSettingsINI.DecryptPSINI() = True Then
                ActivationInst.PSettingsINI.UpdateCheckDate = Date.Now
                ActivationInst.PSettingsINI.EncryptPSINI(True)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SetUpdateCheckDate", MessageBoxButtons.OK, _
                System.Windows.Forms.MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
End Class
