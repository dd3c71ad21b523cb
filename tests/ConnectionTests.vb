Imports Microsoft.Win32
Imports NetOffice.OutlookApi
Imports NetOffice.OutlookApi.Enums

''' <summary>
''' Checks what connecting and disconnecting the add-in do to a fresh Outlook application.
''' OnConnection creates the data folder, copies the check settings, installs the templates, writes
''' LoadBehavior under the add-in key and sets the enterprise id. It also hooks two handlers, one
''' for opening an inspector and one for sending an item, and OnDisconnection unhooks both.
''' </summary>
Public Class ConnectionTests

    <Fact>
    Public Sub OnConnectionInstallsDataAndAttachesBothHandlers()
        Dim folder = UseNewDataFolder()
        Dim host As New Application()

        Dim addin = Connect(host)

        Assert.True(Directory.Exists(folder))
        ' The installed settings file must match the copy in the configs folder byte for byte as
        ' text.
        Assert.Equal(File.ReadAllText(Path.Combine(ConfigsFolder, "CheckSetting.xml")), File.ReadAllText(Globle.MailCheckSettingXml))
        Assert.True(File.Exists(Path.Combine(Globle.OutlookTemplateFolder, "Projects", "Project kickoff.xml")))
        Using key = Registry.CurrentUser.OpenSubKey(AddinKey)
            Assert.Equal(3, CInt(key.GetValue("LoadBehavior")))
        End Using
        Assert.Equal("00000302", Globle.EnterpriseId)
        ' Both handlers run into the hidden strings and say so.
        Using dialogs As New Dialogs()
            ' Opening an inspector and sending a mail each reach one handler, so exactly two boxes
            ' are expected.
            host.Inspectors.Open(host.CreateItem(OlItemType.olMailItem))
            host.SendItem(host.CreateItem(OlItemType.olMailItem))
            Assert.Equal(2, dialogs.Texts.Count)
            Assert.All(dialogs.Texts, Sub(t) Assert.Contains("string table is not part of this source", t))
        End Using
    End Sub

    <Fact>
    Public Sub OnDisconnectionReleasesOutlook()
        UseNewDataFolder()
        Dim host As New Application()
        Dim addin = Connect(host)

        ' The custom argument array is passed empty.
        addin.OnDisconnection(Extensibility.ext_DisconnectMode.ext_dm_HostShutdown, New Object() {})

        Using dialogs As New Dialogs()
            host.Inspectors.Open(host.CreateItem(OlItemType.olMailItem))
            ' After disconnecting, the send goes through with no box shown, which shows that
            ' neither handler is still attached.
            Assert.True(host.SendItem(host.CreateItem(OlItemType.olMailItem)))
            Assert.Empty(dialogs.Texts)
        End Using
    End Sub

End Class
