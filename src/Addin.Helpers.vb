Imports OutlookNoMissAddin.Helper
Imports NetOffice
Imports Ionic.Zip
Imports NetOffice.Tools
Imports NetOffice.OutlookApi.Enums

Partial Public Class Addin

#Region "private method..."

    Private Sub GetActionsData(ByRef Domains As DataTable, action As NetOffice.OutlookApi.AddressEntry, ByRef internalNumber As Integer, ByRef emailNumber As Integer,
                               ByRef allNumber As Integer, lxr As String, ByRef domainslist As HashSet(Of String), ByRef IsDual As Boolean)
        If Not action.Type.ToLower() = "smtp" Then

            If action.Members Is Nothing Then
                Dim domain As DataRow = Domains.NewRow
                If lxr = 1 Then
                    domain.Item(0) = "内部投稿数"
                    domain.Item(4) = "iColor"
                    internalNumber += 1
                ElseIf lxr = 2 Then
                    domain.Item(0) = "Email投稿数"
                    domain.Item(4) = "eColor"
                    emailNumber += 1
                ElseIf lxr = 3 Then
                    domain.Item(0) = "全部投稿数"
                    domain.Item(4) = "aColor"
                    allNumber += 1
                End If

                domain.Item(3) = ""
                If (Globle.mailRules.DomainsCheck Or Globle.mailRules.EmailsCheck) Then
                    domain.Item(3) = ConstHelper.isKey.No
                End If

                Try
                    domain.Item(1) = action.Name
                    domain.Item(2) = action.Address
                Catch ex As Exception

                End Try

                If Globle.mailRules.DomainsCheck = True Then
                    For Each doma As String In Globle.mailRules.Domains
                        If domain.Item(2).ToString.ToLower Like String.Format("*@{0}", doma) Then
                            domain.Item(3) = ConstHelper.isKey.yes
                            Exit For
                        End If
                    Next
                End If

                If Globle.mailRules.EmailsCheck = True Then
                    If domain.Item(3) <> ConstHelper.isKey.yes Then
                        For Each ema As String In Globle.mailRules.Emails
                            If (domain.Item(2).ToLower.Equals(ema)) Then
                                domain.Item(3) = ConstHelper.isKey.yes
                            End If
                        Next
                    End If
                End If
                If domain.Item(3) = ConstHelper.isKey.No AndAlso action.Address <> "" Then
                    ' A directory address is not in mail form and has no host to add.
                    Try
                        Dim ov As String = New System.Net.Mail.MailAddress(action.Address).Host
                        If Not ov Is Nothing AndAlso Not domainslist.Contains(ov.ToLower()) Then
                            domainslist.Add(ov.ToLower())
                        End If
                    Catch ex As Exception

                    End Try
                End If
                domain.Item(5) = False
                Try
                    Dim acm As NetOffice.OutlookApi.ContactItem = Nothing

                    Try
                        If Not action Is Nothing Then
                            acm = action.GetContact()
                        End If
                    Catch ex As Exception
                        domain.Item(2) = ""
                    End Try

                    If Not acm Is Nothing Then
                        domain.Item(8) = acm.CompanyName
                        domain.Item(9) = acm.Department
                        domain.Item(6) = acm.LastName
                        domain.Item(7) = acm.FirstName
                        domain.Item(5) = True
                        domain.Item(10) = acm.Body
                    Else
                        IsDual = True
                    End If
                    If action.AddressEntryUserType = OlAddressEntryUserType.olLdapAddressEntry Then
                        domain.Item(6) = "「オートコンプリート」"

                        If domain.Item(2) = "" Then
                            domain.Item(3) = "連絡先が見つかりません"
                        End If
                    End If
                Catch ex As Exception

                End Try
                Domains.Rows.Add(domain)

            Else
                For Each item As NetOffice.OutlookApi.AddressEntry In action.Members
                    GetActionsData(Domains, item, internalNumber, emailNumber, allNumber, lxr, domainslist, IsDual)
                Next
            End If


        ElseIf action.Type.ToLower = "smtp" Then
            Dim domain As DataRow = Domains.NewRow
            If lxr = 1 Then
                domain.Item(0) = "内部投稿数"
                domain.Item(4) = "iColor"
                internalNumber += 1
            ElseIf lxr = 2 Then
                domain.Item(0) = "Email投稿数"
                domain.Item(4) = "eColor"
                emailNumber += 1
            ElseIf lxr = 3 Then
                domain.Item(0) = "全部投稿数"
                domain.Item(4) = "aColor"
                allNumber += 1
            End If
            domain.Item(3) = ""
            If (Globle.mailRules.DomainsCheck Or Globle.mailRules.EmailsCheck) Then
                domain.Item(3) = ConstHelper.isKey.No
            End If
            If Globle.mailRules.CheckExchangeServerMailAddress Then
                Dim acm As NetOffice.OutlookApi.ExchangeUser = Nothing
                Try
                    acm = action.GetExchangeUser()
                    domain.Item(1) = acm.Name
                    domain.Item(2) = acm.PrimarySmtpAddress
                Catch ex As Exception
                    domain.Item(2) = "削除済みのユーザー"
                    domain.Item(3) = "連絡先が見つかりません"
                    Domains.Rows.Add(domain)
                    Return
                End Try
                If Not acm Is Nothing Then
                    If Not acm.AddressEntryUserType = OlAddressEntryUserType.olExchangeDistributionListAddressEntry Then
                        domain.Item(1) = acm.Name
                        domain.Item(2) = acm.PrimarySmtpAddress
                        If Globle.mailRules.DomainsCheck = True Then
                            For Each doma As String In Globle.mailRules.Domains
                                If domain.Item(2).ToLower Like String.Format("*@{0}", doma) Then
                                    domain.Item(3) = ConstHelper.isKey.yes
                                    Exit For
                                End If
                            Next
                        End If

                        If Globle.mailRules.EmailsCheck = True Then
                            If domain.Item(3) <> ConstHelper.isKey.yes Then
                                For Each ema As String In Globle.mailRules.Emails
                                    If (domain.Item(2).ToLower.Equals(ema)) Then
                                        domain.Item(3) = ConstHelper.isKey.yes
                                    End If
                                Next
                            End If
                        End If
                        If domain.Item(3) = ConstHelper.isKey.No Then
                            Dim ov As String = New System.Net.Mail.MailAddress(acm.PrimarySmtpAddress).Host
                            If Not ov Is Nothing AndAlso Not domainslist.Contains(ov.ToLower()) Then
                                domainslist.Add(ov.ToLower())
                            End If
                        End If
                        domain.Item(5) = False
                        Try
                            domain.Item(8) = acm.CompanyName
                            domain.Item(9) = acm.Department
                            domain.Item(6) = acm.LastName
                            domain.Item(7) = acm.FirstName
                            domain.Item(5) = True
                            domain.Item(10) = acm.Comments
                            IsDual = False
                        Catch ex As Exception

                        End Try
                        Domains.Rows.Add(domain)
                    Else
                        ' A list's rows are its members', each checked and counted on its own.
                        For Each item As NetOffice.OutlookApi.AddressEntry In action.Members
                            GetActionsData(Domains, CType(item, NetOffice.OutlookApi.AddressEntry), internalNumber, emailNumber, allNumber, lxr, domainslist, IsDual)
                        Next
                    End If
                Else
                    IsDual = True
                End If
            Else
                domain.Item(1) = action.Name
                domain.Item(2) = action.Address
                If Globle.mailRules.DomainsCheck = True Then
                    For Each doma As String In Globle.mailRules.Domains
                        If domain.Item(2).ToLower Like String.Format("*@{0}", doma) Then
                            domain.Item(3) = ConstHelper.isKey.yes
                            Exit For
                        End If
                    Next
                End If

                If Globle.mailRules.EmailsCheck = True Then
                    If domain.Item(3) <> ConstHelper.isKey.yes Then
                        For Each ema As String In Globle.mailRules.Emails
                            If (domain.Item(2).ToLower.Equals(ema)) Then
                                domain.Item(3) = ConstHelper.isKey.yes
                            End If
                        Next
                    End If
                End If
                domain.Item(5) = False
                Domains.Rows.Add(domain)
            End If

        End If
    End Sub

    Private Sub ReleaseComObject(ByRef comObject As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(comObject)
            comObject = Nothing
        Catch
            comObject = Nothing
        Finally
            System.GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' 替换文本中的{}
    ''' </summary>
    Private Function ReplaceTokens(ByVal text As String, ByVal tokens As Hashtable)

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
                Dim list As String() = fullName.Trim.Replace("　", " ").Replace(".", "").Replace(",", "").Replace("(", "").Replace(")", "").Replace("（", "").Replace("）", "").Split(" ", "　", ".", ",")
                If list.Length > 0 Then
                    If Globle.isHankaku(fullName) = True Then
                        Return list(0)
                    Else
                        Return list(list.Length - 1)
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
        Return ""

    End Function

    Private Function ExtractGivenName(fullName As String)

        Try

            If Not fullName Is Nothing AndAlso Not fullName = "" Then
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
