' Loads the add-in's mail-checking settings from a UTF-8 XML file into public fields that other
' code reads after construction. The constructor parses the file once and fills each field through
' small helpers. Attribute readers handle flags and text values, and an inner-text reader handles
' node contents. Collectors gather every non-empty node on a path into a list, a lowercased hash
' set or Keyword objects. A field whose node or attribute is absent keeps its declared default,
' and ExcludeExts is derived last from the exclude flags; any failure stops loading with a message
' box instead of an exception.
Imports OutlookNoMissAddin.Helper
Imports System.Text
Imports System.Windows.Forms

Public Class MailRules

    ''' <summary>Status of a recipient row: Yes inside (a domain or address rule matched), No outside.</summary>
    Public Const Yes As String = "内部"
    Public Const No As String = "外部"

''' <summary>
''' Defaults to True, unlike the other flags, so checking stays on when the file has no such
''' attribute. An attribute that does not parse as a Boolean turns it off, because TryParse writes
''' False on failure.
''' </summary>
Public MailRulesCheck As Boolean = True
Public SpamCheck As Boolean
''' <summary>
''' Delay values are kept as raw attribute text, not parsed. These defaults apply when the
''' DeferredDeliveryTime node or the matching attribute is missing.
''' </summary>
Public DeferredDeliveryTimeInner As String = "1"
Public DeferredDeliveryTimeOuter As String = "5"
Public DeferredDeliveryTimePassword As String = "10"

Public DomainsCheck As Boolean
''' <summary>
''' Entries are lowercased when loaded, so a lookup against this set must lowercase the candidate
''' first. Entries that differ only in case collapse to one.
''' </summary>
Public Domains As HashSet(Of String) = New HashSet(Of String)
Public EmailsCheck As Boolean
    Public Emails As HashSet(Of String) = New HashSet(Of String)

Public AttachmentCheck As Boolean
Public NeedZip As Boolean
Public NeedPassword As Boolean
Public AttachmentKeywords As List(Of String) = New List(Of String)
''' <summary>
''' Kept as the inner text of its node, without parsing or range checks; "1" stays when the node is
''' absent.
''' </summary>
Public MaxAttachmentSize As String = "1"

Public ExcludePNGCheck As Boolean
Public ExcludeMSGCheck As Boolean
Public ExcludeICSCheck As Boolean
Public ExcludeVCFCheck As Boolean
Public ExcludeOthersCheck As Boolean
''' <summary>
''' Raw delimited text; the constructor splits it into ExcludeExts only when ExcludeOthersCheck is
''' set.
''' </summary>
Public ExcludeOthersExts As String

Public PasswordCheck As Boolean
Public PasswordKeywords As List(Of String) = New List(Of String)
Public SecretCheck As Boolean
Public SecretKeywords As List(Of String) = New List(Of String)


Public InnerGreetingsCheck As Boolean
Public InnerGreetings As List(Of String) = New List(Of String)
Public OuterGreetingsCheck As Boolean
Public OuterGreetings As List(Of String) = New List(Of String)
Public InnerTitlesCheck As Boolean
Public InnerTitles As List(Of String) = New List(Of String)
Public OuterTitlesCheck As Boolean
Public OuterTitles As List(Of String) = New List(Of String)

Public MultipleToCheck As Boolean
Public MultipleToKeywords As List(Of String) = New List(Of String)

Public CustomizeCheck As Boolean
''' <summary>
''' Filled from nodes that carry a descriptor word plus optional attributes, which the Keyword
''' overload of CreateDatatableByXmlPath maps onto Message and Remark.
''' </summary>
Public CustomizeKeywords As List(Of Keyword) = New List(Of Keyword)

Public PasswordMailBody As String
Public DefaultPassword As String

Public MustCCCheck As Boolean
Public MustCCOnlyOuter As Boolean
    Public MustCCEmails As HashSet(Of String) = New HashSet(Of String)
    Public MustBCCCheck As Boolean
Public MustBCCOnlyOuter As Boolean
    Public MustBCCEmails As HashSet(Of String) = New HashSet(Of String)

    Public DefaultReplyOuterCheck As Boolean
    Public DefaultReplyOuterAddCCCheck As Boolean
    Public DefaultReplyOuterAddBCCCheck As Boolean
    Public DefaultReplyOuter As String

    Public DefaultReplyInnerCheck As Boolean
    Public DefaultReplyInnerAddCCCheck As Boolean
    Public DefaultReplyInnerAddBCCCheck As Boolean
    Public DefaultReplyInner As String

