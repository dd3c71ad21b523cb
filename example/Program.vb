Imports System.Xml
Imports Microsoft.Win32
Imports NetOffice.OfficeApi
Imports NetOffice.OutlookApi
Imports NetOffice.OutlookApi.Enums
Imports OutlookNoMissAddin

''' <summary>
''' Does Outlook's part for the add-in: builds the in-memory Outlook from a profile, loads the add-in
''' as Outlook does, performs one user action and unloads it.
''' Usage: Example [--profile FILE] ribbon | click ID | menu ID | tip ID | compose | send | register | unregister
''' </summary>
Module Program

    ''' <summary>
    ''' The ribbon command and FindControl both query these two ribbon ids in this order, so a
    ''' control id that exists in both ribbons is resolved from the first one.
    ''' </summary>
    Private ReadOnly RibbonIds As String() = {"Microsoft.Outlook.Explorer", "Microsoft.Outlook.Mail.Compose"}

    ''' <summary>
    ''' The click path pumps Windows Forms messages with DoEvents, and Windows Forms expects to run
    ''' on a single-threaded apartment thread.
    ''' </summary>
    <STAThread>
    Function Main(args As String()) As Integer
        ' The arguments are copied to a list so the --profile pair can be removed, leaving the
        ' command at position 0.
        Dim argList = args.ToList()
        Dim profile As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "profile.xml")
        ' The option is recognised only as the first two arguments. Example: "--profile p.xml
        ' click X" gives command "click" and id "X", while "click X --profile p.xml" keeps the
        ' default profile and ignores the trailing pair.
        If argList.Count > 1 AndAlso argList(0) = "--profile" Then
            profile = argList(1)
            argList.RemoveRange(0, 2)
        End If
        If argList.Count = 0 Then
            Console.WriteLine("Usage: Example [--profile FILE] ribbon | click ID | menu ID | tip ID | compose | send | register | unregister")
            ' The exit codes are 2 for usage, 1 for any Fail and 0 for a command that completes.
            Return 2
        End If
        Dim command As String = argList(0)
        Dim id As String = If(argList.Count > 1, argList(1), "")

        Dim outlook As New Application()
        ' The profile is loaded before the add-in connects, so its accounts, contacts, inbox mails
        ' and selection already exist when OnConnection runs.
        Dim newMail As MailItem = LoadProfile(outlook, profile)
        ' A mail window already open when the add-in loads, for the ribbon commands.
        If command = "click" OrElse command = "menu" OrElse command = "tip" Then outlook.Inspectors.Open(newMail)

        Dim addin As New Addin()
        ' The same empty array is passed to both OnConnection and OnDisconnection.
        Dim custom As Array = New Object() {}
        addin.OnConnection(outlook, Extensibility.ext_ConnectMode.ext_cm_Startup, Nothing, custom)

        Select Case command
            Case "ribbon"
                For Each ribbonId In RibbonIds
                    Console.WriteLine("== " & ribbonId)
                    Console.WriteLine(addin.GetCustomUI(ribbonId))
                Next
            Case "click"
                ' Only controls that carry onAction qualify, so a control with the same id but no
                ' onAction is skipped and the search goes on, including into menus built by
                ' getContent.
                Dim control = FindControl(addin, id, "onAction")
                If control Is Nothing Then Return Fail("No control " & id & " with onAction")
                Console.WriteLine("{0} -> {1}", id, control.GetAttribute("onAction"))
                ' The return value of the action callback is not used.
                Callback(addin, control.GetAttribute("onAction"), id, control.GetAttribute("tag"))
                ' This loop keeps pumping messages every 20 ms until every form the callback
                ' opened has closed, so the output below shows what was done in those forms.
                While Windows.Forms.Application.OpenForms.Count > 0
                    Windows.Forms.Application.DoEvents()
                    Threading.Thread.Sleep(20)
                End While
                PrintContacts(outlook)
                PrintMail("Open mail", newMail)
            Case "menu", "tip"
                ' Here any control with the id qualifies, because the required attribute is "id"
                ' itself.
                Dim control = FindControl(addin, id, "id")
                If control Is Nothing Then Return Fail("No control " & id)
                For Each callbackName In {"getContent", "getScreentip", "getSupertip"}
                    If control.HasAttribute(callbackName) Then Console.WriteLine("{0}: {1}", callbackName, Callback(addin, control.GetAttribute(callbackName), id, control.GetAttribute("tag")))
                Next
                ' Only whether the image callback returned Nothing is printed, not the image
                ' itself.
                If control.HasAttribute("getImage") Then Console.WriteLine("getImage: " & If(Callback(addin, control.GetAttribute("getImage"), id, control.GetAttribute("tag")) Is Nothing, "no image", "an image"))
            Case "compose", "send"
                ' The inspector is opened here for compose and send, because the earlier open
                ' covers only click, menu and tip.
                outlook.Inspectors.Open(newMail)
                ' The printed value is the negation of SendItem's result.
                If command = "send" Then Console.WriteLine("Cancel: " & Not outlook.SendItem(newMail))
                PrintMail("Mail", newMail)
                For Each folderType In {OlDefaultFolders.olFolderDrafts, OlDefaultFolders.olFolderInbox, OlDefaultFolders.olFolderSentMail}
                    ' Mails loaded from the profile are skipped by their "profile" EntryID prefix
                    ' and the new mail by reference, so only items created during the run are
                    ' printed.
                    For Each item In outlook.Session.GetDefaultFolder(folderType).Items
                        If item IsNot newMail AndAlso TypeOf item Is MailItem AndAlso Not CStr(DirectCast(item, MailItem).EntryID).StartsWith("profile") Then PrintMail("Created in " & folderType.ToString(), item)
                    Next
                Next
            Case "register", "unregister"
                ' The registration functions are called directly with the add-in type, and the
                ' keys they touch are then printed.
                If command = "register" Then Addin.RegisterFunction(GetType(Addin)) Else Addin.UnregisterFunction(GetType(Addin))
                ' The key name is built from the class GUID in upper case, wrapped in braces under
                ' CLSID.
                Dim clsid As String = "CLSID\{" & GetType(Addin).GUID.ToString().ToUpper() & "}"
                For Each keyName In {clsid & "\Programmable", clsid & "\InprocServer32", clsid & "\Control", clsid & "\Implemented Categories", "Word.Application"}
                    PrintKey(Registry.ClassesRoot, "HKEY_CLASSES_ROOT\", keyName)
                Next
                PrintKey(Registry.CurrentUser, "HKEY_CURRENT_USER\", "Software\Microsoft\Office\Outlook\AddIns\OutlookNoMissAddin.RibbonAddin")
            Case Else
                Return Fail("Unknown command " & command)
        End Select

        ' Disconnect runs only for commands that reach the end of the Select. The Fail returns
        ' inside click, menu, tip and the unknown-command case exit without it.
        addin.OnDisconnection(Extensibility.ext_DisconnectMode.ext_dm_HostShutdown, custom)
        Return 0
    End Function

    Private Function Fail(message As String) As Integer
        Console.Error.WriteLine(message)
        Return 1
    End Function

    ''' <summary>Fills the Outlook from the profile and returns the new mail it names.</summary>
    Private Function LoadProfile(outlook As Application, path As String) As MailItem
        Dim doc As New XmlDocument()
        ' A missing or malformed profile throws here, which ends the program before the add-in
        ' connects.
        doc.Load(path)
        Dim session = outlook.Session
        For Each a As XmlElement In doc.SelectNodes("/profile/account")
            ' DisplayName is also filled from the smtp attribute.
            session.Accounts.Add(New Account With {.SmtpAddress = a.GetAttribute("smtp"), .UserName = a.GetAttribute("user"), .DisplayName = a.GetAttribute("smtp")})
        Next
        For Each c As XmlElement In doc.SelectNodes("/profile/contact")
            Dim contact = DirectCast(outlook.CreateItem(OlItemType.olContactItem), ContactItem)
            contact.Email1Address = c.GetAttribute("email")
            contact.FirstName = c.GetAttribute("first")
            contact.LastName = c.GetAttribute("last")
            contact.CompanyName = c.GetAttribute("company")
            contact.Save()
        Next
        For Each u As XmlElement In doc.SelectNodes("/profile/exchangeUser")
            session.ExchangeUsers.Add(New ExchangeUser With {.Name = u.GetAttribute("name"), .Address = u.GetAttribute("address"), .PrimarySmtpAddress = u.GetAttribute("smtp"),
                                      .FirstName = u.GetAttribute("first"), .LastName = u.GetAttribute("last"), .CompanyName = u.GetAttribute("company"), .Department = u.GetAttribute("department")})
        Next
        Dim inbox = session.GetDefaultFolder(OlDefaultFolders.olFolderInbox)
        ' The counter gives the profile mails EntryIDs "profile1", "profile2" and so on in
        ' document order, and the compose and send listing depends on that prefix.
        Dim index As Integer = 0
        For Each m As XmlElement In doc.SelectNodes("/profile/mail")
            Dim mail = NewMail(outlook, m)
            ' These mails are marked as sent and given sender fields; the new mail gets neither.
            mail.Sent = True
            mail.SenderName = m.GetAttribute("senderName")
            mail.SenderEmailAddress = m.GetAttribute("senderAddress")
            If m.HasAttribute("senderType") Then mail.SenderEmailType = m.GetAttribute("senderType")
            index += 1
            mail.EntryID = "profile" & index
            inbox.Items.Place(mail)
            ' Only the exact, case-sensitive value "true" adds the mail to the explorer selection.
            If m.GetAttribute("selected") = "true" Then outlook.ActiveExplorer().Selection.Add(mail)
        Next
        ' If the profile has no newMail element, the cast yields Nothing and NewMail throws on
        ' node.GetAttribute.
        Dim newMailNode = DirectCast(doc.SelectSingleNode("/profile/newMail"), XmlElement)
        Dim result = NewMail(outlook, newMailNode)
        ' Collections here are 1-based, so Accounts(1) is the first account. With no accounts, the
        ' sending account is Nothing.
        result.SendUsingAccount = If(session.Accounts.Count > 0, session.Accounts(1), Nothing)
        Return result
    End Function

    Private Function NewMail(outlook As Application, node As XmlElement) As MailItem
        Dim mail = DirectCast(outlook.CreateItem(OlItemType.olMailItem), MailItem)
        mail.Subject = node.GetAttribute("subject")
        mail.Body = node.GetAttribute("body")
        ' The union selects the to, cc and bcc children together in document order, and each
        ' element's text becomes a recipient address.
        For Each r As XmlElement In node.SelectNodes("to|cc|bcc")
            Dim recipient = mail.Recipients.Add(r.InnerText)
            ' Any name other than to or cc maps to BCC, and the selection allows only bcc to reach
            ' that branch.
            recipient.Type = If(r.Name = "to", OlMailRecipientType.olTo, If(r.Name = "cc", OlMailRecipientType.olCC, OlMailRecipientType.olBCC))
            recipient.Resolve()
            If r.HasAttribute("name") Then recipient.Name = r.GetAttribute("name")
        Next
        Return mail
    End Function

    ''' <summary>The control with this id and attribute in either ribbon, or in the content of a dynamic menu.</summary>
    Private Function FindControl(addin As Addin, id As String, attribute As String) As XmlElement
        For Each ribbonId In RibbonIds
            Dim found = FindIn(addin, addin.GetCustomUI(ribbonId), id, attribute)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    Private Function FindIn(addin As Addin, xml As String, id As String, attribute As String) As XmlElement
        ' A ribbon or getContent callback that returns empty or Nothing XML contributes no match.
        If String.IsNullOrEmpty(xml) Then Return Nothing
        Dim doc As New XmlDocument()
        doc.LoadXml(xml)
        ' Direct matches in this document are checked before any dynamic menu is expanded.
        For Each element As XmlElement In doc.SelectNodes("//*[@id]")
            If element.GetAttribute("id") = id AndAlso element.HasAttribute(attribute) Then Return element
        Next
        For Each element As XmlElement In doc.SelectNodes("//*[@getContent]")
            ' Each dynamic menu's content is fetched with that menu's own id and tag and searched
            ' recursively, so nested getContent menus are followed depth-first.
            Dim found = FindIn(addin, CStr(Callback(addin, element.GetAttribute("getContent"), element.GetAttribute("id"), element.GetAttribute("tag"))), id, attribute)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>Calls the ribbon callback of that name with a control carrying the id and tag.</summary>
    Private Function Callback(addin As Addin, name As String, id As String, tag As String) As Object
        ' The public method is found by its exact name and called with a single RibbonControl
        ' argument. An unknown name makes GetMethod return Nothing and the call throw, and
        ' exceptions from the callback arrive wrapped by Invoke.
        Return GetType(Addin).GetMethod(name).Invoke(addin, New Object() {New RibbonControl(id, tag)})
    End Function

    Private Sub PrintContacts(outlook As Application)
        Console.WriteLine("Contacts:")
        For Each item In outlook.Session.GetDefaultFolder(OlDefaultFolders.olFolderContacts).Items
            ' DirectCast assumes every item in the contacts folder is a ContactItem.
            Dim c = DirectCast(item, ContactItem)
            Console.WriteLine("  {0} | first: {1} | last: {2} | display: {3}", c.Email1Address, c.FirstName, c.LastName, c.Email1DisplayName)
        Next
    End Sub

    Private Sub PrintMail(title As String, mail As MailItem)
        Console.WriteLine("{0}: subject: {1}", title, mail.Subject)
        For Each r In mail.Recipients
            ' The type is cast to the enum so names such as olTo are printed instead of numbers.
            Console.WriteLine("  {0}: {1} <{2}>", CType(r.Type, OlMailRecipientType), r.Name, r.Address)
        Next
        For Each a In mail.Attachments
            Console.WriteLine("  attachment: {0} ({1} bytes)", a.DisplayName, a.Size)
        Next
        ' A delivery time is printed, in sortable "s" format, only when it differs from the 4501
        ' value.
        If mail.DeferredDeliveryTime <> #1/1/4501# Then Console.WriteLine("  deferred to " & mail.DeferredDeliveryTime.ToString("s"))
        For Each p In mail.UserProperties
            Console.WriteLine("  property {0} = {1}", p.Name, p.Value)
        Next
        Console.WriteLine("  body: " & mail.Body)
    End Sub

    Private Sub PrintKey(root As RegistryKey, rootName As String, name As String)
        ' OpenSubKey opens the key read-only and returns Nothing when the key is missing, which is
        ' reported as absent.
        Using key = root.OpenSubKey(name)
            If key Is Nothing Then
                Console.WriteLine("{0}{1}: absent", rootName, name)
                Return
            End If
            ' The unnamed default value has an empty name and is shown as "(default)". A key with
            ' no values prints nothing after the colon.
            Console.WriteLine("{0}{1}: {2}", rootName, name, String.Join(", ", key.GetValueNames().Select(Function(v) String.Format("{0}={1}", If(v = "", "(default)", v), key.GetValue(v)))))
        End Using
    End Sub

End Module
