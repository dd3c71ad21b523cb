Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Points the add-in's data folder at a new temporary folder, as a fresh user has it.</summary>
Public Module TestData

    Public ReadOnly ConfigsFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "DRAVEVIOEmailMissAddin", "Configs")
    Public Const AddinKey As String = "Software\Microsoft\Office\Outlook\AddIns\OutlookNoMissAddin.RibbonAddin"

    Public Function UseNewDataFolder() As String
        Dim folder = Path.Combine(Path.GetTempPath(), "nomiss-test-" & Guid.NewGuid().ToString("N"))
        Globle.DataFolder = folder
        Globle.OutlookTemplateFolder = Path.Combine(folder, "OutLookTemplate")
        Globle.MailCheckSettingXml = Path.Combine(folder, "MailCheckerSetting.xml")
        Globle.mailRules = Nothing
        Registry.CurrentUser.DeleteSubKeyTree(AddinKey, False)
        Return folder
    End Function

End Module

Public Module Host

    ''' <summary>Loads the add-in into the host as Outlook does.</summary>
    Public Function Connect(host As NetOffice.OutlookApi.Application) As Addin
        Dim addin As New Addin()
        addin.OnConnection(host, Extensibility.ext_ConnectMode.ext_cm_Startup, Nothing, New Object() {})
        Return addin
    End Function

End Module
