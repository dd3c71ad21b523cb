' Stand-in for the string table that the original build hides its strings in. The table is not
' part of this source: every lookup fails with an exception that says so, and nothing is decoded.
Namespace StringResources

    Public NotInheritable Class StringLookup

        Public Shared Function GetString(id As Integer) As String
            Throw New InvalidOperationException(String.Format("Hidden string {0}: the string table is not part of this source.", id))
        End Function

        Public Shared Function dC0sctNunC(id As Integer) As String
            Return GetString(id)
        End Function

    End Class

End Namespace

Namespace Startup

    Public NotInheritable Class Bootstrap

        ''' <summary>Would load the hidden string table; there is none here, so it loads nothing.</summary>
        Public Shared Sub Initialize()
        End Sub

    End Class

End Namespace
