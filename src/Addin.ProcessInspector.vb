' Checks an unsent Outlook mail, when its inspector opens, against rules loaded from an XML
' settings file, and changes the mail to match. ProcessInspector sorts each recipient into a
' DataTable and uses To rows that no rule matched to decide whether the mail is "outer". It then
' either fills the mail from a template the user picks (recipients, body, subject, attachments) or
' inserts a default reply text, and on both paths adds any required CC/BCC addresses.
' _lastCheckTime, mailRules and _isShowingPasswordMail are shared fields and keep their values
' between calls. Body text goes in through the clipboard plus SendKeys, so the inspector window
' must have keyboard focus.
Imports System.Runtime.InteropServices
Imports Extensibility
Imports System.IO
Imports System.Windows.Forms
Imports OutlookNoMissAddin.Helper
Imports OutlookMail.Helper
Imports NetOffice.OfficeApi
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.OutlookApi
Imports NetOffice.OutlookApi.Enums

Partial Public Class Addin
    Implements Extensibility.IDTExtensibility2, NetOffice.OfficeApi.IRibbonExtensibility

#Region "安全性检查"

    ''' <summary>
    ''' Nothing happens for items that are not MailItems or are already sent. Every exception inside
    ''' the outer Try that is not caught locally reaches the final handler, which always reports it
    ''' as a settings-file format error.
    ''' </summary>
    Private Sub ProcessInspector(ByVal inspector As Inspector)
        ' TryCast yields Nothing for non-mail items such as contacts or meeting items, and the
        ' check below skips those.
        Dim mailItem = TryCast(inspector.CurrentItem, MailItem)

        ''https://msdn.microsoft.com/en-us/library/office/ff861581(v=office.15).aspx
        ' Only the first call sets the baseline; later ones compare against the write time the
        ' rules were last loaded from.
        If _lastCheckTime = Date.MinValue Then _lastCheckTime = File.GetLastWriteTime(MailCheckSettingXml)

        If mailItem IsNot Nothing Then

            ' Only unsent items go on; a mail opened after sending needs no checks.
            If Not mailItem.Sent Then

                Try

                    Dim accounts As Accounts = Nothing
                    ' Stays 0 if the version string can't be parsed, and that turns off the extra
                    ' keystrokes that need version 15 or higher.
                    Dim officeVersion As Integer
                    Try
                        ' Only the text before the first dot is parsed, so just the major version
                        ' counts.
                        officeVersion = Integer.Parse(_outlookApplication.Version.Split("."c)(0))
                    Catch ex As Exception
                    End Try

                    ' DateDiff counts day boundaries. A data folder created 61 days before today
                    ' gives 61 > 60 and needs a non-empty "recheck-trial" registry value to go on;
                    ' 60 days passes without it.
                    Dim dataCreate = Directory.GetCreationTime(DataFolder)
                    If CInt(DateDiff(DateInterval.Day, dataCreate, Date.Today)) > 60 Then
                        Dim message = CStr(ReadRegistryValue("recheck-trial", ""))
                        If message Is Nothing OrElse "".Equals(message) Then
                            Return
                        End If
                    End If

                    ' "y" is the default when the value is absent. The settings prompt runs only
                    ' when the value is Nothing or "n" in any case. Yes then OK writes "y", No
                    ' writes "n" (so the prompt returns on the next open), and Cancel writes
                    ' nothing.
                    Dim checkSafety As String = CStr(ReadRegistryValue("check-mail", "y"))
                    If checkSafety Is Nothing OrElse "n".Equals(checkSafety.ToLower()) Then
                        ' check safety
                        If Not File.Exists(MailCheckSettingXml) Then
                            ShowMessage(String.Format("Cannot find file {0}, you may deleted it accidently! Re-install the addin could resore this file.", MailCheckSettingXml), Nothing, False)
                            Return
                        End If

                        ' The form loads from the settings file, then its domain and email tables
                        ' are cleared and refilled from the Outlook accounts, so the grids show
                        ' account data rather than what the file held.
                        Dim form As New FormMailCheckSettings(MailCheckSettingXml)

                        form.DataGridViewDomains.DataSource.Rows.Clear()
                        form.DataGridViewEmails.DataSource.Rows.Clear()
                        ' If the session's accounts can't be read, accounts stays Nothing and both
                        ' grids stay empty.
                        Try
                            accounts = _outlookApplication.Session.Accounts
                        Catch ex As Exception

                        End Try

                        If accounts IsNot Nothing Then
                            Using accountEnumerator = accounts.GetEnumerator
                                While accountEnumerator.MoveNext
                                    Dim account = accountEnumerator.Current
                                    If account.SmtpAddress.Contains("@") Then
                                        Dim domain = account.SmtpAddress.Split("@"c)(1).ToLower()

                                        ' A domain ending in one of these suffixes is kept out of
                                        ' the domain list, but its account is still added to the
                                        ' email list below.
                                        If Not (domain.EndsWith(".com.cn") Or
                                            domain.EndsWith(".net.cn") Or
                                            domain.EndsWith(".org.cn") Or
                                            domain.EndsWith(".com.pk") Or
                                            domain.EndsWith(".pro.cn") Or
                                            domain.EndsWith(".hk.cn") Or
                                            domain.EndsWith(".info.cn") Or
                                            domain.EndsWith(".edu.cn") Or
                                            domain.EndsWith(".gov.cn") Or
                                            domain.EndsWith(".biz.cn") Or
                                            domain.EndsWith(".ac.cn") Or
                                            domain.EndsWith(".aisa.cn") Or
                                            domain.EndsWith(".bj.cn") Or
                                            domain.EndsWith(".placeholder")) Then

                                            Dim row1 As DataRow = form.DataGridViewDomains.DataSource.NewRow()
                                            row1(0) = domain
                                            form.DataGridViewDomains.DataSource.Rows.Add(row1)

                                        End If

                                        ' Column 0 takes the SMTP address and column 1 the
                                        ' account's user name.
                                        Dim row2 As DataRow = form.DataGridViewEmails.DataSource.NewRow()
                                        row2(0) = account.SmtpAddress
                                        row2(1) = account.UserName
                                        form.DataGridViewEmails.DataSource.Rows.Add(row2)

                                    End If
                                End While

                            End Using
                        End If

                        ' The DialogResult comes back as an Integer and is compared with the enum
                        ' values below.
                        Dim choose As Integer = MessageBox.Show(String.Format("Do you need check your Account's Email and Domians(since you installed MS Office)?{0}" &
                                                                              "This would initialize/reset the emails and domians you setted with the latest data in your laptop.{0}" &
                                                                              "Warning: This would override your personally selected mail category !", vbNewLine), "Initialize the mail check's settings", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                        If choose = DialogResult.Yes Then
                            If form.ShowDialog() = DialogResult.OK Then
                                WriteRegistryValue("check-mail", "y")
                            End If
                        ElseIf choose = DialogResult.No Then
                            WriteRegistryValue("check-mail", "n")
                        End If

                    End If

                    ' _lastCheckTime holds the write time of the file the rules were last loaded
                    ' from, so a file saved since then, by the settings dialog above or between two
                    ' calls, is loaded again.
                    If _lastCheckTime < File.GetLastWriteTime(MailCheckSettingXml) Then
                        ' The file is newer than the rules in memory, so they are rebuilt and the
                        ' baseline moves to the new write time.
                        mailRules = New MailRules(MailCheckSettingXml)
                        _lastCheckTime = File.GetLastWriteTime(MailCheckSettingXml)
                    End If

                    ' This covers the first call. The baseline was just set from the file itself,
                    ' so the time check above is false, yet no rules are loaded yet.
                    If mailRules Is Nothing Then
                        mailRules = New MailRules(MailCheckSettingXml)
                        _lastCheckTime = File.GetLastWriteTime(MailCheckSettingXml)
                    End If

                    ' One row per recipient. The name column holds the recipient kind (To, CC or
                    ' BCC), the email column the address and the check column the rule result.
                    Dim newMailItemTable As New DataTable()

                    ' Counts To recipients only. Zero means the mail has no To recipient yet, and
                    ' that gates the template, subject and reply steps below.
                    Dim innerCount As Integer = 0
                    newMailItemTable.Columns.Add(RecipientTable.名字)
                    newMailItemTable.Columns.Add(RecipientTable.邮箱)
                    newMailItemTable.Columns.Add(RecipientTable.检查)

                    Dim recipients = mailItem.Recipients
                    ' Outlook collections are 1-based, so the index runs from 1 to Count.
                    For i = 1 To recipients.Count
                        Dim recipient = recipients(i)

                        Dim row2 As DataRow = newMailItemTable.NewRow()
                        ' A recipient of any other type leaves the name column null, so no later
                        ' check treats it as To, CC or BCC.
                        If recipient.Type = OlMailRecipientType.olTo Then

                            row2(RecipientTable.名字) = RecipientTable.To_
                            innerCount = innerCount + 1
                        ElseIf recipient.Type = OlMailRecipientType.olCC Then

                            row2(RecipientTable.名字) = RecipientTable.CC
                        ElseIf recipient.Type = OlMailRecipientType.olBCC Then

                            row2(RecipientTable.名字) = RecipientTable.BCC

                        End If
                        ' The check column ends up as one of three values. It is "" when the
                        ' domain check is off, RecipientTable.NONE when the domain check finds no match, and
                        ' RecipientTable.NO when a domain or email rule matches.
                        row2(RecipientTable.检查) = ""
                        If mailRules.DomainsCheck Then
                            row2(RecipientTable.检查) = RecipientTable.NONE
                            For Each domain In mailRules.Domains
                                If recipient.Address.ToLower Like $"*@*{domain}*" Then
                                    row2(RecipientTable.检查) = RecipientTable.NO
                                    Exit For
                                End If
                            Next
                        End If
                        If mailRules.EmailsCheck Then
                            ' When the domain check is off, a To recipient with no email match
                            ' keeps "". That value is never RecipientTable.NONE, so it never marks the mail as
                            ' outer.
                            If row2(RecipientTable.检查) <> RecipientTable.NO Then
                                For Each email In mailRules.Emails
                                    ' This is an exact whole-address comparison. The loop keeps
                                    ' going after a match, which does not change the result.
                                    If recipient.Address.ToLower.Equals(email) Then
                                        row2(RecipientTable.检查) = RecipientTable.NO
                                    End If
                                Next
                            End If

                        End If
                        ' The address is stored as given. The must-CC/BCC checks lower it when
                        ' they compare.
                        row2(RecipientTable.邮箱) = recipient.Address
                        newMailItemTable.Rows.Add(row2)

                    Next

                    ' The table now holds the data, so the COM collection is released before
                    ' mailItem.Recipients is read again later.
                    recipients.Dispose()
                    recipients = Nothing
                    Dim isOuterMail As Boolean = False
                    For Each row In newMailItemTable.Rows
                        If row(RecipientTable.名字) = RecipientTable.To_ And row(RecipientTable.检查) = RecipientTable.NONE Then
                            isOuterMail = True
                            Exit For
                        End If
                    Next

                    ' And binds tighter than Or. The branch needs: not showing a password mail;
                    ' and either the new-template check with no To and no EntryID, or the
                    ' reply-template check; and not a mail with no To whose subject starts with
                    ' "SUBJECT_PREFIX". And/Or don't short-circuit, so Subject is read every time.
                    If Not _isShowingPasswordMail And
                        (innerCount = 0 And mailRules.NewMessageTemplateCheck And
                                                String.IsNullOrEmpty(mailItem.EntryID) Or
                                            mailRules.ReplyMessageTemplateCheck) And
                        Not (innerCount = 0 And mailItem.Subject.IndexOf("SUBJECT_PREFIX") = 0) Then

                        ' The new-mail key wins when both template checks are on, even if only the
                        ' reply check opened this branch.
                        Dim templateDialog = New DialogNewMailItem()

                        If mailRules.NewMessageTemplateCheck Then
                            templateDialog.TemplatePathKey = TemplatePathKeys.新建邮件模板
                        ElseIf mailRules.ReplyMessageTemplateCheck Then

                            templateDialog.TemplatePathKey = TemplatePathKeys.回复邮件模板

                        End If

                        If templateDialog.ShowDialog() = DialogResult.OK Then

                            ' Sets the new-mail template action to "False" in the settings file.
                            ' Saving gives the file a newer write time, so the next call reloads
                            ' the rules and sees the change.
                            If templateDialog.CheckBoxHideMe.Checked Then

                                Dim myXmlDoc As New Xml.XmlDocument()
                                ' With no resolver, loading fetches no external DTDs or entities.
                                myXmlDoc.XmlResolver = Nothing
                                myXmlDoc.Load(MailCheckSettingXml)
                                ' Declared as Object so that SetAttribute binds late; the XmlNode
                                ' type returned by SelectSingleNode does not declare it.
                                Dim node As Object
                                node = myXmlDoc.SelectSingleNode(NoMissAddinResources.TemplateAction)
                                If node IsNot Nothing Then
                                    node.SetAttribute(NoMissAddinResources.Action.[new], CStr(False))

                                    ' Overwrites the whole file (append False) as UTF-8.
                                    Using writer As TextWriter = New StreamWriter(MailCheckSettingXml, False, System.Text.Encoding.UTF8)
                                        myXmlDoc.Save(writer)
                                    End Using
                                End If

                            End If

                            Dim finalTo As String = ""
                            Dim finalCc As String = ""
                            Dim finalBcc As String = ""
                            Dim finalSubject As String = ""
                            Dim finalContent As String = ""
                            Dim finalAttachments As String = ""
                            Try

                                ' Filled from the item's recipients only when a template file is
                                ' chosen; otherwise it stays empty when passed to ReplaceTokens.
                                Dim hashArray As New Hashtable()

                                '加载模板
                                If Not templateDialog.SelectedTemplatePath = "" Then

                                    ' If the chosen template file is missing, a message is shown
                                    ' and processing stops before anything from the template is
                                    ' applied.
                                    If Not File.Exists(templateDialog.SelectedTemplatePath) Then
                                        ShowMessage(String.Format(TemplateMessages.找不到邮件模板文件, templateDialog.SelectedTemplatePath), Nothing, False)
                                        Return
                                    End If

                                    Dim mailItemEmailTemplateXmlDoc As New Xml.XmlDocument()
                                    mailItemEmailTemplateXmlDoc.XmlResolver = Nothing
                                    mailItemEmailTemplateXmlDoc.Load(templateDialog.SelectedTemplatePath)

                                    ' Each element under /Setting/mail is optional; a missing one
                                    ' leaves its value "".
                                    If mailItemEmailTemplateXmlDoc.SelectSingleNode("/Setting/mail/to") IsNot Nothing Then
                                        finalTo = mailItemEmailTemplateXmlDoc.SelectSingleNode("/Setting/mail/to").InnerText

                                    End If

                                    If mailItemEmailTemplateXmlDoc.SelectSingleNode("/Setting/mail/cc") IsNot Nothing Then
                                        finalCc = mailItemEmailTemplateXmlDoc.SelectSingleNode("/Setting/mail/cc").InnerText

                                    End If

                                    If mailItemEmailTemplateXmlDoc.SelectSingleNode("/Setting/mail/bcc") IsNot Nothing Then
                                        finalBcc = mailItemEmailTemplateXmlDoc.SelectSingleNode("/Setting/mail/bcc").InnerText

                                    End If

                                    If mailItemEmailTemplateXmlDoc.SelectSingleNode("/Setting/mail/subject") IsNot Nothing Then
                                        finalSubject = mailItemEmailTemplateXmlDoc.SelectSingleNode("/Setting/mail/subject").InnerText

                                    End If

                                    If mailItemEmailTemplateXmlDoc.SelectSingleNode("/Setting/mail/content") IsNot Nothing Then
                                        finalContent = mailItemEmailTemplateXmlDoc.SelectSingleNode("/Setting/mail/content").InnerText

                                    End If

                                    If mailItemEmailTemplateXmlDoc.SelectSingleNode("/Setting/mail/attachments") IsNot Nothing Then
                                        finalAttachments = mailItemEmailTemplateXmlDoc.SelectSingleNode("/Setting/mail/attachments").InnerText

                                    End If

                                    '填写收件人、抄送人、密件抄送人
                                    mailItemEmailTemplateXmlDoc = Nothing
                                    Dim mailItemRecipients = mailItem.Recipients
                                    Dim bccCount As Integer
                                    AddRecipients(mailItemRecipients, finalTo, finalCc, finalBcc, bccCount)
                                    ' The template's To recipients decide the outer mail as the
                                    ' mail's own did: no domain or address rule matches one.
                                    For Each templateTo As Recipient In mailItem.Recipients
                                        If templateTo.Type = OlMailRecipientType.olTo AndAlso mailRules.DomainsCheck AndAlso Not mailRules.Domains.Any(Function(domain) templateTo.Address.ToLower Like $"*@*{domain}*") AndAlso Not (mailRules.EmailsCheck AndAlso mailRules.Emails.Contains(templateTo.Address.ToLower)) Then isOuterMail = True
                                    Next
                                    ' Runs after AddRecipients, so the data includes the
                                    ' recipients the template just added.
                                    AddRecipientData(mailItem, hashArray)
                                End If

                                finalContent = ReplaceTokens(finalContent, hashArray)

                                If Not finalContent = "" Then

                                    ' Shift+Down then Delete clears text below the caret before
                                    ' pasting. With version 15 or higher and UI language ID 1041,
                                    ' one more Delete and Shift+Down are sent. SendKeys goes to
                                    ' the active window.
                                    SendKeys.Send("+{down}")
                                    SendKeys.Send("{DEL}")
                                    If officeVersion >= 15 And _outlookApplication.LanguageSettings.LanguageID(MsoAppLanguageID.msoLanguageIDUI) = 1041 Then
                                        SendKeys.Send("{DEL}")
                                        SendKeys.Send("+{down}")
                                    End If

                                    ' If the managed clipboard call throws, Clippy puts the text
                                    ' on as Unicode instead. Either way the user's clipboard
                                    ' contents are replaced.
                                    Try
                                        System.Windows.Forms.Clipboard.Clear()
                                        System.Windows.Forms.Clipboard.SetData(DataFormats.Text, finalContent)
                                    Catch ex As Exception
                                        Clippy.PushUnicodeStringToClipboard(finalContent)
                                    End Try

                                    ' Shift+Insert pastes, Ctrl+Home moves the caret to the start,
                                    ' then Esc is sent.
                                    SendKeys.Send("+{ins}")
                                    SendKeys.Send("^{home}")
                                    SendKeys.Send("{ESC}")

                                End If

                                ' Each required CC address with no matching CC row is added as CC:
                                ' always, or only for outer mail when MustCCOnlyOuter is set. The
                                ' row address is lowered for the comparison but the rule address
                                ' is not.
                                If mailRules.MustCCCheck Then
                                    For Each email In mailRules.MustCCEmails

                                        Dim ccIsMatch As Boolean = False
                                        For Each row In newMailItemTable.Rows
                                            If row(RecipientTable.名字) = RecipientTable.CC AndAlso
                                                email = row(RecipientTable.邮箱).ToString.ToLower Then
                                                ccIsMatch = True
                                                Exit For
                                            End If
                                        Next
                                        ' Grouping is ((OnlyOuter And outer) Or Not OnlyOuter)
                                        ' AndAlso not matched. With OnlyOuter on and the mail not
                                        ' outer, nothing is added.
                                        If (mailRules.MustCCOnlyOuter And isOuterMail Or
                                            Not mailRules.MustCCOnlyOuter) AndAlso
                                            Not ccIsMatch Then
                                            ' Add creates the recipient, and setting Type on the
                                            ' returned object makes it a CC instead of the default
                                            ' kind.
                                            CObj(mailItem.Recipients.Add(email)).Type = OlMailRecipientType.olCC
                                        End If
                                    Next
                                End If

                                ' Same as the CC step, using BCC rows and the MustBCC settings.
                                If mailRules.MustBCCCheck Then
                                    For Each email In mailRules.MustBCCEmails

                                        Dim bccIsMatch As Boolean = False
                                        For Each row In newMailItemTable.Rows
                                            If row(RecipientTable.名字) = RecipientTable.BCC AndAlso
                                                email = row(RecipientTable.邮箱).ToString.ToLower Then
                                                bccIsMatch = True
                                                Exit For
                                            End If
                                        Next
                                        If (mailRules.MustBCCOnlyOuter And isOuterMail Or
                                            Not mailRules.MustBCCOnlyOuter) AndAlso
                                            Not bccIsMatch Then
                                            CObj(mailItem.Recipients.Add(email)).Type = OlMailRecipientType.olBCC
                                        End If
                                    Next
                                End If

                                ' The subject is replaced only when the mail had no To recipient.
                                ' CRLF pairs are removed so a multi-line template subject fits on
                                ' one line.
                                If innerCount = 0 And Not finalSubject = "" Then
                                    mailItem.Subject = finalSubject.Replace(vbNewLine, "")
                                End If

                                ' Every path is checked before any is attached, so one missing
                                ' file means none are attached. A trailing ";" adds no empty
                                ' path. The subject and CC/BCC changes made above stay in place.
                                If Not finalAttachments = "" And Not finalAttachments.Trim() = "" Then
                                    Dim files As String() = finalAttachments.Split(New Char() {";"c}).Select(Function(entry) entry.Trim()).Where(Function(entry) entry <> "").ToArray()
                                    For Each file1 In files
                                        If Not File.Exists(file1.Trim()) Then
                                            ShowMessage(String.Format(TemplateMessages.找不到邮件模板文件, file1), Nothing, False)

                                            '出个编辑窗
                                            Dim form As New FormEditMailTemplate(templateDialog.SelectedTemplatePath, True)
                                            form.Show()
                                            Return

                                        End If
                                    Next

                                    ' Files are attached in the order they are listed.
                                    For Each file2 In files

                                        mailItem.Attachments.Add(file2.Trim())
                                    Next

                                End If
                                hashArray = Nothing
                                newMailItemTable?.Dispose()

                            Catch ex As Exception
                                ' Errors while applying a template are shown here with an empty
                                ' message and never reach the outer format-error handler.
                                ShowMessage("", ex, False)
                            End Try
                        End If

                        ' This path always returns, whether the dialog was confirmed or not. The
                        ' enforcement and reply text below are skipped, and _isShowingPasswordMail is
                        ' not reset.
                        Return
                    End If

                    ' Same enforcement as in the template branch. This path runs only when that
                    ' branch was not entered, and newMailItemTable holds only the item's own
                    ' recipients.
                    If mailRules.MustCCCheck Then
                        For Each email In mailRules.MustCCEmails

                            Dim ccIsMatch As Boolean = False
                            For Each row In newMailItemTable.Rows
                                If row(RecipientTable.名字) = RecipientTable.CC AndAlso
                                    email = row(RecipientTable.邮箱).ToString.ToLower Then
                                    ccIsMatch = True
                                    Exit For
                                End If
                            Next
                            If (mailRules.MustCCOnlyOuter And isOuterMail Or
                                Not mailRules.MustCCOnlyOuter) AndAlso
                                            Not ccIsMatch Then
                                CObj(mailItem.Recipients.Add(email)).Type = OlMailRecipientType.olCC
                            End If
                        Next
                    End If

                    If mailRules.MustBCCCheck Then
                        For Each email In mailRules.MustBCCEmails
                            Dim bccIsMatch As Boolean = False
                            For Each row In newMailItemTable.Rows
                                If row(RecipientTable.名字) = RecipientTable.BCC AndAlso
                                    email = row(RecipientTable.邮箱).ToString.ToLower Then
                                    bccIsMatch = True
                                    Exit For
                                End If
                            Next
                            If (mailRules.MustBCCOnlyOuter And isOuterMail Or
                                    Not mailRules.MustBCCOnlyOuter) AndAlso
                                            Not bccIsMatch Then
                                CObj(mailItem.Recipients.Add(email)).Type = OlMailRecipientType.olBCC
                            End If
                        Next
                    End If

                    '预览窗口的reply处理
                    If Not _isShowingPasswordMail And
                        String.IsNullOrEmpty(mailItem.EntryID) And
                            innerCount <> 0 Then

                        Dim hashArray As New Hashtable()
                        ' Recipient data is gathered only when at least one reply text is turned
                        ' on.
                        If mailRules.DefaultReplyInnerCheck Or mailRules.DefaultReplyOuterCheck Then
                            AddRecipientData(mailItem, hashArray)
                        End If

                        ' The outer text has priority. If the mail is outer and the outer reply is
                        ' on but its text is "", nothing is inserted and the inner text is not
                        ' tried.
                        If isOuterMail And mailRules.DefaultReplyOuterCheck Then

                            If Not mailRules.DefaultReplyOuter = "" Then
                                Dim contentOuter As String = ReplaceTokens(mailRules.DefaultReplyOuter, hashArray)

                                SendKeys.Send("+{down}")
                                SendKeys.Send("{DEL}")
                                If officeVersion >= 15 And _outlookApplication.LanguageSettings.LanguageID(MsoAppLanguageID.msoLanguageIDUI) = 1041 Then
                                    SendKeys.Send("{DEL}")
                                    SendKeys.Send("+{down}")
                                End If

                                Try
                                    System.Windows.Forms.Clipboard.Clear()
                                    System.Windows.Forms.Clipboard.SetData(DataFormats.Text, contentOuter)
                                Catch ex2 As Exception
                                    Clippy.PushUnicodeStringToClipboard(contentOuter)
                                End Try

                                SendKeys.Send("+{ins}")
                                SendKeys.Send("^{home}")
                                SendKeys.Send("{ESC}")

                            End If
                        ElseIf mailRules.DefaultReplyInnerCheck Then
                            ' Reached for mail that is not outer, or for outer mail with the outer
                            ' reply off.
                            If Not mailRules.DefaultReplyInner = "" Then
                                Dim contentInner As String = ReplaceTokens(mailRules.DefaultReplyInner, hashArray)

                                SendKeys.Send("+{down}")
                                SendKeys.Send("{DEL}")
                                If officeVersion >= 15 And _outlookApplication.LanguageSettings.LanguageID(MsoAppLanguageID.msoLanguageIDUI) = 1041 Then
                                    SendKeys.Send("{DEL}")
                                    SendKeys.Send("+{down}")
                                End If

                                Try
                                    System.Windows.Forms.Clipboard.Clear()
                                    System.Windows.Forms.Clipboard.SetData(DataFormats.Text, contentInner)
                                Catch ex2 As Exception
                                    Clippy.PushUnicodeStringToClipboard(contentInner)
                                End Try

                                SendKeys.Send("+{ins}")
                                SendKeys.Send("^{home}")
                                SendKeys.Send("{ESC}")
                            End If

                        End If
                    End If

                    ' Reset only here; the template branch returns before this line.
                    _isShowingPasswordMail = False

                Catch exx As Exception
                    ' Exceptions from any step above, including COM and clipboard errors not
                    ' caught locally, all get this settings-file format message.
                    ShowMessage(String.Format("Nomiss mail check's configure file '{0}' format error! Exception: {1}{2}" &
                                              "Please use the 'formath' tool to reformath the configure file or replace your '{0}' with default one if you don't have a original one,  then reinstall the Addin to solve this problem. {0}{0}And if the problem still happened, you can check your file through http://www.xmlvalidation.com/ with copy your {0} file content to it and press the 'Edit XML Input' button to view the error detail. ",
                                              MailCheckSettingXml,
                                              exx.Message,
                                              vbNewLine), exx, False)

                End Try

            End If
        End If

    End Sub

#End Region

End Class
