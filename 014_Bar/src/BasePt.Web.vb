Imports BeamData

''' <summary>
''' This class collects, for one web, its left and right intersection points from three X-bar point
''' sets: the top slab's lower layer, and the bottom slab's top and bottom layers.
''' </summary>
Public Class BasePtWeb

    ''' <summary>
    ''' Each of these fields is given the Pt array of a BasePtXbar point. Since arrays are reference
    ''' types, it points at the same array and is not a copy.
    ''' </summary>
    Public WebLeftTopLowPt() As Double '腹板与顶板-底部交汇面
    Public WebLeftLowTopPt() As Double '腹板与底部-顶板交汇面
    Public WebLeftLowLowPt() As Double '腹板与底部-底板交汇面

    Public WebRightTopLowPt() As Double '腹板与顶板-底部交汇面
    Public WebRightLowTopPt() As Double '腹板与底部-顶板交汇面
    Public WebRightLowLowPt() As Double '腹板与底部-底板交汇面

    ''' <summary>
    ''' 腹板左侧间Id
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property LeftBoxId As Integer
    ''' <summary>
    ''' 腹板右侧间Id
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property RightBoxId As Integer
    ''' <summary>
    ''' 腹板Id
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property WebId As Integer
    ''' <summary>
    ''' 腹板
    ''' </summary>
    ''' <param name="WebId">腹板Id</param>
    ''' <remarks></remarks>
    Sub New(ByVal WebId As Integer)
        Me.WebId = WebId
        ' Web WebId lies between box WebId - 1 and box WebId, so web 0 has LeftBoxId -1, meaning
        ' no box on its left.
        Me.LeftBoxId = WebId - 1
        Me.RightBoxId = WebId
    End Sub

    ''' <summary>
    ''' 用X杆件约束获得定距
    ''' </summary>
    ''' <param name="TopLowPt">顶板底层X杆基本点参考</param>
    ''' <param name="LowTopPt">底板顶层X杆基本点参考</param>
    ''' <param name="LowLowPt">底板底层X杆基本点参考</param>
    ''' <remarks></remarks>
    Public Overridable Sub GetBasePt(ByVal TopLowPt As BasePtXbar, ByVal LowTopPt As BasePtXbar, ByVal LowLowPt As BasePtXbar)
        ' Only LowTopPt is tested. When it is Nothing, all six fields stay unset. The other two
        ' sets are used directly, so they must be set and their WebLeftPt1 and WebRightPt1 must
        ' reach index WebId.
        If LowTopPt Is Nothing Then Exit Sub
        '底层顶板腹板截面交面--顶板与腹板交汇处的点;底部顶板截面
        WebLeftTopLowPt = TopLowPt.WebLeftPt1(WebId).Pt
        WebRightTopLowPt = TopLowPt.WebRightPt1(WebId).Pt

        '底层底板腹板截面交面--顶板与腹板交汇处的点;顶部底板截面
        WebLeftLowTopPt = LowTopPt.WebLeftPt1(WebId).Pt
        WebRightLowTopPt = LowTopPt.WebRightPt1(WebId).Pt

        '顶层底板腹板截面交面-顶板与腹板交汇处的点;底部底板截面
        WebLeftLowLowPt = LowLowPt.WebLeftPt1(WebId).Pt
        WebRightLowLowPt = LowLowPt.WebRightPt1(WebId).Pt
    End Sub
End Class
