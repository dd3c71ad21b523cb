' Supplies the Outlook ribbon callbacks behind the dynamic template menus and applies a chosen
' template to the open mail. GetTemplates asks BuildTemplateXml to walk the template folder
' recursively and emit one button per template file, with the file path in its tag. Those buttons
' call back into OnDynamicAction, GetDynamicSupertip and GetDynamicImage. OnDynamicAction reads
' the template's config XML and applies it to the inspector's current mail: content through the
' clipboard and SendKeys, recipients through AddRecipients, then subject and attachments. On the
' route menu it opens the FormEditMailTemplate editor instead. The _fileIndex counter is shared
' state that persists across menu rebuilds.
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Windows.Forms
Imports System.Xml
Imports OutlookMail.Helper
Imports System.Drawing
Imports System.IO
Imports NetOffice.OutlookApi

Partial Public Class Addin

    ''' <summary>
    ''' Nothing shown here resets this counter, so it keeps growing across every GetTemplates call
    ''' and BuildTemplateXml recursion. That keeps each generated button id unique within a menu.
    ''' </summary>
    Dim _fileIndex As Integer


#Region "Ribbon Callback"
    ''' <summary>
    ''' Dispatches on the tag and id. An empty tag gets a message box. A non-folder tag whose file
    ''' no longer exists gets a missing-file message. Otherwise the id decides between applying the
    ''' template (summary) and opening the editor (route). Any exception is reported as an
    ''' insert-template error.
    ''' </summary>
    Public Sub OnDynamicAction(control As NetOffice.OfficeApi.IRibbonControl)

        Dim _to, _cc, _bcc, _subject, _content, _attachment As String
        _to = ""
        _cc = ""
        _bcc = ""
        _subject = ""
        _content = ""
        _attachment = ""
        Dim outlookVersion As Integer
        Dim bccCount As Integer
        Try

            If control.Tag <> "" Then
                If control.Tag <> Globle.OutlookTemplateFolder AndAlso Not File.Exists(control.Tag) Then
                    Globle.ShowMessage(String.Format(My.Resources.message_file_is_missing, control.Tag), Nothing, False)
                Else
                    Try
                        outlookVersion = Integer.Parse(_outlookApplication.Version.Split(New Char() {"."c})(0))
                    Catch ex As Exception
                    End Try
                    ' IndexOf is used because generated ids are the menu id plus a suffix, e.g.
                    ' prefix & "_file3", so an exact comparison would never match.
                    If control.Id.IndexOf(RibbonControlIds.summary_template_dynamic_menu_item_button) >= 0 Then


                        Dim xd As New XmlDocument()
                        ' Clearing the resolver means external DTDs and entities referenced by the
                        ' template file are not fetched during Load.
                        xd.XmlResolver = Nothing
                        xd.Load(control.Tag)

                        ' Each missing element leaves its field as the empty string. Later steps
                        ' treat an empty string as "nothing to apply".
                        If xd.SelectSingleNode("/config/to") IsNot Nothing Then
                            _to = xd.SelectSingleNode("/config/to").InnerText
                        End If
                        If xd.SelectSingleNode("/config/cc") IsNot Nothing Then
                            _cc = xd.SelectSingleNode("/config/cc").InnerText
                        End If
                        If xd.SelectSingleNode("/config/bcc") IsNot Nothing Then
                            _bcc = xd.SelectSingleNode("/config/bcc").InnerText
                        End If
                        If xd.SelectSingleNode("/config/subject") IsNot Nothing Then
                            _subject = xd.SelectSingleNode("/config/subject").InnerText
                        End If
                        If xd.SelectSingleNode("/config/content") IsNot Nothing Then
                            _content = xd.SelectSingleNode("/config/content").InnerText
                        End If
                        If xd.SelectSingleNode("/config/attachments") IsNot Nothing Then
                            _attachment = xd.SelectSingleNode("/config/attachments").InnerText
                        End If
                        xd = Nothing
                        Dim summaryItem As NetOffice.OutlookApi.MailItem
                        ' This assumes an inspector is open on a mail item. With no inspector, or
                        ' a different item type, the exception lands in the outer Catch.
                        summaryItem = _outlookApplication.ActiveInspector().CurrentItem

                        Dim inserts As New Hashtable

                        ' Only the body insertion depends on content. Recipients, subject and
                        ' attachments are still applied when content is empty.
                        If _content <> "" Then

                            ' inserts is filled from the current mail and then consumed by
                            ' ReplaceTokens to expand the content before it is pasted.
                            AddRecipientData(summaryItem, inserts)

                            _content = ReplaceTokens(_content, inserts)

                            ' Only whether the total is above zero matters. It decides whether the
                            ' extra AltL keystroke is sent before moving to the end.
                            Dim _attachmentSize As Double = 0
                            For i = 1 To summaryItem.Attachments.Count
                                _attachmentSize += summaryItem.Attachments.Item(i).Size
                            Next

                            ' These keystrokes go to whatever window has focus, in the order sent.
                            ' Reordering them, or the paste below, changes where the content lands
                            ' in the body.
                            SendKeys.Send(My.Resources.CtlF6)

                            If _attachmentSize > 0 Then
                                SendKeys.Send(My.Resources.AltL)
                            End If
                            SendKeys.Send(My.Resources.CtlEnd)
                            If outlookVersion >= 15 And _outlookApplication.LanguageSettings.LanguageID(NetOffice.OfficeApi.Enums.MsoAppLanguageID.msoLanguageIDUI) = 1041 Then
                                'Fix Word Editor bug (Sometimes Focus Moves to Subject When use SendKeys "F6") 
                                SendKeys.Send(My.Resources.CtlEnd)
                                SendKeys.Send(My.Resources.Down)
                            End If

                            inserts = Nothing

                            ' The clipboard must hold _content before CtlV is sent. This replaces
                            ' whatever the user had copied. If SetData throws, Clippy writes the
                            ' same text as a fallback.
                            Try
                                Clipboard.Clear()
                                Clipboard.SetData(DataFormats.Text, _content)
                            Catch ex As Exception
                                Clippy.PushUnicodeStringToClipboard(_content)
                            End Try

                            SendKeys.Send(My.Resources.ShiftEnd)
                            SendKeys.Send(My.Resources.CtlV)
                            SendKeys.Send(My.Resources.Enter)

                        End If

                        Dim recipients As NetOffice.OutlookApi.Recipients = summaryItem.Recipients
                        ' bccCount is passed ByRef and increases by one per BCC entry added.
                        AddRecipients(recipients, _to, _cc, _bcc, bccCount)

                        If _subject <> "" Then
                            ' The template subject is only used when the mail has no subject yet,
                            ' so a subject the user typed is never overwritten. The
                            ' Dynamic_Template_Tag_Subject text is stripped out first.
                            If summaryItem.Subject = "" Then
                                summaryItem.Subject = _subject.Replace(My.Resources.Dynamic_Template_Tag_Subject, "")
                            End If
                        End If

                        If _attachment <> "" And _attachment.Trim() <> "" Then
                            ' Entries are split on ';', trimmed, and blanks dropped. For example,
                            ' " a.txt ; ;b.pdf" becomes {"a.txt", "b.pdf"}.
                            Dim attaStrs As String() = _attachment.Split(New Char() {";"c}).Select(Function(attaStr) attaStr.Trim()).Where(Function(attaStr) attaStr <> "").ToArray()
                            ' Every path is checked before any is attached, so one missing file
                            ' means none are added. The editor then opens on this template and the
                            ' method exits.
                            For Each attaStr In attaStrs
                                If File.Exists(attaStr) = False Then
                                    Globle.ShowMessage(String.Format(My.Resources.message_file_is_missing, attaStr), Nothing, False)
                                    Dim fm As New FormEditMailTemplate(control.Tag, True)
                                    fm.Show()
                                    Exit Sub

                                End If

                            Next
                            For Each attaStr In attaStrs
                                summaryItem.Attachments.Add(attaStr.Trim())
                            Next

                        End If


                    ElseIf control.Id.IndexOf(RibbonControlIds.route_template_dynamic_menu_item_button) >= 0 Then


                        Dim rfm As FormEditMailTemplate
                        ' The Edit Template button carries the template folder itself as its tag.
                        ' It opens the editor with False, while a template file tag opens it with
                        ' True.
                        If control.Tag = Globle.OutlookTemplateFolder Then
                            rfm = New FormEditMailTemplate(control.Tag, False)
                        Else
                            rfm = New FormEditMailTemplate(control.Tag, True)
                        End If

                        rfm.Show()
                    End If
                End If

            Else
                MsgBox(String.Format(My.Resources.message_file_is_missing, control.Tag), MsgBoxStyle.Critical, My.Resources.message_warning)
            End If

        Catch ex As Exception
            Globle.ShowMessage(My.Resources.message_insert_template_error, ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Ids are matched exactly here, so generated child buttons (with _file/_folder suffixes) fall
    ''' to Case Else and get an empty tip.
    ''' </summary>
    Public Function GetScreenTip(control As NetOffice.OfficeApi.IRibbonControl) As String
        Try
            Select Case control.Id
                Case RibbonControlIds.summary_template_dynamic_menu_item_button
                    Return String.Format(My.Resources.tooltip_dynamic_summary_tempilate_button, Globle.OutlookTemplateFolder)
                Case RibbonControlIds.route_template_dynamic_menu_item_button
                    Return String.Format(My.Resources.tooltip_dynamic_route_tempilate_button, Globle.OutlookTemplateFolder)
                Case RibbonControlIds.add_template_dynamic_menu_item_button
                    Return My.Resources.tooltip_add_template_dynamic_menu_item_button
                Case Else
                    Return ""
            End Select

        Catch ex As Exception
            Dim errorInfo As String = String.Format(My.Resources.message_insert_template_error_detail, ex.Message, Environment.NewLine)
            MessageBox.Show(My.Resources.message_insert_template_ribbon_Popup & errorInfo, AddinName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Unknown ids and the empty id all end at Return Nothing, so those controls show no image.
    ''' </summary>
    Public Function GetImage(control As NetOffice.OfficeApi.IRibbonControl) As Bitmap
        Select Case control.Id
            Case RibbonControlIds.summary_template_dynamic_menu_item_button
                Return My.Resources.FormOutlookSummaryTemplateImageMso
            Case RibbonControlIds.route_template_dynamic_menu_item_button
                Return My.Resources.FormOutlookRouteTemplateImageMso
            Case RibbonControlIds.add_template_dynamic_menu_item_button
                Return My.Resources.AddNewDocumentHS
            Case RibbonControlIds.edit_template_button
                Return My.Resources.EditTemplate
            Case ""
            Case Else
                Return Nothing
        End Select
        Return Nothing

    End Function

    ''' <summary>
    ''' Wraps the generated buttons in a menu root in the 2009/07 customUI namespace. On failure it
    ''' shows the exception and returns Nothing.
    ''' </summary>
    Public Function GetTemplates(control As NetOffice.OfficeApi.IRibbonControl) As String
        Try
            ' Both dynamic menus list the same template folder that OnConnection installs; only the route menu gets
            ' the extra Edit Template button.


            Dim xml As New System.Text.StringBuilder("<menu xmlns=""http://schemas.microsoft.com/office/2009/07/customui"">")

            xml.Append(BuildTemplateXml(Globle.OutlookTemplateFolder, control.Id))

            If control.Id.IndexOf(RibbonControlIds.route_template_dynamic_menu_item_button) >= 0 Then
                ' The Edit Template button reuses the menu's own id and points at the folder.
                ' OnDynamicAction recognizes it by comparing its tag to OutlookTemplateFolder.
                xml.Append("<button id=""" & control.Id & """ label=""Edit Template"" tag=""" & SpecialCharacterReplacer.replaceXmlNonPermit(Globle.OutlookTemplateFolder) & """ onAction=""OnDynamicAction"" />")
            End If
            xml.Append("</menu>")
            Return xml.ToString()

        Catch ex As Exception
            Globle.ShowMessage("", ex, False)
        End Try
        Return Nothing
    End Function


    ''' <summary>
    ''' Works depth-first. It emits files of this folder first, then one nested menu per subfolder
    ''' built by recursing, so an empty subfolder still yields an empty menu. Labels and tags pass
    ''' through replaceXmlNonPermit so names with XML-special characters keep the markup well
    ''' formed.
    ''' </summary>
    Private Function BuildTemplateXml(folder As String, prefixControlId As String) As String
        Dim xml As New StringBuilder()


        ' With a three-letter extension pattern, GetFiles also matches longer extensions that
        ' begin with "xml".
        Dim mailfiles As String() = IO.Directory.GetFiles(folder, "*.xml")
        For Each file As String In mailfiles
            'get template file path and name

            If Not Path.GetFileNameWithoutExtension(file).StartsWith("_") Then
                xml.Append("<button id=""" & prefixControlId & "_file" & CStr(_fileIndex) & """ label=""" & SpecialCharacterReplacer.replaceXmlNonPermit(Path.GetFileNameWithoutExtension(file)) & """ tag=""" & SpecialCharacterReplacer.replaceXmlNonPermit(file) & """ onAction=""OnDynamicAction"" getSupertip=""GetDynamicSupertip"" getImage=""GetDynamicImage"" />")
                _fileIndex += 1
            End If

        Next

        Dim dirs As String() = IO.Directory.GetDirectories(folder)
        For Each d In dirs
            Dim subDir As New IO.DirectoryInfo(d)
            _folderIndex += 1
            ' The counter starts at 1 and is incremented before use, so folder ids start at
            ' "_folder2" while file ids start at "_file0".
            xml.Append("<menu id=""" & prefixControlId & "_folder" & CStr(_folderIndex) & """ label=""" & SpecialCharacterReplacer.replaceXmlNonPermit(subDir.Name) & """ >")
            xml.Append(BuildTemplateXml(d, prefixControlId))
            xml.Append("</menu>")
        Next

        Return xml.ToString()
    End Function

    Public Function GetDynamicImage(control As NetOffice.OfficeApi.IRibbonControl) As Bitmap
        Try
            Dim psfi As ShellFileInfo = New ShellFileInfo()
            ' Fills psfi with shell information for the tag path, and the icon handle it returns
            ' is converted to a bitmap. Any failure falls through to Nothing, so the button just
            ' has no image.
            SHGetFileInfo(control.Tag, 0, psfi, Marshal.SizeOf(psfi), 257)
            Return System.Drawing.Icon.FromHandle(psfi.Handle).ToBitmap()

        Catch ex As Exception

        End Try
        Return Nothing

    End Function

    ''' <summary>
    ''' Checks in order: empty tag, folder, missing file, then template ids. For a template, the
    ''' supertip lists each present field, with the subject cut to 200 and the content to 500
    ''' characters by Left. Other ids get the raw tag.
    ''' </summary>
    Public Function GetDynamicSupertip(control As NetOffice.OfficeApi.IRibbonControl) As String
        Dim description As New StringBuilder("")
        Try
            If control.Tag <> "" Then
                If Directory.Exists(control.Tag) Then
                    Return String.Format(My.Resources.does_not_have_settings, control.Tag)
                ElseIf File.Exists(control.Tag) = False Then
                    Return String.Format(My.Resources.message_file_is_missing, control.Tag)
                ElseIf (control.Id.IndexOf(RibbonControlIds.summary_template_dynamic_menu_item_button) >= 0 Or control.Id.IndexOf(RibbonControlIds.route_template_dynamic_menu_item_button) >= 0) Then


                    Dim xd As New XmlDocument()
                    xd.XmlResolver = Nothing
                    xd.Load(control.Tag)

                    If xd.SelectSingleNode("/config/to") IsNot Nothing Then
                        description.Append(My.Resources.Supertip_To).Append(xd.SelectSingleNode("/config/to").InnerText).AppendLine()
                    End If
                    If xd.SelectSingleNode("/config/cc") IsNot Nothing Then
                        description.Append(My.Resources.Supertip_CC).Append(xd.SelectSingleNode("/config/cc").InnerText).AppendLine()
                    End If
                    If xd.SelectSingleNode("/config/bcc") IsNot Nothing Then
                        description.Append(My.Resources.Supertip_BCC).Append(xd.SelectSingleNode("/config/bcc").InnerText).AppendLine()
                    End If
                    If xd.SelectSingleNode("/config/subject") IsNot Nothing Then
                        description.Append(My.Resources.Supertip_Subject).Append(": ").Append(Left(xd.SelectSingleNode("/config/subject").InnerText, 200)).AppendLine()
                    End If
                    If xd.SelectSingleNode("/config/content") IsNot Nothing Then
                        description.Append(My.Resources.Supertip_Content).Append(": ").Append(Left(xd.SelectSingleNode("/config/content").InnerText, 500))
                    End If
                    xd = Nothing

                    Return description.ToString()

                End If
                Return control.Tag

            Else
                Return String.Format(My.Resources.message_file_is_missing, control.Tag)
            End If

        Catch ex As Exception
            ' Unreadable or malformed XML is reported with the same missing-file text as an absent
            ' file.
            Return String.Format(My.Resources.message_file_is_missing, control.Tag)
        End Try

    End Function


#End Region

    Private Function AddRecipients(ByRef recipients As NetOffice.OutlookApi.Recipients, _to As String, _cc As String, _bcc As String, ByRef bccCount As Integer) As Boolean

        Dim ret As Boolean = False
        Dim toRecipient As NetOffice.OutlookApi.Recipient = Nothing
        Dim ccRecipient As NetOffice.OutlookApi.Recipient = Nothing
        Dim bccRecipient As NetOffice.OutlookApi.Recipient = Nothing

        Try
            If _to <> "" Then
                Dim _toMailArr As String() = _to.Split(New Char() {";"c, ","c})
                For Each _toMail In _toMailArr
                    toRecipient = recipients.Add(_toMail)
                    toRecipient.Type = NetOffice.OutlookApi.Enums.OlMailRecipientType.olTo

                Next

            End If

            If _cc <> "" Then
                Dim _ccMailArr As String() = _cc.Split(New Char() {";"c, ","c})
                For Each _ccMail In _ccMailArr
                    ccRecipient = recipients.Add(_ccMail)
                    ccRecipient.Type = NetOffice.OutlookApi.Enums.OlMailRecipientType.olCC
                Next
            End If

            If _bcc <> "" Then
                Dim _bccMailArr As String() = _bcc.Split(New Char() {";"c, ","c})
                For Each _bccMail In _bccMailArr
                    bccRecipient = recipients.Add(_bccMail)
                    bccRecipient.Type = NetOffice.OutlookApi.Enums.OlMailRecipientType.olBCC
                    bccCount += 1
                Next
            End If
            ret = recipients.ResolveAll()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' Only the last Recipient wrapper of each type is still referenced here, so only those
            ' three are disposed.
            If Not IsNothing(bccRecipient) Then
                bccRecipient.Dispose()
            End If
            If Not IsNothing(ccRecipient) Then
                ccRecipient.Dispose()
            End If
            If Not IsNothing(toRecipient) Then
                toRecipient.Dispose()
            End If

        End Try

        Return ret
    End Function


#Region "ComRegister"
    ''' <summary>
    ''' Runs when the assembly is registered for COM. It records the assembly CodeBase under the
    ''' class's CLSID Programmable and InprocServer32 keys and creates its Control key. It also
    ''' gives HKCR\Word.Application the default value "OK", but only when that value is absent.
    ''' </summary>
    <ComRegisterFunctionAttribute()>
    Public Shared Sub RegisterFunction(type As Type)


        Try


            Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetAssembly(GetType(Addin))

            Dim subkey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey("CLSID\{" + type.GUID.ToString().ToUpper() + "}\Programmable")
            subkey.SetValue("CodeBase", asm.CodeBase)
            subkey.Close()

            subkey = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey("CLSID\{" + type.GUID.ToString().ToUpper() + "}\InprocServer32")
            subkey.SetValue("CodeBase", asm.CodeBase)
            subkey.Close()

            subkey = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey("Word.Application")

            If IsNothing(CType(subkey.GetValue(""), String)) Then
                subkey.SetValue("", "OK")
            End If

            subkey.Close()

            Microsoft.Win32.Registry.ClassesRoot.CreateSubKey("CLSID\{" + type.GUID.ToString().ToUpper() + "}\Control").Close()

        Catch ex As Exception
            ' Registration errors are shown in a message box and swallowed, so registration itself
            ' does not fail from here.
            Dim errorInfo As String = String.Format(My.Resources.message_insert_template_error_detail, ex.Message, Environment.NewLine)
            MessageBox.Show("An error occurred while registering the add-in." + errorInfo, "Registration - " + AddinName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
#End Region

End Class
