Namespace Helper

    ''' <summary>Column names and values of the recipient table ProcessInspector builds.</summary>
    Public NotInheritable Class RecipientTable
        Public Const 名字 As String = "名字"
        Public Const 邮箱 As String = "邮箱"
        Public Const 检查 As String = "检查"
        Public Const To_ As String = "To"
        Public Const CC As String = "CC"
        Public Const BCC As String = "BCC"
        ''' <summary>No domain rule matched: an outside recipient.</summary>
        Public Const NONE As String = "NONE"
        ''' <summary>A domain or address rule matched: an inside recipient.</summary>
        Public Const NO As String = "NO"
    End Class

    ''' <summary>Registry value names under which DialogNewMailItem keeps its template folders.</summary>
    Public NotInheritable Class TemplatePathKeys
        Public Const 新建邮件模板 As String = "新建邮件模板"
        Public Const 回复邮件模板 As String = "回复邮件模板"
    End Class

    Public NotInheritable Class TemplateMessages
        Public Const 找不到邮件模板文件 As String = "找不到邮件模板文件: {0}"
    End Class

    Public NotInheritable Class ConstHelper
        ''' <summary>Inside (yes) and outside (No) status of a recipient row.</summary>
        Public NotInheritable Class isKey
            Public Const yes As String = MailRules.Yes
            Public Const No As String = MailRules.No
        End Class
    End Class

    ''' <summary>Scope column of the result grid: All is an outside recipient, OnlyChanges an inside one.</summary>
    Public Enum ReceiveScope
        All
        OnlyChanges
    End Enum

    ''' <summary>Type column of the result grid: To and Cc rows.</summary>
    Public Enum ReceivingType
        Primary
        Copy
    End Enum

    ''' <summary>Type column of the check result list.</summary>
    Public Enum ResultType
        Err
        ErrCouldIgnore
        Succ
    End Enum

    Public Module HelperConstants

        Public Const FolderDataName As String = "Data"
        Public Const FolderTempName As String = "Temp"
        Public Const ReportTmpFileName As String = "report.html"
        Public Const HasAttachmentButNotInLine As String = "HasAttachmentButNotInLine"
        Public Const LinkFixAttachments As String = "https://help.example/fix-attachments?enterprise={0}&serial={1}&inline={2}&body={3}"
        Public Const LinkFixInline As String = "attachment-inline"
        Public Const LinkFixInlineBody As String = "attachment-in-body"
        Public Const LinkDetail As String = "https://help.example/detail?topic={0}"

        <Runtime.CompilerServices.Extension>
        Public Function GetTitle(scope As ReceiveScope) As String
            Return If(scope = ReceiveScope.All, MailRules.No, MailRules.Yes)
        End Function

        <Runtime.CompilerServices.Extension>
        Public Function GetTitle(type As ReceivingType) As String
            Return If(type = ReceivingType.Primary, "To", "Cc")
        End Function

        <Runtime.CompilerServices.Extension>
        Public Function [String](type As ResultType) As String
            Return type.ToString()
        End Function

    End Module

End Namespace

Namespace Global.CNo_Miss.Util
    Public Module UtilConstants
        ''' <summary>AddressEntry.Type of an Exchange user.</summary>
        Public Const strExchangeUser As String = "EX"
    End Module
End Namespace

Namespace Global.Common
    Public NotInheritable Class Placeholders
        ''' <summary>The status of an outside recipient in the recipient table.</summary>
        Public Shared Function GetValue() As String
            Return OutlookNoMissAddin.MailRules.No
        End Function
    End Class
End Namespace
