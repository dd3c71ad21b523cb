' Runs pre-send checks on an outgoing Outlook mail item, gathers recipient rows and warning rows
' into two DataTables, shows them in FormMailCheckResult and sets cancel from the user's choice.
' Rules come from MailCheckSettingXml into the shared mailRules field, which is parsed again only
' when the file's last-write time is newer than _lastCheckTime. CollectRecipients fills the
' recipient table and the counts and flags that many later checks read. The body, subject and
' attachments are then scanned for keywords, greetings, titles, passwords, archive rules and a
' number pattern, and each hit adds a row to dtError and often a KeywordReplace for the form.
' After the dialog, OK applies a size prompt, an optional separate password mail and deferred
' delivery; Yes opens a split dialog; any other result cancels. Item members are reached
' late-bound through CallByName, with member names taken from StringLookup.
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports OutlookMail.Helper
Imports StringResources
Imports Common
Imports LicenseVerification
Imports OL = NetOffice.OutlookApi
Imports OLE = NetOffice.OutlookApi.Enums

Partial Public Class Addin

    ''' <summary>
    ''' 送信前のメールチェック処理です。
    ''' </summary>
    ''' <param name="item"></param>
    ''' <param name="cancel"></param>
    ''' <remarks></remarks>
    Private Sub CheckOutgoingMail(ByVal item As Object, ByRef cancel As Boolean)
        ' cancel stays as the caller passed it on the OK path unless a prompt below is declined.
        ' Closing the dialog, the split path and a declined prompt all set it to True.
        Try
            ' Anything that is not an OL.MailItem returns at once and leaves cancel unchanged.
            If TypeOf item Is OL.MailItem = False Then
                Return
            End If

            ' An item that already carries the entry named by 4736 skips every check and the
            ' dialog, and cancel is left as passed in. The same entry is looked up and deleted at the
            ' end of a normal pass.
            If CallByName(CallByName(item, StringLookup.GetString(4692), CallType.Get), StringLookup.GetString(4724), CallType.Get, StringLookup.GetString(4736)) IsNot Nothing Then
                ' The entry found above is removed by calling the member named by 4786 before
                ' returning. A later send of the same item is therefore checked again unless the
                ' entry is added once more.
                CallByName(CallByName(CallByName(item, StringLookup.GetString(4692), CallType.Get), StringLookup.GetString(4724), CallType.Get, StringLookup.GetString(4736)), StringLookup.GetString(4786), CallType.Method)
                Return
            End If

            ' mailRules and _lastCheckTime are fields shared across calls. The XML is parsed on
            ' the first call and afterwards only when its last-write time is later than the stored
            ' one. A file with an equal or older time keeps the cached rules, so an unchanged file
            ' is not read again on every send.
            Dim xmlLastWriteTime As Date = File.GetLastWriteTime(MailCheckSettingXml)
            If (mailRules Is Nothing) Then
                mailRules = New MailRules(MailCheckSettingXml)
                _lastCheckTime = xmlLastWriteTime
            Else
                If _lastCheckTime < xmlLastWriteTime Then
                    mailRules = New MailRules(MailCheckSettingXml)
                    _lastCheckTime = xmlLastWriteTime
                End If
            End If

            ' With this off, every check is skipped and cancel is left as passed in.
            If mailRules.MailRulesCheck = False Then
                Return
            End If

            ' The sending account is kept in a field so that the password mail created after the
            ' dialog can be sent from the same account.
            _currentAccount = CType(CallByName(item, StringLookup.GetString(4802), CallType.Get), OL.Account)

            ' Both work folders under DataFolder are created if they are missing. The Exists tests
            ' only skip the call when a folder is already there.
            Dim workFolder = Path.Combine(DataFolder, StringLookup.GetString(1358))
            Dim tempFolder = Path.Combine(DataFolder, StringLookup.GetString(4838))
            If (Not Directory.Exists(workFolder)) Then
                Directory.CreateDirectory(workFolder)
            End If
            If (Not Directory.Exists(tempFolder)) Then
                Directory.CreateDirectory(tempFolder)
            End If

            'メールデータの作成
            Dim dtMail As DataTable = New DataTable
            ' dtMail gets one row per recipient from CollectRecipients. Column 0 (named by 3986)
            ' holds the recipient type and column 3 (named by 4012) is compared with
            ' Placeholders.GetValue() below. Column 2 (named by 3998) holds the address used by
            ' the CC check, and 4860 is the grid's sort column. The split path copies most of
            ' these columns into a new table.
            dtMail.Columns.Add(StringLookup.GetString(3986))
            dtMail.Columns.Add(StringLookup.GetString(4848))
            dtMail.Columns.Add(StringLookup.GetString(3998))
            dtMail.Columns.Add(StringLookup.GetString(4012))
            dtMail.Columns.Add(StringLookup.GetString(4860))
            dtMail.Columns.Add(StringLookup.GetString(4872))
            dtMail.Columns.Add(StringLookup.GetString(4902))
            dtMail.Columns.Add(StringLookup.GetString(4944))
            dtMail.Columns.Add(StringLookup.GetString(4988))
            dtMail.Columns.Add(StringLookup.GetString(5006))
            dtMail.Columns.Add(StringLookup.GetString(5030))

            'メールリストの取得
            Dim emails = New HashSet(Of String)
            Dim totalNum As Integer, outerNum As Integer, innerNum As Integer, hasEmptyAddress As Boolean
            ' totalNum, outerNum, innerNum, emails and hasEmptyAddress are read only after this
            ' call, which fills dtMail from the item's recipient collection (member 5042). Every
            ' later count and flag depends on these values.
            CollectRecipients(CType(CallByName(item, StringLookup.GetString(5042), CallType.Get), OL.Recipients), dtMail, totalNum, outerNum, innerNum, emails, hasEmptyAddress)

            Dim mixMailSending As Boolean
            Dim innerSending As Boolean
            ' The loop walks dtMail from both ends toward the middle and tests the head and tail
            ' rows together. It stops at the first pair where either row has type 4026, 4034 or
            ' 4042 (tested in that order) and column 3 equal to Placeholders.GetValue(). Example:
            ' 5 rows test the pairs (0,4), (1,3) and (2,2). If nothing matches, both flags stay
            ' False. A match in an early pair ends the scan, so a different type in a later pair
            ' is never seen.
            Dim headIndex As Integer = 0
            Dim tailIndex As Integer = dtMail.Rows.Count - 1
            While headIndex <= tailIndex
                Dim rowHead As DataRow = dtMail.Rows(headIndex)
                Dim rowTail As DataRow = dtMail.Rows(tailIndex)
                ' A 4026-type match always sets mixMailSending. A matching row also passes the
                ' column 3 test inside, so innerSending is set as well.
                If ((rowHead(0) = StringLookup.GetString(4026) And rowHead(3) = Placeholders.GetValue()) Or
                    (rowTail(0) = StringLookup.GetString(4026) And rowTail(3) = Placeholders.GetValue())) Then
                    mixMailSending = True
                    If (rowHead(3) = Placeholders.GetValue() Or rowTail(3) = Placeholders.GetValue()) Then
                        innerSending = True
                    End If
                    Exit While
                End If
                If ((rowHead(0) = StringLookup.GetString(4034) And rowHead(3) = Placeholders.GetValue()) Or
                    (rowTail(0) = StringLookup.GetString(4034) And rowTail(3) = Placeholders.GetValue())) Then
                    ' A 4034-type match sets mixMailSending only when totalNum is 0, and it always
                    ' sets innerSending.
                    If (totalNum = 0) Then
                        mixMailSending = True
                    End If
                    If (rowHead(3) = Placeholders.GetValue() Or rowTail(3) = Placeholders.GetValue()) Then
                        innerSending = True
                    End If
                    Exit While
                End If
                ' A 4042-type match sets innerSending but never mixMailSending.
                If ((rowHead(0) = StringLookup.GetString(4042) And rowHead(3) = Placeholders.GetValue()) Or
                    (rowTail(0) = StringLookup.GetString(4042) And rowTail(3) = Placeholders.GetValue())) Then
                    If (rowHead(3) = Placeholders.GetValue() Or rowTail(3) = Placeholders.GetValue()) Then
                        innerSending = True
                    End If
                    Exit While
                End If
                headIndex += 1
                tailIndex -= 1
            End While

            ' dtError has a level column (reusing the name from 3986) and a message column. Rows
            ' below use the levels 5280, 5856 or 8052. The licence path later deletes rows by this
            ' level, and the form shows the table.
            Dim dtError As DataTable = New DataTable
            dtError.Columns.Add(StringLookup.GetString(3986))
            dtError.Columns.Add(StringLookup.GetString(5066))

            ' outputBody is the item's body as text. recipientsBody and headerBody below are
            ' prefixes of it.
            Dim outputBody As String = CallByName(item, StringLookup.GetString(5084), CallType.Get).ToString

            Dim attachmentTargetSize As Double = 0
            Dim replaceList = New List(Of KeywordReplace)
            ' originalReplaceRegEx and replaceStr are format strings. Each KeywordReplace pairs a
            ' hit with one of them formatted around that hit, and the whole list is handed to
            ' frmResult.replaceList.
            Dim originalReplaceRegEx As String = StringLookup.GetString(5096)
            Dim replaceStr As String = StringLookup.GetString(5160)

            ' The loop sums member 5268 of every attachment over indexes 1 to Count, because the
            ' item's collections are 1-based. The keyword scan runs only when there are no
            ' attachments or their total is 0. The first keyword found in the body, or failing
            ' that in the subject, adds one row and one replacement and ends the scan. Example:
            ' two attachments totalling 0 use the 5286 message; no attachments use 5356 for a body
            ' hit or 5478 for a subject hit.
            If (mailRules.AttachmentCheck) Then
                For attachmentIndex As Integer = 1 To CInt(CallByName(CallByName(item, StringLookup.GetString(5228), CallType.Get), StringLookup.GetString(5254), CallType.Get))
                    attachmentTargetSize += CallByName(CallByName(item, StringLookup.GetString(5228), CallType.Get, attachmentIndex), StringLookup.GetString(5268), CallType.Get)
                Next
                If (CallByName(CallByName(item, StringLookup.GetString(5228), CallType.Get), StringLookup.GetString(5254), CallType.Get) = 0 Or attachmentTargetSize = 0) Then
                    For Each checkKeyword As String In mailRules.AttachmentKeywords
                        If outputBody.Contains(checkKeyword) Then
                            If (CallByName(CallByName(item, StringLookup.GetString(5228), CallType.Get), StringLookup.GetString(5254), CallType.Get) > 0 And attachmentTargetSize = 0) Then
                                dtError.Rows.Add(StringLookup.GetString(5280), String.Format(StringLookup.GetString(5286), checkKeyword))
                            Else
                                dtError.Rows.Add(StringLookup.GetString(5280), String.Format(StringLookup.GetString(5356), checkKeyword))
                            End If
                            replaceList.Add(New KeywordReplace(checkKeyword, String.Format(originalReplaceRegEx, checkKeyword)))
                            Exit For
                        ElseIf (CallByName(item, StringLookup.GetString(5460), CallType.Get).ToString.Contains(checkKeyword)) Then
                            If (CallByName(CallByName(item, StringLookup.GetString(5228), CallType.Get), StringLookup.GetString(5254), CallType.Get) > 0 And attachmentTargetSize = 0) Then
                                dtError.Rows.Add(StringLookup.GetString(5280), String.Format(StringLookup.GetString(5286), checkKeyword))
                            Else
                                dtError.Rows.Add(StringLookup.GetString(5280), String.Format(StringLookup.GetString(5478), checkKeyword))
                            End If
                            replaceList.Add(New KeywordReplace(checkKeyword, String.Format(originalReplaceRegEx, checkKeyword)))
                            Exit For
                        End If
                    Next
                End If
            End If

            'パスワード
            If (mailRules.NeedPassword) Then
                ' Each attachment with a size above 0 is tested further. AndAlso skips the name
                ' test for empty ones. The name test runs the name (5586) through member 2712 and
                ' then member 5606 with the value from 5626. Attachments that pass are copied to
                ' disk and given to IsEncryptedZip. A False result adds a row naming the
                ' attachment.
                For checkedAttachmentIndex As Integer = 1 To CInt(CallByName(CallByName(item, StringLookup.GetString(5228), CallType.Get), StringLookup.GetString(5254), CallType.Get))
                    Dim isTarget As Boolean = CallByName(CallByName(item, StringLookup.GetString(5228), CallType.Get, checkedAttachmentIndex), StringLookup.GetString(5268), CallType.Get) > 0 AndAlso
                        CallByName(CallByName(CallByName(CallByName(item, StringLookup.GetString(5228), CallType.Get, checkedAttachmentIndex), StringLookup.GetString(5586), CallType.Get), StringLookup.GetString(2712), CallType.Get), StringLookup.GetString(5606), CallType.Get, StringLookup.GetString(5626))
                    If isTarget Then
                        ' The temporary name is built only from the current time formatted by
                        ' 5718, with no attachment index in it. Each copy is deleted right after
                        ' its check, before the loop moves to the next attachment.
                        Dim tempFileName As String = String.Format(StringLookup.GetString(5638), Date.Now.ToString(StringLookup.GetString(5718)))
                        tempFileName = Path.Combine(Path.Combine(DataFolder, StringLookup.GetString(5760)), tempFileName)

                        CallByName(CallByName(item, StringLookup.GetString(5228), CallType.Get, checkedAttachmentIndex), StringLookup.GetString(5772), CallType.Method, tempFileName)

                        If Not IsEncryptedZip(tempFileName) Then
                            dtError.Rows.Add(StringLookup.GetString(5280), String.Format(StringLookup.GetString(5796), CallByName(CallByName(item, StringLookup.GetString(5228), CallType.Get, checkedAttachmentIndex), StringLookup.GetString(5586), CallType.Get)))
                        End If

                        ' A failed delete is swallowed so that the remaining checks still run.
                        Try
                            File.Delete(tempFileName)
                        Catch ex As Exception
                        End Try
                    End If
                Next
            End If

            'パスワードチェック、本文にパスワードキーワードチェック
            If (mailRules.PasswordCheck) AndAlso (attachmentTargetSize > 0) Then
                ' This runs only when attachmentTargetSize is above 0. That total is summed only
                ' when AttachmentCheck is on, so with that setting off the value stays 0 and this
                ' scan does not run. The first keyword found in the body or subject adds one row
                ' and one replacement.
                For Each checkKeyword As String In mailRules.PasswordKeywords
                    If outputBody.Contains(checkKeyword) OrElse (CallByName(item, StringLookup.GetString(5460), CallType.Get).ToString.Contains(checkKeyword)) Then
                        dtError.Rows.Add(StringLookup.GetString(5856), String.Format(StringLookup.GetString(5862), checkKeyword))
                        replaceList.Add(New KeywordReplace(checkKeyword, String.Format(replaceStr, checkKeyword)))
                        Exit For
                    End If
                Next
            End If

            'CCチェック
            Dim mustCcExist As Boolean
            ' For each required CC address, the loop looks for a dtMail row of type 4034 whose
            ' lowercased address equals it. The required address itself is not lowercased here, so
            ' it must already be lower case to match. With MustCCOnlyOuter on, a missing address
            ' counts only when mixMailSending is set. The first missing address adds one row and
            ' ends the outer loop.
            If (mailRules.MustCCCheck) Then
                For Each mustCCEmail As String In mailRules.MustCCEmails
                    mustCcExist = False
                    For Each dr As DataRow In dtMail.Rows
                        If (dr(StringLookup.GetString(3986)) = StringLookup.GetString(4034) AndAlso mustCCEmail = dr(StringLookup.GetString(3998)).ToString.ToLower) Then
                            mustCcExist = True
                            Exit For
                        End If
                    Next
                    If ((mailRules.MustCCOnlyOuter And mixMailSending) Or Not mailRules.MustCCOnlyOuter) AndAlso Not mustCcExist Then
                        dtError.Rows.Add(StringLookup.GetString(5856), String.Format(StringLookup.GetString(5944), mustCCEmail))
                        Exit For
                    End If
                Next
            End If

            Dim recipientsBody As String
            ' recipientsBody is at most the first 200 characters of the body, and headerBody is at
            ' most the first 100. Example: a 350-character body gives 200 and 100; a 60-character
            ' body gives 60 for both.
            If (outputBody.Length > 200) Then
                recipientsBody = outputBody.Substring(0, 200)
            Else
                recipientsBody = outputBody
            End If
            Dim headerBody As String = recipientsBody
            If (headerBody.Length > 100) Then
                headerBody = headerBody.Substring(0, 100)
            End If

            ' greetingCheck and titleCheck start True only when both the inner and outer checks of
            ' their kind are off. Otherwise a later keyword hit must set them, or a "missing" row
            ' is added near the end.
            Dim greetingCheck As Boolean
            Dim titleCheck As Boolean

            If (mailRules.InnerGreetingsCheck = False And mailRules.OuterGreetingsCheck = False) Then
                greetingCheck = True
            End If
            If (mailRules.InnerTitlesCheck = False And mailRules.OuterTitlesCheck = False) Then
                titleCheck = True
            End If

            ' headerBody is cut just before the first inner greeting found in it. The title checks
            ' and the multiple-To count below then see only the text ahead of that greeting.
            ' Example: a greeting at index 40 leaves characters 0 to 39.
            If (mailRules.InnerGreetingsCheck) Then
                For Each checkKeyword As String In mailRules.InnerGreetings
                    If (headerBody.IndexOf(checkKeyword, 0, StringComparison.CurrentCultureIgnoreCase) >= 0 AndAlso headerBody.IndexOf(checkKeyword, 0, StringComparison.CurrentCultureIgnoreCase) < 100) Then
                        headerBody = headerBody.Substring(0, headerBody.IndexOf(checkKeyword, 0, StringComparison.CurrentCultureIgnoreCase))
                        Exit For
                    End If
                Next
            End If

            ' This works on the headerBody that may already be shortened above, so it can cut it
            ' further but never lengthen it.
            If (mailRules.OuterGreetingsCheck) Then
                For Each checkKeyword As String In mailRules.OuterGreetings
                    If (headerBody.IndexOf(checkKeyword, 0, StringComparison.CurrentCultureIgnoreCase) >= 0 AndAlso headerBody.IndexOf(checkKeyword, 0, StringComparison.CurrentCultureIgnoreCase) < headerBody.Length) Then
                        headerBody = headerBody.Substring(0, headerBody.IndexOf(checkKeyword, 0, StringComparison.CurrentCultureIgnoreCase))
                        Exit For
                    End If
                Next
            End If

            If (mailRules.SecretCheck) Then
                ' With more than one entry in emails, one row lists them all joined by 6046. The
                ' secret keyword scan then looks in recipientsBody and in the subject through
                ' member 6052, both ignoring case. A hit adds a row only when mixMailSending is
                ' set, so hits without it add nothing and the scan goes on.
                If (emails.Count > 1) Then
                    dtError.Rows.Add(StringLookup.GetString(5280), String.Format(StringLookup.GetString(5994) + String.Join(StringLookup.GetString(6046), emails.ToArray)))
                End If
                For Each checkKeyword As String In mailRules.SecretKeywords
                    If (recipientsBody.IndexOf(checkKeyword, 0, StringComparison.CurrentCultureIgnoreCase) >= 0 Or CallByName(CallByName(item, StringLookup.GetString(5460), CallType.Get), StringLookup.GetString(6052), CallType.Get, checkKeyword, 0, StringComparison.CurrentCultureIgnoreCase) >= 0) Then
                        If (mixMailSending) Then
                            If (attachmentTargetSize = 0) Then
                                dtError.Rows.Add(StringLookup.GetString(5856), String.Format(StringLookup.GetString(6070), checkKeyword))
                            Else
                                dtError.Rows.Add(StringLookup.GetString(5856), String.Format(StringLookup.GetString(6170), checkKeyword))
                            End If
                            replaceList.Add(New KeywordReplace(checkKeyword, String.Format(replaceStr, checkKeyword)))
                            Exit For
                        End If
                    End If
                Next
            End If
            ' An item with no recipients at all adds a row.
            If (totalNum = 0) Then
                dtError.Rows.Add(StringLookup.GetString(5856), StringLookup.GetString(6284))
            End If

            If (mailRules.InnerGreetingsCheck) Then
                ' A hit anywhere in the 200-character recipientsBody marks greetings as present.
                ' Only when mixMailSending is set does the first hit also add a row and a
                ' replacement and end the loop.
                For Each checkKeyword As String In mailRules.InnerGreetings
                    If (recipientsBody.IndexOf(checkKeyword, 0, StringComparison.CurrentCultureIgnoreCase) >= 0) Then
                        greetingCheck = True
                        If (mixMailSending) Then
                            dtError.Rows.Add(StringLookup.GetString(5280), String.Format(StringLookup.GetString(6322), checkKeyword))
                            replaceList.Add(New KeywordReplace(checkKeyword, String.Format(originalReplaceRegEx, checkKeyword)))
                            Exit For
                        End If
                    End If
                Next
            End If

            If (mailRules.InnerTitlesCheck) Then
                ' Inner titles are searched in the shortened headerBody. A hit sets titleCheck,
                ' and it adds a row only when mixMailSending is set.
                For Each checkKeyword As String In mailRules.InnerTitles
                    If (headerBody.IndexOf(checkKeyword, 0, StringComparison.CurrentCultureIgnoreCase) >= 0) Then
                        titleCheck = True
                        If (mixMailSending) Then
                            dtError.Rows.Add(StringLookup.GetString(5280), String.Format(StringLookup.GetString(6402), checkKeyword))
                            replaceList.Add(New KeywordReplace(checkKeyword, String.Format(originalReplaceRegEx, checkKeyword)))
                            Exit For
                        End If
                    End If
                Next
            End If

            If (mailRules.OuterGreetingsCheck) Then
                ' This is the reverse of the inner greeting rule. An outer greeting adds a row and
                ' a replacement only when mixMailSending is False.
                For Each checkKeyword As String In mailRules.OuterGreetings
                    If (recipientsBody.IndexOf(checkKeyword, 0, StringComparison.CurrentCultureIgnoreCase) >= 0) Then
                        greetingCheck = True
                        If (mixMailSending = False) Then
                            dtError.Rows.Add(StringLookup.GetString(5856), String.Format(StringLookup.GetString(6480), checkKeyword))
                            replaceList.Add(New KeywordReplace(checkKeyword, String.Format(replaceStr, checkKeyword)))
                            Exit For
                        End If
                    End If
                Next
            End If

            If (mailRules.OuterTitlesCheck) Then
                ' The first outer title hit always ends the loop. It adds a row and a replacement
                ' only when mixMailSending is False.
                For Each checkKeyword As String In mailRules.OuterTitles
                    If (headerBody.IndexOf(checkKeyword, 0, StringComparison.CurrentCultureIgnoreCase) >= 0) Then
                        titleCheck = True
                        If (mixMailSending) Then
                            Exit For
                        Else
                            dtError.Rows.Add(StringLookup.GetString(5856), String.Format(StringLookup.GetString(6560), checkKeyword))
                            replaceList.Add(New KeywordReplace(checkKeyword, String.Format(replaceStr, checkKeyword)))
                            Exit For
                        End If
                    End If
                Next
            End If

            If (hasEmptyAddress) Then
                dtError.Rows.Add(StringLookup.GetString(5856), StringLookup.GetString(6638))
            End If

            ' These tests run after every greeting and title scan, so the flags hold their final
            ' values here. The multiple-To block below can still set greetingCheck, but only after
            ' this test has run.
            If ((mailRules.OuterGreetingsCheck Or mailRules.InnerGreetingsCheck) And greetingCheck = False) Then
                dtError.Rows.Add(StringLookup.GetString(5856), StringLookup.GetString(6752))
            End If

            If ((mailRules.OuterTitlesCheck Or mailRules.InnerTitlesCheck) And titleCheck = False) Then
                dtError.Rows.Add(StringLookup.GetString(5856), StringLookup.GetString(6824))
            End If

            ' The recipient-count thresholds apply only when mixMailSending is set. 20 or more
            ' recipients give a 5280-level row, and 10 to 19 give a 5856-level row. Example: 15
            ' recipients give the second row.
            If (mixMailSending) Then
                If (totalNum >= 20) Then
                    dtError.Rows.Add(StringLookup.GetString(5280), StringLookup.GetString(6902))
                ElseIf (totalNum >= 10) Then
                    dtError.Rows.Add(StringLookup.GetString(5856), StringLookup.GetString(7018))
                End If
            End If

            '宛先確認
            If (mailRules.MultipleToCheck) Then
                ' If any multiple-To keyword appears in headerBody, titleCount becomes 999, so the
                ' comparison below fails unless totalNum is above 999. Otherwise every occurrence
                ' of each enabled title keyword is counted, and overlapping ones count too because
                ' pos moves on by 1. Example: one keyword found twice with totalNum 3 gives
                ' titleCount 2, which is below 3, so the 7208 row is added with 3 and 2.
                Dim titleCount As Integer = 0
                For Each checkKeyword As String In mailRules.MultipleToKeywords
                    If (headerBody.IndexOf(checkKeyword, 0, StringComparison.CurrentCultureIgnoreCase) >= 0) Then
                        titleCount = 999
                        greetingCheck = True
                        Exit For
                    End If
                Next
                If (titleCount = 0) Then
                    ' pos starts again at 0 for each keyword in both title lists.
                    ' Title keywords must be non-empty: an empty one matches at every position,
                    ' and once pos passes the end, IndexOf throws into the outer handler.
                    Dim pos As Integer = 0
                    If (mailRules.OuterTitlesCheck) Then
                        For Each checkKey As String In mailRules.OuterTitles
                            pos = 0
                            While headerBody.IndexOf(checkKey, pos, StringComparison.CurrentCultureIgnoreCase) >= 0
                                titleCount += 1
                                pos = headerBody.IndexOf(checkKey, pos, StringComparison.CurrentCultureIgnoreCase) + 1
                            End While
                        Next
                    End If
                    If (mailRules.InnerTitlesCheck) Then
                        For Each checkKey As String In mailRules.InnerTitles
                            pos = 0
                            While headerBody.IndexOf(checkKey, pos, StringComparison.CurrentCultureIgnoreCase) >= 0
                                titleCount += 1
                                pos = headerBody.IndexOf(checkKey, pos, StringComparison.CurrentCultureIgnoreCase) + 1
                            End While
                        Next
                    End If
                End If
                ' A count of 0 uses a message carrying only totalNum. A partial count uses a
                ' message carrying both numbers.
                If ((mailRules.OuterTitlesCheck Or mailRules.InnerTitlesCheck) And titleCount < totalNum) Then
                    If (titleCount = 0) Then
                        dtError.Rows.Add(StringLookup.GetString(5856), String.Format(StringLookup.GetString(7102), totalNum))
                    Else
                        dtError.Rows.Add(StringLookup.GetString(5856), String.Format(StringLookup.GetString(7208), totalNum, titleCount))
                    End If
                End If
            End If

            '設定：添付ファイルを必ず圧縮する場合
            Dim necessaryAttachmentExist As Boolean
            If (mailRules.NeedZip) Then

                ' For each attachment with a size above 0, a non-archive whose name is not in
                ' ExcludeExts adds a row and sets necessaryAttachmentExist. That flag later
                ' decides whether the compress controls are shown and whether the zip prompt
                ' appears after OK. An archive that IsZip rejects adds the same generic row each
                ' time.
                For checkedAttachmentIndex As Integer = 1 To CInt(CallByName(CallByName(item, StringLookup.GetString(5228), CallType.Get), StringLookup.GetString(5254), CallType.Get))
                    If CallByName(CallByName(item, StringLookup.GetString(5228), CallType.Get, checkedAttachmentIndex), StringLookup.GetString(5268), CallType.Get) > 0 Then
                        If IsArchive(CStr(CallByName(CallByName(item, StringLookup.GetString(5228), CallType.Get, checkedAttachmentIndex), StringLookup.GetString(5586), CallType.Get))) = False Then
                            If IsExcluded(CStr(CallByName(CallByName(item, StringLookup.GetString(5228), CallType.Get, checkedAttachmentIndex), StringLookup.GetString(5586), CallType.Get)), mailRules.ExcludeExts) = False Then
                                If CallByName(CallByName(item, StringLookup.GetString(5228), CallType.Get, checkedAttachmentIndex), StringLookup.GetString(5268), CallType.Get) > 0 Then
                                    dtError.Rows.Add(StringLookup.GetString(5856), String.Format(StringLookup.GetString(7298), CallByName(CallByName(item, StringLookup.GetString(5228), CallType.Get, checkedAttachmentIndex), StringLookup.GetString(5586), CallType.Get)))
                                    necessaryAttachmentExist = True
                                End If
                            End If
                        Else
                            If IsZip(CStr(CallByName(CallByName(item, StringLookup.GetString(5228), CallType.Get, checkedAttachmentIndex), StringLookup.GetString(5586), CallType.Get))) = False Then
                                dtError.Rows.Add(StringLookup.GetString(5856), StringLookup.GetString(7394))
                            End If
                        End If
                    End If
                Next

            End If

            'カスタマイズテキスト対応処理
            If (mailRules.CustomizeCheck) Then
                ' Each rule is tested against the subject and body, which gives a 5280-level row.
                ' It is also tested separately for its lowercased word being in emails, which
                ' gives a 5856-level row, so one rule can add two rows. The loop stops once
                ' dtError holds more than 10 rows counted from every earlier check, so with 11 or
                ' more earlier rows only the first rule is tested.
                For Each customizeRule As Keyword In mailRules.CustomizeKeywords
                    'キーワードが題名又は本文にあればエラーにする
                    If (CallByName(item, StringLookup.GetString(5460), CallType.Get).ToString.Contains(customizeRule.Word) OrElse (outputBody.Contains(customizeRule.Word))) Then
                        replaceList.Add(New KeywordReplace(customizeRule.Word, String.Format(replaceStr, customizeRule.Word)))
                        dtError.Rows.Add(StringLookup.GetString(5280), String.Format(customizeRule.Message, customizeRule.Word))
                    End If
                    If (emails.Contains(customizeRule.Word.ToLower)) Then
                        replaceList.Add(New KeywordReplace(customizeRule.Word, String.Format(replaceStr, customizeRule.Word)))
                        dtError.Rows.Add(StringLookup.GetString(5856), String.Format(customizeRule.Message, customizeRule.Word))
                    End If
                    If (dtError.Rows.Count > 10) Then
                        Exit For
                    End If
                Next
            End If

            '題名が空かどうか
            If (CallByName(CallByName(item, StringLookup.GetString(5460), CallType.Get), StringLookup.GetString(7522), CallType.Get) = 0) Then
                dtError.Rows.Add(StringLookup.GetString(5856), String.Format(StringLookup.GetString(7538), CallByName(item, StringLookup.GetString(5460), CallType.Get)))
            ElseIf CallByName(CallByName(item, StringLookup.GetString(5460), CallType.Get), StringLookup.GetString(7522), CallType.Get) < 3 Then
                dtError.Rows.Add(StringLookup.GetString(5856), String.Format(StringLookup.GetString(7568), CallByName(item, StringLookup.GetString(5460), CallType.Get)))
            End If

            If (mailRules.OuterTitlesCheck Or mailRules.InnerTitlesCheck) Then
                ' With any title check on, a body that starts with one of the prefixes 7598, 7604,
                ' 7718 or 7726, after leading whitespace and ignoring case, adds the 7610 row.
                If ((recipientsBody.TrimStart.StartsWith(StringLookup.GetString(7598), True, System.Globalization.CultureInfo.CurrentCulture) = True) Or (recipientsBody.TrimStart.StartsWith(StringLookup.GetString(7604), True, System.Globalization.CultureInfo.CurrentCulture) = True)) Then
                    dtError.Rows.Add(StringLookup.GetString(5856), StringLookup.GetString(7610))
                End If
                If ((recipientsBody.TrimStart.StartsWith(StringLookup.GetString(7718), True, System.Globalization.CultureInfo.CurrentCulture) = True) Or (recipientsBody.TrimStart.StartsWith(StringLookup.GetString(7726), True, System.Globalization.CultureInfo.CurrentCulture) = True)) Then
                    dtError.Rows.Add(StringLookup.GetString(5856), StringLookup.GetString(7610))
                End If
            End If

            ' Only the first regex match in the body and the first in the subject are tested. The
            ' characters from 7876 and 7882 are removed, and the rest is passed to
            ' Validator.ValidateMyNumber. A valid result adds a row and a replacement. Any
            ' exception here is swallowed, so the dialog still appears.
            Try
                Dim pattern As New Regex(StringLookup.GetString(7734))
                Dim result As Match = pattern.Match(outputBody)
                If result.Success Then
                    If Validator.ValidateMyNumber(result.Value.Replace(StringLookup.GetString(7876), "").Replace(StringLookup.GetString(7882), "")) Then
                        dtError.Rows.Add(StringLookup.GetString(5856), String.Format(StringLookup.GetString(7888), result.Value))
                        replaceList.Add(New KeywordReplace(result.Value, String.Format(replaceStr, result.Value)))
                    End If
                End If
                result = pattern.Match(CStr(CallByName(item, StringLookup.GetString(5460), CallType.Get)))
                If result.Success Then
                    If Validator.ValidateMyNumber(result.Value.Replace(StringLookup.GetString(7876), "").Replace(StringLookup.GetString(7882), "")) Then
                        dtError.Rows.Add(StringLookup.GetString(5856), String.Format(StringLookup.GetString(7944), result.Value))
                        replaceList.Add(New KeywordReplace(result.Value, String.Format(replaceStr, result.Value)))
                    End If
                End If

            Catch ex As Exception

            End Try

            'メールの検査結果をフォームに表示
            dtMail.DefaultView.Sort = StringLookup.GetString(4860)
            ' The grid order comes from the view's sort on column 4860, and the rows stored in
            ' dtMail keep their insertion order.
            Dim frmResult As New FormMailCheckResult
            '確認チェックボックスを表示するか否か
            If Not mailRules.CheckShowConfirmCheckBox Then
                frmResult.DataGridViewEmails.Columns(StringLookup.GetString(8000)).Visible = False
            End If
            ' The form's HasOuter takes innerSending.
            frmResult.HasOuter = innerSending
            ' myNum is read from the registry value named by 3406, with an empty default.
            ' elapsedDays counts whole days since DataFolder was created. During the first 30 days
            ' nothing in this block changes.
            Dim myNum As String = CStr(ReadRegistryValue(StringLookup.GetString(3406), ""))
            Dim countFlag As Boolean = False
            Dim licenseChecker As LicenseValidator = New LicenseValidator
            Dim elapsedDays As Integer = CInt(DateDiff(DateInterval.Day, Directory.GetCreationTime(DataFolder), Date.Today))

            ' After 30 days, countFlag is set when no stored value exists. It is also set when the
            ' current time formatted by 8038 contains 8046 and IsCodeValid rejects the parsed
            ' number. A value that does not parse leaves myNumInt at 0, and 0 is what gets
            ' checked.
            If (elapsedDays > 30) Then
                If myNum Is Nothing OrElse "".Equals(myNum) Then
                    countFlag = True
                Else
                    Dim myNumInt As Long
                    Try
                        Long.TryParse(myNum.Replace(StringLookup.GetString(8026), ""), myNumInt)
                    Catch ex As Exception
                    End Try

                    If (Date.Now.ToString(StringLookup.GetString(8038)).IndexOf(StringLookup.GetString(8046)) >= 0) AndAlso licenseChecker.IsCodeValid(myNumInt) = False Then
                        countFlag = True
                    End If
                End If
            End If

            ' serial is the last stored code, or 0 when none is stored. Past 60 days, every
            ' 5856-level row is removed, a notice row is added, and the compress, split, delay and
            ' report controls are hidden or disabled. From 31 to 60 days only the notice row is
            ' added.
            If countFlag Then
                Dim serial As Long
                Dim storedCodes As Long() = licenseChecker.GetStoredCodes()
                If (storedCodes IsNot Nothing AndAlso storedCodes.Length > 0) Then
                    serial = storedCodes(storedCodes.Length - 1)
                End If
                frmResult.Serial = serial
                If (elapsedDays > 60) Then
                    ' The loop walks backwards because Delete on a newly added row removes it at
                    ' once, which shifts the later indexes.
                    For j As Integer = dtError.Rows.Count - 1 To 0 Step -1
                        If dtError.Rows(j)(StringLookup.GetString(3986)).Equals(StringLookup.GetString(5856)) Then
                            dtError.Rows(j).Delete()
                        End If
                    Next
                    dtError.Rows.Add(StringLookup.GetString(8052), StringLookup.GetString(8058) + String.Format(StringLookup.GetString(8210), serial, StringLookup.GetString(1134)) + StringLookup.GetString(8332))
                    frmResult.ButtonCompress.Visible = False
                    frmResult.ButtonSendSplit.Visible = False
                    frmResult.NumericUpDownDeferredDeliveryTime.Value = 0
                    frmResult.NumericUpDownDeferredDeliveryTime.Enabled = False
                    frmResult.LinkLabelReport.Visible = False
                ElseIf (elapsedDays > 30) Then
                    dtError.Rows.Add(StringLookup.GetString(8052), StringLookup.GetString(8456) + String.Format(StringLookup.GetString(8210), serial, StringLookup.GetString(1134)) + StringLookup.GetString(8332))
                End If
            End If
            licenseChecker = Nothing

            ' The tables are bound only after every check and notice row has been added.
            frmResult.DataGridViewEmails.DataSource = dtMail
            frmResult.DataGridViewError.DataSource = dtError

            ' The compress controls and the password-mail box are hidden unless attachments exist,
            ' their total is above 0, and NeedZip found an uncompressed one. Otherwise the box is
            ' ticked when registry value 8602 (default 8642) equals 8046 and the box is visible.
            ' That value is written back from the box after OK, so the choice carries over to the
            ' next checked send.
            If (CallByName(CallByName(item, StringLookup.GetString(5228), CallType.Get), StringLookup.GetString(5254), CallType.Get) = 0 Or (attachmentTargetSize = 0) Or Not necessaryAttachmentExist) Then
                frmResult.LabelCompress.Visible = False
                frmResult.TextBoxZipFileName.Visible = False
                frmResult.TextBoxPassword.Visible = False
                frmResult.ButtonCompress.Visible = False
                frmResult.CheckBoxCreatePasswordEmail.Visible = False
                frmResult.CheckBoxCreatePasswordEmail.Checked = False
            ElseIf ReadRegistryValue(StringLookup.GetString(8602), StringLookup.GetString(8642)).ToString() = StringLookup.GetString(8046) And frmResult.CheckBoxCreatePasswordEmail.Visible Then
                frmResult.CheckBoxCreatePasswordEmail.Checked = True
            Else
                frmResult.CheckBoxCreatePasswordEmail.Checked = False
            End If

            frmResult.Password = mailRules.DefaultPassword
            frmResult._item = item
            ' DeferredDeliveryTimeOuter is used when innerSending is set, and the Inner setting
            ' otherwise. The Password setting below overrides both when the item has a user
            ' property named by 8648, the same name the password mail is tagged with when it is
            ' built.
            If (innerSending) Then
                frmResult.NumericUpDownDeferredDeliveryTime.Value = mailRules.DeferredDeliveryTimeOuter
            Else
                frmResult.NumericUpDownDeferredDeliveryTime.Value = mailRules.DeferredDeliveryTimeInner
            End If
            If (CallByName(CallByName(item, StringLookup.GetString(4692), CallType.Get), StringLookup.GetString(5254), CallType.Get) > 0 And CallByName(CallByName(item, StringLookup.GetString(4692), CallType.Get), StringLookup.GetString(4724), CallType.Get, StringLookup.GetString(8648)) IsNot Nothing) Then
                frmResult.NumericUpDownDeferredDeliveryTime.Value = mailRules.DeferredDeliveryTimePassword
            End If

            ' An item whose member 8736 already holds a date other than the sentinel literal gets
            ' a notice row. After OK the delay is applied only while that member still equals the
            ' literal, so an existing value is kept.
            If CallByName(item, StringLookup.GetString(8736), CallType.Get) IsNot Nothing AndAlso CallByName(item, StringLookup.GetString(8736), CallType.Get) <> #1/1/4501# Then
                dtError.Rows.Add(StringLookup.GetString(8052), StringLookup.GetString(8780))
            End If

            ' IIf turns each zero count into an empty string for the window title.
            frmResult.Text = String.Format(StringLookup.GetString(8912), IIf(totalNum = 0, "", totalNum), IIf(outerNum = 0, "", outerNum), IIf(innerNum = 0, "", innerNum))
            frmResult.subject = CallByName(item, StringLookup.GetString(5460), CallType.Get).ToString
            frmResult.outputBody = outputBody
            frmResult.replaceList = replaceList
            ' ShowDialog blocks until the form closes. Its result picks the OK, split or cancel
            ' branch below.
            Dim dlgResult As DialogResult = frmResult.ShowDialog()

            'OKボタンを押した場合（一括）
            If dlgResult = DialogResult.OK Then
                ' Sizes are summed again from the item after the dialog, apart from the earlier
                ' total, which stays 0 when AttachmentCheck is off.
                attachmentTargetSize = 0
                Dim maxSize As Double = 0
                For i As Integer = 1 To CInt(CallByName(CallByName(item, StringLookup.GetString(5228), CallType.Get), StringLookup.GetString(5254), CallType.Get))
                    attachmentTargetSize += CallByName(CallByName(item, StringLookup.GetString(5228), CallType.Get, i), StringLookup.GetString(5268), CallType.Get)
                Next
                Double.TryParse(mailRules.MaxAttachmentSize, maxSize)
                ' The setting is in megabytes and is multiplied out to compare with the summed
                ' sizes. Example: 10 gives 10 * 1024 * 1024 = 10485760. A setting that is 0 or not
                ' numeric disables the limit. The prompt appears only when both earlier conditions
                ' hold, and answering No sets cancel and returns.
                If maxSize > 0 _
                    And attachmentTargetSize > maxSize * 1024 * 1024 _
                    AndAlso MessageBox.Show(String.Format(StringLookup.GetString(8988), mailRules.MaxAttachmentSize.ToString()), StringLookup.GetString(9064), MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
                    cancel = True
                    Return
                End If
                ' This second prompt appears when NeedZip flagged an attachment, innerSending is
                ' set and no zip name was entered. Its message is also formatted with
                ' MaxAttachmentSize, and No sets cancel and returns.
                If necessaryAttachmentExist _
                    And innerSending _
                    And frmResult.TextBoxZipFileName.Text = "" _
                    AndAlso MessageBox.Show(String.Format(StringLookup.GetString(9078), mailRules.MaxAttachmentSize.ToString()), StringLookup.GetString(9064), MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
                    cancel = True
                    Return
                End If

                ' _isShowingPasswordMail is True only while Display runs below and False otherwise from
                ' here on.
                _isShowingPasswordMail = False

                ' The password mail is built only when the form reports CreatePasswordEmail and a
                ' password was typed. A new item is added to the Inbox items, and each recipient
                ' is copied with its member 9142 and its type. The subject and body are then
                ' filled by ReplaceTokens from a Hashtable of recipient data plus the password
                ' under key 9160.
                If frmResult.CreatePasswordEmail And (frmResult.TextBoxPassword.Text <> "") Then
                    Dim objNS As OL.NameSpace = Nothing
                    Dim folder As OL.MAPIFolder = Nothing
                    Dim folders As OL.Items = Nothing
                    Dim newItem As OL.MailItem = Nothing
                    Dim passwordMailItem As OL.MailItem = Nothing

                    Try
                        objNS = _outlookApplication.GetNamespace(StringLookup.GetString(2666))
                        folder = objNS.GetDefaultFolder(OLE.OlDefaultFolders.olFolderInbox)
                        folders = folder.Items
                        newItem = folders.Add(OLE.OlItemType.olMailItem)

                        For Each recipient As Object In CallByName(item, StringLookup.GetString(5042), CallType.Get)
                            newItem.Recipients.Add(CStr(CallByName(recipient, StringLookup.GetString(9142), CallType.Get))).Type = CInt(CallByName(recipient, StringLookup.GetString(3986), CallType.Get))
                        Next

                        Dim allAddress As New Hashtable
                        AddRecipientData(newItem, allAddress)
                        allAddress.Add(StringLookup.GetString(9160), frmResult.Password)
                        ' This user property is what the deferred-time code above looks for, so a
                        ' checked send of this item uses DeferredDeliveryTimePassword.
                        newItem.UserProperties.Add(StringLookup.GetString(8648), OLE.OlUserPropertyType.olText, StringLookup.GetString(8046))
                        newItem.BodyFormat = OLE.OlBodyFormat.olFormatPlain
                        newItem.Recipients.ResolveAll()
                        newItem.Subject = StringLookup.GetString(9180) & ReplaceTokens(CStr(CallByName(item, StringLookup.GetString(5460), CallType.Get)), allAddress)
                        newItem.Body = ReplaceTokens(mailRules.PasswordMailBody, allAddress)

                        ' Short fixed sleeps separate the Move, Save and Display calls. Move
                        ' returns the moved item, and that returned item is the one saved, shown
                        ' and given _currentAccount.
                        Threading.Thread.Sleep(100)

                        passwordMailItem = newItem.Move(folder)
                        Threading.Thread.Sleep(200)
                        passwordMailItem.Save()
                        Threading.Thread.Sleep(100)
                        _isShowingPasswordMail = True

                        passwordMailItem.Display(False)
                        _isShowingPasswordMail = False

                        ' An exception in this block is only shown; cancel is not changed, so the
                        ' original mail still goes out.
                        passwordMailItem.SendUsingAccount = _currentAccount

                    Catch ex As Exception
                        MessageBox.Show((StringLookup.GetString(9192) & ex.Message & StringLookup.GetString(3928) & ex.StackTrace))
                    Finally

                        ' The Finally block releases every wrapper created in this block, in
                        ' reverse order of creation. It skips any that was never assigned because
                        ' an earlier step threw.
                        If (Not IsNothing(passwordMailItem)) Then
                            passwordMailItem.Dispose()
                        End If

                        If (Not IsNothing(newItem)) Then
                            newItem.Dispose()
                        End If

                        If (Not IsNothing(folders)) Then
                            folders.Dispose()
                        End If

                        If (Not IsNothing(folder)) Then
                            folder.Dispose()
                        End If

                        If (Not IsNothing(objNS)) Then
                            objNS.Dispose()
                        End If

                    End Try
                End If

                ' The checkbox state is stored even when no password mail was built.
                WriteRegistryValue(StringLookup.GetString(8602), IIf(frmResult.CheckBoxCreatePasswordEmail.Checked, StringLookup.GetString(8046), StringLookup.GetString(8642)))
                If (CallByName(item, StringLookup.GetString(8736), CallType.Get) = #1/1/4501#) Then
                    Dim delayDeliverTime As Double = 0
                    ' The control value is converted to text for TryParse, and a delay under 1
                    ' minute leaves delivery untouched. Example: 5 sets member 8736 to the current
                    ' time plus 5 minutes.
                    Double.TryParse(frmResult.NumericUpDownDeferredDeliveryTime.Value, delayDeliverTime)
                    If (delayDeliverTime >= 1) Then
                        CallByName(item, StringLookup.GetString(8736), CallType.Let, Date.Now.AddMinutes(delayDeliverTime))
                    End If
                End If

            ElseIf dlgResult = DialogResult.Yes Then
                frmResult.Close()
                ' The result form is closed before DialogSplitMail is built for the same item.
                Dim frm As New DialogSplitMail(CType(item, OL.MailItem))

                Dim dv As DataView = New DataView(dtMail)
                ' ToTable(True, ...) keeps only distinct rows over the nine listed columns and
                ' drops the type column 3986 and 4860. Two recipients that agree on every listed
                ' column therefore become one row.
                Dim splitTable As DataTable = dv.ToTable(True, StringLookup.GetString(4848), StringLookup.GetString(3998), StringLookup.GetString(4012), StringLookup.GetString(4872), StringLookup.GetString(4902), StringLookup.GetString(4944), StringLookup.GetString(4988), StringLookup.GetString(5006), StringLookup.GetString(5030))
                splitTable.Columns.Add(StringLookup.GetString(4860)).SetOrdinal(0)
                splitTable.Columns.Add(StringLookup.GetString(9308)).SetOrdinal(1)
                For i As Integer = 0 To splitTable.Rows.Count - 1
                    ' The rows are renumbered from 1 in the new 4860 column, and every row starts
                    ' with False in 9308.
                    splitTable.Rows(i)(StringLookup.GetString(4860)) = i + 1
                    splitTable.Rows(i)(StringLookup.GetString(9308)) = False
                Next
                ' These SetOrdinal calls fix the position of every column. The two added columns
                ' were already placed at 0 and 1.
                splitTable.Columns(StringLookup.GetString(4860)).SetOrdinal(0)
                splitTable.Columns(StringLookup.GetString(9308)).SetOrdinal(1)
                splitTable.Columns(StringLookup.GetString(4848)).SetOrdinal(2)
                splitTable.Columns(StringLookup.GetString(3998)).SetOrdinal(3)
                splitTable.Columns(StringLookup.GetString(4012)).SetOrdinal(4)
                splitTable.Columns(StringLookup.GetString(4872)).SetOrdinal(5)
                splitTable.Columns(StringLookup.GetString(4902)).SetOrdinal(6)
                splitTable.Columns(StringLookup.GetString(4944)).SetOrdinal(7)
                splitTable.Columns(StringLookup.GetString(4988)).SetOrdinal(8)
                splitTable.Columns(StringLookup.GetString(5006)).SetOrdinal(9)
                splitTable.Columns(StringLookup.GetString(5030)).SetOrdinal(10)
                frm.DataGridViewEmails.DataSource = splitTable
                frm.ShowDialog()
                splitTable.Dispose()
                If frm IsNot Nothing Then
                    frm.Dispose()
                End If
                ' cancel is set on this path whatever the split dialog returns, so this handler never
                ' releases the original item.
                cancel = True
            Else
                ' Dialog閉じる
                cancel = True
            End If

            ' This runs after the OK, split and closed paths and removes the entry named by 4736
            ' if it is present, the same entry that makes the top of this handler skip. The
            ' returns after a declined size or zip prompt skip this step and the disposals below.
            Dim toUserProperty As OL.UserProperty = CType(CallByName(CallByName(item, StringLookup.GetString(4692), CallType.Get), StringLookup.GetString(4724), CallType.Get, StringLookup.GetString(4736)), OL.UserProperty)
            If toUserProperty IsNot Nothing Then
                toUserProperty.Delete()
            End If

            If (dtError IsNot Nothing) Then
                dtError.Dispose()
            End If
            If (dtMail IsNot Nothing) Then
                dtMail.Dispose()
            End If
            If (frmResult IsNot Nothing) Then
                frmResult.Dispose()
            End If
            ' The shared settings form field is disposed at the end of every send that gets this
            ' far, even though this method does not create it.
            If (_mailCheckSettingsForm IsNot Nothing) Then
                _mailCheckSettingsForm.Dispose()
            End If

        Catch ex As Exception
            ' ShowMessage is given the exception first, before the Yes/No prompt below.
            ShowMessage(ex.Message, ex, True)

            ' On any error the user decides: Yes sets cancel to False, No sets it to True.
            If MessageBox.Show((StringLookup.GetString(9320) & ex.Message & StringLookup.GetString(3928) & ex.StackTrace), FriendlyName, MessageBoxButtons.YesNo,
                MessageBoxIcon.Error) = DialogResult.Yes Then
                cancel = False
            Else
                cancel = True
            End If

        End Try

    End Sub

End Class
