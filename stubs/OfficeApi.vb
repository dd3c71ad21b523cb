' Stand-in for NetOffice.OfficeApi: the ribbon interfaces Outlook calls the add-in through, the
' language settings it reports, and a plain ribbon control for the host to hand to callbacks.
Namespace NetOffice

    ''' <summary>Base of every wrapped object; there is no COM proxy behind it to release.</summary>
    Public Class COMObject
        Implements IDisposable

        Public Overridable Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

End Namespace

Namespace NetOffice.OfficeApi

    Public Interface IRibbonExtensibility
        Function GetCustomUI(RibbonID As String) As String
    End Interface

    Public Interface IRibbonControl
        ReadOnly Property Id As String
        ReadOnly Property Tag As String
    End Interface

    ''' <summary>The control Outlook passes to a ribbon callback.</summary>
    Public Class RibbonControl
        Implements IRibbonControl

        Private ReadOnly _id As String
        Private ReadOnly _tag As String

        Public Sub New(id As String, Optional tag As String = "")
            _id = id
            _tag = If(tag, "")
        End Sub

        Public ReadOnly Property Id As String Implements IRibbonControl.Id
            Get
                Return _id
            End Get
        End Property

        Public ReadOnly Property Tag As String Implements IRibbonControl.Tag
            Get
                Return _tag
            End Get
        End Property
    End Class

    Public Class LanguageSettings
        Inherits COMObject

        Public UILanguage As Integer = 1033

        Public ReadOnly Property LanguageID(id As Enums.MsoAppLanguageID) As Integer
            Get
                Return UILanguage
            End Get
        End Property
    End Class

End Namespace

Namespace NetOffice.OfficeApi.Enums

    Public Enum MsoAppLanguageID
        msoLanguageIDInstall = 1
        msoLanguageIDUI = 2
        msoLanguageIDHelp = 3
    End Enum

End Namespace
