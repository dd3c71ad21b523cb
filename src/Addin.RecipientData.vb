' Turns the recipients and sender of an Outlook mail item into named text fields in a Hashtable,
' alongside registry helpers and an interop structure. AddRecipientData passes each recipient to
' GetCompanyname for a TO set and a CC set of values, keeps the non-blank sets in parallel lists,
' then joins each list into one delimited string per field and per composite form. It then adds a
' timestamp and the sender's given and family names taken from an account, storing that account in
' _currentAccount. Every key comes from StringResources.StringLookup, and because Hashtable.Add
' throws on a duplicate key, the table must not already hold any of them.
Partial Public Class Addin

    ''' <summary>
    ''' TO/CC收件者及寄件者資料置入資料表
    ''' </summary>
    Private Sub AddRecipientData(ByVal mailItem As NetOffice.OutlookApi.MailItem, ByRef data As Hashtable)

        ' Five parallel lists per side, where entry i of each list belongs to the same recipient,
        ' so every Add below must touch all five or the index-based joins will pair the wrong
        ' fields.
        Dim to_item_name As New List(Of String)
        Dim to_item_type As New List(Of String)
        Dim to_item_company As New List(Of String)
        Dim to_item_department As New List(Of String)
        Dim to_item_job_title As New List(Of String)

        ' The CC lists follow the same parallel-index rule as the TO lists.
        Dim cc_item_name As New List(Of String)
        Dim cc_item_type As New List(Of String)
        Dim cc_item_company As New List(Of String)
        Dim cc_item_department As New List(Of String)
        Dim cc_item_job_title As New List(Of String)

        For Each recip As NetOffice.OutlookApi.Recipient In mailItem.Recipients

            ' Declared inside the loop so every recipient starts from empty strings and nothing
            ' carries over from the previous recipient.
            Dim ret_name As String = ""
            Dim ret_type As String = ""
            Dim ret_cc_name As String = ""
            Dim ret_cc_type As String = ""
            Dim ret_company As String = ""
            Dim ret_department As String = ""
            Dim ret_job_title As String = ""
            Dim ret_cc_company As String = ""
            Dim ret_cc_department As String = ""
            Dim ret_cc_job_title As String = ""

            ' A set left blank after this call is skipped by the checks below.
            GetCompanyname(recip, ret_name, ret_type, ret_cc_name, ret_cc_type, ret_company, _
                 ret_department, ret_job_title, ret_cc_company, ret_cc_department, ret_cc_job_title)


            ' A TO entry is kept only if at least one of its five fields is non-blank after
            ' trimming; whitespace-only values count as blank, but kept values are stored
            ' untrimmed. The empty Then branch is the skip path.
            If ret_name.Trim() = "" And ret_type.Trim() = "" And ret_company.Trim() = "" And ret_department.Trim() = "" And ret_job_title.Trim() = "" Then
            Else
                to_item_name.Add(ret_name)
                to_item_type.Add(ret_type)
                to_item_company.Add(ret_company)
                to_item_department.Add(ret_department)
                to_item_job_title.Add(ret_job_title)
            End If

            ' Same test for the CC set, independent of the TO test, so one recipient may add an
            ' entry to both sides.
            If ret_cc_name.Trim() = "" And ret_cc_type.Trim() = "" And ret_cc_company.Trim() = "" And ret_cc_department.Trim() = "" And ret_cc_job_title.Trim() = "" Then
            Else
                cc_item_name.Add(ret_cc_name)
                cc_item_type.Add(ret_cc_type)
                cc_item_company.Add(ret_cc_company)
                cc_item_department.Add(ret_cc_department)
                cc_item_job_title.Add(ret_cc_job_title)
            End If

        Next

        ' With no kept TO entries, the Else branch still adds all thirteen TO keys with empty
        ' strings, so those keys exist even when there are no TO recipients.
        If to_item_name.Count > 0 Then

            'TO
            Dim to_name As New System.Text.StringBuilder("")
            Dim to_type As New System.Text.StringBuilder("")
            Dim to_company As New System.Text.StringBuilder("")
            Dim to_department As New System.Text.StringBuilder("")
            Dim to_job_title As New System.Text.StringBuilder("")

            Dim to_company_name As New System.Text.StringBuilder("")
            Dim to_company_department_name As New System.Text.StringBuilder("")
            Dim to_company_type As New System.Text.StringBuilder("")
            Dim to_company_department_type As New System.Text.StringBuilder("")
            Dim to_company_name_job_title As New System.Text.StringBuilder("")
            Dim to_company_department_name_job_title As New System.Text.StringBuilder("")
            Dim to_name_job_title As New System.Text.StringBuilder("")
            Dim to_department_name_job_title As New System.Text.StringBuilder("")

            ' Joins entries in list order. Example with entries (company C1, department D1, name
            ' N1) and (C2, D2, N2) and separator S: the company-department-name builder ends as
            ' C1@D1@N1SC2@D2@N2.
            For index As Integer = 0 To to_item_name.Count - 1

                Dim symbol As String = ""
                ' The separator from lookup 11220 goes after every entry but the last, so the
                ' joined text has no trailing separator and a single entry is written with no
                ' separator at all.
                If index = to_item_name.Count - 1 Then
                    symbol = ""
                Else
                    symbol = StringResources.StringLookup.GetString(11220)
                End If

                to_name.Append(to_item_name(index)).Append(symbol)
                to_type.Append(to_item_type(index)).Append(symbol)
                to_company.Append(to_item_company(index)).Append(symbol)
                to_department.Append(to_item_department(index)).Append(symbol)
                to_job_title.Append(to_item_job_title(index)).Append(symbol)

                ' Name and job title are joined with no separator between them, while the
                ' composite forms put "@" between company, department and name or type.
                to_name_job_title.Append(to_item_name(index)).Append(to_item_job_title(index)).Append(symbol)
                to_department_name_job_title.Append(to_item_department(index)).Append("@").Append(to_item_name(index)).Append(to_item_job_title(index)).Append(symbol)

                ' The @ markers are written even when a field is empty, so a blank company with
                ' name N gives @N.
                to_company_name.Append(to_item_company(index)).Append("@").Append(to_item_name(index)).Append(symbol)
                to_company_department_name.Append(to_item_company(index)).Append("@").Append(to_item_department(index)).Append("@").Append(to_item_name(index)).Append(symbol)
                to_company_type.Append(to_item_company(index)).Append("@").Append(to_item_type(index)).Append(symbol)
                to_company_department_type.Append(to_item_company(index)).Append("@").Append(to_item_department(index)).Append("@").Append(to_item_type(index)).Append(symbol)
                to_company_name_job_title.Append(to_item_company(index)).Append("@").Append(to_item_name(index)).Append(to_item_job_title(index)).Append(symbol)
                to_company_department_name_job_title.Append(to_item_company(index)).Append("@").Append(to_item_department(index)).Append("@").Append(to_item_name(index)).Append(to_item_job_title(index)).Append(symbol)

            Next

            ' Keys are added only when the joined names are non-empty. With one kept entry whose
            ' name is blank but whose type is not, to_name is empty and none of the thirteen TO
            ' keys is added, unlike the no-entry case.
            If to_name.ToString() <> "" Then
                data.Add(StringResources.StringLookup.GetString(11226), to_name.ToString)
                data.Add(StringResources.StringLookup.GetString(11252), to_type.ToString)
                data.Add(StringResources.StringLookup.GetString(11290), to_company.ToString)
                data.Add(StringResources.StringLookup.GetString(11322), to_department.ToString)
                data.Add(StringResources.StringLookup.GetString(11352), to_job_title.ToString)

                data.Add(StringResources.StringLookup.GetString(11378), to_name_job_title.ToString)
                data.Add(StringResources.StringLookup.GetString(11422), to_department_name_job_title.ToString)

                data.Add(StringResources.StringLookup.GetString(11488), to_company_name.ToString)
                data.Add(StringResources.StringLookup.GetString(11538), to_company_department_name.ToString)
                data.Add(StringResources.StringLookup.GetString(11610), to_company_type.ToString)
                data.Add(StringResources.StringLookup.GetString(11672), to_company_department_type.ToString)
                data.Add(StringResources.StringLookup.GetString(11756), to_company_name_job_title.ToString)
                data.Add(StringResources.StringLookup.GetString(11824), to_company_department_name_job_title.ToString)
            End If
        Else
            data.Add(StringResources.StringLookup.GetString(11226), "")
            data.Add(StringResources.StringLookup.GetString(11252), "")
            data.Add(StringResources.StringLookup.GetString(11290), "")
            data.Add(StringResources.StringLookup.GetString(11322), "")
            data.Add(StringResources.StringLookup.GetString(11352), "")

            data.Add(StringResources.StringLookup.GetString(11378), "")
            data.Add(StringResources.StringLookup.GetString(11422), "")

            data.Add(StringResources.StringLookup.GetString(11488), "")
            data.Add(StringResources.StringLookup.GetString(11538), "")
            data.Add(StringResources.StringLookup.GetString(11610), "")
            data.Add(StringResources.StringLookup.GetString(11672), "")
            data.Add(StringResources.StringLookup.GetString(11756), "")
            data.Add(StringResources.StringLookup.GetString(11824), "")
        End If

        ' The CC block mirrors the TO block with its own thirteen keys, the same separator and the
        ' same non-empty name guard.
        If cc_item_name.Count > 0 Then

            'CC
            Dim cc_name As New System.Text.StringBuilder("")
            Dim cc_type As New System.Text.StringBuilder("")
            Dim cc_company As New System.Text.StringBuilder("")
            Dim cc_department As New System.Text.StringBuilder("")
            Dim cc_job_title As New System.Text.StringBuilder("")

            Dim cc_company_name As New System.Text.StringBuilder("")
            Dim cc_company_department_name As New System.Text.StringBuilder("")
            Dim cc_company_type As New System.Text.StringBuilder("")
            Dim cc_company_department_type As New System.Text.StringBuilder("")
            Dim cc_company_name_job_title As New System.Text.StringBuilder("")
            Dim cc_company_department_name_job_title As New System.Text.StringBuilder("")
            Dim cc_name_job_title As New System.Text.StringBuilder("")
            Dim cc_department_name_job_title As New System.Text.StringBuilder("")

            For index As Integer = 0 To cc_item_name.Count - 1

                Dim symbol As String = ""
                If index = cc_item_name.Count - 1 Then
                    symbol = ""
                Else
                    symbol = StringResources.StringLookup.GetString(11220)
                End If

                cc_name.Append(cc_item_name(index)).Append(symbol)
                cc_type.Append(cc_item_type(index)).Append(symbol)
                cc_company.Append(cc_item_company(index)).Append(symbol)
                cc_department.Append(cc_item_department(index)).Append(symbol)
                cc_job_title.Append(cc_item_job_title(index)).Append(symbol)

                cc_name_job_title.Append(cc_item_name(index)).Append(cc_item_job_title(index)).Append(symbol)
                cc_department_name_job_title.Append(cc_item_department(index)).Append("@").Append(cc_item_name(index)).Append(cc_item_job_title(index)).Append(symbol)

                cc_company_name.Append(cc_item_company(index)).Append("@").Append(cc_item_name(index)).Append(symbol)
                cc_company_department_name.Append(cc_item_company(index)).Append("@").Append(cc_item_department(index)).Append("@").Append(cc_item_name(index)).Append(symbol)
                cc_company_type.Append(cc_item_company(index)).Append("@").Append(cc_item_type(index)).Append(symbol)
                cc_company_department_type.Append(cc_item_company(index)).Append("@").Append(cc_item_department(index)).Append("@").Append(cc_item_type(index)).Append(symbol)
                cc_company_name_job_title.Append(cc_item_company(index)).Append("@").Append(cc_item_name(index)).Append(cc_item_job_title(index)).Append(symbol)
                cc_company_department_name_job_title.Append(cc_item_company(index)).Append("@").Append(cc_item_department(index)).Append("@").Append(cc_item_name(index)).Append(cc_item_job_title(index)).Append(symbol)

            Next

            ' As for TO, the joined CC names must be non-empty before any CC key is added.
            If cc_name.ToString() <> "" Then
                data.Add(StringResources.StringLookup.GetString(11914), cc_name.ToString)
                data.Add(StringResources.StringLookup.GetString(11940), cc_type.ToString)
                data.Add(StringResources.StringLookup.GetString(11978), cc_company.ToString)
                data.Add(StringResources.StringLookup.GetString(12010), cc_department.ToString)
                data.Add(StringResources.StringLookup.GetString(12040), cc_job_title.ToString)

                data.Add(StringResources.StringLookup.GetString(12066), cc_name_job_title.ToString)
                data.Add(StringResources.StringLookup.GetString(12110), cc_department_name_job_title.ToString)

                data.Add(StringResources.StringLookup.GetString(12176), cc_company_name.ToString)
                data.Add(StringResources.StringLookup.GetString(12226), cc_company_department_name.ToString)
                data.Add(StringResources.StringLookup.GetString(12298), cc_company_type.ToString)
                data.Add(StringResources.StringLookup.GetString(12360), cc_company_department_type.ToString)
                data.Add(StringResources.StringLookup.GetString(12444), cc_company_name_job_title.ToString)
                data.Add(StringResources.StringLookup.GetString(12512), cc_company_department_name_job_title.ToString)
            End If
        Else
            data.Add(StringResources.StringLookup.GetString(11914), "")
            data.Add(StringResources.StringLookup.GetString(11940), "")
            data.Add(StringResources.StringLookup.GetString(11978), "")
            data.Add(StringResources.StringLookup.GetString(12010), "")
            data.Add(StringResources.StringLookup.GetString(12040), "")

            data.Add(StringResources.StringLookup.GetString(12066), "")
            data.Add(StringResources.StringLookup.GetString(12110), "")

            data.Add(StringResources.StringLookup.GetString(12176), "")
            data.Add(StringResources.StringLookup.GetString(12226), "")
            data.Add(StringResources.StringLookup.GetString(12298), "")
            data.Add(StringResources.StringLookup.GetString(12360), "")
            data.Add(StringResources.StringLookup.GetString(12444), "")
            data.Add(StringResources.StringLookup.GetString(12512), "")
        End If

        ' Timestamp of when this method runs, formatted with the pattern from lookup 12622 under
        ' the current culture.
        data.Add(StringResources.StringLookup.GetString(12602), System.DateTime.Now.ToString(StringResources.StringLookup.GetString(12622)))

        ' _currentAccount is left holding the account the names come from: the mail's sending
        ' account, else the session's first account, else Nothing.
        _currentAccount = mailItem.SendUsingAccount
        Dim fix_var_Username As String = ""

        If Not (_currentAccount Is Nothing) Then
            ' A failure reading UserName is swallowed and leaves the name empty, so both name keys
            ' are still added, built from an empty string.
            Try
                fix_var_Username = _currentAccount.UserName
            Catch ex As Exception
            End Try
            ' Given and family names are both split from the single UserName string.
            data.Add(StringResources.StringLookup.GetString(12664), ExtractGivenName(fix_var_Username))
            data.Add(StringResources.StringLookup.GetString(12690), ExtractFamilyName(fix_var_Username))
        Else
            ' Fallback when the mail has no sending account: use the session's account list if it
            ' exists and is non-empty.
            If (Not (mailItem.Application.Session.Accounts) Is Nothing) Then

                If mailItem.Application.Session.Accounts.Count > 0 Then

                    Try
                        ' Outlook collections are indexed from 1, so this is the first account. If
                        ' this line throws, _currentAccount stays Nothing and the names are built
                        ' from an empty string.
                        _currentAccount = mailItem.Application.Session.Accounts(1)
                        fix_var_Username = _currentAccount.UserName
                    Catch ex As Exception
                    End Try
                    data.Add(StringResources.StringLookup.GetString(12664), ExtractGivenName(fix_var_Username))
                    data.Add(StringResources.StringLookup.GetString(12690), ExtractFamilyName(fix_var_Username))
                Else
                    ' Every path adds both name keys, empty when no account is available, so
                    ' callers can rely on them existing.
                    data.Add(StringResources.StringLookup.GetString(12664), "")
                    data.Add(StringResources.StringLookup.GetString(12690), "")
                End If
            Else
                data.Add(StringResources.StringLookup.GetString(12664), "")
                data.Add(StringResources.StringLookup.GetString(12690), "")
            End If
        End If

    End Sub

#Region " Registry Get/Set "

    ''' <summary>
    ''' 註冊表-讀取
    ''' </summary>
    ''' <param name="name">註冊表KeyName</param>
    ''' <param name="defaultValue">預設值</param>
    ''' <returns>註冊表數值</returns>
    Private Function ReadRegistryValue(ByVal name As String, ByVal defaultValue As String) As Object
        ' Opens the subkey named by lookup 12718 under HKEY_CURRENT_USER with write access;
        ' OpenSubKey returns Nothing when that subkey does not exist.
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(StringResources.StringLookup.GetString(12718), True)
        If Not (key Is Nothing) Then
            Using key
                ' The Using block disposes the key on return. GetValue returns defaultValue when
                ' the value name is missing, and stored data keeps its registry type, so the
                ' result is Object rather than String.
                Return key.GetValue(name, defaultValue)
            End Using
        Else
            ' A missing subkey yields the default rather than an error.
            Return defaultValue
        End If
    End Function

    ''' <summary>
    ''' 註冊表-寫入
    ''' </summary>
    ''' <param name="name">註冊表KeyName</param>
    ''' <param name="value">註冊表數值</param>
    Private Sub WriteRegistryValue(ByVal name As String, ByVal value As String)
        ' The subkey is only opened, never created, so when it does not exist the write is
        ' silently skipped.
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(StringResources.StringLookup.GetString(12718), True)
        If Not (key Is Nothing) Then
            ' SetValue with a String argument stores a string-typed registry value.
            key.SetValue(name, value)
            key.Close()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Laid out for native interop: fields stay in declaration order, and the two strings are
    ''' marshalled as inline character buffers of 260 and 80 characters rather than as pointers.
    ''' </summary>
    Private Structure ShellFileInfo
        Public Handle As IntPtr
        Public Index As Integer
        Public Flags As Integer
        ''' <summary>
        ''' Longer strings are truncated to fit the buffer, leaving room for the terminating null.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=260)>
        Public Path As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=80)>
        Public Label As String
    End Structure

End Class
