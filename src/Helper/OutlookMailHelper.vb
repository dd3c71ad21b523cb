Namespace Global.OutlookMail.Helper

    Public NotInheritable Class Validator

        Public Shared Function isHankaku(str As String) As Boolean
            Return OutlookNoMissAddin.Globle.isHankaku(str)
        End Function

        ''' <summary>True for 12 digits whose last is the check digit of the first 11 (weights
        ''' 2-7 then 2-6 from the right; remainder 0 or 1 gives 0, else 11 less the remainder).</summary>
        Public Shared Function ValidateMyNumber(number As String) As Boolean
            If number Is Nothing OrElse Not Text.RegularExpressions.Regex.IsMatch(number, "^[0-9]{12}$") Then Return False
            Dim sum As Integer = 0
            For n As Integer = 1 To 11
                Dim digit As Integer = AscW(number(11 - n)) - AscW("0"c)
                sum += digit * If(n <= 6, n + 1, n - 5)
            Next
            Dim remainder As Integer = sum Mod 11
            Dim check As Integer = If(remainder <= 1, 0, 11 - remainder)
            Return check = AscW(number(11)) - AscW("0"c)
        End Function

    End Class

    Public NotInheritable Class Clippy

        ''' <summary>Puts the text on the clipboard from a fresh STA thread, retrying while another
        ''' program holds the clipboard open.</summary>
        Public Shared Sub PushUnicodeStringToClipboard(text As String)
            Dim worker As New Threading.Thread(Sub() Clipboard.SetDataObject(New DataObject(DataFormats.UnicodeText, text), True, 10, 100))
            worker.SetApartmentState(Threading.ApartmentState.STA)
            worker.Start()
            worker.Join()
        End Sub

    End Class

    Public NotInheritable Class SpecialCharacterReplacer

        ''' <summary>Escapes the characters an XML attribute value may not hold as they are.</summary>
        Public Shared Function replaceXmlNonPermit(text As String) As String
            Return Security.SecurityElement.Escape(text)
        End Function

    End Class

End Namespace
