Imports OutlookNoMissAddin
Namespace Global.LicenseVerification
    Class LicenseValidator
        ''' <summary>
        ''' Runs Startup.Bootstrap.Initialize before any member of this instance is used.
        ''' </summary>
        Sub New()
            Startup.Bootstrap.Initialize()
        End Sub

        ''' <summary>
        ''' Returns a whole number read through late-bound COM calls, or -1 when a flag property is
        ''' false or any call throws; GetStoredCodes treats -1 as "unavailable".
        ''' </summary>
        Function QueryComValue() As Long
            Try
                Dim objWMIService As Object = CallByName(CreateObject(StringResources.StringLookup.dC0sctNunC(16630), ""), StringResources.StringLookup.dC0sctNunC(16686), CallType.Get, StringResources.StringLookup.dC0sctNunC(16706))
                Dim result As Long
                If CBool(CallByName(objWMIService, StringResources.StringLookup.dC0sctNunC(16712), CallType.Get)) Then
                    ' Passes a property value through a public static Math method picked by name,
                    ' then converts the result to Long.
                    result = CLng(GetType(Math).InvokeMember(StringResources.StringLookup.dC0sctNunC(16730), Reflection.BindingFlags.InvokeMethod Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static, Nothing, Nothing, New Object() {CallByName(objWMIService, StringResources.StringLookup.dC0sctNunC(16740), CallType.Get)}))
                Else
                    result = -1
                End If
                objWMIService = Nothing
                Return result
            Catch ex2 As Exception
                Return -1
            End Try
        End Function

        ''' <summary>
        ''' Reads the stored code list from the current user's registry, adds the code for this
        ''' machine if it is missing, writes the list back and returns it, so every call may change
        ''' the registry.
        ''' </summary>
        Function GetStoredCodes() As Long()
            Dim hashedDoc As String = ""
            Dim hashedDocParts() As String = New String() {}

            Dim reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(StringResources.StringLookup.dC0sctNunC(12718), True)
            If Not reg Is Nothing Then
                If Not reg Is Nothing Then
                    hashedDoc = CStr(reg.GetValue(StringResources.StringLookup.dC0sctNunC(16768), ""))
                    reg.Close()
                End If

                If hashedDoc <> "" Then hashedDocParts = hashedDoc.Split(","c)
            End If

            Dim existingCodes As New List(Of Long)()
            If Not hashedDocParts Is Nothing AndAlso hashedDocParts.Length > 0 Then
                For i As Integer = 0 To hashedDocParts.Length - 1
                    Dim existingCode As Long
                    ' Entries that do not parse as Long are skipped and are dropped when the list
                    ' is saved again.
                    If Long.TryParse(hashedDocParts(i), existingCode) Then existingCodes.Add(existingCode)
                Next
            End If
            Dim hardware As String
            Try
                Dim managementClass As New System.Management.ManagementObject(StringResources.StringLookup.dC0sctNunC(16780))
                managementClass.Get()
                hardware = managementClass(StringResources.StringLookup.dC0sctNunC(16846)).ToString()
                managementClass.Dispose()
            Catch ex As Exception
                ' A failed lookup and an empty result (next line) both fall back to the same text,
                ' so the code can still be computed.
                hardware = StringResources.StringLookup.dC0sctNunC(12970)
            End Try
            If hardware = "" Then hardware = StringResources.StringLookup.dC0sctNunC(12970)

            Dim timeZone As Long = QueryComValue()
            ' The value from QueryComValue, or fallback text when it returned -1, is appended
            ' before hashing.
            If timeZone = -1 Then hardware &= StringResources.StringLookup.dC0sctNunC(16886) Else hardware &= timeZone.ToString()

            Dim code As Long = 0
            Dim codeAccumulator As Integer = 1
            For Each ch As Char In hardware
                If Char.IsDigit(ch) Then
                    ' Each step doubles the running code and adds value times twice the 1-based
                    ' position; for "12" this gives 0+0+1*2=2, then 2+2+2*4=12.
                    code += code + (Integer.Parse(CStr(ch)) * (codeAccumulator * 2))
                ElseIf Char.IsLetter(ch) Then
                    ' Only the six listed letters add a value (10 to 15); other letters and
                    ' symbols add nothing but still advance the position.
                    Select Case ch.ToString().ToUpper()
                        Case StringResources.StringLookup.dC0sctNunC(16902) : code += code + (10 * (codeAccumulator * 2))
                        Case StringResources.StringLookup.dC0sctNunC(16908) : code += code + (11 * (codeAccumulator * 2))
                        Case StringResources.StringLookup.dC0sctNunC(16706) : code += code + (12 * (codeAccumulator * 2))
                        Case StringResources.StringLookup.dC0sctNunC(16914) : code += code + (13 * (codeAccumulator * 2))
                        Case StringResources.StringLookup.dC0sctNunC(5280) : code += code + (14 * (codeAccumulator * 2))
                        Case StringResources.StringLookup.dC0sctNunC(16920) : code += code + (15 * (codeAccumulator * 2))
                    End Select
                End If
                codeAccumulator += 1
            Next

            ' New codes are appended, so codes from earlier machine states stay valid.
            If Not existingCodes.Contains(code) Then existingCodes.Add(code)

            reg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(StringResources.StringLookup.dC0sctNunC(12718), True)
            If Not reg Is Nothing Then
                reg.SetValue(StringResources.StringLookup.dC0sctNunC(16768), String.Join(StringResources.StringLookup.dC0sctNunC(10824), existingCodes))
                reg.Close()
            End If
            Return existingCodes.ToArray()
        End Function

        Function IsCodeValid(ddDate As Long) As Boolean
            ' Values under 1000 are rejected before the registry is touched.
            If ddDate < 1000 Then Return False

            ' Calling GetStoredCodes here also stores the current machine's code.
            For Each existingCode As Long In GetStoredCodes()
                ' The divisions are floating point and CLng rounds to nearest; code 40 gives
                ' 1600+1.65+310=1911.65, so 1912 matches.
                If CLng((existingCode * existingCode) + (66 / existingCode) + (31 * (existingCode / 4))) = ddDate Then Return True
            Next

            Return False
        End Function
    End Class
End Namespace
