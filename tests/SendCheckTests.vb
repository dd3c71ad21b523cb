Imports System.Reflection
Imports System.Security.Cryptography
Imports Microsoft.Win32
Imports NetOffice.OutlookApi
Imports NetOffice.OutlookApi.Enums

''' <summary>
''' Tests the pieces of the send check and its result window. The recipient-collecting methods are
''' private and are invoked by reflection, with a DataTable whose columns match RecipientColumns.
''' ResultForm builds the result window around a mail without going through a send. Globle.mailRules
''' is built from Globle.MailCheckSettingXml after Connect has installed that file, so that order
''' matters. The remaining tests cover the compress dialog and zipping, the report, split sending,
''' the template dialog, archive-name checks and the validators.
''' </summary>
Public Class SendCheckTests

    ''' <summary>
    ''' The asserts read rows by position, so this order matters: 0 is Type, 1 Name, 2 Email and 3
    ''' Scope.
    ''' </summary>
    Private Shared ReadOnly RecipientColumns As String() = {"Type", "Name", "Email", "Scope", "Sort", "InAddressBook", "AddressBookLastName", "AddressBookFirstName", "CompanyName", "DepartmentName", "Memo"}

    ''' <summary>
    ''' Each recipient is given as "To address" or "Cc address" and split at the space. Any first
    ''' word other than "To" gives a CC recipient, and an address containing a space would be cut at
    ''' it.
    ''' </summary>
    Private Shared Function NewMail(host As Application, ParamArray recipients As String()) As MailItem
        Dim mail = DirectCast(host.CreateItem(OlItemType.olMailItem), MailItem)
        For Each r In recipients
            Dim parts = r.Split(" "c)
            Dim recipient = mail.Recipients.Add(parts(1))
            recipient.Type = If(parts(0) = "To", OlMailRecipientType.olTo, OlMailRecipientType.olCC)
            recipient.Resolve()
        Next
        Return mail
    End Function

    ''' <summary>
    ''' Builds the result window as the send check would. The item is the mail, HasOuter is True and
    ''' the Password is empty. The error grid gets an empty Type/Message table, and the recipient
    ''' grid gets the given table or an empty one.
    ''' </summary>
    Private Shared Function ResultForm(mail As MailItem, Optional recipients As DataTable = Nothing) As FormMailCheckResult
        Dim errors As New DataTable()
        errors.Columns.Add("Type")
        errors.Columns.Add("Message")
        Dim form As New FormMailCheckResult With {._item = mail, .HasOuter = True, .Password = ""}
        form.DataGridViewEmails.DataSource = If(recipients, New DataTable())
        form.DataGridViewError.DataSource = errors
        Return form
    End Function

    ''' <summary>
    ''' Files are written into the data folder, so a test must call UseNewDataFolder first. Each
    ''' file holds text naming it, so the files differ.
    ''' </summary>
    Private Shared Function Attach(mail As MailItem, ParamArray names As String()) As MailItem
        For Each name In names
            Dim file = Path.Combine(Globle.DataFolder, name)
            IO.File.WriteAllText(file, "content of " & name)
            mail.Attachments.Add(file)
        Next
        Return mail
    End Function

    <Fact>
    Public Sub OutsideRecipientsAreRedAndMustBeTickedInsideOnesAreTickedForTheUser()
        UseNewDataFolder()
        Connect(New Application())
        ' With the Exchange lookup off, addresses are taken as they are written.
        Globle.mailRules = New MailRules(Globle.MailCheckSettingXml) With {.CheckExchangeServerMailAddress = False}
        Dim mail = NewMail(New Application(), "To hanako@partner.example", "Cc jiro@example.com")
        Dim table As New DataTable()
        Array.ForEach(RecipientColumns, Sub(c) table.Columns.Add(c))
        ' Besides the recipients and the table, the method takes three zero counters, an empty
        ' domain set and False. Invoke writes any ByRef results back into this array.
        Dim args As Object() = {mail.Recipients, table, 0, 0, 0, New HashSet(Of String), False}
        GetType(Addin).GetMethod("CollectRecipients", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(New Addin(), args)
        ' The partner.example recipient gets scope 外部 and the example.com recipient gets 内部, in
        ' recipient order.
        Assert.Equal({"To|外部", "Cc|内部"}, table.Rows.Cast(Of DataRow)().Select(Function(r) r(0) & "|" & r(3)))

        ' With the Exchange lookup on, an internet address keeps its own address and an Exchange
        ' user is checked with its SMTP address.
        Globle.mailRules.CheckExchangeServerMailAddress = True
        ' A new host is needed so its directory holds the Exchange user the lookup should find.
        Dim host As New Application()
        host.Session.ExchangeUsers.Add(New ExchangeUser With {.Name = "Jiro Sato", .Address = "/o=ex/cn=jiro", .PrimarySmtpAddress = "jiro@example.com"})
        Dim lookedUp As New DataTable()
        Array.ForEach(RecipientColumns, Sub(c) lookedUp.Columns.Add(c))
        ' Dialogs answers any box the lookup shows, so the call cannot hang on one.
        Using New Dialogs()
            GetType(Addin).GetMethod("CollectRecipients", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(New Addin(), {NewMail(host, "To hanako@partner.example", "Cc jiro@example.com").Recipients, lookedUp, 0, 0, 0, New HashSet(Of String), False})
        End Using
        ' Column 2 holds the address actually checked: the internet address unchanged and the
        ' Exchange user's primary SMTP address.
        Assert.Equal({"hanako@partner.example|外部", "jiro@example.com|内部"}, lookedUp.Rows.Cast(Of DataRow)().Select(Function(r) r(2) & "|" & r(3)))

        Using dialogs As New Dialogs()
            ' The grid is bound to the table from the first part, outside row first.
            Dim form = ResultForm(mail, table)
            form.Show()
            Dim outside = form.DataGridViewEmails.Rows(0)
            Dim inside = form.DataGridViewEmails.Rows(1)
            ' The outside row has red text on light yellow, and the inside row has a gainsboro
            ' background.
            Assert.Equal({Drawing.Color.Red, Drawing.Color.LightYellow, Drawing.Color.Gainsboro}, {outside.DefaultCellStyle.ForeColor, outside.DefaultCellStyle.BackColor, inside.DefaultCellStyle.BackColor})
            ' Inside recipients arrive already ticked, so only outside ones need the user's tick.
            Assert.True(CBool(inside.Cells("ColumnCheck").Value))

            ' Send with an unticked outside row shows one box and leaves DialogResult unset; once
            ' the row is ticked, Send closes the window with OK.
            form.ButtonSend.PerformClick()
            Assert.Equal({"请先勾选确认[收获附件]方式为[一次性覆盖重发]的对象！"}, dialogs.Texts)
            Assert.NotEqual(DialogResult.OK, form.DialogResult)
            outside.Cells("ColumnCheck").Value = True
            form.ButtonSend.PerformClick()
            Assert.Equal(DialogResult.OK, form.DialogResult)
        End Using
    End Sub

    <Theory>
    <InlineData("pw-123")>
    <InlineData("")>
    Public Sub CompressZipsTheAttachmentsThatAreNotExcluded(password As String)
        UseNewDataFolder()
        Connect(New Application())
        Globle.mailRules = New MailRules(Globle.MailCheckSettingXml)
        ' Removing the stored password key keeps earlier runs from presetting the dialog.
        Registry.CurrentUser.DeleteSubKeyTree("Software\OutlookNoMissAddin\CompressPassword", False)
        Dim mail = Attach(NewMail(New Application(), "To hanako@partner.example"), "offer.txt", "terms.txt", "photo.png")
        ' The compress dialog opens modally. OnModal fills it in (name "docs", the given password,
        ' AES-256) and clicks OK.
        Using dialogs As New Dialogs() With {.OnModal = Sub(f)
                                                            Dim d = DirectCast(f, DialogCompress)
                                                            d.TextBoxZipFileName.Text = "docs"
                                                            d.TextBoxPassword.Text = password
                                                            d.CheckBoxAes256.Checked = True
                                                            d.OK_Button.PerformClick()
                                                        End Sub}
            Dim form = ResultForm(mail)
            form.Show()
            form.ButtonCompress.PerformClick()
            ' Compressing must show no message box at all.
            Assert.Equal(New String() {}, dialogs.Texts)

            ' The archive is written under the Data folder with the typed name and an .xlsm
            ' extension.
            Dim zip = Path.Combine(Globle.DataFolder, "Data", "docs.xlsm")
            ' The .png stays attached, the two .txt files are replaced by the archive, and the
            ' archive is added last.
            Assert.Equal({"photo.png", "docs.xlsm"}, mail.Attachments.Select(Function(a) a.DisplayName))
            Using archive = Ionic.Zip.ZipFile.Read(zip)
                Assert.Equal({"offer.txt", "terms.txt"}, archive.Select(Function(e) e.FileName))
                ' Entries are encrypted exactly when a password was typed.
                Assert.All(archive, Sub(e) Assert.Equal(password <> "", e.UsesEncryption))
            End Using
            Dim notes = Path.Combine(Globle.DataFolder, "Temp", "zipFiles.txt")
            Dim stored = Registry.CurrentUser.OpenSubKey("Software\OutlookNoMissAddin\CompressPassword").GetValue("ZipPassword")
            ' With no password there is no notes file, no option to send a password mail, and
            ' nothing stored.
            If password = "" Then
                Assert.False(IO.File.Exists(notes))
                Assert.False(form.CheckBoxCreatePasswordEmail.Visible)
                Assert.Null(stored)
            Else
                ' The notes file holds two lines: the archive path, then the password.
                Assert.Equal({zip, password}, IO.File.ReadAllLines(notes))
                Assert.True(form.CheckBoxCreatePasswordEmail.Checked)
                ' The typed password is kept encrypted for the user, not as text.
                Assert.Equal(password, Text.Encoding.UTF8.GetString(ProtectedData.Unprotect(DirectCast(stored, Byte()), Nothing, DataProtectionScope.CurrentUser)))
            End If
        End Using
    End Sub

    <Fact>
    Public Sub CompressZipHandsTheListedFilesToZip()
        Dim folder = UseNewDataFolder()
        ' The files sit in different subfolders, yet the archive must hold bare names, so folder
        ' paths are dropped.
        Dim files = {Path.Combine(folder, "a", "one.txt"), Path.Combine(folder, "b", "two.txt")}
        For Each f In files
            Directory.CreateDirectory(Path.GetDirectoryName(f))
            File.WriteAllText(f, "text of " & f)
        Next
        ' zip.exe is looked for beside the add-in; Debian's zip plays it.
        Dim dllFolder = Globle.DllFolder
        ' A link named zip.exe is placed in the test folder, and DllFolder is pointed there for
        ' the call and restored afterwards.
        Process.Start("ln", String.Format("-s /usr/bin/zip ""{0}""", Path.Combine(folder, "zip.exe"))).WaitForExit()
        Globle.DllFolder = folder
        Using dialogs As New Dialogs()
            Dim target = Path.Combine(folder, "files.zip")
            ' CompressZip returns True on success and shows no box.
            Assert.True(Globle.CompressZip(files.ToList(), target, "9", ""))
            Using archive = Ionic.Zip.ZipFile.Read(target)
                Assert.Equal({"one.txt", "two.txt"}, archive.Select(Function(e) e.FileName))
            End Using
            Assert.Empty(dialogs.Texts)
        End Using
        Globle.DllFolder = dllFolder
    End Sub

    <Fact>
    Public Sub DialogCompressKeepsItsChoicesAndGeneratesWhenAsked()
        Registry.CurrentUser.DeleteSubKeyTree("Software\OutlookNoMissAddin\CompressPassword", False)
        ' With the saved choices removed, the first dialog shows its default code page and the
        ' DefaultPassword.
        Dim first As New DialogCompress With {.DefaultPassword = "default-pw"}
        first.Show()
        Assert.Equal({"932", "default-pw"}, {CStr(first.ComboBoxCodePage.SelectedValue), first.TextBoxPassword.Text})
        first.ComboBoxCodePage.SelectedValue = 65001
        first.TextBoxZipFileName.Text = "contract"
        first.CheckBoxAes256.Checked = True
        ' Ticking generate replaces the password with a 10-character one.
        first.CheckBoxGeneratePassword.Checked = True
        Assert.Equal(10, first.TextBoxPassword.Text.Length)
        first.OK_Button.PerformClick()
        Assert.Equal(DialogResult.OK, first.DialogResult)

        ' A second dialog restores the choices saved by the first one's OK. Its password is a
        ' generated one, not the default.
        Dim again As New DialogCompress With {.DefaultPassword = "default-pw"}
        again.Show()
        Assert.Equal({"65001", "contract", "True", "True"}, {CStr(again.ComboBoxCodePage.SelectedValue), again.TextBoxZipFileName.Text, again.CheckBoxAes256.Checked.ToString(), again.CheckBoxGeneratePassword.Checked.ToString()})
        Assert.NotEqual("default-pw", again.TextBoxPassword.Text)
        again.CheckBoxGenerateFileName.Checked = True
        ' Generating the file name gives today's date as yyMMdd plus ".zip" and locks the box.
        Assert.Equal(Date.Now.ToString("yyMMdd") & ".zip", again.TextBoxZipFileName.Text)
        Assert.True(again.TextBoxZipFileName.ReadOnly)
        again.Close()
    End Sub

    <Fact>
    Public Sub TheReportMarksTheKeywords()
        UseNewDataFolder()
        Connect(New Application())
        Globle.mailRules = New MailRules(Globle.MailCheckSettingXml)
        Using dialogs As New Dialogs()
            Dim form = ResultForm(NewMail(New Application()))
            ' The subject, body and keyword replacements are set directly, so no mail check is
            ' run.
            form.subject = "Quotation"
            form.outputBody = "Please keep the price list confidential." & vbCrLf & "Regards"
            form.replaceList = New List(Of KeywordReplace) From {New KeywordReplace("confidential", "<mdf>confidential</mdf>")}
            form.Show()
            ' LinkLabel has no PerformClick, so its protected OnLinkClicked is invoked to follow
            ' the report link, which writes report.html.
            GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.LinkLabelReport, {New LinkLabelLinkClickedEventArgs(New LinkLabel.Link())})
        End Using
        Dim report = File.ReadAllText(Path.Combine(Globle.DataFolder, "report.html"))
        Assert.Contains("<title>Quotation</title>", report)
        ' The keyword is wrapped in its marking and the CRLF becomes <br/>.
        Assert.Contains("Please keep the price list <mdf>confidential</mdf>.<br/>", report)
    End Sub

    <Fact>
    Public Sub SplitSendSendsTheMailOnceToEachTickedRecipient()
        Dim host As New Application()
        Dim mail = NewMail(host, "To hanako@partner.example", "To mike@b.example", "Cc jiro@example.com")
        mail.Subject = "Offer"
        Dim table As New DataTable()
        ' Check is column 1, the column ticked below.
        For Each c In {"Sort", "Check", "Name", "Email"}
            table.Columns.Add(c)
        Next
        For Each r In mail.Recipients
            ' Rows follow the recipient order: 0 hanako, 1 mike, 2 jiro.
            table.Rows.Add(table.Rows.Count + 1, False, r.Name, r.Address)
        Next
        Dim dialog As New DialogSplitMail(mail)
        dialog.DataGridViewEmails.DataSource = table
        dialog.Show()
        dialog.DataGridViewEmails.Rows(0).Cells(1).Value = True
        dialog.DataGridViewEmails.Rows(2).Cells(1).Value = True

        ' The send handler is called directly with Nothing as sender.
        dialog.SendClicked(Nothing, EventArgs.Empty)

        Dim sent = host.Session.GetDefaultFolder(OlDefaultFolders.olFolderSentMail).Items.Cast(Of MailItem)().ToList()
        ' Each ticked recipient gets its own copy with the unchanged subject and that single
        ' recipient; the unticked mike gets nothing, and the original mail is never sent.
        Assert.Equal({"Offer hanako@partner.example", "Offer jiro@example.com"}, sent.Select(Function(m) m.Subject & " " & m.Recipients.Single().Address))
        Assert.False(mail.Sent)
    End Sub

    <Fact>
    Public Sub DialogNewMailItemListsItsFolderKeepsItInTheRegistryAndReturnsTheChoice()
        UseNewDataFolder()
        Connect(New Application())
        Registry.CurrentUser.DeleteSubKeyTree("Software\OutlookNoMissAddin\TemplatePath", False)
        ' With the TemplatePath key deleted, the dialog falls back to the NomissTemplates folder
        ' in the template folder.
        Dim dialog As New DialogNewMailItem With {.TemplatePathKey = Helper.TemplatePathKeys.新建邮件模板}
        dialog.Show()
        ' Templates are listed by file name without the .xml extension.
        Assert.Equal({"Internal notice", "New customer"}, dialog.ListBoxTemplate.Items.Cast(Of String)())
        dialog.ListBoxTemplate.SelectedIndex = 1
        dialog.OK_Button.PerformClick()
        Dim folder = Path.Combine(Globle.OutlookTemplateFolder, "NomissTemplates")
        Assert.Equal(Path.Combine(folder, "New customer.xml"), dialog.SelectedTemplatePath)
        ' The folder the choice came from is stored under the dialog's key.
        Assert.Equal(folder, Registry.CurrentUser.OpenSubKey("Software\OutlookNoMissAddin\TemplatePath").GetValue(Helper.TemplatePathKeys.新建邮件模板))

        ' Pointing the key at another folder makes the next dialog list that folder instead.
        Registry.CurrentUser.OpenSubKey("Software\OutlookNoMissAddin\TemplatePath", True).SetValue(Helper.TemplatePathKeys.新建邮件模板, Path.Combine(Globle.OutlookTemplateFolder, "Projects"))
        Dim other As New DialogNewMailItem With {.TemplatePathKey = Helper.TemplatePathKeys.新建邮件模板}
        other.Show()
        Assert.Equal({"Project kickoff"}, other.ListBoxTemplate.Items.Cast(Of String)())

        ' A folder that is gone empties the list; a double-click on nothing then keeps the dialog
        ' open.
        Using dialogs As New Dialogs()
            ' Render is private and is invoked with a folder that does not exist.
            GetType(DialogNewMailItem).GetMethod("Render", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(other, {Path.Combine(Globle.DataFolder, "gone")})
            Assert.Empty(other.ListBoxTemplate.Items)
            ' OnDoubleClick is protected, so it is invoked to double-click the empty list.
            GetType(ListBox).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(other.ListBoxTemplate, {EventArgs.Empty})
            Assert.Equal({DialogResult.None, True}, {other.DialogResult, CObj(other.Visible)})
            ' Together, the missing folder and the empty double-click show two boxes.
            Assert.Equal(2, dialogs.Texts.Count)
        End Using
        other.Close()
    End Sub

    <Fact>
    Public Sub ArchiveZipAndExcludedNamesAreMatchedByExtension()
        Dim addin As New Addin()
        ' Matching is by extension and ignores case. For "c.tar.Z" only the last extension counts,
        ' and a name with no extension is never an archive. IsZip accepts only zip and zipx.
        Assert.Equal({True, True, True, False, False}, {"a.7z", "b.ZIPX", "c.tar.Z", "d.docx", "noextension"}.Select(Function(n) addin.IsArchive(n)))
        Assert.Equal({True, True, False}, {"a.zip", "b.Zipx", "c.rar"}.Select(Function(n) addin.IsZip(n)))
        ' The pattern ignores case but must match the end of the name, so "scan.pdf.txt" is not
        ' excluded.
        Assert.Equal({True, False}, {"Scan.PDF", "scan.pdf.txt"}.Select(Function(n) Globle.IsExcluded(n, New List(Of String) From {"*.pdf"})))

        ' A folder entry ahead of the encrypted files does not decide.
        Dim zip = Path.Combine(UseNewDataFolder() & ".zip")
        Using archive As New Ionic.Zip.ZipFile()
            ' The folder entry is added before the password is set, so it is stored unencrypted
            ' ahead of the encrypted file.
            archive.AddDirectoryByName("docs")
            archive.Password = "pw"
            archive.AddEntry("docs/offer.txt", "secret")
            archive.Save(zip)
        End Using
        ' IsEncryptedZip must look past the unencrypted folder entry to report True.
        Assert.True(CBool(GetType(Addin).GetMethod("IsEncryptedZip", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(addin, {zip})))
    End Sub

    <Fact>
    Public Sub AddressEntryRowsKeepDirectoryAddressesAndCheckAListsMembers()
        UseNewDataFolder()
        Connect(New Application())
        Globle.mailRules = New MailRules(Globle.MailCheckSettingXml) With {.CheckExchangeServerMailAddress = True}
        Dim host As New Application()
        ' Sales is a distribution list, so its entry is expanded into members.
        host.Session.ExchangeUsers.Add(New ExchangeUser With {.Name = "Sales", .Address = "/o=ex/cn=sales", .PrimarySmtpAddress = "sales@example.com", .AddressEntryUserType = OlAddressEntryUserType.olExchangeDistributionListAddressEntry})
        host.Session.ExchangeUsers.Add(New ExchangeUser With {.Name = "Jiro Sato", .Address = "/o=ex/cn=jiro", .PrimarySmtpAddress = "jiro@example.com"})
        host.Session.ExchangeUsers.Add(New ExchangeUser With {.Name = "Mike Brown", .Address = "/o=ex/cn=mike", .PrimarySmtpAddress = "mike@partner.example"})
        Dim table As New DataTable()
        Array.ForEach(RecipientColumns, Sub(c) table.Columns.Add(c))
        Dim domains As New HashSet(Of String)
        Dim addressEntryRows = Sub(entry As AddressEntry)
                                   Dim args As Object() = {table, entry, 0, 0, 0, "1", domains, False}
                                   GetType(Addin).GetMethod("AddAddressEntryRows", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(New Addin(), args)
                               End Sub

        ' An Exchange entry missing from the directory keeps its own Exchange address and name.
        addressEntryRows(New AddressEntry(host.Session) With {.Type = "EX", .Name = "Old box", .Address = "/o=ex/cn=oldbox"})
        ' The list itself adds no row; each member is looked up by address and added under its
        ' directory name.
        addressEntryRows(New AddressEntry(host.Session) With {.Name = "Sales", .Address = "sales@example.com",
                    .Members = New List(Of AddressEntry) From {New AddressEntry(host.Session) With {.Address = "jiro@example.com"}, New AddressEntry(host.Session) With {.Address = "mike@partner.example"}}})

        Assert.Equal({"Old box|/o=ex/cn=oldbox", "Jiro Sato|jiro@example.com", "Mike Brown|mike@partner.example"}, table.Rows.Cast(Of DataRow)().Select(Function(r) r(1) & "|" & r(2)))
        ' Only the outside domain is recorded; example.com is not.
        Assert.Equal({"partner.example"}, domains)
    End Sub

    <Fact>
    Public Sub MyNumberCheckDigitAndRandomPasswords()
        ' Three twelve-digit numbers pass. The fails are a twelve-digit number whose last digit
        ' does not match, one of eleven digits and one containing a letter.
        Assert.Equal({True, True, True, False, False, False}, {"123456789018", "987654321093", "000000000019", "123456789012", "12345678901", "12345678901a"}.Select(Function(n) OutlookMail.Helper.Validator.ValidateMyNumber(n)))

        ' The checks repeat twenty times because each password is random.
        For i = 1 To 20
            Dim password = RandomPassword.Generate(10)
            Assert.Equal(10, password.Length)
            ' Each password must hold at least one character from every group. The letter groups
            ' leave out I, O, i and l. The password is passed as the message so a failure shows
            ' it.
            Assert.All({"ABCDEFGHJKMNLPQRSTUVWXYZ", "abcdefghjkmnopqrstuvwxyz", "0123456789", "!*+-_."}, Sub(group) Assert.True(password.Any(Function(c) group.Contains(c)), password))
            Dim ranged = RandomPassword.Generate(6, 8)
            ' Both bounds of the requested length range can occur.
            Assert.InRange(ranged.Length, 6, 8)
        Next
    End Sub

End Class
