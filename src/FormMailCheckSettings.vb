' Builds a settings dialog whose constructor reads the XML file at the given path as UTF-8 and
' creates a new MailRules from the same path in the shared Globle.mailRules. It then copies every
' rule value into this form's check boxes, numeric boxes, text boxes and grids. Domain and address
' lists come from XML-built tables renamed by AsGridColumns. Keyword lists come from
' ConvertToDataTable, and custom keywords are added row by row. Any exception during filling is
' shown through Globle.ShowMessage, so the form may open only partly filled.
Imports System.Text
Imports System.IO
Imports System.Xml
Imports OutlookNoMissAddin.Helper

Partial Public Class FormMailCheckSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on Load, after the constructor has filled every control, so focus starts on the OK
    ''' button.
    ''' </summary>
    Private Sub SelectOkButton(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ButtonOK.Select()
    End Sub

    ''' <summary>
    ''' The file is read twice: once here into xmlDoc for the list tables, and once by the MailRules
    ''' constructor for the scalar settings.
    ''' </summary>
    Public Sub New(ByVal xmlFile As String)
        ' 此调用是设计器所必需的。
        InitializeComponent()

        Try
            Me._settingsFilePath = xmlFile

            Dim xmlDoc As XmlDocument = New XmlDocument
            Dim xmlStr As String
            ' A missing, unreadable or malformed file is rethrown to the outer Catch, so no
            ' control gets filled and Globle.mailRules is not replaced.
            Try
                ' The whole file is decoded as UTF-8 into one string before LoadXml parses it.
                Using sr As New StreamReader(Me._settingsFilePath, Encoding.UTF8)
                    xmlStr = sr.ReadToEnd()
                End Using
                xmlDoc.LoadXml(xmlStr)
            Catch ex As Exception
                Throw ex
            End Try

            ' The shared rules object is replaced as soon as the form is constructed, not when the
            ' user confirms.
            Globle.mailRules = New MailRules(Me._settingsFilePath)

            'domains
            Dim domains As DataTable = New DataTable
            ' AsGridColumns later renames columns 1 and 2 of the result, so the table built from
            ' this name array must end up with at least three columns.
            Dim domainsArry As String() = {"Value", NoMissAddinResources.FullDomain, NoMissAddinResources.AlternateDomain}
            Globle.mailRules.CreateDatatableByXmlPath(xmlDoc, NoMissAddinResources.Domains, domainsArry, domains)

            '邮件地址
            Dim dtEmails As DataTable = New DataTable
            ' The same name array serves the Emails, MustCCEmails and MustBCCEmails tables, so all
            ' three grids share one column layout.
            Dim emailsArry As String() = {"Email", NoMissAddinResources.UserId, NoMissAddinResources.AlternateDomain}
            Globle.mailRules.CreateDatatableByXmlPath(xmlDoc, NoMissAddinResources.Emails, emailsArry, dtEmails)

            Dim dtMustCC As DataTable = New DataTable
            Globle.mailRules.CreateDatatableByXmlPath(xmlDoc, NoMissAddinResources.MustCCEmails, emailsArry, dtMustCC)

            Dim dtMustBCC As DataTable = New DataTable
            Globle.mailRules.CreateDatatableByXmlPath(xmlDoc, NoMissAddinResources.MustBCCEmails, emailsArry, dtMustBCC)


            '邮件发送发送的时间
            CheckBoxDisable.Checked = Not Globle.mailRules.MailRulesCheck
            ' NumericUpDown.Value throws ArgumentOutOfRangeException when the converted value lies
            ' outside the control's Minimum..Maximum. That jumps to the outer Catch and leaves
            ' every later control unfilled.
            NumericUpDownDeferredDeliveryInner.Value = CDec(Globle.mailRules.DeferredDeliveryTimeInner)
            NumericUpDownDeferredDeliveryOuter.Value = CDec(Globle.mailRules.DeferredDeliveryTimeOuter)
            NumericUpDownDeferredDeliveryPassword.Value = CDec(Globle.mailRules.DeferredDeliveryTimePassword)

            CheckBoxDomains.Checked = Globle.mailRules.DomainsCheck
            ' AsGridColumns renames the columns in place and returns the same table, so the grid
            ' binds to the renamed table.
            DataGridViewDomains.DataSource = AsGridColumns(domains)

            CheckBoxEmails.Checked = Globle.mailRules.EmailsCheck
            DataGridViewEmails.DataSource = AsGridColumns(dtEmails)

            '附件检查
            CheckBoxAttachment.Checked = Globle.mailRules.AttachmentCheck
            CheckBoxNeedPassword.Checked = Globle.mailRules.NeedPassword
            CheckBoxNeedZip.Checked = Globle.mailRules.NeedZip

            ' Each keyword list becomes a one-column "Name" table. Editing the grid changes that
            ' table, not the list in Globle.mailRules.
            DataGridViewAttachment.DataSource = ConvertToDataTable(Of String)(Globle.mailRules.AttachmentKeywords)
            ' The size value is shown as text, so the user can type anything into this box.
            TextBoxMaxAttachmentSize.Text = Globle.mailRules.MaxAttachmentSize

            CheckBoxExcludePNG.Checked = Globle.mailRules.ExcludePNGCheck
            CheckBoxExcludeMSG.Checked = Globle.mailRules.ExcludeMSGCheck
            CheckBoxExcludeICS.Checked = Globle.mailRules.ExcludeICSCheck
            CheckBoxExcludeVCF.Checked = Globle.mailRules.ExcludeVCFCheck
            CheckBoxExcludeOthers.Checked = Globle.mailRules.ExcludeOthersCheck
            TextBoxExcludeExts.Text = Globle.mailRules.ExcludeOthersExts

            '附件密码检查
            CheckBoxPassword.Checked = Globle.mailRules.PasswordCheck
            DataGridViewPassword.DataSource = ConvertToDataTable(Of String)(Globle.mailRules.PasswordKeywords)

            '涉密内容检查
            CheckBoxSecret.Checked = Globle.mailRules.SecretCheck
            DataGridViewSecret.DataSource = ConvertToDataTable(Of String)(Globle.mailRules.SecretKeywords)

            '问候语检查
            CheckBoxInnerGreetings.Checked = Globle.mailRules.InnerGreetingsCheck
            DataGridViewInnerGreetings.DataSource = ConvertToDataTable(Of String)(Globle.mailRules.InnerGreetings)
            CheckBoxOuterGreetings.Checked = Globle.mailRules.OuterGreetingsCheck
            DataGridViewOuterGreetings.DataSource = ConvertToDataTable(Of String)(Globle.mailRules.OuterGreetings)

            '落款检查
            CheckBoxInnerTitles.Checked = Globle.mailRules.InnerTitlesCheck
            DataGridViewInnerTitles.DataSource = ConvertToDataTable(Of String)(Globle.mailRules.InnerTitles)
            CheckBoxOuterTitles.Checked = Globle.mailRules.OuterTitlesCheck
            DataGridViewOuterTitles.DataSource = ConvertToDataTable(Of String)(Globle.mailRules.OuterTitles)

            '多个收件人检查
            CheckBoxMultipleTo.Checked = Globle.mailRules.MultipleToCheck
            DataGridViewMultipleTo.DataSource = ConvertToDataTable(Of String)(Globle.mailRules.MultipleToKeywords)


            CheckBoxCheckExchangeServerMailAddress.Checked = Globle.mailRules.CheckExchangeServerMailAddress
            CheckBoxShowConfirmCheckBox.Checked = Globle.mailRules.CheckShowConfirmCheckBox

            CheckBoxCustomize.Checked = Globle.mailRules.CustomizeCheck
            ' Rows.Add fills the grid's first three columns with Word, Message and Remark in that
            ' order. This works only because this grid is given no DataSource.
            For Each item As Keyword In Globle.mailRules.CustomizeKeywords
                DataGridViewCustomize.Rows.Add(item.Word, item.Message, item.Remark)
            Next

            '密码邮件
            TextBoxPasswordMailBody.Text = Globle.mailRules.PasswordMailBody
            TextBoxDefaultPassword.Text = Globle.mailRules.DefaultPassword

            '必须抄送
            CheckBoxMustCC.Checked = Globle.mailRules.MustCCCheck
            CheckBoxMustCCOnlyOuter.Checked = Globle.mailRules.MustCCOnlyOuter
            DataGridViewMustCC.DataSource = AsGridColumns(dtMustCC)

            '必须密送
            CheckBoxMustBCC.Checked = Globle.mailRules.MustBCCCheck
            CheckBoxMustBCCOnlyOuter.Checked = Globle.mailRules.MustBCCOnlyOuter
            DataGridViewMustBCC.DataSource = AsGridColumns(dtMustBCC)

            '外部回复
            CheckBoxDefaultReplyOuter.Checked = Globle.mailRules.DefaultReplyOuterCheck
            CheckBoxDefaultReplyOuterAddCC.Checked = Globle.mailRules.DefaultReplyOuterAddCCCheck
            CheckBoxDefaultReplyOuterAddBCC.Checked = Globle.mailRules.DefaultReplyOuterAddBCCCheck
            TextBoxDefaultReplyOuter.Text = Globle.mailRules.DefaultReplyOuter

            '内部回复
            CheckBoxDefaultReplyInner.Checked = Globle.mailRules.DefaultReplyInnerCheck
            CheckBoxDefaultReplyInnerAddCC.Checked = Globle.mailRules.DefaultReplyInnerAddCCCheck
            CheckBoxDefaultReplyInnerAddBCC.Checked = Globle.mailRules.DefaultReplyInnerAddBCCCheck
            TextBoxDefaultReplyInner.Text = Globle.mailRules.DefaultReplyInner

            CheckBoxNewMessageTemplate.Checked = Globle.mailRules.NewMessageTemplateCheck
            CheckBoxReplyMessageTemplate.Checked = Globle.mailRules.ReplyMessageTemplateCheck

        Catch ex As Exception
            ' Failures from any step above end here; controls filled before the failing step keep
            ' their values.
            Globle.ShowMessage("", ex, False)
        End Try


    End Sub

    ''' <summary> List 转换成 DataTable
    ''' </summary>
    Public Shared Function ConvertToDataTable(Of t)(ByVal list As IList(Of t)) As DataTable
        ' Builds a one-column table named "Name" (the column the keyword grids bind), with one row per element in list order; for
        ' example, {"a", "b"} gives two rows. An empty list gives the column with no rows. A null
        ' list throws on the For Each.
        Dim table As DataTable = New DataTable()
        ' The one column is named "Name" to match the name AsGridColumns gives to column 1 of the
        ' XML tables.
        table.Columns.Add("Name")
        For Each obj As t In list
            Dim row As DataRow = table.NewRow()
            row("Name") = obj
            table.Rows.Add(row)
        Next

        Return table
    End Function

    ''' <summary>
    ''' Names the second and third columns of a row table, read from the attributes SaveSettingXml
    ''' writes, as the grids bind them.
    ''' </summary>
    Private Shared Function AsGridColumns(table As DataTable) As DataTable
        ' Throws if the table has fewer than three columns, and DataColumnCollection also rejects
        ' a rename to a name another column already holds. Column 0 keeps the name it was built
        ' with.
        table.Columns(2).ColumnName = "Remark"
        table.Columns(1).ColumnName = "Name"
        Return table
    End Function

    ''' <summary>
    ''' Closing only dismisses the dialog; nothing is written back, but Globle.mailRules keeps the
    ''' rules the constructor loaded.
    ''' </summary>
    Private Sub CloseForm(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonCancel.Click
        Close()
    End Sub
End Class
