' Handles the add-in's ribbon and context-menu button clicks. OnAction branches on the control id:
' most buttons open a form or show a message. The contact buttons turn the senders and recipients
' of the selected mails into Outlook contacts. Each address is resolved, through the Exchange user
' where there is one, and the display name is split into first and last names. FindContactByEmail
' then looks for an existing contact, and SaveContact writes the result. Answers given for one
' address can carry over to later ones through two local flags, and a cancel at any prompt ends
' the run.
Imports System.Runtime.InteropServices
Imports Extensibility
Imports System.Resources
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms
Imports NetOffice.OutlookApi
Imports NetOffice.OutlookApi.Enums
Partial Public Class Addin

    Implements Extensibility.IDTExtensibility2
    Implements NetOffice.OfficeApi.IRibbonExtensibility

#Region "Constants"

#End Region

#Region "Fields"

#End Region

#Region "IRibbonExtensibility implementation"

    ''' <summary>
    ''' Every button wired to this callback arrives here, and its id picks the action. Unknown ids
    ''' fall to the last case, which shows the id. Any exception from any branch lands in the single
    ''' Catch. A failure partway through the contact run therefore keeps the contacts already saved,
    ''' but skips the closing summary.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Public Sub OnAction(control As NetOffice.OfficeApi.IRibbonControl)
        Try
            Select Case control.Id

                ' The reserved buttons have an empty case, so a click on them does nothing instead
                ' of reaching the unknown-id message.
                Case Buttons.ButtonReserved1, Buttons.ButtonReserved2, Buttons.ButtonReserved3

                Case Buttons.ButtonShowVersion
                    Dim f As FormVersion = New FormVersion
                    f.Show()

                Case Buttons.ButtonSettings
                    ' The settings form opens only when its XML file exists; otherwise the missing
                    ' path is reported. Each click builds a new form and stores it in the field,
                    ' replacing the reference to any earlier one.
                    If System.IO.File.Exists(Globle.MailCheckSettingXml) Then
                        _mailCheckSettingsForm = New FormMailCheckSettings(Globle.MailCheckSettingXml)
                        _mailCheckSettingsForm.Show()
                    Else
                        Globle.ShowMessage(String.Format(My.Resources.MailCheckSettingFileIsNothing, Globle.MailCheckSettingXml), Nothing, False)
                    End If

                Case Buttons.ButtonMakeContacts
                    AddMailAddressToContact(control)

                Case Buttons.ButtonRegister
                    Dim f As Form = Nothing
                    ' When the enterprise id equals EnterpriseTrial, the plain registration form
                    ' is shown; every other id gets the enterprise form.
                    If Globle.EnterpriseId = EnterpriseTrial Then
                        f = New FormRegister
                    Else
                        f = New FormRegisterEnterprise
                    End If
                    f.Show()

                Case Buttons.ButtonShowInformation, Buttons.ButtonShowInformationMenu
                    MsgBox(My.Resources.ScheduleLaterInfomation, vbInformation)

                ' Adds the sender and every recipient of each selected mail to the default
                ' Contacts folder. Nothing happens when there is no explorer, no selection or an
                ' empty selection.
                Case Buttons.RiboonAddinOfficeNN, Buttons.ContextMenuAddinOfficeNN
                    _activeExplorer = _outlookApplication.ActiveExplorer
                    If Not _activeExplorer Is Nothing Then
                        If Not _activeExplorer.Selection Is Nothing Then
                            If _activeExplorer.Selection.Count > 0 Then
                                ' While is_multi_yes_no is True, each existing contact brings up a
                                ' Yes/No/Cancel question. Once it is False, no more questions are
                                ' asked, and is_all_yes alone decides: True updates the found
                                ' contact, False creates a second one.
                                Dim is_all_yes As Boolean = False
                                Dim is_multi_yes_no As Boolean = True
                                ' Counts addresses written, senders and recipients alike, not
                                ' mails. For example, two mails with three recipients each give 2
                                ' + 6 = 8 in the closing message.
                                Dim count_of_select_mail As Long = 0

                                ' A selection of more than ten items is refused before any contact
                                ' is touched. The check counts every selected item, including
                                ' items that are not mails.
                                If _activeExplorer.Selection.Count > 10 Then
                                    MessageBox.Show(My.Resources.AddInMailCountLimit, ResouceMessages.Info, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Return
                                End If
                                For Each item In _activeExplorer.Selection
                                    ' Items of other types are passed over, though they still
                                    ' count toward the ten-item limit.
                                    If TypeOf (item) Is MailItem Then
                                        Dim mail_item As MailItem = TryCast(item, MailItem)
                                        Dim ol_name_space As Object = _outlookApplication.GetNamespace("MAPI")

                                        Dim primary_smtp_address As String
                                        Dim first_name As String
                                        Dim last_name As String
                                        Dim full_name As String

                                        ' Exchange senders carry a directory address rather than
                                        ' an SMTP one, so their address and names come from the
                                        ' Exchange user. For other senders, the address and names
                                        ' come from the mail itself.
                                        If item.SenderEmailType.ToUpper = "EX" Then

                                            ' A sender that no longer resolves to an Exchange user,
                                            ' such as a distribution list, has no SMTP address to
                                            ' add: the mail is passed over and the rest go on.
                                            Dim exch_user As ExchangeUser = ol_name_space.CreateRecipient(mail_item.SenderEmailAddress).AddressEntry?.GetExchangeUser()
                                            If exch_user Is Nothing Then Continue For

                                            primary_smtp_address = exch_user.PrimarySmtpAddress
                                            first_name = exch_user.FirstName
                                            last_name = exch_user.LastName
                                            full_name = exch_user.Name

                                        Else


                                            primary_smtp_address = mail_item.SenderEmailAddress.Replace("<", "")

                                            ' Splits the sender's display name at half-width or
                                            ' ideographic spaces. The character class also holds a
                                            ' literal vertical bar, which splits the name too.
                                            Dim strPattern As String = "[ |　]"
                                            Dim objRegex As New System.Text.RegularExpressions.Regex(strPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)

                                            full_name = mail_item.SenderName

                                            Dim strArray() As String = objRegex.Split(full_name)

                                            ' With two or more tokens, only the first two are
                                            ' used. If isHankaku returns True for "Taro Yamada",
                                            ' the first name is Taro and the last name is Yamada.
                                            ' If it returns False for "Yamada Taro", the last name
                                            ' is Yamada and the first name is Taro. A single token
                                            ' becomes the last name, with an empty first name.
                                            If strArray.Length > 1 Then
                                                If OutlookMail.Helper.Validator.isHankaku(full_name) Then
                                                    first_name = strArray(0).Replace("<", "").Replace(">", "")
                                                    last_name = strArray(1).Replace("<", "").Replace(">", "")
                                                Else
                                                    first_name = strArray(1).Replace("<", "").Replace(">", "")
                                                    last_name = strArray(0).Replace("<", "").Replace(">", "")
                                                End If
                                            Else
                                                last_name = full_name.Replace("<", "").Replace(">", "")
                                                first_name = ""
                                            End If

                                        End If
                                        ' Only Email1 of existing contacts is compared. An address
                                        ' held only in a contact's Email2 or Email3 is not found,
                                        ' so a new contact is created for it.
                                        Dim contact As ContactItem = FindContactByEmail(primary_smtp_address)
                                        If Not contact Is Nothing Then
                                            ' Once per-address questions have been turned off, the
                                            ' earlier answer is applied silently. After Yes the
                                            ' found contact is updated; after No a separate new
                                            ' contact is added.
                                            If is_multi_yes_no = False Then
                                                If is_all_yes = True Then
                                                    SaveContact(contact, primary_smtp_address, first_name, last_name, full_name)
                                                Else
                                                    SaveContact(_outlookApplication.CreateItem(OlItemType.olContactItem), primary_smtp_address, first_name, last_name, full_name)
                                                End If
                                            Else
                                                ' Yes overwrites the found contact, and No creates
                                                ' another contact with the same address. Cancel, or
                                                ' closing the box, returns at once: contacts saved
                                                ' so far stay, and no summary appears. The
                                                ' DialogResult is compared as an integer with
                                                ' MsgBoxResult values; Yes is 6 and No is 7 in both.
                                                Dim result As Integer = MessageBox.Show(String.Format(My.Resources.ConfirmAddAddressInContect, primary_smtp_address), ResouceMessages.Info, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                                Select Case result
                                                    Case CInt(MsgBoxResult.Yes)
                                                        is_all_yes = True
                                                        ' The follow-up asks whether this answer should
                                                        ' apply to the remaining existing contacts. For
                                                        ' senders it is offered only when more than one item
                                                        ' is selected. Answering Yes stops further
                                                        ' questions.
                                                        If _activeExplorer.Selection.Count > 1 Then
                                                            If MessageBox.Show(My.Resources.ConfirmYesNotice, ResouceMessages.Info, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                                                                is_multi_yes_no = False
                                                            Else
                                                                is_multi_yes_no = True
                                                            End If
                                                        End If
                                                        SaveContact(contact, primary_smtp_address, first_name, last_name, full_name)
                                                    Case CInt(MsgBoxResult.No)
                                                        is_all_yes = False
                                                        If _activeExplorer.Selection.Count > 1 Then
                                                            If MessageBox.Show(My.Resources.ConfirmNoNotice, ResouceMessages.Info, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                                                                is_multi_yes_no = False
                                                            Else
                                                                is_multi_yes_no = True
                                                            End If
                                                        End If
                                                        SaveContact(_outlookApplication.CreateItem(OlItemType.olContactItem), primary_smtp_address, first_name, last_name, full_name)
                                                    Case Else
                                                        Return
                                                End Select
                                            End If
                                        Else
                                            ' No contact has this address, so a new one is created
                                            ' without asking.
                                            SaveContact(_outlookApplication.CreateItem(OlItemType.olContactItem), primary_smtp_address, first_name, last_name, full_name)
                                        End If

                                        count_of_select_mail = count_of_select_mail + 1

                                        ' Every entry of the mail's Recipients collection goes
                                        ' through the same lookup and confirmation as the sender.
                                        ' The collection is 1-based, so the loop runs from 1 to
                                        ' Count.
                                        Dim recipients As NetOffice.OutlookApi.Recipients = mail_item.Recipients
                                        Dim count_of_recipients = recipients.Count
                                        For i = 1 To count_of_recipients

                                            Dim recipient As NetOffice.OutlookApi.Recipient = recipients.Item(i)
                                            primary_smtp_address = recipient.Address
                                            ' An Exchange recipient's address is its directory
                                            ' address; the contact gets its SMTP address.
                                            Dim exchange_user As ExchangeUser = recipient.AddressEntry?.GetExchangeUser()
                                            If exchange_user IsNot Nothing Then primary_smtp_address = exchange_user.PrimarySmtpAddress

                                            ' Recipient names are also split at commas. Adjacent
                                            ' separators leave an empty token between them:
                                            ' "Yamada, Taro" splits into "Yamada", "" and "Taro".
                                            ' The two-token rule then uses "Yamada" and the empty
                                            ' string.
                                            Dim strPattern As String = " |　|,"
                                            Dim objRegex As New System.Text.RegularExpressions.Regex(strPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)

                                            full_name = recipient.Name
                                            Dim strArray() As String = objRegex.Split(full_name)


                                            ' The names are paired and stripped of angle brackets
                                            ' exactly as for the sender.
                                            If strArray.Length > 1 Then
                                                If OutlookMail.Helper.Validator.isHankaku(full_name) Then
                                                    first_name = strArray(0).Replace("<", "").Replace(">", "")
                                                    last_name = strArray(1).Replace("<", "").Replace(">", "")
                                                Else
                                                    first_name = strArray(1).Replace("<", "").Replace(">", "")
                                                    last_name = strArray(0).Replace("<", "").Replace(">", "")
                                                End If
                                            Else
                                                last_name = full_name.Replace("<", "").Replace(">", "")
                                                first_name = ""
                                            End If

                                            ' The lookup and the confirmation flags work as for
                                            ' the sender. The flags are shared, so an answer given
                                            ' for a sender also covers the recipients that follow.
                                            contact = FindContactByEmail(primary_smtp_address)
                                            If Not contact Is Nothing Then
                                                If is_multi_yes_no = False Then
                                                    If is_all_yes = True Then
                                                        SaveContact(contact, primary_smtp_address, first_name, last_name, full_name)
                                                    Else
                                                        SaveContact(_outlookApplication.CreateItem(OlItemType.olContactItem), primary_smtp_address, first_name, last_name, full_name)
                                                    End If
                                                Else
                                                    Dim result As Integer = MessageBox.Show(String.Format(My.Resources.ConfirmAddAddressInContect, primary_smtp_address), ResouceMessages.Info, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                                    Select Case result
                                                        Case CInt(MsgBoxResult.Yes)
                                                            is_all_yes = True
                                                            ' For recipients, the follow-up depends on how many
                                                            ' addresses have been written so far, not on the
                                                            ' selection size. It can therefore appear with one
                                                            ' selected mail: at the second recipient the count
                                                            ' is already 2, after the sender and the first
                                                            ' recipient.
                                                            If count_of_select_mail > 1 Then
                                                                If MessageBox.Show(My.Resources.ConfirmYesNotice, ResouceMessages.Info, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                                                                    is_multi_yes_no = False
                                                                Else
                                                                    is_multi_yes_no = True
                                                                End If
                                                            End If
                                                            SaveContact(contact, primary_smtp_address, first_name, last_name, full_name)
                                                        Case CInt(MsgBoxResult.No)
                                                            is_all_yes = False
                                                            If count_of_select_mail > 1 Then
                                                                If MessageBox.Show(My.Resources.ConfirmNoNotice, ResouceMessages.Info, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                                                                    is_multi_yes_no = False
                                                                Else
                                                                    is_multi_yes_no = True
                                                                End If
                                                            End If
                                                            SaveContact(_outlookApplication.CreateItem(OlItemType.olContactItem), primary_smtp_address, first_name, last_name, full_name)
                                                        Case Else
                                                            Return
                                                    End Select
                                                End If
                                            Else
                                                SaveContact(_outlookApplication.CreateItem(OlItemType.olContactItem), primary_smtp_address, first_name, last_name, full_name)
                                            End If

                                            count_of_select_mail = count_of_select_mail + 1

                                        Next
                                        ' The NetOffice wrapper for this mail's recipients is
                                        ' disposed once all of them are handled.
                                        recipients.Dispose()
                                        recipients = Nothing
                                    End If
                                    _outlookApplication.ActiveExplorer()
                                Next

                                ' Reached only when the loop ends without Cancel. Reports the
                                ' number of addresses written, counted as above.
                                MessageBox.Show(String.Format(My.Resources.MailAddressAddedToContact, count_of_select_mail), ResouceMessages.Info, MessageBoxButtons.OK, MessageBoxIcon.Information)

                            End If
                        End If
                    End If

                Case Else
                    MessageBox.Show(My.Resources.UnknowOnAction & control.Id, AddinName)

            End Select
        Catch ex As Exception
            ' The exception message is formatted through the ErrorMessage resource, then prefixed
            ' with ErrorOnAction in the dialog.
            Dim msg As String = String.Format(My.Resources.ErrorMessage, ex.Message, Environment.NewLine)
            MessageBox.Show(My.Resources.ErrorOnAction & msg, My.Resources.Error & AddinName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Writes the address into Email1 and the names into the name fields, saves the item, then
    ''' releases the COM object. Callers pass either a contact found by FindContactByEmail, which is
    ''' overwritten, or a fresh item from CreateItem. The full display name goes to
    ''' Email1DisplayName, not to a name field. A Nothing item is ignored without error, and the
    ''' item must not be used after the call.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Sub SaveContact(ByRef contactItem As NetOffice.OutlookApi.ContactItem, primary_smtp_address As String, first_name As String, last_name As String, full_name As String)
        If Not IsNothing(contactItem) Then
            contactItem.Email1Address = primary_smtp_address
            contactItem.FirstName = first_name
            contactItem.LastName = last_name
            contactItem.Email1DisplayName = full_name
            contactItem.Save()

            ReleaseComObject(contactItem)
        End If
    End Sub

    ''' <summary>
    ''' Returns the first contact in the default Contacts folder whose chosen address is the given
    ''' address, or Nothing if none matches. Type 1 checks Email1, type 2 checks Email2, and any
    ''' other value checks Email3.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Function FindContactByEmail(mail As String, Optional type As Integer = 1) As NetOffice.OutlookApi.ContactItem

        ' The Contacts folder comes from the active explorer's session, so an explorer must be
        ' open; OnAction checks for one before calling. Every item in the folder is read on each
        ' call, so each address costs a full scan.
        Dim objContactItems As NetOffice.OutlookApi.MAPIFolder = _outlookApplication.ActiveExplorer().Session.GetDefaultFolder(OlDefaultFolders.olFolderContacts)
        For Each item As Object In objContactItems.Items
            ' Items that are not contacts in the folder are passed over.
            If TypeOf (item) Is NetOffice.OutlookApi.ContactItem Then
                ' String.Equals compares ordinally and case-sensitively, so addresses that differ
                ' only in letter case do not match.
                If type = 1 Then
                    ' A contact with no address in the chosen slot is skipped rather than failing
                    ' on Equals.
                    If item.Email1Address Is Nothing Then
                        Continue For
                    ElseIf item.Email1Address.Equals(mail) Then
                        Return CType(item, NetOffice.OutlookApi.ContactItem)
                    End If
                ElseIf type = 2 Then
                    If item.Email2Address Is Nothing Then
                        Continue For
                    ElseIf item.Email2Address.Equals(mail) Then
                        Return CType(item, NetOffice.OutlookApi.ContactItem)
                    End If
                Else
                    If item.Email3Address IsNot Nothing AndAlso item.Email3Address.Equals(mail) Then
                        Return CType(item, NetOffice.OutlookApi.ContactItem)
                    End If
                End If
            End If
        Next
        ' Reached when no contact's chosen address matches, including when the folder is empty.
        Return Nothing
    End Function

#End Region

End Class