Public NewMessageTemplateCheck As Boolean
Public ReplyMessageTemplateCheck As Boolean

Public CheckExchangeServerMailAddress As Boolean
Public CheckShowConfirmCheckBox As Boolean


''' <summary>
''' Derived in the constructor after the flags are read. It holds wildcard patterns such as "*.png"
''' plus user-entered items taken verbatim.
''' </summary>
Public ExcludeExts As List(Of String) = New List(Of String)

''' <summary>
''' Adds one column per name, then one row per matching node with non-empty text. Column 0 holds the
''' node text, and each later column holds the attribute of the same name, or "" when it is absent.
''' For Columns {"a","b"} and &lt;x b="2"&gt;t&lt;/x&gt;, the row is ("t","2"). The table must not
''' already contain these column names, since Columns.Add throws on a duplicate.
''' </summary>
Public Sub CreateDatatableByXmlPath(doc As Xml.XmlDocument, XmlPath As String, Columns As String(), ByRef OutputDataTable As DataTable)
Dim strNeeded As String
For Each column In Columns
OutputDataTable.Columns.Add(column)
Next


For Each InNode As Xml.XmlNode In doc.SelectNodes(XmlPath)
If InNode.InnerText <> "" Then
	strNeeded = InNode.InnerText
	Dim row1 As DataRow = OutputDataTable.NewRow()
	row1(0) = strNeeded
	For j = 1 To Columns.Length - 1
		row1(Columns(j)) = If(InNode.Attributes(Columns(j)) Is Nothing, "", InNode.Attributes(Columns(j)).Value)
	Next
	OutputDataTable.Rows.Add(row1)
End If
Next
End Sub

Public Sub CreateHashSetByXmlPath(doc As Xml.XmlDocument, XmlPath As String, Columns As String(), ByRef OutputHashSet As HashSet(Of String), Optional ByVal isLower As Boolean = True)
        For Each InNode As Xml.XmlNode In doc.SelectNodes(XmlPath)
If InNode.InnerText <> "" Then
	OutputHashSet.Add(InNode.InnerText.ToLower())
End If
Next
End Sub
''' <summary>
''' Builds one Keyword per non-empty node, with Word set to the node text. For each column after the
''' first, an attribute named like the Message resource goes to Message and any other goes to
''' Remark, with "" when the attribute is missing. With the constructor's columns {Descriptor,
''' Message, AlternateDomain}, j=1 fills Message and j=2 fills Remark.
''' </summary>
Public Sub CreateDatatableByXmlPath(doc As Xml.XmlDocument, XmlPath As String, Columns As String(), ByRef Keywords As List(Of Keyword))

For Each InNode As Xml.XmlNode In doc.SelectNodes(XmlPath)
If InNode.InnerText <> "" Then
	Dim K As New Keyword
	K.Word = InNode.InnerText
	For j = 1 To Columns.Length - 1 'Descriptor 必须，非可选， 其它是可选的

		If InNode.Attributes(Columns(j)) IsNot Nothing Then
			If Columns(j) = NoMissAddinResources.Message Then
				K.Message = InNode.Attributes(Columns(j)).Value
			Else
				K.Remark = InNode.Attributes(Columns(j)).Value
			End If

		Else
			If Columns(j) = NoMissAddinResources.Message Then
				K.Message = ""
			Else
				K.Remark = ""
			End If
		End If

	Next
	Keywords.Add(K)
End If
Next
End Sub

''' <summary>
''' Appends non-empty node text in document order without trimming. Duplicates are kept, unlike in
''' the hash-set collector.
''' </summary>
Private Sub CreateListByXmlPath(doc As Xml.XmlDocument, XmlPath As String, ByRef list As List(Of String))
For Each InNode As Xml.XmlNode In doc.SelectNodes(XmlPath)
If InNode.InnerText <> "" Then
	list.Add(InNode.InnerText)
