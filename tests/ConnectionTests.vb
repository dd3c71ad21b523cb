Imports System.Reflection
Imports Microsoft.Win32
Imports NetOffice.OutlookApi

Public Class ConnectionTests

    <Fact>
    Public Sub OnConnectionInstallsDataAndAttachesBothHandlers()
        Dim folder = UseNewDataFolder()
        Dim host As New Application()
        Dim custom As Array = New Object() {}

        Dim addin As New Addin()
        addin.OnConnection(host, Extensibility.ext_ConnectMode.ext_cm_Startup, Nothing, custom)

        Assert.True(Directory.Exists(folder))
        Assert.Equal(File.ReadAllText(Path.Combine(ConfigsFolder, "CheckSetting.xml")), File.ReadAllText(Globle.MailCheckSettingXml))
        Assert.True(File.Exists(Path.Combine(Globle.OutlookTemplateFolder, "Projects", "Project kickoff.xml")))
        Using key = Registry.CurrentUser.OpenSubKey(AddinKey)
            Assert.Equal(3, CInt(key.GetValue("LoadBehavior")))
        End Using
        Assert.Equal("00000302", Globle.EnterpriseId)
        Dim inspectorHandlers = GetType(Inspectors).GetField("NewInspectorEventEvent", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(host.Inspectors)
        Dim sendHandlers = GetType(Application).GetField("_itemSend", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(host)
        Assert.NotNull(inspectorHandlers)
        Assert.NotNull(sendHandlers)
    End Sub

End Class
