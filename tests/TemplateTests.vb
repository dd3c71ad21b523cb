Imports System.Xml.Linq
Imports NetOffice.OfficeApi
Imports NetOffice.OutlookApi

Public Class TemplateTests

    ''' <summary>
    ''' The menus returned by GetTemplates use the Office 2009 customUI namespace, so every element
    ''' lookup must qualify names with it.
    ''' </summary>
    Private Shared ReadOnly Ns As XNamespace = "http://schemas.microsoft.com/office/2009/07/customui"
    ''' <summary>
    ''' Holds the mail opened by the latest Start call. Tests inspect it after running templates,
    ''' and each Start replaces it.
    ''' </summary>
    Private _mail As MailItem

    ''' <summary>
    ''' Opens a new mail in an inspector before connecting, so that template actions have an open
    ''' item to fill. The subject lets a test check whether a template keeps an existing subject.
    ''' </summary>
    Private Function Start(Optional subject As String = "") As Addin
        UseNewDataFolder()
        Dim host As New Application()
        _mail = DirectCast(host.CreateItem(Enums.OlItemType.olMailItem), MailItem)
        _mail.Subject = subject
        host.Inspectors.Open(_mail)
        Return Connect(host)
    End Function

    ''' <summary>
    ''' The control id selects which dynamic menu GetTemplates builds. The returned XML string is
    ''' parsed, and its root is the menu element.
    ''' </summary>
    Private Shared Function Menu(addin As Addin, id As String) As XElement
        Return XDocument.Parse(addin.GetTemplates(New RibbonControl(id))).Root
    End Function

    ''' <summary>
    ''' The id and tag are what the add-in's callbacks receive, and the tag carries the template
    ''' file path.
    ''' </summary>
    Private Shared Function Control(button As XElement) As RibbonControl
        Return New RibbonControl(button.Attribute("id").Value, button.Attribute("tag").Value)
    End Function

    Private Shared Function Button(addin As Addin, menuId As String, label As String) As RibbonControl
        ' Takes the first button with that label anywhere in the menu, including nested submenus.
        Return Control(Menu(addin, menuId).Descendants(Ns + "button").First(Function(b) b.Attribute("label").Value = label))
    End Function

    <Fact>
    Public Sub MenusListTheInstalledTemplatesWithTheirCallbacks()
        Dim addin = Start()
        Dim summary = Menu(addin, RibbonControlIds.summary_template_dynamic_menu_item_button)

        ' Only top-level buttons are counted here; a template in a subfolder sits under a nested
        ' menu named after that folder.
        Assert.Equal({"Meeting request", "Quotation", "Weekly report"}, summary.Elements(Ns + "button").Select(Function(b) b.Attribute("label").Value).OrderBy(Function(l) l))
        Dim projects = summary.Elements(Ns + "menu").Single(Function(m) m.Attribute("label").Value = "Projects")
        Assert.Equal("Project kickoff", projects.Elements(Ns + "button").Single().Attribute("label").Value)
        Dim buttons = summary.Descendants(Ns + "button").ToList()
        ' Template files whose names start with "_" are left out of the menu.
        Assert.DoesNotContain(buttons, Function(b) b.Attribute("label").Value.StartsWith("_"))
        Assert.All(buttons, Sub(b)
                                ' Each button id is the menu id plus "_file" and a suffix. The
                                ' distinct-count check below requires every id to be unique across
                                ' the whole menu.
                                Assert.StartsWith(RibbonControlIds.summary_template_dynamic_menu_item_button & "_file", b.Attribute("id").Value)
                                Assert.Equal({"OnDynamicAction", "GetDynamicSupertip", "GetDynamicImage"}, {b.Attribute("onAction").Value, b.Attribute("getSupertip").Value, b.Attribute("getImage").Value})
                            End Sub)
        Assert.Equal(buttons.Count, buttons.Select(Function(b) b.Attribute("id").Value).Distinct().Count())

        ' The route menu ends with an Edit Template entry whose tag is the template folder itself
        ' rather than a file.
        Dim edit = Menu(addin, RibbonControlIds.route_template_dynamic_menu_item_button).Elements().Last()
        Assert.Equal({"Edit Template", Globle.OutlookTemplateFolder, "OnDynamicAction"}, {edit.Attribute("label").Value, edit.Attribute("tag").Value, edit.Attribute("onAction").Value})

        Dim tip = addin.GetDynamicSupertip(Button(addin, RibbonControlIds.summary_template_dynamic_menu_item_button, "Quotation"))
        ' The supertip lists one field per line, and empty fields keep their label, as "CC: " and
        ' "Content: " show.
        Assert.Equal("To: hanako@partner.example|CC: |BCC: archive@example.com|Subject: Quotation|Content: ", tip.Replace(Environment.NewLine, "|"))
        Dim missing = Path.Combine(Globle.OutlookTemplateFolder, "Gone.xml")
        ' A tag that points at a file that does not exist yields the missing-file message in place
        ' of a tip.
        Assert.Equal(String.Format(Resource("message_file_is_missing"), missing), addin.GetDynamicSupertip(New RibbonControl(RibbonControlIds.summary_template_dynamic_menu_item_button & "_file9", missing)))
    End Sub

    <Fact>
    Public Sub NamesAndPathsAreEscapedInTheMenuXml()
        Dim addin = Start()
        ' Folder and file names containing &, <, > and quotes must come back intact as attribute
        ' values. This only holds if the menu XML escapes them.
        Dim folder = Directory.CreateDirectory(Path.Combine(Globle.OutlookTemplateFolder, "Q&A <team>")).FullName
        File.WriteAllText(Path.Combine(folder, "R&D ""draft"".xml"), "<config><subject>x</subject></config>")

        Dim submenu = Menu(addin, RibbonControlIds.summary_template_dynamic_menu_item_button).Elements(Ns + "menu").Single(Function(m) m.Attribute("label").Value = "Q&A <team>")
        Dim button = submenu.Elements(Ns + "button").Single()
        Assert.Equal("R&D ""draft""", button.Attribute("label").Value)
        Assert.Equal(Path.Combine(folder, "R&D ""draft"".xml"), button.Attribute("tag").Value)
    End Sub

    <Fact>
    Public Sub ASummaryTemplatePutsRecipientsSubjectAndAttachmentsOnTheOpenMail()
        Dim addin = Start()
        Using dialogs As New Dialogs()
            addin.OnDynamicAction(Button(addin, RibbonControlIds.summary_template_dynamic_menu_item_button, "Quotation"))
            Assert.Empty(dialogs.Texts)
        End Using
        ' Recipient types 1 and 3 are To and BCC in Outlook's OlMailRecipientType, where CC is 2.
        Assert.Equal({"1 hanako@partner.example", "3 archive@example.com"}, _mail.Recipients.Select(Function(r) r.Type & " " & r.Address))
        Assert.Equal("Quotation", _mail.Subject)
        Assert.Equal("Price list.txt", _mail.Attachments.Single().DisplayName)

        ' Start replaces _mail. Because "Mine" is already set as the subject, this template leaves
        ' it in place.
        addin = Start("Mine")
        addin.OnDynamicAction(Button(addin, RibbonControlIds.summary_template_dynamic_menu_item_button, "Meeting request"))
        Assert.Equal({"1 hanako@partner.example", "2 jiro@example.com"}, _mail.Recipients.Select(Function(r) r.Type & " " & r.Address))
        Assert.Equal("Mine", _mail.Subject)

        ' Spaces around a path and a separator at the end are no missing file.
        addin = Start()
        Dim priceList = Path.Combine(ConfigsFolder, "Attachments", "Price list.txt")
        ' Spaces around the path and a trailing ";" must be trimmed, and the empty entry ignored.
        ' The result is one attachment and no dialog.
        File.WriteAllText(Path.Combine(Globle.OutlookTemplateFolder, "Spaced.xml"), "<config><attachments> " & priceList & " ;</attachments></config>")
        Using dialogs As New Dialogs()
            addin.OnDynamicAction(Button(addin, RibbonControlIds.summary_template_dynamic_menu_item_button, "Spaced"))
            Assert.Empty(dialogs.Texts)
        End Using
        Assert.Equal("Price list.txt", _mail.Attachments.Single().DisplayName)
    End Sub

    <Fact>
    Public Sub FullWidthNamesSplitAtTheFullWidthSpace()
        Dim addin As New Addin()
        ' The name helpers are private instance methods, so they are reached through reflection;
        ' each takes a full name and returns a string.
        Dim name = Function(method As String, fullName As String) CStr(GetType(Addin).GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(addin, {fullName}))
        ' ExtractGivenName returns the part before the full-width space, and ExtractFamilyName
        ' returns the part after it.
        Assert.Equal({"山田", "太郎"}, {name("ExtractGivenName", "山田　太郎"), name("ExtractFamilyName", "山田　太郎")})
    End Sub

    <Fact>
    Public Sub AMissingAttachmentOpensTheEditorAndContentStopsAtTheHiddenStrings()
        Dim addin = Start()
        Dim template = Path.Combine(Globle.OutlookTemplateFolder, "Broken.xml")
        Dim missing = Path.Combine(Globle.DataFolder, "gone.pdf")
        File.WriteAllText(template, "<config><to>a@b.example</to><attachments>" & missing & "</attachments></config>")
        Using dialogs As New Dialogs()
            ' Inserting this template fails with one error dialog and adds no recipients to the
            ' mail.
            addin.OnDynamicAction(Button(addin, RibbonControlIds.summary_template_dynamic_menu_item_button, "Weekly report"))
            Assert.Single(dialogs.Texts)
            Assert.Contains(Resource("message_insert_template_error"), dialogs.Texts(0))
            Assert.Contains("string table is not part of this source", dialogs.Texts(0))
            Assert.Empty(_mail.Recipients)

            ' The broken template still sets its recipient. It then reports the missing attachment
            ' by its path, adds no attachment, and opens the editor titled with the template name.
            addin.OnDynamicAction(Button(addin, RibbonControlIds.summary_template_dynamic_menu_item_button, "Broken"))
            Assert.Equal(String.Format(Resource("message_file_is_missing"), missing), dialogs.Texts(1))
            Assert.Empty(_mail.Attachments)
            Assert.Equal("Edit Template - Broken", Dialogs.OpenForms().OfType(Of FormEditMailTemplate)().Single().Text)
        End Using
        ' Checked after the Using block, the To address from the broken template remains on the
        ' mail.
        Assert.Equal({"a@b.example"}, _mail.Recipients.Select(Function(r) r.Address))
    End Sub

    <Fact>
    Public Sub ARouteTemplateIsEditedAndEditTemplateAddsANewOne()
        Dim addin = Start()
        Using dialogs As New Dialogs()
            Dim meeting = Button(addin, RibbonControlIds.route_template_dynamic_menu_item_button, "Meeting request")
            ' A route template opens the editor instead of filling the mail. FieldBoxes is keyed
            ' by the template's element names.
            addin.OnDynamicAction(meeting)
            Dim editor = Dialogs.OpenForms().OfType(Of FormEditMailTemplate)().Single()
            Assert.Equal("hanako@partner.example", editor.FieldBoxes("to").Text)
            editor.FieldBoxes("subject").Text = "Meeting next week"
            editor.Controls.OfType(Of Button)().Single(Function(b) b.Text = "Save").PerformClick()
            ' Saving writes the file at once, so the next supertip already shows the new subject.
            Assert.Contains("Subject: Meeting next week", addin.GetDynamicSupertip(meeting))
            ' The saved file holds all six elements in this fixed order, including those left
            ' empty.
            Assert.Equal({"to", "cc", "bcc", "subject", "attachments", "content"}, XDocument.Load(meeting.Tag).Root.Elements().Select(Function(e) e.Name.LocalName))

            ' Acting on the last route entry, Edit Template, opens an editor for a new template,
            ' named through TextBoxName.
            Dim editTemplate = Control(Menu(addin, RibbonControlIds.route_template_dynamic_menu_item_button).Elements().Last())
            addin.OnDynamicAction(editTemplate)
            Dim creator = Dialogs.OpenForms().OfType(Of FormEditMailTemplate)().Single()
            creator.TextBoxName.Text = "Follow up"
            creator.FieldBoxes("to").Text = "mike@b.example"
            creator.Controls.OfType(Of Button)().Single(Function(b) b.Text = "Save").PerformClick()
            Assert.Empty(dialogs.Texts)
        End Using
        ' The newly saved template shows up as a top-level button when the summary menu is built
        ' again from the folder.
        Assert.Contains(Menu(addin, RibbonControlIds.summary_template_dynamic_menu_item_button).Elements(Ns + "button"), Function(b) b.Attribute("label").Value = "Follow up")
    End Sub

End Class