End If
Next
End Sub
    ''' <summary>
    ''' Overwrites the target only when both the first matching node and the named attribute exist,
    ''' so a missing setting leaves the field's declared default untouched.
    ''' </summary>
    Private Sub WriteItemATB(doc As Xml.XmlDocument, XmlPath As String, AttributeName As String, ByRef ItemAttribute As String)
        If doc.SelectSingleNode(XmlPath) IsNot Nothing Then If doc.SelectSingleNode(XmlPath).Attributes(AttributeName) IsNot Nothing Then ItemAttribute = doc.SelectSingleNode(XmlPath).Attributes(AttributeName).Value
    End Sub
    ''' <summary>
    ''' Unlike WriteItemATB, a present attribute always overwrites the target. Boolean.TryParse
    ''' accepts "True" or "False" in any case and stores False for any other text.
    ''' </summary>
    Private Sub WriteCheckItemATB(doc As Xml.XmlDocument, XmlPath As String, AttributeName As String, ByRef ItemAttribute As Boolean)
        If doc.SelectSingleNode(XmlPath) IsNot Nothing Then If doc.SelectSingleNode(XmlPath).Attributes(AttributeName) IsNot Nothing Then Boolean.TryParse(doc.SelectSingleNode(XmlPath).Attributes(AttributeName).Value, ItemAttribute)
    End Sub
    ''' <summary>
    ''' Takes the inner text of the first matching node, including the combined text of its child
    ''' elements, when the node exists; otherwise the target is left unchanged.
    ''' </summary>
    Private Sub WriteItemVAL(doc As Xml.XmlDocument, XmlPath As String, ByRef item As String)
        If doc.SelectSingleNode(XmlPath) IsNot Nothing Then If doc.SelectSingleNode(XmlPath).InnerText IsNot Nothing Then item = doc.SelectSingleNode(XmlPath).InnerText
    End Sub

#Region "Public Methods"
Public Sub New(xmlFilePath As String)
Dim doc As New System.Xml.XmlDocument()
' With no resolver, external DTDs and entities referenced by the file are not fetched while the
' document loads.
doc.XmlResolver = Nothing
Try
Try
	Dim xmlContent As String
	' The file is decoded as UTF-8 and parsed from a string; an unreadable file or malformed XML
	' raises here.
	Using rdr As IO.StreamReader = New IO.StreamReader(xmlFilePath, System.Text.Encoding.UTF8)
		xmlContent = rdr.ReadToEnd
	End Using
	doc.LoadXml(xmlContent)
Catch ex As Exception
	' The rethrow lands in the outer Catch, so a missing or malformed file ends in the same
	' message box as later errors, and every field keeps its default.
	Throw ex
