Imports NetOffice.OutlookApi
Imports NetOffice.OutlookApi.Enums

Partial Public Class Addin

    ''' <summary>The id OnConnection sets when there is no EnterpriseId.txt.</summary>
    Private Const EnterpriseTrial As String = "00000302"

    ''' <summary>The rules of the send and compose checks: the shared Globle.mailRules.</summary>
    Private Property mailRules As MailRules
        Get
            Return Globle.mailRules
        End Get
        Set(value As MailRules)
            Globle.mailRules = value
        End Set
    End Property

    ''' <summary>
    ''' Adds the sender and the recipients of the mail open in the active inspector to the default
    ''' Contacts folder. An address already there asks Yes (merge), No (another contact) or Cancel
    ''' (stop), as the selection does.
    ''' </summary>
    Private Sub AddMailAddressToContact(control As NetOffice.OfficeApi.IRibbonControl)
        Dim inspector As Inspector = _outlookApplication.ActiveInspector()
        Dim mail As MailItem = If(inspector Is Nothing, Nothing, TryCast(inspector.CurrentItem, MailItem))
        If mail Is Nothing Then Return

        Dim addresses As New List(Of String())
        If Not String.IsNullOrEmpty(mail.SenderEmailAddress) Then addresses.Add({mail.SenderEmailAddress.Replace("<", ""), mail.SenderName})
        For Each recipient As Recipient In mail.Recipients
            ' An Exchange recipient is added with its SMTP address, as in the selection's loop.
            Dim exchangeUser As ExchangeUser = recipient.AddressEntry?.GetExchangeUser()
            addresses.Add({If(exchangeUser Is Nothing, recipient.Address, exchangeUser.PrimarySmtpAddress), recipient.Name})
        Next

        Dim count As Integer = 0
        For Each entry In addresses
            Dim fullName As String = If(entry(1), entry(0))
            Dim parts() As String = System.Text.RegularExpressions.Regex.Split(fullName, "[ |　]")
            Dim firstName As String = ""
            Dim lastName As String = fullName.Replace("<", "").Replace(">", "")
            If parts.Length > 1 Then
                Dim first As Integer = If(OutlookMail.Helper.Validator.isHankaku(fullName), 0, 1)
                firstName = parts(first).Replace("<", "").Replace(">", "")
                lastName = parts(1 - first).Replace("<", "").Replace(">", "")
            End If

            Dim contact As ContactItem = FindContactByEmail(entry(0))
            If contact IsNot Nothing Then
                Select Case MessageBox.Show(String.Format(My.Resources.ConfirmAddAddressInContect, entry(0)), ResouceMessages.Info, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    Case DialogResult.Yes
                    Case DialogResult.No
                        contact = _outlookApplication.CreateItem(OlItemType.olContactItem)
                    Case Else
                        Return
                End Select
            Else
                contact = _outlookApplication.CreateItem(OlItemType.olContactItem)
            End If
            SaveContact(contact, entry(0), firstName, lastName, fullName)
            count += 1
        Next

        MessageBox.Show(String.Format(My.Resources.MailAddressAddedToContact, count), ResouceMessages.Info, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

End Class
