''' <summary>
''' 關鍵字檢查-本地紀錄黑名單
''' </summary>
Public Class Keyword

    ''' <summary>
    ''' 檢查關鍵字
    ''' </summary>
    Public Word As String

    ''' <summary>
    ''' 提示訊息
    ''' </summary>
    Public Message As String

    ''' <summary>
    ''' 條目說明備註
    ''' </summary>
    Public Remark As String

End Class