End Try
            WriteCheckItemATB(doc, NoMissAddinResources.MailRulesCheck, NoMissAddinResources.check, MailRulesCheck)

            ' All three delays are attributes of one DeferredDeliveryTime node.
            WriteItemATB(doc, NoMissAddinResources.DeferredDeliveryTime, NoMissAddinResources.Inner, DeferredDeliveryTimeInner)
            WriteItemATB(doc, NoMissAddinResources.DeferredDeliveryTime, NoMissAddinResources.Outer, DeferredDeliveryTimeOuter)
            WriteItemATB(doc, NoMissAddinResources.DeferredDeliveryTime, NoMissAddinResources.Password, DeferredDeliveryTimePassword)

            Dim Columns1 As String() = {NoMissAddinResources.Domain, NoMissAddinResources.FullDomain, NoMissAddinResources.AlternateDomain}
            CreateHashSetByXmlPath(doc, NoMissAddinResources.Domains, Columns1, Domains)
            WriteCheckItemATB(doc, NoMissAddinResources.DomainsCheck, NoMissAddinResources.check, DomainsCheck)


            Dim Columns2 As String() = {NoMissAddinResources.Email, NoMissAddinResources.UserId, NoMissAddinResources.AlternateDomain}
            CreateHashSetByXmlPath(doc, NoMissAddinResources.Emails, Columns2, Emails)
            WriteCheckItemATB(doc, NoMissAddinResources.EmailsCheck, NoMissAddinResources.check, EmailsCheck)



            CreateListByXmlPath(doc, NoMissAddinResources.AttachmentKeywords, AttachmentKeywords)
            WriteCheckItemATB(doc, NoMissAddinResources.AttachmentCheck, NoMissAddinResources.check, AttachmentCheck)
            ' The AttachmentCheck node carries several attributes: the check flag, the zip and
            ' password requirements, and the five exclude flags read below.
            WriteCheckItemATB(doc, NoMissAddinResources.AttachmentCheck, NoMissAddinResources.NeedZip, NeedZip)
            WriteCheckItemATB(doc, NoMissAddinResources.AttachmentCheck, NoMissAddinResources.NeedPassword, NeedPassword)

            WriteItemVAL(doc, NoMissAddinResources.MaxAttachmentSize, MaxAttachmentSize)

            WriteCheckItemATB(doc, NoMissAddinResources.AttachmentCheck, NoMissAddinResources.ExcludePNG, ExcludePNGCheck)
            WriteCheckItemATB(doc, NoMissAddinResources.AttachmentCheck, NoMissAddinResources.ExcludeMSG, ExcludeMSGCheck)
            WriteCheckItemATB(doc, NoMissAddinResources.AttachmentCheck, NoMissAddinResources.ExcludeICS, ExcludeICSCheck)
            WriteCheckItemATB(doc, NoMissAddinResources.AttachmentCheck, NoMissAddinResources.ExcludeVCF, ExcludeVCFCheck)
            WriteCheckItemATB(doc, NoMissAddinResources.AttachmentCheck, NoMissAddinResources.ExcludeOthers, ExcludeOthersCheck)

            WriteItemVAL(doc, NoMissAddinResources.ExcludeOthersExts, ExcludeOthersExts)

            CreateListByXmlPath(doc, NoMissAddinResources.PasswordKeywords, PasswordKeywords)
            WriteCheckItemATB(doc, NoMissAddinResources.PasswordCheck, NoMissAddinResources.check, PasswordCheck)

            CreateListByXmlPath(doc, NoMissAddinResources.SecretKeywords, SecretKeywords)
            WriteCheckItemATB(doc, NoMissAddinResources.SecretCheck, NoMissAddinResources.check, SecretCheck)


            CreateListByXmlPath(doc, NoMissAddinResources.InnerGreetings, InnerGreetings)
            WriteCheckItemATB(doc, NoMissAddinResources.InnerGreetingsCheck, NoMissAddinResources.check, InnerGreetingsCheck)

            CreateListByXmlPath(doc, NoMissAddinResources.OuterGreetings, OuterGreetings)
            WriteCheckItemATB(doc, NoMissAddinResources.OuterGreetingsCheck, NoMissAddinResources.check, OuterGreetingsCheck)

            CreateListByXmlPath(doc, NoMissAddinResources.InnerTitles, InnerTitles)
            WriteCheckItemATB(doc, NoMissAddinResources.InnerTitlesCheck, NoMissAddinResources.check, InnerTitlesCheck)

            CreateListByXmlPath(doc, NoMissAddinResources.OuterTitles, OuterTitles)
            WriteCheckItemATB(doc, NoMissAddinResources.OuterTitlesCheck, NoMissAddinResources.check, OuterTitlesCheck)


            CreateListByXmlPath(doc, NoMissAddinResources.MultipleToKeywords, MultipleToKeywords)

            WriteCheckItemATB(doc, NoMissAddinResources.MultipleToCheck, NoMissAddinResources.check, MultipleToCheck)
            ' The MultipleToCheck node also carries the Exchange-address and confirm-checkbox
            ' options.
            WriteCheckItemATB(doc, NoMissAddinResources.MultipleToCheck, NoMissAddinResources.CheckExchangeServerMailAddress, CheckExchangeServerMailAddress)
            WriteCheckItemATB(doc, NoMissAddinResources.MultipleToCheck, NoMissAddinResources.CheckShowConfirmCheckBox, CheckShowConfirmCheckBox)


            Dim Columns3 As String() = {NoMissAddinResources.Descriptor, NoMissAddinResources.Message, NoMissAddinResources.AlternateDomain}
            CreateDatatableByXmlPath(doc, NoMissAddinResources.CustomizeKeywords, Columns3, CustomizeKeywords)
            WriteCheckItemATB(doc, NoMissAddinResources.CustomizeCheck, NoMissAddinResources.check, CustomizeCheck)

            WriteItemVAL(doc, NoMissAddinResources.PasswordMailBody, PasswordMailBody)
            WriteItemVAL(doc, NoMissAddinResources.DefaultPassword, DefaultPassword)


            ' These lines must run after the exclude flags and ExcludeOthersExts are read above.
            ' If moved earlier, they would see only False and Nothing and leave ExcludeExts empty.
            If ExcludePNGCheck Then ExcludeExts.Add("*.png")
            If ExcludeICSCheck Then ExcludeExts.Add("*.ics")
            If ExcludeMSGCheck Then ExcludeExts.Add("*.msg")
            If ExcludeVCFCheck Then ExcludeExts.Add("*.vcf")

            ' Splits on both ";" and "," without trimming or dropping blanks, so "*.zip;
            ' *.exe,,*.tmp" yields "*.zip", " *.exe", "" and "*.tmp".
            If ExcludeOthersCheck AndAlso ExcludeOthersExts IsNot Nothing AndAlso ExcludeOthersExts <> "" Then ExcludeExts.AddRange(ExcludeOthersExts.Split(";"c, ","c))

            Dim Columns4 As String() = {NoMissAddinResources.Email, NoMissAddinResources.UserId, NoMissAddinResources.AlternateDomain}
            CreateHashSetByXmlPath(doc, NoMissAddinResources.MustCCEmails, Columns4, MustCCEmails) '必须CC的邮件。
            WriteCheckItemATB(doc, NoMissAddinResources.MustCCCheck, NoMissAddinResources.check, MustCCCheck)
            WriteCheckItemATB(doc, NoMissAddinResources.MustCCCheck, NoMissAddinResources.OnlyOuter, MustCCOnlyOuter)


            Dim Columns5 As String() = {NoMissAddinResources.Email, NoMissAddinResources.UserId, NoMissAddinResources.AlternateDomain}
            CreateHashSetByXmlPath(doc, NoMissAddinResources.MustBCCEmails, Columns5, MustBCCEmails) '必须BCC的邮件。
            WriteCheckItemATB(doc, NoMissAddinResources.MustBCCCheck, NoMissAddinResources.check, MustBCCCheck)
            WriteCheckItemATB(doc, NoMissAddinResources.MustBCCCheck, NoMissAddinResources.OnlyOuter, MustBCCOnlyOuter)

            ' The same DefaultReplyOuterCheck node supplies the flags as attributes and, through
            ' WriteItemVAL below, its inner text as DefaultReplyOuter.
            WriteCheckItemATB(doc, NoMissAddinResources.DefaultReplyOuterCheck, NoMissAddinResources.check, DefaultReplyOuterCheck)
            WriteCheckItemATB(doc, NoMissAddinResources.DefaultReplyOuterCheck, NoMissAddinResources.AddCCCheck, DefaultReplyOuterAddCCCheck)
            WriteCheckItemATB(doc, NoMissAddinResources.DefaultReplyOuterCheck, NoMissAddinResources.AddBCCCheck, DefaultReplyOuterAddBCCCheck)
            WriteItemVAL(doc, NoMissAddinResources.DefaultReplyOuterCheck, DefaultReplyOuter)


            WriteCheckItemATB(doc, NoMissAddinResources.DefaultReplyInnerCheck, NoMissAddinResources.check, DefaultReplyInnerCheck)
            WriteCheckItemATB(doc, NoMissAddinResources.DefaultReplyInnerCheck, NoMissAddinResources.AddCCCheck, DefaultReplyInnerAddCCCheck)
            WriteCheckItemATB(doc, NoMissAddinResources.DefaultReplyInnerCheck, NoMissAddinResources.AddBCCCheck, DefaultReplyInnerAddBCCCheck)
            WriteItemVAL(doc, NoMissAddinResources.DefaultReplyInnerCheck, DefaultReplyInner)

            ' Both template flags come from attributes of one TemplateAction node, named by the
            ' Action resources.
            WriteCheckItemATB(doc, NoMissAddinResources.TemplateAction, NoMissAddinResources.Action.[new], NewMessageTemplateCheck)
            WriteCheckItemATB(doc, NoMissAddinResources.TemplateAction, NoMissAddinResources.Action.reply, ReplyMessageTemplateCheck)

        Catch ex As Exception
            ' Any failure after parsing also lands here. Fields already assigned keep their loaded
            ' values, later ones keep their defaults, and the object is still created.
            MessageBox.Show(NoMissAddinResources.Skip_the_corrupt_Operation, NoMissAddinResources.[Error], MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Sub
#End Region
End Class
