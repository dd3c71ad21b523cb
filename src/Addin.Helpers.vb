Imports OutlookNoMissAddin.Helper
Imports NetOffice
Imports Ionic.Zip
Imports NetOffice.Tools
Imports NetOffice.OutlookApi.Enums

Partial Public Class Addin

#Region "private method..."

    ''' <summary>
    ''' Adds one DataTable row per address and expands groups. A non-SMTP entry with members, and an
    ''' Exchange distribution list when Exchange checking is on, give rows for each member by
    ''' recursion. The counters, host set and flag are passed ByRef, so they accumulate across the
    ''' whole tree. Columns are 0 label, 1 name, 2 address, 3 rule result, 4 colour key, 5
    ''' details-found flag, 6 last name, 7 first name, 8 company, 9 department and 10 notes.
    ''' </summary>
    Private Sub AddAddressEntryRows(ByRef table As DataTable, entry As NetOffice.OutlookApi.AddressEntry, ByRef internalNumber As Integer, ByRef emailNumber As Integer,
                               ByRef allNumber As Integer, category As String, ByRef domains As HashSet(Of String), ByRef notExchangeServer As Boolean)
        If Not entry.Type.ToLower() = "smtp" Then

            ' Only an entry without members becomes a row here. A group's own name and address are
            ' never added, only its members.
            If entry.Members Is Nothing Then
                Dim row As DataRow = table.NewRow
                ' The category picks the label, the colour key and which counter rises, so 1, 2
                ' and 3 map to internal, Email and all. Any other value leaves columns 0 and 4
                ' empty and counts nothing.
                If category = 1 Then
                    row.Item(0) = "内部投稿数"
                    row.Item(4) = "iColor"
                    internalNumber += 1
                ElseIf category = 2 Then
                    row.Item(0) = "Email投稿数"
                    row.Item(4) = "eColor"
                    emailNumber += 1
                ElseIf category = 3 Then
                    row.Item(0) = "全部投稿数"
                    row.Item(4) = "aColor"
                    allNumber += 1
                End If

                ' Column 3 stays empty when neither rule check is on. Otherwise it starts as No
                ' and becomes yes on a matching domain or address.
                row.Item(3) = ""
                If (Globle.mailRules.DomainsCheck Or Globle.mailRules.EmailsCheck) Then
                    row.Item(3) = ConstHelper.isKey.No
                End If

                ' A failure reading the name or address is ignored and leaves those columns unset.
                Try
                    row.Item(1) = entry.Name
                    row.Item(2) = entry.Address
                Catch ex As Exception

                End Try

                If Globle.mailRules.DomainsCheck = True Then
                    For Each domain As String In Globle.mailRules.Domains
                        If row.Item(2).ToString.ToLower Like String.Format("*@{0}", domain) Then
                            row.Item(3) = ConstHelper.isKey.yes
                            Exit For
                        End If
                    Next
                End If

                ' The address list is consulted only when no domain matched. Unlike the domain
                ' loop it does not stop at the first match, which only sets yes again.
                If Globle.mailRules.EmailsCheck = True Then
                    If row.Item(3) <> ConstHelper.isKey.yes Then
                        For Each email As String In Globle.mailRules.Emails
                            If (row.Item(2).ToLower.Equals(email)) Then
                                row.Item(3) = ConstHelper.isKey.yes
                            End If
                        Next
                    End If
                End If
                If row.Item(3) = ConstHelper.isKey.No AndAlso entry.Address <> "" Then
                    ' A directory address is not in mail form and has no host to add.
                    Try
                        Dim host As String = New System.Net.Mail.MailAddress(entry.Address).Host
                        If Not host Is Nothing AndAlso Not domains.Contains(host.ToLower()) Then
                            domains.Add(host.ToLower())
                        End If
                    Catch ex As Exception

                    End Try
                End If
                ' Column 5 becomes True only when contact details were copied into columns 6 to
                ' 10.
                row.Item(5) = False
                Try
                    Dim contact As NetOffice.OutlookApi.ContactItem = Nothing

                    Try
                        If Not entry Is Nothing Then
                            contact = entry.GetContact()
                        End If
                    Catch ex As Exception
                        ' If GetContact throws, the address is cleared, which lets the LDAP check
                        ' below mark the row as not found.
                        row.Item(2) = ""
                    End Try

                    If Not contact Is Nothing Then
                        row.Item(8) = contact.CompanyName
                        row.Item(9) = contact.Department
                        row.Item(6) = contact.LastName
                        row.Item(7) = contact.FirstName
                        row.Item(5) = True
                        row.Item(10) = contact.Body
                    Else
                        ' Having no contact sets the shared flag True. Only the Exchange branch
                        ' sets it back to False, so the final value depends on the order in which
                        ' entries are visited.
                        notExchangeServer = True
                    End If
                    ' Autocomplete LDAP entries get a fixed label in the last-name column,
                    ' replacing any contact last name. They are marked not found when their
                    ' address is empty.
                    If entry.AddressEntryUserType = OlAddressEntryUserType.olLdapAddressEntry Then
                        row.Item(6) = "「オートコンプリート」"

                        If row.Item(2) = "" Then
                            row.Item(3) = "連絡先が見つかりません"
                        End If
                    End If
                Catch ex As Exception

                End Try
                ' Any failure in the contact block is swallowed, and the row is still added with
                ' whatever was filled.
                table.Rows.Add(row)

            Else
                For Each item As NetOffice.OutlookApi.AddressEntry In entry.Members
                    AddAddressEntryRows(table, item, internalNumber, emailNumber, allNumber, category, domains, notExchangeServer)
                Next
            End If


        ElseIf entry.Type.ToLower = "smtp" Then
            ' SMTP entries get the same label, counter and initial rule result as the branch
            ' above.
            Dim row As DataRow = table.NewRow
            If category = 1 Then
                row.Item(0) = "内部投稿数"
                row.Item(4) = "iColor"
                internalNumber += 1
            ElseIf category = 2 Then
                row.Item(0) = "Email投稿数"
                row.Item(4) = "eColor"
                emailNumber += 1
            ElseIf category = 3 Then
                row.Item(0) = "全部投稿数"
                row.Item(4) = "aColor"
                allNumber += 1
            End If
            row.Item(3) = ""
            If (Globle.mailRules.DomainsCheck Or Globle.mailRules.EmailsCheck) Then
                row.Item(3) = ConstHelper.isKey.No
            End If
            ' With Exchange checking on, the Exchange user's primary SMTP address replaces the
            ' entry address before the rule checks.
            If Globle.mailRules.CheckExchangeServerMailAddress Then
                Dim exchangeUser As NetOffice.OutlookApi.ExchangeUser = Nothing
                ' A Nothing user also fails here when Name is read, so it ends in the same
                ' deleted-user row.
                Try
                    exchangeUser = entry.GetExchangeUser()
                    row.Item(1) = exchangeUser.Name
                    row.Item(2) = exchangeUser.PrimarySmtpAddress
                Catch ex As Exception
                    row.Item(2) = "削除済みのユーザー"
                    row.Item(3) = "連絡先が見つかりません"
                    table.Rows.Add(row)
                    ' The deleted-user row is added and the method returns, so no rule check, host
                    ' collection or details follow for it.
                    Return
                End Try
                If Not exchangeUser Is Nothing Then
                    If Not exchangeUser.AddressEntryUserType = OlAddressEntryUserType.olExchangeDistributionListAddressEntry Then
                        row.Item(1) = exchangeUser.Name
                        row.Item(2) = exchangeUser.PrimarySmtpAddress
                        If Globle.mailRules.DomainsCheck = True Then
                            For Each domain As String In Globle.mailRules.Domains
                                If row.Item(2).ToLower Like String.Format("*@{0}", domain) Then
                                    row.Item(3) = ConstHelper.isKey.yes
                                    Exit For
                                End If
                            Next
                        End If

                        If Globle.mailRules.EmailsCheck = True Then
                            If row.Item(3) <> ConstHelper.isKey.yes Then
                                For Each email As String In Globle.mailRules.Emails
                                    If (row.Item(2).ToLower.Equals(email)) Then
                                        row.Item(3) = ConstHelper.isKey.yes
                                    End If
                                Next
                            End If
                        End If
                        ' Unlike the non-SMTP branch, the host comes from the primary SMTP
                        ' address.
                        If row.Item(3) = ConstHelper.isKey.No Then
                            Dim host As String = New System.Net.Mail.MailAddress(exchangeUser.PrimarySmtpAddress).Host
                            If Not host Is Nothing AndAlso Not domains.Contains(host.ToLower()) Then
                                domains.Add(host.ToLower())
                            End If
                        End If
                        ' Reading every detail without error sets the shared flag back to False.
                        row.Item(5) = False
                        Try
                            row.Item(8) = exchangeUser.CompanyName
                            row.Item(9) = exchangeUser.Department
                            row.Item(6) = exchangeUser.LastName
                            row.Item(7) = exchangeUser.FirstName
                            row.Item(5) = True
                            row.Item(10) = exchangeUser.Comments
                            notExchangeServer = False
                        Catch ex As Exception

                        End Try
                        table.Rows.Add(row)
                    Else
                        ' A list's rows are its members', each checked and counted on its own.
                        For Each item As NetOffice.OutlookApi.AddressEntry In entry.Members
                            AddAddressEntryRows(table, item, internalNumber, emailNumber, allNumber, category, domains, notExchangeServer)
                        Next
                    End If
                Else
                    notExchangeServer = True
                End If
            Else
                ' Without Exchange checking, the entry's own name and address are checked against
                ' the rules, but no host is collected and no contact details are read.
                row.Item(1) = entry.Name
                row.Item(2) = entry.Address
                If Globle.mailRules.DomainsCheck = True Then
                    For Each domain As String In Globle.mailRules.Domains
                        If row.Item(2).ToLower Like String.Format("*@{0}", domain) Then
                            row.Item(3) = ConstHelper.isKey.yes
                            Exit For
                        End If
                    Next
                End If

                If Globle.mailRules.EmailsCheck = True Then
                    If row.Item(3) <> ConstHelper.isKey.yes Then
                        For Each email As String In Globle.mailRules.Emails
                            If (row.Item(2).ToLower.Equals(email)) Then
                                row.Item(3) = ConstHelper.isKey.yes
                            End If
                        Next
                    End If
                End If
                row.Item(5) = False
                table.Rows.Add(row)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Releases the runtime wrapper of a COM object. The caller's variable is set to Nothing
    ''' whether or not the release throws.
    ''' </summary>
    Private Sub ReleaseComObject(ByRef comObject As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(comObject)
            comObject = Nothing
        Catch
            comObject = Nothing
        Finally
            ' A full garbage collection runs on every call, including after a failed release.
            System.GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' 替换文本中的{}
    ''' </summary>
    Private Function ReplaceTokens(ByVal text As String, ByVal tokens As Hashtable)

        ' Each key is wrapped in braces and replaced everywhere, so "Dear {name}" with name mapped
        ' to "Sato" gives "Dear Sato". Replacements run in Hashtable key order on the growing
        ' result, so a value holding another "{key}" may or may not be replaced in turn.
        Dim res As String = text

        For Each key As String In tokens.Keys

            res = res.Replace(String.Format("{{{0}}}", key), tokens(key))

        Next

        Return res

    End Function

    ''取得姓
    Private Function ExtractFamilyName(fullName As String)

        Try
            If Not fullName Is Nothing AndAlso Not fullName = "" Then
                ' Full-width spaces become spaces, and periods, commas and both kinds of
                ' parentheses are removed before splitting on spaces. For example, "Yamada, Taro"
                ' becomes "Yamada Taro" and splits into "Yamada" and "Taro". Repeated spaces yield
                ' empty parts.
                Dim list As String() = fullName.Trim.Replace("　", " ").Replace(".", "").Replace(",", "").Replace("(", "").Replace(")", "").Replace("（", "").Replace("）", "").Split(" ", "　", ".", ",")
                If list.Length > 0 Then
                    ' When Globle.isHankaku is true for the name, the first part is returned,
                    ' otherwise the last. The example above gives "Yamada" if true and "Taro" if
                    ' false.
                    If Globle.isHankaku(fullName) = True Then
                        Return list(0)
                    Else
                        Return list(list.Length - 1)
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
        ' Nothing, an empty name or any exception gives "".
        Return ""

    End Function

    ''' <summary>
    ''' Mirrors ExtractFamilyName with the choice reversed, picking the last part when
    ''' Globle.isHankaku is true and the first otherwise. GetCompanyname uses it for the starting To
    ''' or CC name.
    ''' </summary>
    Private Function ExtractGivenName(fullName As String)

        Try

            If Not fullName Is Nothing AndAlso Not fullName = "" Then
                ' Periods are removed before the split, which runs on spaces and commas, so
                ' "Yamada, Taro" again yields "Yamada" and "Taro".
                Dim list As String() = fullName.Trim.Replace("　", " ").Replace(".", "").Replace(",", "").Replace("(", "").Replace(")", "").Replace("（", "").Replace("）", "").Split(" "c, "　"c, ","c)
                If list.Length > 0 Then
                    If Globle.isHankaku(fullName) = True Then
                        Return list(list.Length - 1)
                    Else
                        Return list(0)
                    End If
                End If
            End If

        Catch ex As Exception

        End Try
        Return ""

    End Function

#End Region

End Class
