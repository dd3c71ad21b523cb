' Supports the add-in's COM unregistration, loads embedded ribbon resources, tests attachment file
' types and expands a mail item's recipients into DataTable rows. CollectRecipients walks each
' recipient's address entry through a queue. It expands lists into their members and hands single
' entries to FillRecipientRow, or, for entries whose type is not "smtp", to
' FillExchangeRecipientRow, which can enqueue more list entries. Both fill methods write the same
' column layout and raise the caller's To, Cc and Bcc counters. They test each address against the
' shared Globle.mailRules domain and email rules and add the host of unmatched addresses to a
' shared domain set.
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Threading
Imports Microsoft.Win32
Imports NetOffice.OutlookApi
Imports NetOffice.OutlookApi.Enums
Imports Ionic.Zip

Partial Public Class Addin

#Region "Private Methods"

#Region "UnregisterFunction"
    ''' <summary>
    ''' Runs when the assembly is unregistered for COM and removes both registry entries for the
    ''' add-in. Passing False to DeleteSubKey means a key that is already gone raises no error, so
    ''' repeated unregistration is quiet. Any other failure is shown in a message box instead of
    ''' being thrown back to the registering tool.
    ''' </summary>
    <ComUnregisterFunction()> _
    Public Shared Sub UnregisterFunction(type As System.Type)
        Try
            ' The CLSID key name is the type's GUID upper-cased inside braces, for example
            ' "{0A1B...}", which matches the form COM registration writes.
            Registry.ClassesRoot.DeleteSubKey("CLSID\{" & type.GUID.ToString().ToUpper() & "}\Implemented Categories", False)
            Registry.CurrentUser.DeleteSubKey((OfficeAddinsKeyPath & AddinName), False)
        Catch e As Exception
            Dim message As String = String.Format("An exception occured when trying to unregister the class." & "{0}{1}", e.Message, Environment.NewLine)
            MessageBox.Show("Unregistration was not successful." & Environment.NewLine & message, "Unregistration - " & AddinName, MessageBoxButtons.OK, MessageBoxIcon.[Error])
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Asks the user before opening the .crx package that ships in the add-in's DLL folder, and
    ''' does nothing on Cancel. The file is opened by passing its full path to explorer, so the
    ''' file's associated handler decides what happens next.
    ''' </summary>
    Private Sub CopyTools(control As NetOffice.OfficeApi.IRibbonControl)
        Try
            Dim toolFileName = Path.Combine(Globle.DllFolder, "OutlookNoMiss.crx")
            If MessageBox.Show(String.Format(My.Resources.MessageBoxInstallExtension, toolFileName), AddinName, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then
                Thread.Sleep(500)
                Shell("explorer " & toolFileName)
            End If
        Catch ex As Exception
            MessageBox.Show(My.Resources.MessageBoxCopyTools & ex.Message, AddinName, MessageBoxButtons.OK, MessageBoxIcon.[Error])
        End Try
    End Sub
#End Region

#Region "Ribbon Menu Infomation "
    ''' <summary>
    ''' Builds the manifest name from the assembly's simple name, a dot and the given name. For an
    ''' assembly named "MyAddin" and the name "Ribbon.xml" it looks up "MyAddin.Ribbon.xml". A
    ''' missing resource raises an IOException, so a wrong name fails loudly rather than returning
    ''' empty text.
    ''' </summary>
    Private Shared Function ReadEmbeddedResource(resourceName As String) As String
        Dim asm As Assembly = GetType(Addin).Assembly
        Dim resourceFileName As String = asm.GetName().Name & "." & resourceName
        Dim resourceStream As Stream = asm.GetManifestResourceStream(resourceFileName)
        If IsNothing(resourceStream) Then
            Throw New IOException()
        End If
        Dim resourceReader As StreamReader = New StreamReader(resourceStream)
        If IsNothing(resourceReader) Then
            Throw New IOException()
        End If

        ' The whole resource is read into memory before either stream is closed, so the returned
        ' string does not depend on the stream staying open.
        Dim resourceText As String = resourceReader.ReadToEnd()

        'Clean up.
        resourceStream.Close()
        resourceReader.Close()

        Return resourceText
    End Function
#End Region

#Region "Check  Zip File And Dll or OCX File"
    Private Function IsEncryptedZip(zipFileName As String) As Boolean
        ' ZipFile.Read parses the archive's directory, so a file that is not a valid zip raises an
        ' exception here that the caller has to handle. The Using block releases the file whether
        ' the loop returns early or not.
        Using oFile As ZipFile = ZipFile.Read(zipFileName)
            For Each item As ZipEntry In oFile
                ' Only the first file entry decides: the archive counts as encrypted when it uses
                ' encryption, even if later entries do not. Folder entries carry no data and are
                ' never encrypted, so they are passed over. An archive with no files returns False.
                If item.IsDirectory Then Continue For
                Return item.UsesEncryption
            Next
        End Using
        Return False
    End Function

    ''' <summary>
    ''' Matching is a case-insensitive substring search of the extension against each listed suffix.
    ''' For example "notes.Rar" gives ".RAR", which is found, while "notes.txt" gives ".TXT" and
    ''' returns False. A name with no extension gives an empty string and returns False.
    ''' </summary>
    Public Function IsArchive(attachFileName As String) As Boolean
        Dim filterArray() As String = Split(".7Z|.ARJ|.BZ2|.CAB|.CHM|.CPIO|.DEB|.DMG|.HFS|.ISO|.LZH|.LZMA|.MSI|.NSIS|.RAR|.RPM|.UDF|.WIM|.XAR|.Z|.ZIP", "|")
        Dim FileExtend As String = System.IO.Path.GetExtension(attachFileName)
        For Each item As String In filterArray
            ' Because IndexOf looks for a substring, an extension such as ".ZIPX" also returns
            ' True by containing ".ZIP".
            If FileExtend.ToUpper.IndexOf(item) > -1 Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Uses the same substring test as IsArchive but only for ".ZIP", so "a.zip" and "a.ZIP" both
    ''' return True.
    ''' </summary>
    Public Function IsZip(attachFileName As String) As Boolean
        Dim FileExtend As String = System.IO.Path.GetExtension(attachFileName)
        If FileExtend.ToUpper.IndexOf(".ZIP") > -1 Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

