Imports NetOffice.OfficeApi

Public Class SettingsTests

    ''' <summary>
    ''' Collects one column's text from every grid row. It skips the trailing new-row placeholder
    ''' that an editable DataGridView keeps, so an empty grid gives an empty list.
    ''' </summary>
    Private Shared Function Rows(grid As DataGridView, Optional cell As Integer = 0) As List(Of String)
        Return grid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(cell).Value)).ToList()
    End Function

    ''' <summary>
    ''' This order fixes the order of the expected texts in the assertions below. Adding or moving a
    ''' grid shifts every index, including Shown(form)(0), which must stay the domains grid.
    ''' </summary>
    Private Shared Function Grids(form As FormMailCheckSettings) As DataGridView()
        Return {form.DataGridViewDomains, form.DataGridViewEmails, form.DataGridViewMustCC, form.DataGridViewMustBCC, form.DataGridViewAttachment,
                form.DataGridViewPassword, form.DataGridViewSecret, form.DataGridViewInnerGreetings, form.DataGridViewOuterGreetings,
                form.DataGridViewInnerTitles, form.DataGridViewOuterTitles, form.DataGridViewMultipleTo, form.DataGridViewCustomize}
    End Function

    ''' <summary>Every grid's rows, all cells, as one text per grid.</summary>
    Private Shared Function Shown(form As FormMailCheckSettings) As List(Of String)
        ' Columns are joined with ";" and the rows inside a column with ",", so a grid reads
        ' column by column. Two rows "a" and "b" in a one-column grid give "a,b", and a single row
        ' with cells x, y, z gives "x;y;z".
        Return Grids(form).Select(Function(g) String.Join(";", Enumerable.Range(0, g.Columns.Count).Select(Function(c) String.Join(",", Rows(g, c))))).ToList()
    End Function

    ''' <summary>
    ''' Connect in a new data folder is expected to leave a settings file at
    ''' Globle.MailCheckSettingXml, which the form then loads. The tests read the form's controls
    ''' only after Show.
    ''' </summary>
    Private Shared Function OpenInstalled() As FormMailCheckSettings
        UseNewDataFolder()
        Connect(New NetOffice.OutlookApi.Application())
        Dim form As New FormMailCheckSettings(Globle.MailCheckSettingXml)
        form.Show()
        Return form
    End Function

    <Fact>
    Public Sub WhatTheFormSavesIsWhatTheRulesReadAndTheFormShowsAgain()
        ' Dialogs records the text of each message box raised inside the Using block in
        ' dialogs.Texts, so the tests can assert on what the user would have seen.
        Using dialogs As New Dialogs()
            Dim form = OpenInstalled()
            ' The expected values are the installed settings, one text per grid in Grids order.
            ' The domains row ends in ";" because its third column is empty.
            Assert.Equal({"example.com;Example Inc.;", "assistant@partner.example;Assistant;", "manager@example.com;Manager;", "archive@example.com;Archive;",
                          "attached,附件", "password,密码", "confidential,机密", "Hi", "Dear", "san", "Mr.,Ms.", "all",
                          "price list;The mail mentions {0}: check the figures before sending.;Prices"}, Shown(form))
            Assert.Equal({False, True, True, False, False, True, True}, {form.CheckBoxDisable.Checked, form.CheckBoxDomains.Checked, form.CheckBoxAttachment.Checked,
                                                                        form.CheckBoxMustCC.Checked, form.CheckBoxNewMessageTemplate.Checked, form.CheckBoxExcludePNG.Checked, form.CheckBoxShowConfirmCheckBox.Checked})
            Assert.Equal({"1", "5", "10", "10", "*.txt", "Dear {ToName},"}, {form.NumericUpDownDeferredDeliveryInner.Value.ToString(), form.NumericUpDownDeferredDeliveryOuter.Value.ToString(),
                                                                           form.NumericUpDownDeferredDeliveryPassword.Value.ToString(), form.TextBoxMaxAttachmentSize.Text, form.TextBoxExcludeExts.Text, form.TextBoxDefaultReplyOuter.Text})

            ' The domains and secret grids are bound to a DataTable, so rows go into the table.
            ' The customize grid is unbound and takes rows directly.
            DirectCast(form.DataGridViewDomains.DataSource, DataTable).Rows.Add("Partner.EXAMPLE", "Partner Co.", "customer")
            DirectCast(form.DataGridViewSecret.DataSource, DataTable).Rows.Add("internal only")
            form.DataGridViewCustomize.Rows.Add("budget", "Mentions {0}", "Money")
            form.CheckBoxMustCC.Checked = True
            form.NumericUpDownDeferredDeliveryOuter.Value = 7
            form.TextBoxDefaultReplyInner.Text = "Hello {ToName}"
            ' The edited view is captured before saving so that the reopened form can be compared
            ' against exactly what was on screen.
            Dim edited = Shown(form)
            form.ButtonOK.PerformClick()
            ' A single dialog carrying the saved-file text means the save raised no validation
            ' message.
            Assert.Equal({String.Format("File {0} saved.", Globle.MailCheckSettingXml)}, dialogs.Texts)

            Dim rules As New MailRules(Globle.MailCheckSettingXml)
            ' The added "Partner.EXAMPLE" comes back lower-cased, and only the domain column
            ' reaches the rules; the level and remark do not.
            Assert.Equal({"example.com", "partner.example"}, rules.Domains)
            Assert.Equal({"confidential", "机密", "internal only"}, rules.SecretKeywords)
            Assert.Equal("budget|Mentions {0}|Money", String.Join("|", rules.CustomizeKeywords.Last().Word, rules.CustomizeKeywords.Last().Message, rules.CustomizeKeywords.Last().Remark))
            ' MustCCEmails must still hold only the one address from the installed file. The
            ' numeric 7 is read back as the string "7".
            Assert.Equal({"True", "7", "Hello {ToName}", "manager@example.com"}, {rules.MustCCCheck.ToString(), rules.DeferredDeliveryTimeOuter, rules.DefaultReplyInner, rules.MustCCEmails.Single()})

            ' A second form over the saved file must show the same texts as the edited one, which
            ' proves that saving and loading round-trip.
            Dim again As New FormMailCheckSettings(Globle.MailCheckSettingXml)
            again.Show()
            Assert.Equal(edited, Shown(again))
            Assert.True(again.CheckBoxMustCC.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub ARowWithoutAnOptionalAttributeShowsItEmpty()
        UseNewDataFolder()
        Connect(New NetOffice.OutlookApi.Application())
        Dim text = File.ReadAllText(Globle.MailCheckSettingXml)
        ' Drops the level attribute from the first domain element. The form must then show that
        ' column empty, with no dialog and no failure.
        File.WriteAllText(Globle.MailCheckSettingXml, text.Replace("<domain level=""Example Inc."" name="""">", "<domain name="""">"))
        Using dialogs As New Dialogs()
            Dim form As New FormMailCheckSettings(Globle.MailCheckSettingXml)
            form.Show()
            Assert.Equal("example.com;;", Shown(form)(0))
            Assert.Empty(dialogs.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub AMaxSizeThatIsNotANumberIsRefusedAndTheFileStays()
        Using dialogs As New Dialogs()
            Dim form = OpenInstalled()
            ' The file bytes are kept to prove that a refused save writes nothing at all.
            Dim before = File.ReadAllBytes(Globle.MailCheckSettingXml)
            form.TextBoxMaxAttachmentSize.Text = "ten"
            form.ButtonOK.PerformClick()

            ' The refusal is exactly one message box, and the form stays visible so the value can
            ' be corrected.
            Assert.Single(dialogs.Texts)
            Assert.Contains("最大附件大小必须是数值", dialogs.Texts(0))
            Assert.Equal(before, File.ReadAllBytes(Globle.MailCheckSettingXml))
            Assert.True(form.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub SavingBacksUpIntoTheFolderClearBackupEmpties()
        ' Three results are queued for the three dialogs in this test. The save message comes
        ' first, then a clear that is declined, so the backup stays, then a clear that is
        ' confirmed, so the folder empties.
        Using dialogs As New Dialogs(DialogResult.OK, DialogResult.No, DialogResult.Yes)
            Dim form = OpenInstalled()
            Dim before = File.ReadAllText(Globle.MailCheckSettingXml)
            form.ButtonOK.PerformClick()
            Dim backup = Path.Combine(Globle.DataFolder, "Backup")
            ' Saving copies the file as it was before the click into the Backup folder, so the
            ' single backup file's text equals the text read beforehand.
            Assert.Equal(before, File.ReadAllText(Directory.GetFiles(backup).Single()))

            Dim other As New FormMailCheckSettings(Globle.MailCheckSettingXml)
            other.Show()
            other.TabControlSettings.SelectedTab = other.TabPageAttachment
            other.ButtonClearFolder.PerformClick()
            Assert.Single(Directory.GetFiles(backup))
            other.ButtonClearFolder.PerformClick()
            Assert.Equal(3, dialogs.Texts.Count)
            Assert.Empty(Directory.GetFiles(backup))
        End Using
    End Sub

    <Fact>
    Public Sub ButtonSettingsWithoutTheFileNamesTheMissingPath()
        UseNewDataFolder()
        Dim addin = Connect(New NetOffice.OutlookApi.Application())
        ' Deleting the file after Connect leaves the settings button with nothing to open. The
        ' add-in must show the missing-file message with the full path and open no form.
        File.Delete(Globle.MailCheckSettingXml)
        Using dialogs As New Dialogs()
            addin.OnAction(New RibbonControl(Buttons.ButtonSettings))
            Assert.Equal({String.Format(Resource("MailCheckSettingFileIsNothing"), Globle.MailCheckSettingXml)}, dialogs.Texts)
            Assert.Empty(Dialogs.OpenForms())
        End Using
    End Sub

    <Fact>
    Public Sub RulesAreLowerCasedExcludesComeFromFlagsAndBadFlagsReadFalse()
        ' The new data folder's path plus ".xml" gives a settings file separate from the installed
        ' one.
        Dim file = Path.Combine(UseNewDataFolder() & ".xml")
        ' The flags use mixed spellings: "yes" and "no" read as false, while "true", "True" and
        ' "False" are taken in any case. The empty domain element is dropped, and the outer
        ' delivery time has no value here and reads "5".
        IO.File.WriteAllText(file, "<MailCheck enable=""yes""><DeferredDelivery DomainCountToAlertDeferredDelivery=""3"">" &
                             "<DomainCheck enable=""true""><domain>Example.COM</domain><domain></domain></DomainCheck>" &
                             "<MailAddressCheck enable=""False""><MailAddress>Boss@Example.com</MailAddress></MailAddressCheck></DeferredDelivery>" &
                             "<AttachmentCheck enable=""True"" excludePNG=""True"" excludeVCF=""True"" excludeICS=""no"" excludeOthers=""True""><excludeExts>*.zip;*.rar</excludeExts></AttachmentCheck></MailCheck>")
        Dim rules As New MailRules(file)
        Assert.False(rules.MailRulesCheck)
        Assert.True(rules.DomainsCheck)
        Assert.Equal({"3", "5"}, {rules.DeferredDeliveryTimeInner, rules.DeferredDeliveryTimeOuter})
        Assert.Equal({"example.com"}, rules.Domains)
        Assert.Equal({"boss@example.com"}, rules.Emails)
        ' Extensions from the true flags come first, followed by the ";"-separated excludeExts
        ' list. Because the ICS flag is "no", "*.ics" is absent.
        Assert.Equal({"*.png", "*.vcf", "*.zip", "*.rar"}, rules.ExcludeExts)
        ' Matching ignores case, so "Photo.PNG" fits "*.png".
        Assert.True(Globle.IsExcluded("Photo.PNG", rules.ExcludeExts))
        Assert.False(Globle.IsExcluded("invite.ics", rules.ExcludeExts))

        ' This XML is truncated and cannot parse. The rules then report checking as enabled,
        ' despite enable="False", and show exactly one dialog.
        IO.File.WriteAllText(file, "<MailCheck enable=""False""><DomainCheck")
        Using dialogs As New Dialogs()
            Dim corrupt As New MailRules(file)
            Assert.True(corrupt.MailRulesCheck)
            Assert.Single(dialogs.Texts)
        End Using
    End Sub

End Class
