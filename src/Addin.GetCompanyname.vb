' For one Outlook recipient, fills in the name, company, department and job title for its To or CC
' slot. It also writes a "TO:" or "CC:" label, chosen by whether the address matches a configured
' domain or email. The name is first seeded from ExtractGivenName. A resolved Exchange user's or
' contact's non-empty last name then replaces it. All results travel back through ByRef arguments,
' so any value the caller passes in survives unless a step below overwrites it.
Imports System.Runtime.InteropServices
Imports NetOffice
Imports NetOffice.Tools
Imports NOMA = NetOffice.MSAccessApi
Imports NOW = NetOffice.MSWordApi
Imports NetOffice.Extensions
Imports NetOffice.DAOApi
Imports NetOffice.OutlookApi.Enums
Imports System.Windows.Forms
Imports NetOffice.OutlookApi
Imports NOO = NetOffice.OutlookApi
Imports CNo_Miss.Util
Imports OutlookNoMissAddin.Helper
Partial Public Class Addin

    ''' <summary>
    ''' Recipients that are neither olTo nor olCC fall through both branches and leave every
    ''' argument unchanged.
    ''' </summary>
    Private Sub GetCompanyname(recipient As Recipient, ByRef toName As String, ByRef toType As String, ByRef ccName As String, ByRef ccType As String, ByRef toCompany As String, ByRef toDepartment As String, ByRef toJobTitle As String, ByRef ccCompany As String, ByRef ccDepartment As String, ByRef ccJobTitle As String)

        If recipient.Type = OlMailRecipientType.olTo Then

            ' The given name is taken only when toName arrives empty, but a non-empty last name
            ' found below replaces it either way.
            If toName = "" Then
                toName = CStr(ExtractGivenName(recipient.Name))
            End If
            ' Any exception from resolving or looking up the entry is swallowed; fields set before
            ' the failure keep their values, and the labelling below still runs.
            Try
                If recipient.Resolve() Then
                    ' An entry whose Type equals strExchangeUser is read from the Exchange
                    ' directory; any other entry is tried as a contact.
                    If recipient.AddressEntry.Type = strExchangeUser Then
                        Dim cuser As NetOffice.OutlookApi.ExchangeUser
                        cuser = recipient.AddressEntry.GetExchangeUser

                        If cuser IsNot Nothing Then
                            toCompany = cuser.CompanyName

                            toJobTitle = cuser.JobTitle
                            toDepartment = cuser.Department
                            If cuser.LastName <> "" Then

                                toName = cuser.LastName
                            End If

                        End If
                    Else
                        ' GetContact is held as Object and type-checked, so a result that is not a
                        ' ContactItem leaves the company fields untouched.
                        Dim objContact As Object = recipient.AddressEntry.GetContact
                        If TypeOf objContact Is NetOffice.OutlookApi.ContactItem Then
                            toCompany = CStr(objContact.CompanyName)

                            toJobTitle = CStr(objContact.JobTitle)
                            toDepartment = CStr(objContact.Department)

                            If objContact.LastName <> "" Then

                                toName = CStr(objContact.LastName)
                            End If
                        End If

                    End If
                End If
            Catch ex As Exception

            End Try

            Dim Fellow = False

            For Each domain As String In Globle.mailRules.Domains

                If recipient.Address.ToLower Like (String.Format("*@{0}", domain)) Then

                    Fellow = True
                    Exit For
                End If
            Next
            ' An exact match against the email list also marks the recipient, even when its domain
            ' is not listed.
            For Each email1 As String In Globle.mailRules.Emails
                If recipient.Address.ToLower().Equals(email1) Then
                    Fellow = True
                    Exit For
                End If
            Next

            ' The label follows the match, not the recipient field: a To recipient named "Smith"
            ' with no match gets "CC:Smith", a matching one "TO:Smith".
            If Fellow = False Then
                toType = String.Format("CC:{0}", toName)
            Else
                toType = String.Format("TO:{0}", toName)
            End If

        End If
        ' Mirrors the To branch step for step, writing only the cc arguments.
        If recipient.Type = OlMailRecipientType.olCC Then
            If ccName = "" Then
                ccName = CStr(ExtractGivenName(recipient.Name))
            End If

            Try
                If recipient.Resolve() Then
                    If recipient.AddressEntry.Type = strExchangeUser Then
                        Dim cuser As NetOffice.OutlookApi.ExchangeUser
                        cuser = recipient.AddressEntry.GetExchangeUser

                        If cuser IsNot Nothing Then
                            ccCompany = cuser.CompanyName

                            ccJobTitle = cuser.JobTitle
                            ccDepartment = cuser.Department
                            If cuser.LastName <> "" Then

                                ccName = cuser.LastName
                            End If


                        End If
                    Else
                        Dim objContact As Object = recipient.AddressEntry.GetContact
                        If TypeOf objContact Is NetOffice.OutlookApi.ContactItem Then
                            ccCompany = CStr(objContact.CompanyName)

                            ccJobTitle = CStr(objContact.JobTitle)
                            ccDepartment = CStr(objContact.Department)
                            If objContact.LastName <> "" Then

                                ccName = CStr(objContact.LastName)
                            End If
                        End If

                    End If
                End If
            Catch ex As Exception

            End Try


            Dim Fellow = False

            For Each domain As String In Globle.mailRules.Domains
                If (recipient.Address.ToLower) Like (String.Format("*@{0}", domain)) Then
                    Fellow = True
                    Exit For
                End If
            Next
            For Each email1 As String In Globle.mailRules.Emails
                If recipient.Address.ToLower().Equals(email1) Then
                    Fellow = True
                    Exit For
                End If
            Next

            ' The early Return skips the "TO:" assignment, so a non-matching CC recipient keeps
            ' "CC:" and a matching one is labelled "TO:".
            If Fellow = False Then
                ccType = String.Format("CC:{0}", ccName)
                Return
            End If
            ccType = String.Format("TO:{0}", ccName)

        End If
    End Sub

End Class
