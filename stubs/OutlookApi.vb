' Stand-in for NetOffice.OutlookApi with Outlook itself behind it: a plain in-memory Outlook holding
' one session (accounts, folders, contacts, an Exchange directory), an explorer with a selection and
' the open inspectors. Only the members the add-in calls are here. The host builds it with New
' Application(); the add-in's New Application(Nothing, host) reaches that same Outlook.
Imports NetOffice.OutlookApi.Enums

Namespace NetOffice.OutlookApi

    Public Delegate Sub Application_ItemSendEventHandler(Item As Object, ByRef Cancel As Boolean)
    Public Delegate Sub Inspectors_NewInspectorEventHandler(Inspector As Inspector)

    ''' <summary>A 1-based collection, as Outlook's are.</summary>
    Public Class OutlookCollection(Of T)
        Inherits COMObject
        Implements IEnumerable(Of T)

        Protected List As New List(Of T)

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As T
            Get
                Return List(index - 1)
            End Get
        End Property

        Public Sub Remove(index As Integer)
            List.RemoveAt(index - 1)
        End Sub

        Friend Sub AddItem(value As T)
            List.Add(value)
        End Sub

        Friend Sub RemoveItem(value As T)
            List.Remove(value)
        End Sub

        ''' <summary>Walks the live list by index, as Outlook does: removing an item during the walk skips the next one.</summary>
        Public Iterator Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Dim index As Integer = 0
            While index < List.Count
                Yield List(index)
                index += 1
            End While
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class Application
        Inherits COMObject

        Private ReadOnly _host As Application
        Private _session As [NameSpace]
        Private _inspectors As Inspectors
        Private _explorer As Explorer
        Private _languageSettings As OfficeApi.LanguageSettings
        Private _version As String = "16.0.0.0"
        Private _itemSend As Application_ItemSendEventHandler
        Private ReadOnly _subscribed As New List(Of Application_ItemSendEventHandler)

        ''' <summary>Starts Outlook, as the host does.</summary>
        Public Sub New()
            _host = Me
            _session = New [NameSpace](Me)
            _inspectors = New Inspectors()
            _explorer = New Explorer(_session)
            _languageSettings = New OfficeApi.LanguageSettings()
        End Sub

        ''' <summary>Wraps the Outlook the host handed in.</summary>
        Public Sub New(parentObject As Object, comProxy As Object)
            _host = DirectCast(comProxy, Application)._host
            _inspectors = New Inspectors(_host._inspectors)
        End Sub

        Public ReadOnly Property Session As [NameSpace]
            Get
                Return _host._session
            End Get
        End Property

        Public ReadOnly Property Inspectors As Inspectors
            Get
                Return _inspectors
            End Get
        End Property

        Public ReadOnly Property LanguageSettings As OfficeApi.LanguageSettings
            Get
                Return _host._languageSettings
            End Get
        End Property

        Public Property Version As String
            Get
                Return _host._version
            End Get
            Set(value As String)
                _host._version = value
            End Set
        End Property

        Public Function ActiveExplorer() As Explorer
            Return _host._explorer
        End Function

        Public Function ActiveInspector() As Inspector
            ' Outlook returns the topmost inspector window; here it is always the one opened last.
            If Inspectors.Count = 0 Then Return Nothing
            Return Inspectors(Inspectors.Count)
        End Function

        ''' <summary>
        ''' The type argument is ignored; Outlook accepts only "MAPI".
        ''' </summary>
        Public Function GetNamespace(type As String) As [NameSpace]
            Return Session
        End Function

        Public Function CreateItem(itemType As OlItemType) As Object
            Select Case itemType
                Case OlItemType.olMailItem
                    Return New MailItem(_host)
                Case OlItemType.olContactItem
                    Return New ContactItem(Session)
                Case Else
                    ' Outlook also creates appointment and task items; here any type but mail and
                    ' contact throws.
                    Throw New NotSupportedException("Item type " & itemType.ToString())
            End Select
        End Function

        Public Custom Event ItemSendEvent As Application_ItemSendEventHandler
            AddHandler(value As Application_ItemSendEventHandler)
                _host._itemSend = CType([Delegate].Combine(_host._itemSend, value), Application_ItemSendEventHandler)
                _subscribed.Add(value)
            End AddHandler
            RemoveHandler(value As Application_ItemSendEventHandler)
                _host._itemSend = CType([Delegate].Remove(_host._itemSend, value), Application_ItemSendEventHandler)
            End RemoveHandler
            RaiseEvent(Item As Object, ByRef Cancel As Boolean)
                If _host._itemSend IsNot Nothing Then _host._itemSend(Item, Cancel)
            End RaiseEvent
        End Event

        ''' <summary>Sends a mail as Outlook does: ItemSend first; unless cancelled, the mail is
        ''' marked sent and moved to Sent Items. Returns True when it was sent.</summary>
        Public Function SendItem(mail As MailItem) As Boolean
            Dim cancel As Boolean = False
            ' As Outlook does, an add-in whose handler fails does not stop the send.
            Try
                RaiseEvent ItemSendEvent(mail, cancel)
            Catch ex As Exception
                Console.Error.WriteLine("ItemSend handler failed: " & ex.Message)
            End Try

            If cancel Then Return False
            mail.Sent = True
            ' Outlook passes the mail through the Outbox; here it goes straight to Sent Items.
            mail.Move(Session.GetDefaultFolder(OlDefaultFolders.olFolderSentMail))
            Return True
        End Function

        ''' <summary>Releases the wrapper: the events it was asked for no longer reach their handlers.</summary>
        Public Overrides Sub Dispose()
            For Each handler In _subscribed
                _host._itemSend = CType([Delegate].Remove(_host._itemSend, handler), Application_ItemSendEventHandler)
            Next
            _subscribed.Clear()
            _inspectors.Dispose()
        End Sub
    End Class

    Public Class [NameSpace]
        Inherits COMObject

        Private ReadOnly _folders As New Dictionary(Of OlDefaultFolders, MAPIFolder)

        Public ReadOnly Property Application As Application
        Public ReadOnly Property Accounts As New Accounts()
        ''' <summary>The Exchange address book.</summary>
        Public ReadOnly Property ExchangeUsers As New List(Of ExchangeUser)

        Friend Sub New(app As Application)
            Application = app
        End Sub

        Public Function GetDefaultFolder(folderType As OlDefaultFolders) As MAPIFolder
            ' Folders are created on first request and named by the enum member, such as
            ' "olFolderInbox", not by Outlook's display names such as "Inbox".
            If Not _folders.ContainsKey(folderType) Then _folders(folderType) = New MAPIFolder(folderType.ToString(), Me)
            Return _folders(folderType)
        End Function

        Public Function CreateRecipient(recipientName As String) As Recipient
            Dim r As New Recipient(Me, recipientName)
            r.Resolve()
            Return r
        End Function

        Friend Function FindExchangeUser(address As String) As ExchangeUser
            If String.IsNullOrEmpty(address) Then Return Nothing
            Return ExchangeUsers.FirstOrDefault(Function(u) String.Equals(u.Address, address, StringComparison.OrdinalIgnoreCase) OrElse
                                                    String.Equals(u.PrimarySmtpAddress, address, StringComparison.OrdinalIgnoreCase))
        End Function

        Friend Function FindContact(address As String) As ContactItem
            If String.IsNullOrEmpty(address) Then Return Nothing
            For Each item In GetDefaultFolder(OlDefaultFolders.olFolderContacts).Items
                Dim c = TryCast(item, ContactItem)
                If c IsNot Nothing AndAlso String.Equals(c.Email1Address, address, StringComparison.OrdinalIgnoreCase) Then Return c
            Next
            Return Nothing
        End Function
    End Class

    Public Class Account
        Inherits COMObject
        Public Property SmtpAddress As String = ""
        Public Property UserName As String = ""
        Public Property DisplayName As String = ""
    End Class

    Public Class Accounts
        Inherits OutlookCollection(Of Account)

        Public Sub Add(account As Account)
            AddItem(account)
        End Sub
    End Class

    Public Class MAPIFolder
        Inherits COMObject

        Public ReadOnly Property Name As String
        Public ReadOnly Property Items As Items

        Friend Sub New(folderName As String, session As [NameSpace])
            Name = folderName
            Items = New Items(Me, session)
        End Sub
    End Class

    Public Class Items
        Inherits OutlookCollection(Of Object)

        Private ReadOnly _folder As MAPIFolder
        Private ReadOnly _session As [NameSpace]

        Friend Sub New(folder As MAPIFolder, session As [NameSpace])
            _folder = folder
            _session = session
        End Sub

        ''' <summary>Creates a new item in this folder.</summary>
        Public Function Add(Optional itemType As Object = OlItemType.olMailItem) As Object
            Dim item As Object = _session.Application.CreateItem(CType(itemType, OlItemType))
            Place(item)
            Return item
        End Function

        ''' <summary>Puts an existing item into this folder.</summary>
        Public Sub Place(item As Object)
            If Not List.Contains(item) Then AddItem(item)
            Dim mail = TryCast(item, MailItem)
            If mail IsNot Nothing Then mail.Parent = _folder
        End Sub
    End Class

    Public Class Explorer
        Inherits COMObject

        Public ReadOnly Property Session As [NameSpace]
        Public ReadOnly Property Selection As New Selection()

        Friend Sub New(ns As [NameSpace])
            Session = ns
        End Sub
    End Class

    Public Class Selection
        Inherits OutlookCollection(Of Object)

        Public Sub Add(item As Object)
            AddItem(item)
        End Sub
    End Class

    Public Class Inspector
        Inherits COMObject

        Public ReadOnly Property CurrentItem As Object

        Friend Sub New(item As Object)
            CurrentItem = item
        End Sub
    End Class

    ''' <summary>The open windows. A wrapper's Inspectors is a view of the host's that hears its
    ''' NewInspector until the wrapper is released.</summary>
    Public Class Inspectors
        Inherits OutlookCollection(Of Inspector)

        Private ReadOnly _core As Inspectors
        Private ReadOnly _views As New List(Of Inspectors)

        Public Event NewInspectorEvent As Inspectors_NewInspectorEventHandler

        Friend Sub New()
            _core = Me
        End Sub

        Friend Sub New(core As Inspectors)
            _core = core
            List = core.List
            core._views.Add(Me)
        End Sub

        ''' <summary>Opens an item in a new window and tells the add-ins.</summary>
        Public Function Open(item As Object) As Inspector
            Dim i As New Inspector(item)
            _core.AddItem(i)
            For Each view In {_core}.Concat(_core._views).ToList()
                view.RaiseNewInspector(i)
            Next
            Return i
        End Function

        Private Sub RaiseNewInspector(i As Inspector)
            RaiseEvent NewInspectorEvent(i)
        End Sub

        Public Overrides Sub Dispose()
            _core._views.Remove(Me)
        End Sub
    End Class


    Public Class MailItem
        Inherits COMObject

        Public ReadOnly Property Application As Application
        Public ReadOnly Property Recipients As Recipients
        Public ReadOnly Property Attachments As New Attachments()
        Public ReadOnly Property UserProperties As New UserProperties()
        Public Property Subject As String = ""
        Public Property Body As String = ""
        Public Property HTMLBody As String = ""
        Public Property BodyFormat As OlBodyFormat = OlBodyFormat.olFormatHTML
        Public Property SendUsingAccount As Account
        Public Property DeferredDeliveryTime As Date = #1/1/4501#
        Public Property EntryID As String = ""
        Public Property Sent As Boolean
        Public Property Sender As AddressEntry
        Public Property SenderEmailAddress As String = ""
        Public Property SenderEmailType As String = "SMTP"
        Public Property SenderName As String = ""
        Public Property Parent As MAPIFolder

        Public Sub New(app As Application)
            Application = app
            Recipients = New Recipients(app.Session)
        End Sub

        Public Function Move(destination As MAPIFolder) As MailItem
            If Parent IsNot Nothing Then Parent.Items.RemoveItem(Me)
            destination.Items.Place(Me)
            Return Me
        End Function

        Public Sub Save()
            If EntryID = "" Then EntryID = Guid.NewGuid().ToString("N").ToUpperInvariant()
            If Parent Is Nothing Then Application.Session.GetDefaultFolder(OlDefaultFolders.olFolderDrafts).Items.Place(Me)
        End Sub

        ''' <summary>
        ''' The modal argument is ignored: the window is only recorded as opened and every
        ''' NewInspector listener is told, never shown modally as Outlook can.
        ''' </summary>
        Public Sub Display(Optional modal As Object = False)
            Application.Inspectors.Open(Me)
        End Sub

        Public Sub Send()
            Application.SendItem(Me)
        End Sub

        ''' <summary>A new unsaved mail with the same recipients, subject, body and attachments.</summary>
        Public Function Copy() As MailItem
            Dim c As New MailItem(Application) With {.Subject = Subject, .Body = Body, .HTMLBody = HTMLBody, .BodyFormat = BodyFormat,
                                                     .SendUsingAccount = SendUsingAccount, .Sender = Sender, .SenderEmailAddress = SenderEmailAddress,
                                                     .SenderEmailType = SenderEmailType, .SenderName = SenderName}
            For Each r In Recipients
                c.Recipients.Add(r.Address).Type = r.Type
            Next
            For Each a In Attachments
                c.Attachments.AddItem(New Attachment(c.Attachments) With {.DisplayName = a.DisplayName, .FileName = a.FileName, .Content = a.Content})
            Next
            Return c
        End Function
    End Class

    Public Class Recipients
        Inherits OutlookCollection(Of Recipient)

        Private ReadOnly _session As [NameSpace]

        Friend Sub New(session As [NameSpace])
            _session = session
        End Sub

        Public Function Add(recipientName As String) As Recipient
            Dim r As New Recipient(_session, recipientName)
            AddItem(r)
            Return r
        End Function

        Public Function ResolveAll() As Boolean
            Dim all As Boolean = True
            For Each r In List
                all = r.Resolve() And all
            Next
            Return all
        End Function
    End Class

    Public Class Recipient
        Inherits COMObject

        Private ReadOnly _session As [NameSpace]

        Public Property Name As String
        Public Property Address As String
        Public Property Type As Integer = OlMailRecipientType.olTo
        Public Property Resolved As Boolean
        Public Property AddressEntry As AddressEntry

        Friend Sub New(session As [NameSpace], recipientName As String)
            _session = session
            Name = recipientName
            Address = recipientName
        End Sub

        ''' <summary>Resolves against the Exchange directory first, then any SMTP address.</summary>
        Public Function Resolve() As Boolean
            ' Outlook also resolves display names and contacts; here only an address equal to an
            ' Exchange user's Address or PrimarySmtpAddress, or any text containing "@", resolves.
            Dim user = _session.FindExchangeUser(Address)
            If user IsNot Nothing Then
                Name = user.Name
                AddressEntry = New AddressEntry(_session) With {.Name = user.Name, .Address = user.Address, .Type = "EX",
                                                                 .AddressEntryUserType = user.AddressEntryUserType}
            ElseIf Address IsNot Nothing AndAlso Address.Contains("@") Then
                AddressEntry = New AddressEntry(_session) With {.Name = Name, .Address = Address, .Type = "SMTP"}
            Else
                Return False
            End If
            Resolved = True
            Return True
        End Function
    End Class

    Public Class AddressEntry
        Inherits COMObject

        Private ReadOnly _session As [NameSpace]

        Public Property Name As String = ""
        Public Property Address As String = ""
        Public Property Type As String = "SMTP"
        Public Property AddressEntryUserType As OlAddressEntryUserType = OlAddressEntryUserType.olSmtpAddressEntry
        ''' <summary>The SMTP address of a mail's sender.</summary>
        Public ReadOnly Property SmtpAddress As String
            Get
                Return Address
            End Get
        End Property

        ''' <summary>The entries of a distribution list; Nothing for a single address.</summary>
        Public Property Members As Object

        Public Sub New(session As [NameSpace])
            _session = session
        End Sub

        Public Function GetExchangeUser() As ExchangeUser
            Return _session.FindExchangeUser(Address)
        End Function

        Public Function GetContact() As ContactItem
            Return _session.FindContact(Address)
        End Function
    End Class

    Public Class ExchangeUser
        Inherits COMObject

        Public Property Name As String = ""
        ''' <summary>The Exchange (X.500) address.</summary>
        Public Property Address As String = ""
        Public Property PrimarySmtpAddress As String = ""
        Public Property FirstName As String = ""
        Public Property LastName As String = ""
        Public Property CompanyName As String = ""
        Public Property Department As String = ""
        Public Property JobTitle As String = ""
        Public Property Comments As String = ""
        Public Property AddressEntryUserType As OlAddressEntryUserType = OlAddressEntryUserType.olExchangeUserAddressEntry
        Public ReadOnly Property MemberOf As New List(Of AddressEntry)

        Public Function GetMemberOfList() As List(Of AddressEntry)
            Return MemberOf
        End Function
    End Class

    Public Class ContactItem
        Inherits COMObject

        Private ReadOnly _session As [NameSpace]

        Public Property Email1Address As String
        Public Property Email2Address As String
        Public Property Email3Address As String
        Public Property Email1DisplayName As String
        Public Property FirstName As String = ""
        Public Property LastName As String = ""
        Public Property CompanyName As String = ""
        Public Property Department As String = ""
        Public Property JobTitle As String = ""
        Public Property Body As String = ""

        Public Sub New(session As [NameSpace])
            _session = session
        End Sub

        ''' <summary>Saving a new contact puts it into the default Contacts folder.</summary>
        Public Sub Save()
            _session.GetDefaultFolder(OlDefaultFolders.olFolderContacts).Items.Place(Me)
        End Sub
    End Class

    Public Class Attachments
        Inherits OutlookCollection(Of Attachment)

        ''' <summary>Attaches a copy of the file at the path.</summary>
        Public Function Add(source As Object) As Attachment
            ' Only a file path is taken: Outlook's Add also accepts an item and Type, Position and
            ' DisplayName arguments, which this stub lacks.
            Dim path As String = CStr(source)
            Dim a As New Attachment(Me) With {.DisplayName = IO.Path.GetFileName(path), .FileName = IO.Path.GetFileName(path),
                                              .Content = IO.File.ReadAllBytes(path)}
            AddItem(a)
            Return a
        End Function

        Friend Sub Delete(a As Attachment)
            RemoveItem(a)
        End Sub
    End Class

    Public Class Attachment
        Inherits COMObject

        Private ReadOnly _parent As Attachments

        Public Property DisplayName As String = ""
        Public Property FileName As String = ""
        Public Property Content As Byte() = New Byte() {}

        Friend Sub New(parent As Attachments)
            _parent = parent
        End Sub

        Public ReadOnly Property Size As Integer
            Get
                Return Content.Length
            End Get
        End Property

        Public Sub SaveAsFile(path As String)
            IO.File.WriteAllBytes(path, Content)
        End Sub

        Public Sub Delete()
            _parent.Delete(Me)
        End Sub
    End Class

    Public Class UserProperties
        Inherits OutlookCollection(Of UserProperty)

        ''' <summary>
        ''' addToFolderFields and displayFormat are ignored; Outlook adds the field to the folder
        ''' when addToFolderFields is true.
        ''' </summary>
        Public Function Add(name As String, type As OlUserPropertyType, Optional addToFolderFields As Object = Nothing, Optional displayFormat As Object = Nothing) As UserProperty
            Dim p As New UserProperty(Me) With {.Name = name, .Type = type}
            AddItem(p)
            Return p
        End Function

        Public Function Find(name As String, Optional custom As Object = Nothing) As UserProperty
            ' The custom argument is ignored.
            Return List.FirstOrDefault(Function(p) p.Name = name)
        End Function

        Friend Sub Delete(p As UserProperty)
            RemoveItem(p)
        End Sub
    End Class

    Public Class UserProperty
        Inherits COMObject

        Private ReadOnly _parent As UserProperties

        Public Property Name As String
        Public Property Type As OlUserPropertyType
        Public Property Value As Object

        Friend Sub New(parent As UserProperties)
            _parent = parent
        End Sub

        Public Sub Delete()
            _parent.Delete(Me)
        End Sub
    End Class

End Namespace

Namespace NetOffice.OutlookApi.Enums

    Public Enum OlItemType
        olMailItem = 0
        olAppointmentItem = 1
        olContactItem = 2
        olTaskItem = 3
    End Enum

    Public Enum OlDefaultFolders
        olFolderDeletedItems = 3
        olFolderOutbox = 4
        olFolderSentMail = 5
        olFolderInbox = 6
        olFolderCalendar = 9
        olFolderContacts = 10
        olFolderDrafts = 16
    End Enum

    Public Enum OlMailRecipientType
        olOriginator = 0
        olTo = 1
        olCC = 2
        olBCC = 3
    End Enum

    Public Enum OlAddressEntryUserType
        olExchangeUserAddressEntry = 0
        olExchangeDistributionListAddressEntry = 1
        olOutlookContactAddressEntry = 10
        olLdapAddressEntry = 20
        olSmtpAddressEntry = 30
    End Enum

    Public Enum OlUserPropertyType
        olText = 1
        olNumber = 3
        olYesNo = 6
    End Enum

    Public Enum OlBodyFormat
        olFormatUnspecified = 0
        olFormatPlain = 1
        olFormatHTML = 2
        olFormatRichText = 3
    End Enum

End Namespace
