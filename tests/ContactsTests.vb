Imports NetOffice.OfficeApi
Imports NetOffice.OutlookApi

''' <summary>
''' Tests how the contact buttons turn mail addresses into Outlook contacts. Select_ puts mails into
''' the explorer selection before connecting. AddContact seeds a contact marked with the last name
''' "Existing". Dialogs answers the confirmation prompts in order. The resulting contacts are read
''' back through Contacts(host) and compared as address, first name and last name.
''' </summary>
Public Class ContactsTests

    ''' <summary>
    ''' The selection is filled before Connect so it is already there when the add-in reads it. The
    ''' data folder is also reset here, so callers do not do it themselves.
    ''' </summary>
    Private Shared Function Select_(host As Application, ParamArray mails As MailItem()) As Addin
        UseNewDataFolder()
        For Each m In mails
            host.ActiveExplorer().Selection.Add(m)
        Next
        Return Connect(host)
    End Function

    Private Shared Sub AddContact(host As Application, address As String)
        ' The fixed last name "Existing" lets the tests tell seeded contacts from the ones the
        ' add-in creates.
        Dim c = DirectCast(host.CreateItem(Enums.OlItemType.olContactItem), ContactItem)
        c.Email1Address = address
        c.LastName = "Existing"
        c.Save()
    End Sub

    <Fact>
    Public Sub SelectedMailsAddSendersAndRecipientsWithNamesSplit()
        Dim host As New Application()
        ' This user has first and last names in the directory, while Mike Brown has none, so his
        ' names must come from splitting the display name.
        host.Session.ExchangeUsers.Add(New ExchangeUser With {.Name = "Jiro Sato", .Address = "/o=ex/cn=jiro", .PrimarySmtpAddress = "jiro@example.com", .FirstName = "Jiro", .LastName = "Sato"})
        host.Session.ExchangeUsers.Add(New ExchangeUser With {.Name = "Mike Brown", .Address = "/o=ex/cn=mike", .PrimarySmtpAddress = "mike@b.example"})
        ' A contact whose address only contains a sender's is another person.
        AddContact(host, "xtaro@a.example")
        ' A sender no longer in the directory is passed over; the mails after it still count.
        Dim addin = Select_(host,
                            Received(host, "Taro Yamada", "taro@a.example", "山田 花子 <hanako@b.example>", "Yamada,Taro <yt@b.example>"),
                            Received(host, "鈴木　一郎", "ichiro@c.example"),
                            Received(host, "Gone", "/o=ex/cn=gone"),
                            Received(host, "Jiro Sato", "/o=ex/cn=jiro", "Mike Brown </o=ex/cn=mike>"))

        Using dialogs As New Dialogs()
            addin.OnAction(New RibbonControl(Buttons.RiboonAddinOfficeNN))
            ' Six is the number of new contacts: the seven expected below less the seeded one. The
            ' "Gone" sender adds nothing.
            Assert.Equal({String.Format(Resource("MailAddressAddedToContact"), 6)}, dialogs.Texts)
        End Using

        ' The order is seeded contact first, then each mail's sender followed by its recipients,
        ' mail by mail.
        Dim names = Contacts(host).Select(Function(c) String.Join("|", c.Email1Address, c.FirstName, c.LastName)).ToList()
        Assert.Equal({"xtaro@a.example||Existing", "taro@a.example|Taro|Yamada", "hanako@b.example|花子|山田", "yt@b.example|Yamada|Taro", "ichiro@c.example|一郎|鈴木", "jiro@example.com|Jiro|Sato", "mike@b.example|Mike|Brown"}, names)
    End Sub

    <Theory>
    <InlineData(DialogResult.Yes, 1)>
    <InlineData(DialogResult.No, 3)>
    Public Sub AnAddressInContactsIsMergedOrAddedAgainAndTheAnswerCanHoldForTheRest(answer As DialogResult, hanakoContacts As Integer)
        ' The seeded contact has the same address as both selected mails.
        Dim host As New Application()
        AddContact(host, "hanako@b.example")
        Dim addin = Select_(host, Received(host, "Hanako Suzuki", "hanako@b.example"), Received(host, "Hanako Suzuki", "hanako@b.example"))

        ' The first answer goes to the question about an address already in contacts. Yes goes to
        ' the follow-up notice, and OK goes to the closing summary.
        Using dialogs As New Dialogs(answer, DialogResult.Yes)
            addin.OnAction(New RibbonControl(Buttons.ContextMenuAddinOfficeNN))
            ' Three boxes means the second mail with the same address is not asked about again:
            ' the first answer holds for the rest.
            Assert.Equal(3, dialogs.Texts.Count)
            Assert.Equal(String.Format(Resource("ConfirmAddAddressInContect"), "hanako@b.example"), dialogs.Texts(0))
            Assert.Equal(Resource(If(answer = DialogResult.Yes, "ConfirmYesNotice", "ConfirmNoNotice")), dialogs.Texts(1))
        End Using

        ' With Yes both mails merge into the one seeded contact (1). With No each mail adds
        ' another contact (1 + 2 = 3).
        Assert.Equal(hanakoContacts, Contacts(host).Count)
        ' In both cases the last contact carries the sender's first name, so merging also fills in
        ' the seeded contact's name.
        Assert.Equal("Hanako", Contacts(host).Last().FirstName)
    End Sub

    <Fact>
    Public Sub CancelStopsWithoutSummary()
        Dim host As New Application()
        AddContact(host, "hanako@b.example")
        Dim addin = Select_(host, Received(host, "Hanako Suzuki", "hanako@b.example", "Taro Yamada <taro@a.example>"))

        ' Cancel on the first question ends the run. Only that box is shown, with no summary, and
        ' Taro, who comes after Hanako, is never added.
        Using dialogs As New Dialogs(DialogResult.Cancel)
            addin.OnAction(New RibbonControl(Buttons.RiboonAddinOfficeNN))
            Assert.Single(dialogs.Texts)
        End Using
        ' The seeded contact stays the only one and keeps its last name.
        Assert.Equal("Existing", Contacts(host).Single().LastName)
    End Sub

    <Fact>
    Public Sub MoreThanTenSelectedMailsAreRefused()
        Dim host As New Application()
        ' Eleven mails is one more than the limit of ten.
        Dim addin = Select_(host, Enumerable.Range(1, 11).Select(Function(i) Received(host, "Sender " & i, "s" & i & "@a.example")).ToArray())

        Using dialogs As New Dialogs()
            addin.OnAction(New RibbonControl(Buttons.RiboonAddinOfficeNN))
            Assert.Equal({Resource("AddInMailCountLimit")}, dialogs.Texts)
        End Using
        ' The refusal comes before anything is written, so there are no contacts at all.
        Assert.Empty(Contacts(host))
    End Sub

    <Fact>
    Public Sub ButtonMakeContactsAddsTheOpenMailsAddresses()
        Dim host As New Application()
        host.Session.ExchangeUsers.Add(New ExchangeUser With {.Name = "Jiro Sato", .Address = "/o=ex/cn=jiro", .PrimarySmtpAddress = "jiro@example.com"})
        ' Only the open mail is a source here; Select_ is called with no mails, so the selection
        ' is empty.
        Dim mail = Received(host, "Taro Yamada", "taro@a.example", "Mike Brown <mike@b.example>", "Jiro Sato </o=ex/cn=jiro>")
        host.Inspectors.Open(mail)
        Dim addin = Select_(host)

        Using dialogs As New Dialogs()
            addin.OnAction(New RibbonControl(Buttons.ButtonMakeContacts))
            Assert.Equal({String.Format(Resource("MailAddressAddedToContact"), 3)}, dialogs.Texts)
        End Using
        ' The order is the sender, then the recipients as listed, with the Exchange recipient
        ' stored under his SMTP address.
        Assert.Equal({"taro@a.example|Taro|Yamada", "mike@b.example|Mike|Brown", "jiro@example.com|Jiro|Sato"}, Contacts(host).Select(Function(c) String.Join("|", c.Email1Address, c.FirstName, c.LastName)))
    End Sub

End Class
