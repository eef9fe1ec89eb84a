Imports System.IO

''' <summary>
''' The program's globals, its shared enums and its start. The product names, folders and file
''' names are set where they are declared, so they hold before anything reads them; the rest are
''' filled while the program runs.
''' </summary>
Module Module1

#Region " Enums "

    ''' <summary>
    ''' Node types of the policy tree, compared by name with the NodeType column.
    ''' </summary>
    Public Enum EnumNodeType
        Handbook
        Group
        Policy
    End Enum

    ''' <summary>
    ''' Node types of the employee tree, compared by name with the NodeType column.
    ''' </summary>
    Public Enum EnumEmpNodeType
        Group
        Employee
    End Enum

    Public Enum ProductType
        PM
    End Enum

    ''' <summary>
    ''' Excel2007 is the same value as VersionExcel2007OrLater.
    ''' </summary>
    Public Enum XlVersionStatus
        NoExcel = 0
        VersionBeforeExcel2000 = 1
        VersionExcel2007OrLater = 3
        Excel2007 = 3
    End Enum

    Public Enum OutlookVersions
        Not_Installed = 0
        Outlook2007 = 12
    End Enum

#End Region

#Region " Product "

    Public gbProdType As ProductType = ProductType.PM

    ''' <summary>
    ''' Handbook file extension. The PM Template folder beside the program holds the blank and
    ''' sample handbooks; the start copies them to the shared PM Template folder.
    ''' </summary>
    Public ProdFileExt As String = ".pm"
    Public gbBlankTemplateFileName As String = "Empty Manual" & ProdFileExt
    Public gbSampleTemplateFileName As String = "Sample Manual" & ProdFileExt
    Public gbEmptyManualFileName As String = "Empty Manual" & ProdFileExt
    Public gbSampleManualFileName As String = "Sample Manual" & ProdFileExt

    ''' <summary>
    ''' Under the Icons and Splash Screen folders beside the program.
    ''' </summary>
    Public ProdMainIconFName As String = "PM.ico"
    Public ProdSplashFName As String = "PMSplash.png"
    Public ProdHelpFile As String = "PMHelp.chm"
    Public ProdQGuide As String = "PMQuickGuide.pdf"

    ''' <summary>
    ''' The encrypted user settings and product settings INIs, shipped beside the program and copied
    ''' to CommonAppDataProductDir.
    ''' </summary>
    Public SettingsINIFileName As String = "Settings.ini"
    Public PSettingsINIFileName As String = "PSettings.ini"

    Public IsDemoVersion As Boolean

#End Region

#Region " Folders and files "

    Public CommonAppDataCompanyName As String = "BRADANOR"
    Public CommonAppDataProductName As String = "Policies Manual"
    Public CommonAppDataCompanyDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), CommonAppDataCompanyName)
    Public CommonAppDataProductDir As String = Path.Combine(CommonAppDataCompanyDir, CommonAppDataProductName)

    ''' <summary>
    ''' Where the encrypted INIs are decrypted for a moment.
    ''' </summary>
    Public Decrypted_FileDir As String = My.Computer.FileSystem.SpecialDirectories.Temp

    ''' <summary>
    ''' The compiled handbook that is attached to e-mails, written as RTF.
    ''' </summary>
    Public CompiledPoliciesPath As String = Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "Compiled Policies.rtf")
    Public EmailContentHtmFilePath As String

#End Region

#Region " Office "

    ''' <summary>
    ''' The Office the program is built against: the 2007 and later interop.
    ''' </summary>
    Public excelVersion As XlVersionStatus = XlVersionStatus.VersionExcel2007OrLater
    Public wordVersion As Integer = 12
    Public outlookVersion As OutlookVersions = OutlookVersions.Outlook2007

#End Region

#Region " Shared state "

    ''' <summary>
    ''' Screen DPI, measured by MainForm's constructor.
    ''' </summary>
    Public GCurDpi As Integer = 96
    ''' <summary>
    ''' Editor margins in pixels, as TernWin sets them.
    ''' </summary>
    Public LeftMarginPixels As Integer = 70
    Public RightMarginPixels As Integer = 70

    Public INIAcc As New INIAccess
    Public GlobalINIInst As clsGlobalINI
    Public BradanorCommData As BradanorCommonData

    Public GINICompanyDetailsDtTable As DataTable
    Public GINIConsultantDetailsDtTable As DataTable
    Public PMClientDetailsDtTable As DataTable

#End Region

    ''' <summary>
    ''' The value of the key among the appSettings of this program's .config file, or fixedValue
    ''' where the key is missing. The file is found from this assembly's path, not from the running
    ''' process, so the same settings hold wherever PMDotNET's code runs.
    ''' </summary>
    Friend Function AppSetting(ByVal key As String, ByVal fixedValue As String) As String
        Dim setting As System.Configuration.KeyValueConfigurationElement = System.Configuration.ConfigurationManager.OpenExeConfiguration(GetType(Module1).Assembly.Location).AppSettings.Settings(key)
        Return If(setting IsNot Nothing, setting.Value, fixedValue)
    End Function

    ''' <summary>
    ''' A second copy brings the running one to the front and ends. Otherwise the main form is
    ''' built first, because the splash reads its activation object, and the splash runs the
    ''' message loop: it shows the main form, and closing the main form closes the splash.
    ''' </summary>
    Public Sub Main(ByVal args() As String)
        Dim runningInstance As Process = Win32Helper.GetRunningInstance(My.Application.Info.AssemblyName)
        If runningInstance IsNot Nothing Then
            Win32Helper.ShowWindow(runningInstance.MainWindowHandle, 9) ' SW_RESTORE
            Win32Helper.SetForegroundWindow(runningInstance.MainWindowHandle)
            Exit Sub
        End If

        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        Dim mForm As New MainForm(PSettingsINIFileName)
        Dim splash As New SplashScreen
        splash.MForm = mForm
        ' A handbook named on the command line
        If args.Length > 0 Then splash.FilePathArg = args(0)

        Application.Run(splash)
    End Sub

End Module
