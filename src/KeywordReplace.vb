''' <summary>
''' 關鍵字自動取代-本地規則
''' </summary>
Public Class KeywordReplace

    ''' <summary>
    ''' 建構式
    ''' </summary>
    ''' <param name="search">搜尋關鍵字</param>
    ''' <param name="replace">取代關鍵字後替換內容</param>
    Public Sub New(search As String, replace As String)
        ' The constructor writes the backing fields directly, so both values are stored as given,
        ' including Nothing or empty strings.
        Me._search = search
        Me._replace = replace
    End Sub

    ''' <summary>
    ''' 搜尋關鍵字
    ''' </summary>
    Public Property Search As String
        Set(value As String)
            ' No validation or trimming: the setter stores exactly what it is given.
            Me._search = value
        End Set
        Get
            Return Me._search
        End Get
    End Property
    ''' <summary>
    ''' Backing field shared by the constructor and the Search property.
    ''' </summary>
    Private _search As String

    ''' <summary>
    ''' 取代關鍵字後替換內容
    ''' </summary>
    Public Property Replace As String
        Set(value As String)
            Me._replace = value
        End Set
        Get
            Return Me._replace
        End Get
    End Property
    Private _replace As String

End Class
