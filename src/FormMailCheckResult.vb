Imports OutlookNoMissAddin.Helper
Imports System.IO
Imports System.Threading

''' <summary>
''' Result dialog for a mail check. It colours the check messages and the recipient grid, gates
''' sending on confirmation ticks, can pack the item's attachments into a password-protected zip,
''' and writes and opens an HTML report. The caller reads DialogResult to see the outcome, plus
''' CreatePasswordEmail, Password and ZipFileName. _item, subject, outputBody, replaceList, Serial
''' and HasOuter are read here but never filled in, so they must be set before the form is shown.
''' </summary>
Public Class FormMailCheckResult

    ''' <summary>
    ''' Set from the checkbox only on Send and forced to False on Cancel; the split-send button
    ''' leaves it as it was.
    ''' </summary>
    Public CreatePasswordEmail As Boolean
    ''' <summary>
    ''' Starts as the name typed in the compress dialog; once attachments are zipped it becomes the
    ''' full path of the archive under the data folder.
    ''' </summary>
    Public ZipFileName As String
    Public Password As String
    ''' <summary>
    ''' Late-bound mail item: Attachments, Sender.SmtpAddress, SaveAsFile and Delete are resolved at
    ''' run time, so a missing member only fails when that line runs.
    ''' </summary>
    Public _item As Object
    Dim _running As Boolean
    Public subject As String
    ''' <summary>
    ''' Rewritten in place each time the report link is clicked, so later clicks apply the marker
    ''' insertion and keyword replacements to the already-changed text.
    ''' </summary>
    Public outputBody As String
    ''' <summary>
    ''' Search/replace pairs applied to the report body in list order.
    ''' </summary>
    Public replaceList As List(Of KeywordReplace)
    ''' <summary>
    ''' Inserted into the attachment-fix link opened from the error grid.
    ''' </summary>
    Public Serial As Long
    ''' <summary>
    ''' When False, the confirmation tick column is hidden on load.
    ''' </summary>
    Public HasOuter As Boolean

    ''' <summary>
    ''' When the confirm rule is on, every row whose scope title is the "All" title must be ticked.
    ''' The first unticked one is turned red, a message is shown and the handler returns without a
    ''' DialogResult, so the form stays open. Rows checked before that point are reset to black.
    ''' </summary>
    Private Sub ButtonSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSend.Click
        If Globle.mailRules.CheckShowConfirmCheckBox Then
            For Each row As DataGridViewRow In DataGridViewEmails.Rows
                ' Compares the cell's object value with the scope title string through late
                ' binding, so the comparison depends on the cell holding that exact text.
                If row.Cells("ColumnScope").Value = ReceiveScope.All.GetTitle Then
                    If Not Convert.ToBoolean(row.Cells("ColumnCheck").Value) Then
                        row.DefaultCellStyle.ForeColor = Color.Red
                        Globle.ShowMessage("请先勾选确认[收获附件]方式为[一次性覆盖重发]的对象！")
                        Return
                    Else
                        row.DefaultCellStyle.ForeColor = Color.Black
                    End If
                End If
            Next
        End If

        CreatePasswordEmail = CheckBoxCreatePasswordEmail.Checked
        ' Setting DialogResult closes a modal form once the handler returns, so the two
        ' assignments around it still reach the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Password = TextBoxPassword.Text
    End Sub

    ''' <summary>
    ''' Close on a modal form leaves DialogResult as Cancel, which the caller can tell apart from OK
    ''' and Yes.
    ''' </summary>
    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        CreatePasswordEmail = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clicking a data cell in column 0 flips it between 0 and 1. The header row (index -1) is
    ''' ignored. An empty cell compares equal to 0 and becomes 1; a 1 becomes 0.
    ''' </summary>
    Private Sub DataGridViewEmails_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewEmails.CellClick
        If e.ColumnIndex = 0 AndAlso e.RowIndex > -1 Then
            Me.DataGridViewEmails.Rows(e.RowIndex).Cells(0).Value = IIf(Me.DataGridViewEmails.Rows(e.RowIndex).Cells(0).Value = 0, 1, 0)
        End If
    End Sub

    ''' <summary>
    ''' Recomputes column widths and row styling whenever the grid is rebound. The 175 subtracted
    ''' equals the two fixed columns (69 + 106). The rest is split 2:3 between name and e-mail, less
    ''' 15 each: a grid 875 wide gives 700, so 265 and 405.
    ''' </summary>
    Private Sub DataGridViewEmails_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles DataGridViewEmails.DataBindingComplete
        Try
            Me.DataGridViewEmails.Columns("ColumnCheck").Width = 69
            Me.DataGridViewEmails.Columns("ColumnType").Width = 106
            Me.DataGridViewEmails.Columns("ColumnName").Width = ((Me.DataGridViewEmails.Width - 175) * 2 / 5 - 15)
            Me.DataGridViewEmails.Columns("ColumnEmail").Width = ((Me.DataGridViewEmails.Width - 175) * 3 / 5 - 15)
            For Each row As DataGridViewRow In DataGridViewEmails.Rows
                ' Recipients with the "All" scope get red text, matching the rows that Send later
                ' requires to be ticked.
                If row.Cells("ColumnScope").Value = ReceiveScope.All.GetTitle Then
                    row.DefaultCellStyle.ForeColor = Color.Red
                End If

                If row.Cells("ColumnType").Value = ReceivingType.Primary.GetTitle Then
                    row.DefaultCellStyle.BackColor = Color.LightYellow
                ElseIf row.Cells("ColumnType").Value = ReceivingType.Copy.GetTitle Then
                    row.DefaultCellStyle.BackColor = Color.Gainsboro
                End If

                ' Row headers show 1-based numbering.
                row.HeaderCell.Value = (row.Index + 1).ToString
            Next
        Catch ex As Exception
            Globle.ShowMessage("", ex)
        End Try

    End Sub

    Private Sub ButtonChangeSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonChangeSettings.Click
        Try
            ' Opened non-modally from the shared settings XML, so this dialog keeps running while
            ' it is open.
            Dim newfrm As FormMailCheckSettings = New FormMailCheckSettings(Globle.MailCheckSettingXml)
            newfrm.Show()
        Catch ex As Exception
            Globle.ShowMessage("", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Zips the item's attachments on request. Each non-excluded attachment is saved to the data
    ''' folder, added to the archive and removed from the item. The archive is then attached in
    ''' their place, the saved copies are deleted, and the archive path and password are noted so a
    ''' password mail can follow.
    ''' </summary>
    Private Sub ButtonCompress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCompress.Click
        Dim compressionDialog As DialogCompress
        Try
            ' Creates the shared rules from the settings XML if they are not yet loaded, since the
            ' default password and excluded extensions come from them.
            If (Globle.mailRules Is Nothing) Then
                Globle.mailRules = New MailRules(Globle.MailCheckSettingXml)
            End If

            compressionDialog = New DialogCompress()
            Dim FilesList As List(Of String) = New List(Of String)()
            Dim totalLength As Double

            compressionDialog.DefaultPassword = Globle.mailRules.DefaultPassword

            If compressionDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ZipFileName = compressionDialog.TextBoxZipFileName.Text
                ' The suffix check ignores case, so "report.XLSM" is kept while "report" becomes
                ' "report.xlsm".
                If Not ZipFileName.EndsWith(".xlsm", True, System.Globalization.CultureInfo.CurrentCulture) Then
                    ZipFileName = ZipFileName & ".xlsm"
                End If
                TextBoxZipFileName.Text = Me.ZipFileName
                TextBoxPassword.Text = compressionDialog.TextBoxPassword.Text
                ' The password the archive gets is the one noted and mailed below.
                Password = TextBoxPassword.Text

                ' With no attachments, nothing else happens: no folders are made, no archive is
                ' written and the checkbox is untouched.
                If _item.Attachments.Count > 0 Then
                    If Me.ZipFileName Is Nothing OrElse Me.ZipFileName.Trim() = "" Then
                        Me.ZipFileName = String.Format("outlooknomiss-{0}.xlsm", DateTime.Now.ToString("yyyyMMddTHHmmssfffZ"))
                    End If
                    ' From here on, ZipFileName holds the full path; the text box still shows the
                    ' bare name set above.
                    Me.ZipFileName = Path.Combine(Path.Combine(Globle.DataFolder, FolderDataName), ZipFileName)
                    ' CreateDirectory does nothing if the folder exists; the temp folder is needed
                    ' for the password list written below.
                    Directory.CreateDirectory(Path.Combine(Globle.DataFolder, FolderDataName))
                    Directory.CreateDirectory(Path.Combine(Globle.DataFolder, FolderTempName))

                    Dim codepage As System.Text.Encoding

                    ' A selected code page of 0 means the system's default ANSI encoding; any
                    ' other value is a code page number. The encoding is used by DotNetZip for
                    ' entry names.
                    If (compressionDialog.ComboBoxCodePage.SelectedValue = 0) Then
                        codepage = System.Text.Encoding.Default
                    Else
                        codepage = System.Text.Encoding.GetEncoding(compressionDialog.ComboBoxCodePage.SelectedValue)
                    End If

                    Dim zipfile As Ionic.Zip.ZipFile = New Ionic.Zip.ZipFile(codepage)
                    ' Encryption is set only when a password was given; the checkbox chooses
                    ' WinZip AES-256, otherwise the classic PKZIP scheme.
                    If TextBoxPassword.Text <> "" Then
                        zipfile.Password = TextBoxPassword.Text
                        If compressionDialog.CheckBoxAes256.Checked Then
                            zipfile.Encryption = Ionic.Zip.EncryptionAlgorithm.WinZipAes256
                        Else
                            zipfile.Encryption = Ionic.Zip.EncryptionAlgorithm.PkzipWeak
                        End If
                    End If
                    zipfile.CompressionLevel = Ionic.Zlib.CompressionLevel.Default

                    ' A copy of the collection is walked, since Delete below removes from the live one.
                    For Each att In Enumerable.ToList(Enumerable.Cast(Of Object)(_item.Attachments))
                        ' Attachments with excluded extensions are not saved, zipped or deleted,
                        ' so they stay on the mail as they are.
                        If Not Globle.IsExcluded(att.DisplayName, Globle.mailRules.ExcludeExts) Then

                            ' GetFileName drops any path part of the display name, so the copy
                            ' always lands directly in the data folder.
                            Dim attfullpath As String = Path.Combine(Path.Combine(Globle.DataFolder, FolderDataName), Path.GetFileName(CStr(att.DisplayName)))

                            ' Only attachments with a non-zero size are written out and counted;
                            ' the running total decides below whether an archive is saved at all.
                            If att.Size > 0 Then
                                att.SaveAsFile(attfullpath)
                                totalLength += att.Size
                            End If

                            If File.Exists(attfullpath) Then
                                FilesList.Add(attfullpath)

                                ' The empty directory argument stores each file at the root of the
                                ' archive.
                                zipfile.AddFile(attfullpath, "")

                                att.Delete()
                            End If
                        End If
                    Next

                    ' If nothing with content was saved, no archive is written or attached.
                    If totalLength > 0 Then
                        zipfile.Save(Me.ZipFileName)
                        Thread.Sleep(500)
                        _item.Attachments.Add(Me.ZipFileName)
                        Thread.Sleep(500)
                    End If

                    ' FilesList holds only the copies that were zipped, so just those are removed
                    ' once the archive exists.
                    For Each currentFile As String In FilesList
                        If File.Exists(currentFile) Then
                            File.Delete(currentFile)
                        End If
                    Next

                    ' Appends two lines, the archive path then its password, to zipFiles.txt. The
                    ' ticked checkbox is what Send copies into CreatePasswordEmail.
                    If Me.Password <> "" Then
                        File.AppendAllLines(Path.Combine(Path.Combine(Globle.DataFolder, FolderTempName), "zipFiles.txt"), New String() {ZipFileName, Password})
                        Me.CheckBoxCreatePasswordEmail.Visible = True
                        Me.CheckBoxCreatePasswordEmail.Checked = True
                    Else
                        Me.CheckBoxCreatePasswordEmail.Visible = False
                    End If
                End If
            End If
        Catch ex As Exception
            Globle.ShowMessage("对不起，压缩失败。该功能需要基于RAR文件为压缩包。", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Escape closes the form the same way as Cancel.
    ''' </summary>
    Private Sub FormMailCheckResult_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Colours each message cell by its result type: errors red, ignorable errors brown, successes
    ''' black. The selection colours are set to the same values, so a selected row looks unchanged.
    ''' It then sizes both grids and pre-ticks rows.
    ''' </summary>
    Private Sub FormMailCheckResult_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Try
            For i As Integer = 0 To Me.DataGridViewError.Rows.Count - 1
                Using Me.DataGridViewError.Rows(i)
                    If Me.DataGridViewError.Rows(i).Cells("Type").Value.ToString() = ResultType.Err.String Then
                        Me.DataGridViewError.Rows(i).Cells("Message").Style.ForeColor = Color.Red
                        Me.DataGridViewError.Rows(i).Cells("Message").Style.BackColor = Color.White
                        Me.DataGridViewError.Rows(i).Cells("Message").Style.SelectionForeColor = Color.Red
                        Me.DataGridViewError.Rows(i).Cells("Message").Style.SelectionBackColor = Color.White
                    ElseIf Me.DataGridViewError.Rows(i).Cells("Type").Value.ToString() = ResultType.ErrCouldIgnore.String Then
                        Me.DataGridViewError.Rows(i).Cells("Message").Style.ForeColor = Color.Brown
                        Me.DataGridViewError.Rows(i).Cells("Message").Style.BackColor = Color.White
                        Me.DataGridViewError.Rows(i).Cells("Message").Style.SelectionForeColor = Color.Brown
                        Me.DataGridViewError.Rows(i).Cells("Message").Style.SelectionBackColor = Color.White
                    ElseIf Me.DataGridViewError.Rows(i).Cells("Type").Value.ToString() = ResultType.Succ.String Then
                        Me.DataGridViewError.Rows(i).Cells("Message").Style.ForeColor = Color.Black
                        Me.DataGridViewError.Rows(i).Cells("Message").Style.BackColor = Color.White
                        Me.DataGridViewError.Rows(i).Cells("Message").Style.SelectionForeColor = Color.Black
                        Me.DataGridViewError.Rows(i).Cells("Message").Style.SelectionBackColor = Color.White
                    End If

                End Using


            Next


            ' The first column is kept at its minimum width and the message column takes the grid
            ' width less 60.
            Me.DataGridViewError.Columns(0).Width = Me.DataGridViewError.Columns(0).MinimumWidth
            Me.DataGridViewError.Columns(1).Width = Me.DataGridViewError.Width - 60
            Me.DataGridViewEmails.Columns("ColumnCheck").Width = 69
            Me.DataGridViewEmails.Columns("ColumnType").Width = 106
            ' Same 2:3 split as in the binding handler, so the layout holds before any rebinding.
            Me.DataGridViewEmails.Columns("ColumnName").Width = ((Me.DataGridViewEmails.Width - 175) * 2 / 5 - 15)
            Me.DataGridViewEmails.Columns("ColumnEmail").Width = ((Me.DataGridViewEmails.Width - 175) * 3 / 5 - 15)


            If (Not HasOuter) Then
                Me.DataGridViewEmails.Columns("ColumnCheck").Visible = False
            End If

            ' Rows with the "only changes" scope are ticked up front; rows with the "All" scope
            ' are left for the user, as Send demands.
            If Globle.mailRules.CheckShowConfirmCheckBox Then
                For Each row As DataGridViewRow In DataGridViewEmails.Rows
                    If row.Cells("ColumnScope").Value = ReceiveScope.OnlyChanges.GetTitle Then
                        row.Cells("ColumnCheck").Value = True
                    End If
                Next
            End If

            If _item.Sender IsNot Nothing Then
                Me.LabelSendingAccount.Text = _item.Sender.SmtpAddress
            End If

            ' Focus starts on Cancel, so pressing Enter does not send straight away; Up on that
            ' button moves focus to Send.
            ButtonCancel.Select()
        Catch ex As Exception
            Globle.ShowMessage("", ex, False)
        End Try
    End Sub

    Private Sub LinkLabelHelp_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabelHelp.LinkClicked
        Try
            ' The path is wrapped in quotes so a folder with spaces still opens with its default
            ' program.
            Process.Start("""" + Globle.ReportTmpFile + """")

        Catch ex As Exception
            Globle.ShowMessage("", ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the clock time the delay would reach. Now at 14:50 with a value of 15 gives "15:05".
    ''' If parsing fails, the delay stays 0 and the current time is shown.
    ''' </summary>
    Private Sub NumericUpDownDeferredDeliveryTime_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDownDeferredDeliveryTime.ValueChanged
        Dim delay As Double = 0
        Double.TryParse(NumericUpDownDeferredDeliveryTime.Value, delay)
        LabelTime.Text = DateTime.Now.AddMinutes(delay).ToString("HH:mm")
    End Sub

    Private Sub ButtonCancel_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ButtonCancel.KeyDown
        If e.KeyCode = Keys.Up Then
            ButtonSend.Select()
        End If
    End Sub

    ''' <summary>
    ''' Builds an HTML page from the subject and outputBody, writes it as UTF-8 to the data folder
    ''' and opens it with the default program.
    ''' </summary>
    Private Sub LinkLabelReport_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabelReport.LinkClicked
        Try
            Dim reportTitle As String = ""
            Dim builder As Text.StringBuilder = New System.Text.StringBuilder("<html>" & vbCrLf & "<head>" & vbCrLf & "<meta http-equiv=""Content-Type"" content=""text/html; charset=utf-8"">" & vbCrLf)
            builder.AppendLine("<style type=""text/css"">")
            ' Braces are doubled because the template goes through String.Format later;
            ' "{{display: none}}" comes out as "{display: none}". {0}, {1} and {2} take the
            ' subject, the empty title and the body.
            builder.AppendLine(".quoted-text-area {{padding-left:5px; margin-left:5px; border-left: 3px solid #cccccc; color:#5f5f5f;}}")
            builder.AppendLine(".default-text-area {{padding-left:25px; margin-left:5px; border-left: 3px solid #cccccc; color:#5f5f5f;}}")
            builder.AppendLine(".no-print {{display: none}}")
            builder.AppendLine(".hiddenMark {{color: transparent}}")
            builder.AppendLine("@media print{{.no-print{{display:compact;}}}}")
            builder.AppendLine("p {{ margin: 0.25em 0 !important; }}")
            builder.AppendLine("body {{ font-size: 10.5pt; font-family: Verdana; color: black; }}")
            builder.AppendLine("</style><title>{0}</title></head>")
            builder.AppendLine("<body>{1}<br/>{2}</body></html>")

            ' With title checks on, a body that begins with a line break or bold tag gets the
            ' empty modified marker put in front of it: "<b>Hi" becomes
            ' "<modified></modified><b>Hi". Both tests must hold, so leading whitespace prevents
            ' the insertion.
            If Globle.mailRules.OuterTitlesCheck Or Globle.mailRules.InnerTitlesCheck Then
                If (outputBody.TrimStart.StartsWith("<br />", True, System.Globalization.CultureInfo.CurrentCulture) Or outputBody.TrimStart.StartsWith("<br/>", True, System.Globalization.CultureInfo.CurrentCulture)) AndAlso (outputBody.StartsWith("<br />", True, System.Globalization.CultureInfo.CurrentCulture) Or outputBody.StartsWith("<br/>", True, System.Globalization.CultureInfo.CurrentCulture)) Then
                    outputBody = String.Format("<modified></modified>{0}", outputBody.Substring(0, 1)) + outputBody.Substring(1)
                End If
                If (outputBody.TrimStart.StartsWith("<b>", True, System.Globalization.CultureInfo.CurrentCulture) Or outputBody.TrimStart.StartsWith("<b >", True, System.Globalization.CultureInfo.CurrentCulture)) AndAlso (outputBody.StartsWith("<b>", True, System.Globalization.CultureInfo.CurrentCulture) Or outputBody.StartsWith("<b >", True, System.Globalization.CultureInfo.CurrentCulture)) Then
                    outputBody = String.Format("<modified></modified>{0}", outputBody.Substring(0, 2)) + outputBody.Substring(2)
                End If
            End If

            Dim useHtml As Boolean = False
            ' Table mode needs both an opening and a closing table tag somewhere in the body.
            If outputBody.IndexOf("<table") >= 0 And outputBody.IndexOf("</table>") >= 0 Then
                useHtml = True
            End If

            ' Tags are swapped for #T1#–#T6# placeholders so the keyword replacements and newline
            ' conversion below cannot alter them. The marker and "<mdf>" are protected only in
            ' table mode.
            If (useHtml) Then
                outputBody = _
                    outputBody.Replace("<table", "#T1#").Replace("</table>", "#T2#").Replace("<br />", "#T3#").Replace("<modified></modified>", "#T4#").Replace("<mdf>", "#T5#").Replace("/mdf>", "#T6#")
            Else
                outputBody = _
                    outputBody.Replace("<table", "#T1#").Replace("</table>", "#T2#").Replace("<br />", "#T3#").Replace("/mdf>", "#T6#")
            End If
            ' Each replacement works on the output of the previous one, so a later entry can match
            ' text produced by an earlier one.
            For Each key As KeywordReplace In replaceList
                outputBody = outputBody.Replace(key.Search, key.Replace)
            Next

            ' False overwrites any previous report; UTF-8 matches the charset declared in the page
            ' header.
            Using sr As StreamWriter = New StreamWriter(Path.Combine(Globle.DataFolder, ReportTmpFileName), False, System.Text.Encoding.UTF8)
                If (useHtml) Then
                    ' CRLF is converted before lone CR and LF so a Windows line end gives one
                    ' break, not two. Every "<br/>" then gets a line end after it: "a\r\nb"
                    ' becomes "a<br/>\r\nb". The placeholders are restored last.
                    sr.Write(String.Format(builder.ToString(), subject.ToString(), reportTitle, outputBody.Replace(vbCrLf, "<br/>").Replace(vbCr, "<br/>").Replace(vbLf, "<br/>").Replace("<br/>", "<br/>" & vbCrLf).Replace("#T1#", "<table").Replace("#T2#", "</table>").Replace("#T3#", "<br />").Replace("#T4#", "<modified></modified>").Replace("#T5#", "<mdf>").Replace("#T6#", "/mdf>")))
                Else
                    sr.Write(String.Format(builder.ToString(), subject.ToString(), reportTitle, outputBody.Replace(vbCrLf, "<br/>").Replace(vbCr, "<br/>").Replace(vbLf, "<br/>").Replace("<br/>", "<br/>" & vbCrLf).Replace("#T1#", "<table").Replace("#T2#", "</table>").Replace("#T3#", "<br />").Replace("#T6#", "/mdf>")))
                End If

                sr.Flush()

                sr.Close()
            End Using

            Thread.Sleep(100)

            ' Opens the written report with the program registered for its extension.
            Process.Start(Path.Combine(Globle.DataFolder, ReportTmpFileName))

        Catch ex As Exception
            Globle.ShowMessage("", ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Yes lets the caller tell a split send from a normal one; the password fields are not
    ''' refreshed from the controls here.
    ''' </summary>
    Private Sub ButtonSendSplit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSendSplit.Click
        Me.DialogResult = Windows.Forms.DialogResult.Yes
    End Sub

    ''' <summary>
    ''' Column 2 holds either the no-inline-attachment marker or a detail key. The marker opens the
    ''' attachment-fix link built from the enterprise id and Serial; any other value is formatted
    ''' into the detail link. The result is opened with the default handler.
    ''' </summary>
    Private Sub DataGridViewError_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewError.CellClick
        If e.ColumnIndex = 2 Then
            Try
                Dim target As String = ""
                If DataGridViewError.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = HasAttachmentButNotInLine Then
                    target = String.Format(LinkFixAttachments, Globle.EnterpriseId, Serial, LinkFixInline, LinkFixInlineBody)
                Else
                    target = String.Format(LinkDetail, DataGridViewError.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                End If

                Process.Start(target)
            Catch ex As Exception
                Globle.ShowMessage("", ex)
            End Try
        End If
    End Sub
End Class
