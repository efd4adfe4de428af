Namespace Global.Beam.Symbol
    ''' <summary>
    ''' Position and layer codes that BarZ reads from the bar table (columns 8 and 10). The table
    ''' that held their text is gone; each code is its own name.
    ''' </summary>
    Friend Module Bar
        Friend Const _顶层顶面通长筋 As String = "顶层顶面通长筋"
        Friend Const _顶层左支座筋 As String = "顶层左支座筋"
        Friend Const _顶层右支座筋 As String = "顶层右支座筋"
        Friend Const _顶部筋1 As String = "顶部筋1"
        Friend Const _顶部筋2 As String = "顶部筋2"
        Friend Const _顶层第二排左支座筋 As String = "顶层第二排左支座筋"
        Friend Const _顶层第二排右支座筋 As String = "顶层第二排右支座筋"
        Friend Const _底部筋1 As String = "底部筋1"
        Friend Const _底层底面通长筋 As String = "底层底面通长筋"
        Friend Const _上层内侧通长筋 As String = "上层内侧通长筋"
        Friend Const _下层内侧通长筋 As String = "下层内侧通长筋"
        Friend Const _上层外侧通长筋 As String = "上层外侧通长筋"
        Friend Const _水平并列 As String = "水平并列"
        Friend Const _水平居中 As String = "水平居中"
        Friend Const _之上 As String = "之上"
        Friend Const _之下 As String = "之下"
    End Module
End Namespace
