' Validates one text field, then writes every setting on the form into an XML file at
' _settingsFilePath, replacing its contents. Each check section becomes an element whose enable
' attribute comes from a checkbox. List settings come from DataGridView rows: column 0 becomes the
' element text, and columns 1 and 2, where used, become attributes. Sections are written in a
' fixed order using explicit start and end calls, so nesting is decided only by where each
' WriteEndElement sits, not by the indentation of the code.
Imports System.Xml

Partial Public Class FormMailCheckSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns False only when the size field fails validation, and in that case the file is
    ''' untouched because the writer is created afterwards. On success it returns True; any I/O or
    ''' write error is thrown rather than reported as False.
    ''' </summary>
    Public Function SaveSettingXml() As Boolean

        ' Empty text is allowed and is saved as an empty maxAttachmentSize element. Otherwise
        ' IsNumeric must accept the text, so "1.44" passes and "1.44MB" is rejected; the message
        ' tells the user the number is in MB.
        If (Me.TextBoxMaxAttachmentSize.Text <> "" AndAlso Not IsNumeric(Me.TextBoxMaxAttachmentSize.Text)) Then
            Globle.ShowMessage("最大附件大小必须是数值。如：1.44 代表 1.44 MB", Nothing, False)
            ' Focus returns to the rejected box so the user can correct it before saving again.
            Me.TextBoxMaxAttachmentSize.Focus()
            Return False
        End If

        ' Creating the writer creates or truncates the file at once. No WriteStartDocument call
        ' follows, so the output has no XML declaration line.
        Dim writer As XmlTextWriter = New XmlTextWriter(Me._settingsFilePath, System.Text.Encoding.UTF8)
        Try
            ' Indentation changes only the layout of the file; text written with WriteString is
            ' stored unchanged.
            writer.Formatting = Formatting.Indented

            ' Root element, closed by the last WriteEndElement in the Try block. Its enable
            ' attribute is the inverse of CheckBoxDisable: a ticked box writes enable="False".
            ' CStr of a Boolean always gives "True" or "False".
            writer.WriteStartElement("MailCheck")

            '添加启用节点
            writer.WriteAttributeString("enable", CStr(Not Me.CheckBoxDisable.Checked))

            '添加群发设置
            writer.WriteStartElement("DeferredDelivery")
            ' The attribute names do not follow the control names. The Inner box feeds
            ' DomainCountToAlertDeferredDelivery, Outer feeds EmailCountToAlertDeferredDelivery,
            ' and Password feeds CanAlertDeferredDeliveryCount, each as the Decimal value's text.
            writer.WriteAttributeString("DomainCountToAlertDeferredDelivery", Me.NumericUpDownDeferredDeliveryInner.Value.ToString())
            writer.WriteAttributeString("EmailCountToAlertDeferredDelivery", Me.NumericUpDownDeferredDeliveryOuter.Value.ToString())
            writer.WriteAttributeString("CanAlertDeferredDeliveryCount", Me.NumericUpDownDeferredDeliveryPassword.Value.ToString())

            '添加邮件地域校验子节点
            '添加启用节点
            writer.WriteStartElement("DomainCheck")
            ' DeferredDelivery is still open here, so DomainCheck, and MailAddressCheck after it,
            ' are written as its children rather than as siblings under MailCheck.
            writer.WriteAttributeString("enable", CStr(Me.CheckBoxDomains.Checked))

            ' A row whose first cell is Nothing or empty is skipped entirely, even if its other
            ' columns hold values. This also drops a blank new-entry row whose cells are Nothing.
            For Each row As DataGridViewRow In Me.DataGridViewDomains.Rows

                If (row.Cells(0).Value IsNot Nothing AndAlso row.Cells(0).Value.ToString() <> "") Then
                    writer.WriteStartElement("domain")
                    ' For example, a row ("example.com", "1", "Sales") is written as <domain
                    ' level="1" name="Sales">example.com</domain>.
                    writer.WriteAttributeString("level", ToStringOrEmpty(row.Cells(1).Value))
                    writer.WriteAttributeString("name", ToStringOrEmpty(row.Cells(2).Value))
                    writer.WriteString(row.Cells(0).Value.ToString())

                    writer.WriteEndElement()
                End If
            Next

            writer.WriteEndElement()

            '添加邮件地址校验子节点
            '添加启用节点
            writer.WriteStartElement("MailAddressCheck")
            ' Uses the same row rule as the domain list, except that column 1 is written as mode
            ' instead of level.
            writer.WriteAttributeString("enable", CStr(Me.CheckBoxEmails.Checked))

            For Each row As DataGridViewRow In Me.DataGridViewEmails.Rows
                If (row.Cells(0).Value IsNot Nothing AndAlso row.Cells(0).Value.ToString() <> "") Then
                    writer.WriteStartElement("MailAddress")
                    writer.WriteAttributeString("mode", ToStringOrEmpty(row.Cells(1).Value))
                    writer.WriteAttributeString("name", ToStringOrEmpty(row.Cells(2).Value))
                    writer.WriteString(row.Cells(0).Value.ToString())

                    writer.WriteEndElement()
                End If
            Next

            writer.WriteEndElement()

            ' Closes DeferredDelivery, which has held both check lists since it was opened. Moving
            ' this line would change the nesting of every section after it.
            writer.WriteEndElement()

            '添加附件校验节点
            writer.WriteStartElement("AttachmentCheck")
            writer.WriteAttributeString("enable", CStr(Me.CheckBoxAttachment.Checked))
            ' All attachment flags are stored as "True"/"False" from their checkboxes. By
            ' contrast, excludeExts and maxAttachmentSize below take raw textbox text; the size
            ' was already checked to be numeric or empty.
            writer.WriteAttributeString("needZip", CStr(Me.CheckBoxNeedZip.Checked))
            writer.WriteAttributeString("needPassword", CStr(Me.CheckBoxNeedPassword.Checked))
            writer.WriteAttributeString("excludePNG", CStr(Me.CheckBoxExcludePNG.Checked))
            writer.WriteAttributeString("excludeMSG", CStr(Me.CheckBoxExcludeMSG.Checked))
            writer.WriteAttributeString("excludeICS", CStr(Me.CheckBoxExcludeICS.Checked))
            writer.WriteAttributeString("excludeVCF", CStr(Me.CheckBoxExcludeVCF.Checked))
            writer.WriteAttributeString("excludeOthers", CStr(Me.CheckBoxExcludeOthers.Checked))

            writer.WriteStartElement("excludeExts")
            writer.WriteString(Me.TextBoxExcludeExts.Text)
            writer.WriteEndElement()

            writer.WriteStartElement("maxAttachmentSize")
            writer.WriteString(Me.TextBoxMaxAttachmentSize.Text)
            writer.WriteEndElement()

            ' MustSendAttachmentCheck is reused as the keyword-list wrapper under
            ' AttachmentPasswordCheck, SecretCheck, MultipleToMailCheck and
            ' CustomizeCheckCollection too, so the name is only unique together with its parent.
            writer.WriteStartElement("MustSendAttachmentCheck")
            '添加校验邮件主题是否存在关键词
            For Each row As DataGridViewRow In Me.DataGridViewAttachment.Rows
                If (row.Cells(0).Value IsNot Nothing AndAlso row.Cells(0).Value.ToString() <> "") Then
                    writer.WriteStartElement("KeyWord")
                    writer.WriteString(row.Cells(0).Value.ToString())
                    writer.WriteEndElement()
                End If
            Next
            writer.WriteEndElement()

            ' Closes AttachmentCheck, which holds excludeExts, maxAttachmentSize and the keyword
            ' list.
            writer.WriteEndElement()

            '添加邮件密码校验节点
            writer.WriteStartElement("AttachmentPasswordCheck")
            writer.WriteAttributeString("enable", CStr(Me.CheckBoxPassword.Checked))
            writer.WriteStartElement("CheckMailBodyKeyWord")
            ' Both text elements take the textbox contents verbatim; WriteString escapes
            ' characters such as < and &, so any text can be stored.
            writer.WriteString(Me.TextBoxPasswordMailBody.Text)
            writer.WriteEndElement()

            writer.WriteStartElement("DefaultCheckAttachmentPassword")
            writer.WriteString(Me.TextBoxDefaultPassword.Text)
            writer.WriteEndElement()
            ' Rows here come from DataGridViewPassword, and only column 0 is kept.
            writer.WriteStartElement("MustSendAttachmentCheck")
            '添加校验邮件主题是否存在关键词
            For Each row As DataGridViewRow In Me.DataGridViewPassword.Rows
                If (row.Cells(0).Value IsNot Nothing AndAlso row.Cells(0).Value.ToString() <> "") Then
                    writer.WriteStartElement("KeyWord")
                    writer.WriteString(row.Cells(0).Value.ToString())
                    writer.WriteEndElement()
                End If
            Next
            writer.WriteEndElement()


            writer.WriteEndElement()


            ' SecretCheck holds just an enable flag and a keyword list.
            writer.WriteStartElement("SecretCheck")
            writer.WriteAttributeString("enable", CStr(Me.CheckBoxSecret.Checked))
            writer.WriteStartElement("MustSendAttachmentCheck")
            '添加校验邮件主题是否存在关键词
            For Each row As DataGridViewRow In Me.DataGridViewSecret.Rows
                If (row.Cells(0).Value IsNot Nothing AndAlso row.Cells(0).Value.ToString() <> "") Then
                    writer.WriteStartElement("KeyWord")
                    writer.WriteString(row.Cells(0).Value.ToString())
                    writer.WriteEndElement()
                End If
            Next
            writer.WriteEndElement()

            writer.WriteEndElement()

            ' Greetings wraps two lists, each with its own enable flag, and every item is written
            ' as a Word element.
            writer.WriteStartElement("Greetings")
            '添加称呼校验
            writer.WriteStartElement("InnerGreetings")
            writer.WriteAttributeString("enable", CStr(Me.CheckBoxInnerGreetings.Checked))
            For Each row As DataGridViewRow In Me.DataGridViewInnerGreetings.Rows
                If (row.Cells(0).Value IsNot Nothing AndAlso row.Cells(0).Value.ToString() <> "") Then
                    writer.WriteStartElement("Word")
                    writer.WriteString(row.Cells(0).Value.ToString())
                    writer.WriteEndElement()
                End If
            Next
            writer.WriteEndElement()

            '添加称呼校验
            writer.WriteStartElement("OuterGreetings")
            writer.WriteAttributeString("enable", CStr(Me.CheckBoxOuterGreetings.Checked))
            For Each row As DataGridViewRow In Me.DataGridViewOuterGreetings.Rows
                If (row.Cells(0).Value IsNot Nothing AndAlso row.Cells(0).Value.ToString() <> "") Then
                    writer.WriteStartElement("Word")
                    writer.WriteString(row.Cells(0).Value.ToString())
                    writer.WriteEndElement()
                End If
            Next
            writer.WriteEndElement()

            writer.WriteEndElement()

            ' Titles reuses the element names InnerGreetings and OuterGreetings from the Greetings
            ' section, so the two are told apart only by their Titles or Greetings parent. The
            ' data here comes from the title grids and checkboxes.
            writer.WriteStartElement("Titles")

            '添加落款校验
            writer.WriteStartElement("InnerGreetings")
            writer.WriteAttributeString("enable", CStr(Me.CheckBoxInnerTitles.Checked))
            For Each row As DataGridViewRow In Me.DataGridViewInnerTitles.Rows
                If (row.Cells(0).Value IsNot Nothing AndAlso row.Cells(0).Value.ToString() <> "") Then
                    writer.WriteStartElement("Word")
                    writer.WriteString(row.Cells(0).Value.ToString())
                    writer.WriteEndElement()
                End If
            Next
            writer.WriteEndElement()

            '添加落款校验
            writer.WriteStartElement("OuterGreetings")
            writer.WriteAttributeString("enable", CStr(Me.CheckBoxOuterTitles.Checked))
            For Each row As DataGridViewRow In Me.DataGridViewOuterTitles.Rows
                If (row.Cells(0).Value IsNot Nothing AndAlso row.Cells(0).Value.ToString() <> "") Then
                    writer.WriteStartElement("Word")
                    writer.WriteString(row.Cells(0).Value.ToString())
                    writer.WriteEndElement()
                End If
            Next
            writer.WriteEndElement()

            writer.WriteEndElement()

            '添加多重收件渠道校验
            writer.WriteStartElement("MultipleToMailCheck")
            ' The three flags are independent: checkExchangeServerMailAddress and
            ' showConfirmCheckBox are saved whether or not enable is ticked.
            writer.WriteAttributeString("enable", CStr(Me.CheckBoxMultipleTo.Checked))
            writer.WriteAttributeString("checkExchangeServerMailAddress", CStr(Me.CheckBoxCheckExchangeServerMailAddress.Checked))
            writer.WriteAttributeString("showConfirmCheckBox", CStr(Me.CheckBoxShowConfirmCheckBox.Checked))
            writer.WriteStartElement("MustSendAttachmentCheck")
            '添加校验邮件主题是否存在关键词
            For Each row As DataGridViewRow In Me.DataGridViewMultipleTo.Rows
                If (row.Cells(0).Value IsNot Nothing AndAlso row.Cells(0).Value.ToString() <> "") Then
                    writer.WriteStartElement("KeyWord")
                    writer.WriteString(row.Cells(0).Value.ToString())
                    writer.WriteEndElement()
                End If
            Next
            writer.WriteEndElement()
            writer.WriteEndElement()

            writer.WriteStartElement("CustomizeCheckCollection")
            writer.WriteAttributeString("enable", CStr(Me.CheckBoxCustomize.Checked))
            writer.WriteStartElement("MustSendAttachmentCheck")
            '添加自定义邮件检查
            For Each row As DataGridViewRow In Me.DataGridViewCustomize.Rows
                If (row.Cells(0).Value IsNot Nothing AndAlso row.Cells(0).Value.ToString() <> "") Then
                    writer.WriteStartElement("KeyWord")
                    ' Unlike the other keyword lists, custom checks keep columns 1 and 2 as mode
                    ' and name attributes.
                    writer.WriteAttributeString("mode", ToStringOrEmpty(row.Cells(1).Value))
                    writer.WriteAttributeString("name", ToStringOrEmpty(row.Cells(2).Value))
                    writer.WriteString(row.Cells(0).Value.ToString())
                    writer.WriteEndElement()
                End If
            Next
            writer.WriteEndElement()
            writer.WriteEndElement()

            '添加抄送对象检查
            writer.WriteStartElement("MustCC")
            ' The address list below reuses the MailAddressCheck and MailAddress names from the
            ' address check section, so its meaning depends on the MustCC parent.
            writer.WriteAttributeString("enable", CStr(Me.CheckBoxMustCC.Checked))
            writer.WriteAttributeString("onlyRequireOuter", CStr(Me.CheckBoxMustCCOnlyOuter.Checked))

            writer.WriteStartElement("MailAddressCheck")
            For Each row As DataGridViewRow In Me.DataGridViewMustCC.Rows
                If (row.Cells(0).Value IsNot Nothing AndAlso row.Cells(0).Value.ToString() <> "") Then
                    writer.WriteStartElement("MailAddress")
                    writer.WriteAttributeString("mode", ToStringOrEmpty(row.Cells(1).Value))
                    writer.WriteAttributeString("name", ToStringOrEmpty(row.Cells(2).Value))
                    writer.WriteString(row.Cells(0).Value.ToString())
                    writer.WriteEndElement()
                End If
            Next
            writer.WriteEndElement()
            writer.WriteEndElement()

            '添加密件抄送对象检查
            writer.WriteStartElement("MustBCC")
            ' Mirrors MustCC, using the BCC checkboxes and grid.
            writer.WriteAttributeString("enable", CStr(Me.CheckBoxMustBCC.Checked))
            writer.WriteAttributeString("onlyRequireOuter", CStr(Me.CheckBoxMustBCCOnlyOuter.Checked))

            writer.WriteStartElement("MailAddressCheck")
            For Each row As DataGridViewRow In Me.DataGridViewMustBCC.Rows
                If (row.Cells(0).Value IsNot Nothing AndAlso row.Cells(0).Value.ToString() <> "") Then
                    writer.WriteStartElement("MailAddress")
                    writer.WriteAttributeString("mode", ToStringOrEmpty(row.Cells(1).Value))
                    writer.WriteAttributeString("name", ToStringOrEmpty(row.Cells(2).Value))
                    writer.WriteString(row.Cells(0).Value.ToString())
                    writer.WriteEndElement()
                End If
            Next
            writer.WriteEndElement()

            writer.WriteEndElement()

            '添加消息模板
            writer.WriteStartElement("MessageTemplates")
            ' Outer is written before Inner. Each carries its template text as element content,
            ' plus its enable and reply CC/BCC flags.
            writer.WriteAttributeString("defaultEnableNewMessageTemplate", CStr(Me.CheckBoxNewMessageTemplate.Checked))
            writer.WriteAttributeString("defaultEnableReplyMessageTemplate", CStr(Me.CheckBoxReplyMessageTemplate.Checked))

            writer.WriteStartElement("OuterGreetings")
            writer.WriteAttributeString("enable", CStr(Me.CheckBoxDefaultReplyOuter.Checked))
            writer.WriteAttributeString("defaultEnableReplyAddCC", CStr(Me.CheckBoxDefaultReplyOuterAddCC.Checked))
            writer.WriteAttributeString("defaultEnableReplyAddBCC", CStr(Me.CheckBoxDefaultReplyOuterAddBCC.Checked))
            writer.WriteString(Me.TextBoxDefaultReplyOuter.Text)
            writer.WriteEndElement()

            writer.WriteStartElement("InnerGreetings")
            writer.WriteAttributeString("enable", CStr(Me.CheckBoxDefaultReplyInner.Checked))
            writer.WriteAttributeString("defaultEnableReplyAddCC", CStr(Me.CheckBoxDefaultReplyInnerAddCC.Checked))
            writer.WriteAttributeString("defaultEnableReplyAddBCC", CStr(Me.CheckBoxDefaultReplyInnerAddBCC.Checked))
            writer.WriteString(Me.TextBoxDefaultReplyInner.Text)
            writer.WriteEndElement()


            writer.WriteEndElement()

            ' Closes the MailCheck root. The start and end calls above must stay balanced; an
            ' extra or missing end would put every later element under a different parent.
            writer.WriteEndElement()
        Catch ex As Exception
            ' Any failure while writing reaches the caller as an exception rather than False. The
            ' file may already hold part of a document, since it was truncated when the writer was
            ' created.
            Throw ex
        Finally
            ' Runs on success and failure alike, flushing buffered output and releasing the file
            ' so it can be opened again.
            writer.Close()
        End Try
        ' Reached only when every write succeeded.
        Return True
    End Function

End Class