#Region "Outlook  CheckRecipients"

    ''' <summary>
    ''' Adds one row per single address reached from the given recipients. The counters, the domain
    ''' set and the flag belong to the caller and are only added to or set, never reset here. An
    ''' empty or missing collection adds nothing.
    ''' </summary>
    Private Sub CollectRecipients(recipients As NetOffice.OutlookApi.Recipients, ByRef table As DataTable, ByRef mToAddressCount As Integer, ByRef mCcAddressCount As Integer, ByRef mBccAddressCount As Integer, ByRef domains As HashSet(Of String), ByRef mNotExchangeServer As Boolean)
        If (recipients Is Nothing OrElse recipients.Count = 0) Then
            Return
        End If
        ' The queue is shared by the whole walk. FillExchangeRecipientRow also adds to it, so
        ' entries it adds are handled within the same top-level recipient's While loop.
        Dim mBufferAddressEntryQueue As New Queue(Of AddressEntry)
        For Each mAddressRecipient As Recipient In recipients
            If mAddressRecipient.AddressEntry Is Nothing Then
                Continue For
            End If
            ' Every address reached from this recipient, including list members, gets the
            ' top-level recipient's To, Cc or Bcc type when its row is filled.
            mBufferAddressEntryQueue.Enqueue(mAddressRecipient.AddressEntry)
            While (mBufferAddressEntryQueue.Count <> 0)
                Dim olEntry As AddressEntry = mBufferAddressEntryQueue.Dequeue()
                Dim membersReadable As Boolean = True
                Dim members As Object = Nothing
                ' Some entry kinds raise an error when Members is read. That case is recorded in
                ' the flag and treated as a single address rather than aborting the walk.
                Try
                    members = olEntry.Members
                    membersReadable = True
                Catch ex As Exception
                    membersReadable = False
                End Try
                If (membersReadable = False) Then
                    Dim pRow As DataRow = table.NewRow
                    Me.FillRecipientRow(olEntry, mAddressRecipient.Type, mToAddressCount, mCcAddressCount, mBccAddressCount, domains, mNotExchangeServer, pRow)
                    table.Rows.Add(pRow)
                    Continue While
                ElseIf (members Is Nothing) Then
                    ' Entries with no members go to FillRecipientRow when their type is "smtp".
                    ' Directory entries go to FillExchangeRecipientRow, which can push more entries
                    ' onto the queue.
                    If olEntry.Type.ToLower = "smtp" Then
                        Dim pRow As DataRow = table.NewRow
                        Me.FillRecipientRow(olEntry, mAddressRecipient.Type, mToAddressCount, mCcAddressCount, mBccAddressCount, domains, mNotExchangeServer, pRow)
                        table.Rows.Add(pRow)
                        Continue While
                    Else
                        Dim pRow As DataRow = table.NewRow
                        Me.FillExchangeRecipientRow(olEntry, mAddressRecipient.Type, mToAddressCount, mCcAddressCount, mBccAddressCount, domains, mNotExchangeServer, pRow, mBufferAddressEntryQueue, mAddressRecipient.Name)
                        table.Rows.Add(pRow)
                        Continue While
                    End If
                Else
                    ' A list adds no row of its own. Only its members are queued, so nested lists
                    ' are expanded breadth-first.
                    For Each member As AddressEntry In members
                        If Not member Is Nothing Then
                            mBufferAddressEntryQueue.Enqueue(member)
                        End If
                    Next
                End If
            End While
        Next
    End Sub

    ''' <summary>
    ''' Row columns are 0 the To, Cc or Bcc label, 1 the name, 2 the address, and 3 the rule result.
    ''' Column 4 is "True" for Cc and Bcc and "False" for To. Column 5 tells whether contact details
    ''' were found, and columns 6 to 10 hold last name, first name, company, department and notes.
    ''' </summary>
    Private Sub FillRecipientRow(olEntry As AddressEntry, mAddressType As String, ByRef mToAddressCount As Integer, ByRef mCcAddressCount As Integer, ByRef mBccAddressCount As Integer, ByRef domains As HashSet(Of String), ByRef mNotExchangeServer As Boolean, ByRef pRow As DataRow)
        If mAddressType = OlMailRecipientType.olTo Then
            pRow(0) = "To"
            pRow(4) = "False"
            mToAddressCount = (mToAddressCount + 1)
        ElseIf mAddressType = OlMailRecipientType.olCC Then
            pRow(0) = "Cc"
            pRow(4) = "True"
            mCcAddressCount = (mCcAddressCount + 1)
        ElseIf (mAddressType = OlMailRecipientType.olBCC) Then
            pRow(0) = "Bcc"
            pRow(4) = "True"
            mBccAddressCount = (mBccAddressCount + 1)
        End If
        ' Column 3 stays empty when neither rule check is on, and otherwise starts at the No value
        ' until a rule matches.
        pRow(3) = ""
        If (Globle.mailRules.DomainsCheck Or Globle.mailRules.EmailsCheck) Then
            pRow(3) = Globle.mailRules.No
        End If
        Try
            ' A failure reading the name or address is ignored, so those columns keep whatever the
            ' new row held.
            pRow(1) = olEntry.Name
            pRow(2) = olEntry.Address
        Catch ex As Exception
        End Try
        If (Globle.mailRules.DomainsCheck = True) Then
            For Each domain As String In Globle.mailRules.Domains
                If (pRow(2).ToString.ToLower Like String.Format("*@{0}", domain)) Then
                    pRow(3) = Globle.mailRules.Yes
                    Exit For
                End If
            Next
        End If
        If (Globle.mailRules.EmailsCheck = True AndAlso pRow(3) <> Globle.mailRules.Yes) Then
            For Each email As String In Globle.mailRules.Emails
                ' An email rule needs an exact match with the lower-cased address, and it is
                ' checked only when no domain rule already matched.
                If (pRow(2).ToLower.Equals(email)) Then
                    pRow(3) = Globle.mailRules.Yes
                End If
            Next
        End If
        If (pRow(3) = Globle.mailRules.No) Then
            If (olEntry.Address <> "") Then
                Try
                    Dim domain As String = New System.Net.Mail.MailAddress((olEntry.Address)).Host
                    If Not (domain Is Nothing OrElse domains.Contains(domain.ToLower)) Then
                        domains.Add(domain.ToLower)
                    End If
                Catch ex As Exception
                    ' An address that MailAddress cannot parse shows a message box and the walk
                    ' goes on with the next entry.
                    MsgBox("The address does not exist for the recipient " & olEntry.Address & vbCrLf & ex.Message)
                End Try
            End If
        End If
        pRow(5) = False
        Try
            Dim mContact As ContactItem = Nothing
            Try
                If (Not olEntry Is Nothing) Then
                    mContact = olEntry.GetContact
                End If
            Catch ex As Exception
            End Try
            ' When no contact is found, the shared flag is set to True and the contact columns are
            ' left as they were.
            If (Not mContact Is Nothing) Then
                pRow(8) = mContact.CompanyName
                pRow(9) = mContact.Department
                pRow(6) = mContact.LastName
                pRow(7) = mContact.FirstName
                pRow(5) = True
                pRow(10) = mContact.Body
            Else
                mNotExchangeServer = True
            End If
            ' Directory (LDAP) entries get the Contact resource text in the last-name column. When
            ' their address is empty, the rule result is replaced by the NoEmail text.
            If (olEntry.AddressEntryUserType = OlAddressEntryUserType.olLdapAddressEntry) Then
                pRow(6) = My.Resources.Contact
                If (pRow(2) = "") Then
                    pRow(3) = My.Resources.NoEmail
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Handles entries that CollectRecipients did not treat as plain SMTP. With
    ''' CheckExchangeServerMailAddress on, it resolves the entry to an Exchange user to get a name
    ''' and primary SMTP address. With it off, it uses the entry's own name and address. Either way
    ''' the caller has already created the row and adds it afterwards, including after any early
    ''' Return.
    ''' </summary>
    Private Sub FillExchangeRecipientRow(olEntry As AddressEntry, mAddressType As String, ByRef mToAddressCount As Integer, ByRef mCcAddressCount As Integer, ByRef mBccAddressCount As Integer, ByRef domains As HashSet(Of String), ByRef mNotExchangeServer As Boolean, ByRef pRow As DataRow, ByRef mBufferAddressEntryQueue As Queue(Of AddressEntry), Optional ByVal parent As String = "")
        If mAddressType = OlMailRecipientType.olTo Then
            pRow(0) = "To"
            pRow(4) = "False"
            mToAddressCount = (mToAddressCount + 1)
        ElseIf mAddressType = OlMailRecipientType.olCC Then
            pRow(0) = "Cc"
            pRow(4) = "True"
            mCcAddressCount = (mCcAddressCount + 1)
        ElseIf (mAddressType = OlMailRecipientType.olBCC) Then
            pRow(0) = "Bcc"
            pRow(4) = "True"
            mBccAddressCount = (mBccAddressCount + 1)
        End If
        pRow(3) = ""
        If (Globle.mailRules.DomainsCheck Or Globle.mailRules.EmailsCheck) Then
            pRow(3) = Globle.mailRules.No
        End If
        If (Globle.mailRules.CheckExchangeServerMailAddress = True) Then
            Dim exchange As ExchangeUser = Nothing
            Try
                ' If resolving the Exchange user or reading its fields fails, the row keeps the
                ' To, Cc or Bcc counter it already raised and is marked with the No and NoEmail
                ' texts.
                exchange = olEntry.GetExchangeUser
                pRow(1) = exchange.Name
                pRow(2) = exchange.PrimarySmtpAddress
            Catch ex As Exception
                pRow(2) = My.Resources.No
                pRow(3) = My.Resources.NoEmail
                Return
            End Try
            If Not (exchange Is Nothing) Then
                ' With no primary SMTP address, the name is written as the parent recipient's
                ' name, the DLSt text and the entry name. The entry's raw address is used for the
                ' rule checks, and no host is collected.
                If (String.IsNullOrEmpty(exchange.PrimarySmtpAddress) = True) Then
                    pRow(1) = parent & My.Resources.DLSt & olEntry.Name
                    pRow(2) = olEntry.Address
                    If (Globle.mailRules.DomainsCheck = True) Then
                        For Each domain As String In Globle.mailRules.Domains
                            If (pRow(2).ToLower Like String.Format("*@{0}", domain)) Then
                                pRow(3) = Globle.mailRules.Yes
                                Exit For
                            End If
                        Next
                    End If
                    If (Globle.mailRules.EmailsCheck = True AndAlso pRow(3) <> Globle.mailRules.Yes) Then
                        For Each email As String In Globle.mailRules.Emails
                            If (pRow(2).ToLower.Equals(email)) Then
                                pRow(3) = Globle.mailRules.Yes
                            End If
                        Next
                    End If
                    pRow(5) = False
                    Return
                End If
                ' A user that is not a distribution list gets full rule checks, host collection
                ' and its directory details. A successful read clears the shared flag.
                If (exchange.AddressEntryUserType <> OlAddressEntryUserType.olExchangeDistributionListAddressEntry) Then
                    pRow(1) = exchange.Name
                    pRow(2) = exchange.PrimarySmtpAddress
                    If (Globle.mailRules.DomainsCheck = True) Then
                        For Each domain As String In Globle.mailRules.Domains
                            If (pRow(2).ToLower Like String.Format("*@{0}", domain)) Then
                                pRow(3) = Globle.mailRules.Yes
                                Exit For
                            End If
                        Next
                    End If
                    If (Globle.mailRules.EmailsCheck = True AndAlso pRow(3) <> Globle.mailRules.Yes) Then
                        For Each email As String In Globle.mailRules.Emails
                            If (pRow(2).ToLower.Equals(email)) Then
                                pRow(3) = Globle.mailRules.Yes
                            End If
                        Next
                    End If
                    If (pRow(3) = Globle.mailRules.No) Then
                        ' This parse is not wrapped in a Try, so an unparsable primary SMTP
                        ' address leaves this method through its exception.
                        Dim domain As String = New System.Net.Mail.MailAddress((exchange.PrimarySmtpAddress)).Host
                        If Not (domain Is Nothing OrElse domains.Contains(domain.ToLower)) Then
                            domains.Add(domain.ToLower)
                        End If
                    End If
                    pRow(5) = False
                    Try
                        pRow(8) = exchange.CompanyName
                        pRow(9) = exchange.Department
                        pRow(6) = exchange.LastName
                        pRow(7) = exchange.FirstName
                        pRow(5) = True
                        pRow(10) = exchange.Comments
                        mNotExchangeServer = False
                    Catch ex As Exception
                    End Try
                Else
                    ' For a distribution list, the lists it belongs to that are themselves
                    ' distribution lists are queued, and the row keeps only the label and
                    ' rule-result columns set above.
                    For Each olExchange As AddressEntry In exchange.GetMemberOfList()
                        If olExchange.AddressEntryUserType = OlAddressEntryUserType.olExchangeDistributionListAddressEntry Then
                            mBufferAddressEntryQueue.Enqueue(olExchange)
                        End If
                    Next
                End If
            Else
                ' GetExchangeUser returned Nothing, so the shared flag is set and the row keeps
                ' only its label and rule-result columns.
                mNotExchangeServer = True
                Return
            End If
        Else
            ' With the Exchange lookup turned off, the entry is checked by its own name and
            ' address. No host is collected and no contact details are read.
            pRow(1) = olEntry.Name
            pRow(2) = olEntry.Address
            If (Globle.mailRules.DomainsCheck = True) Then
                For Each domain As String In Globle.mailRules.Domains
                    If (pRow(2).ToLower Like String.Format("*@{0}", domain)) Then
                        pRow(3) = Globle.mailRules.Yes
                        Exit For
                    End If
                Next
            End If
            If (Globle.mailRules.EmailsCheck = True AndAlso pRow(3) <> Globle.mailRules.Yes) Then
                For Each email As String In Globle.mailRules.Emails
                    If (pRow(2).ToLower.Equals(email)) Then
                        pRow(3) = Globle.mailRules.Yes
                    End If
                Next
            End If
            pRow(5) = False
        End If

    End Sub
#End Region


End Class
