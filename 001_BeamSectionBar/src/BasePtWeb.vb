''' <summary>
''' BasePtWeb gathers one web's left and right points from three layers: the top-slab lower layer,
''' the bottom-slab upper layer and the bottom-slab lower layer.
''' </summary>
Public Class BasePtWeb
    Public WebLeftTopLowPt() As Double
    Public WebLeftLowTopPt() As Double
    Public WebLeftLowLowPt() As Double
    Public WebRightTopLowPt() As Double
    Public WebRightLowTopPt() As Double
    Public WebRightLowLowPt() As Double
    ''' <summary>
    ''' Web WebId sits between box WebId - 1 on its left and box WebId on its right, so web 0 has a
    ''' left box id of -1.
    ''' </summary>
    Sub New(WebId As Integer)
        Me.WebId = WebId
        Me.LeftBoxId = WebId - 1
        Me.RightBoxId = WebId
    End Sub
    ''' <summary>
    ''' When LowTopPt is Nothing it returns at once and leaves all the points as Nothing. The other
    ''' two BasePt objects must have web arrays that cover WebId.
    ''' </summary>
    Public Overridable Sub GetBasePt(TopLowPt As BasePt, LowTopPt As BasePt, LowLowPt As BasePt)
        If LowTopPt Is Nothing Then
            Return
        End If

        WebLeftTopLowPt = TopLowPt.WebLeftPt1(WebId).Pt
        WebRightTopLowPt = TopLowPt.WebRightPt1(WebId).Pt
        WebLeftLowTopPt = LowTopPt.WebLeftPt1(WebId).Pt
        WebRightLowTopPt = LowTopPt.WebRightPt1(WebId).Pt

        WebLeftLowLowPt = LowLowPt.WebLeftPt1(WebId).Pt
        WebRightLowLowPt = LowLowPt.WebRightPt1(WebId).Pt

    End Sub
    Public Property LeftBoxId As Integer
    Public Property RightBoxId As Integer
    Public Property WebId As Integer
End Class
