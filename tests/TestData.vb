Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Points the add-in's data folder at a new temporary folder, as a fresh user has it.</summary>
Public Module TestData

    ''' <summary>
    ''' Machine-wide folder under CommonApplicationData, which UseNewDataFolder does not redirect or
    ''' reset.
    ''' </summary>
    Public ReadOnly ConfigsFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "DRAVEVIOEmailMissAddin", "Configs")
    ''' <summary>
    ''' Current-user registry key of the add-in's registration, which UseNewDataFolder deletes.
    ''' </summary>
    Public Const AddinKey As String = "Software\Microsoft\Office\Outlook\AddIns\OutlookNoMissAddin.RibbonAddin"

    Public Function UseNewDataFolder() As String
        ' The "N" format gives 32 hex digits without hyphens, so each call names a distinct
        ' folder; the folder itself is not created here.
        Dim folder = Path.Combine(Path.GetTempPath(), "nomiss-test-" & Guid.NewGuid().ToString("N"))
        Globle.DataFolder = folder
        Globle.OutlookTemplateFolder = Path.Combine(folder, "OutLookTemplate")
        Globle.MailCheckSettingXml = Path.Combine(folder, "MailCheckerSetting.xml")
        ' Discards rules an earlier test left in the shared Globle state; that shared state is why
        ' test parallelization is disabled.
        Globle.mailRules = Nothing
        ' Passing False means no error is raised when the key is already absent.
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

Public Module Mails

    ''' <summary>A received mail with its sender and recipients given as "Name &lt;address&gt;".</summary>
    Public Function Received(host As NetOffice.OutlookApi.Application, senderName As String, senderAddress As String, ParamArray recipients As String()) As NetOffice.OutlookApi.MailItem
        Dim mail = DirectCast(host.CreateItem(NetOffice.OutlookApi.Enums.OlItemType.olMailItem), NetOffice.OutlookApi.MailItem)
        mail.SenderName = senderName
        mail.SenderEmailAddress = senderAddress
        ' Addresses starting with "/o=" count as Exchange senders, all others as SMTP.
        mail.SenderEmailType = If(senderAddress.StartsWith("/o="), "EX", "SMTP")
        For Each r In recipients
            Dim parts = r.Split("<"c)
            Dim recipient = mail.Recipients.Add(parts(1).TrimEnd(">"c))
            recipient.Resolve()
            recipient.Name = parts(0).Trim()
        Next
        Return mail
    End Function

    Public Function Contacts(host As NetOffice.OutlookApi.Application) As List(Of NetOffice.OutlookApi.ContactItem)
        Return host.Session.GetDefaultFolder(NetOffice.OutlookApi.Enums.OlDefaultFolders.olFolderContacts).Items.Cast(Of NetOffice.OutlookApi.ContactItem)().ToList()
    End Function

    ''' <summary>A text of the add-in's resources.</summary>
    Public Function Resource(name As String) As String
        ' GetString returns Nothing when no resource has that name.
        Return New Resources.ResourceManager("OutlookNoMissAddin.Resources", GetType(Addin).Assembly).GetString(name)
    End Function

End Module
