''' <summary>
''' Maps plan coordinates into a frame rotated by ExChangeAngle about ExChangeOriginPt.
''' GetExChangeType derives the origin, the angle (taken from StartLineAngle), the span width
''' and the greatest heights on each side. It reads mStartSide, mEndSide, StartLine and
''' StartLineAngle, so those must be set before it runs. Until it has set ExChangeOriginPt, the
''' point, line and polyline overloads return Nothing. Lines and polylines are converted vertex
''' by vertex with the same rotation, and their drawing attributes are carried over.
''' </summary>
Public Class PlaneExchange
    Private mStartSide As Entity.Pline          '左梁辅助边线
    Private mEndSide As Entity.Pline            '有梁辅助边线
    ''' <summary>
    ''' Radians, because it is passed straight to Math.Cos and Math.Sin.
    ''' </summary>
    Private ExChangeAngle As Double             '转换角度
    Private LastX As Double
    Private BeamMaxY As Double
    Private StartLine As Entity.Line            '启始边线
    Private StartLineAngle As Double
    Public PlaneBoundWith As Double             '范围间的跨度
    Public TopPlaneBoundheight As Double        '范围间的顶（左）的最高高度
    Public LowPlaneBoundheight As Double        '范围间的顶（右）的最高高度
    Private ExChangeOriginPt As Double()        '平面旋转基点

    ''' <summary>
    ''' The frame of a plan between two side lines: StartLine (from Pt1 towards Pt2) becomes the X axis.
    ''' </summary>
    Public Sub New(ByVal StartSide As Entity.Pline, ByVal EndSide As Entity.Pline, ByVal StartLine As Entity.Line)
        mStartSide = StartSide
        mEndSide = EndSide
        Me.StartLine = StartLine
        StartLineAngle = Math.Atan2(StartLine.Pt2(1) - StartLine.Pt1(1), StartLine.Pt2(0) - StartLine.Pt1(0))
        GetExChangeType()
    End Sub

    Private Sub GetExChangeType()
        '获取坐标转换基本数据
        Dim mStartPt(2) As Double
        Dim mEndPt(2) As Double
        Dim mTempY1 As Double
        Dim mTempY2 As Double
        ' The first vertices of both sides, measured later against mTempLine2.
        mStartPt = mStartSide.Pts(0).Pt.Clone
        mEndPt = mEndSide.Pts(0).Pt.Clone

        Dim mStartPt2(2) As Double
        Dim mEndPt2(2) As Double
        ' The last vertices of both sides, used for the far end of the exchange axis.
        mStartPt2 = mStartSide.Pts(mStartSide.PtNum - 1).Pt.Clone
        mEndPt2 = mEndSide.Pts(mEndSide.PtNum - 1).Pt.Clone

        Dim mTempPt() As Double
        Dim mTempDistance3 As Double
        Dim mTemSumY1 As Double
        Dim mTemSumY2 As Double
        Dim mTempLine1 As Entity.Line
        Dim mTempLine2 As Entity.Line
        ExChangeAngle = StartLineAngle
        ReDim mTempPt(2)
        ' Records the greatest perpendicular distance from StartLine separately for vertices
        ' to its left (mTempY1) and to its right (mTempY2). Both start at 0, so a side with no
        ' vertices keeps height 0.
        For I As Integer = 0 To mStartSide.PtNum - 1
            mTempPt(0) = mStartSide.Pts(I).Pt(0)
            mTempPt(1) = mStartSide.Pts(I).Pt(1)
            mTempDistance3 = System.Convert.ToDouble(StartLine.Distance(mTempPt))
            If Entity.PointDir.AtLeft(mTempPt, StartLine) Then
                If mTempY1 < mTempDistance3 Then mTempY1 = mTempDistance3
            End If
            If Entity.PointDir.AtRight(mTempPt, StartLine) Then
                If mTempY2 < mTempDistance3 Then mTempY2 = mTempDistance3
            End If

        Next

        ' Continues the same maxima over the end side, so each height covers both side lines.
        For I As Integer = 0 To mEndSide.PtNum - 1
            mTempPt(0) = mEndSide.Pts(I).Pt(0)
            mTempPt(1) = mEndSide.Pts(I).Pt(1)
            mTempDistance3 = System.Convert.ToDouble(StartLine.Distance(mTempPt))
            If Entity.PointDir.AtLeft(mTempPt, StartLine) Then
                If mTempY1 < mTempDistance3 Then mTempY1 = mTempDistance3
            End If
            If Entity.PointDir.AtRight(mTempPt, StartLine) Then
                If mTempY2 < mTempDistance3 Then mTempY2 = mTempDistance3
            End If

        Next

        mTempLine1 = New Entity.Line
        mTempLine2 = New Entity.Line
        mTempLine1.Pt1 = StartLine.Pt1.Clone
        mTempLine1.Pt2 = Maths.Geometry.RightPoint(StartLine.Pt2, StartLine.Pt1, 100)

        ' mTempLine2 starts at StartLine.Pt2 and ends at the point given by
        ' Maths.Geometry.RightPoint with distance 100.
        mTempLine2.Pt1 = StartLine.Pt2.Clone
        mTempLine2.Pt2 = Maths.Geometry.RightPoint(StartLine.Pt1, StartLine.Pt2, 100)

        ' mTemSumY1 is the larger distance from mTempLine2 to the two first vertices.
        ' mTemSumY2 is the larger distance from mTempLine1 to the two last vertices.
        mTemSumY1 = System.Math.Max(mTempLine2.Distance(mStartPt), mTempLine2.Distance(mEndPt))
        mTemSumY2 = System.Math.Max(mTempLine1.Distance(mStartPt2), mTempLine1.Distance(mEndPt2))
        Dim mEXchangeX As New Entity.Line
        ' The exchange axis lies on StartLine with its ends placed at those two distances. Its
        ' Pt1 becomes the rotation origin and its length becomes PlaneBoundWith.
        mEXchangeX.Pt1 = Maths.Geometry.PointAtLine(mTemSumY1, StartLine.Pt2, StartLine.Pt1)
        mEXchangeX.Pt2 = Maths.Geometry.PointAtLine(mTemSumY2, StartLine.Pt1, StartLine.Pt2)


        ExChangeOriginPt = mEXchangeX.Pt1
        PlaneBoundWith = mEXchangeX.Length
        TopPlaneBoundheight = mTempY1
        LowPlaneBoundheight = mTempY2

    End Sub
    ''' <summary>
    ''' Translates by the origin, then rotates by minus the angle: x' = dx·cos + dy·sin and y' =
    ''' dy·cos − dx·sin. Example: with the origin at (0,0), an angle of π/2 and the point (0,5),
    ''' the result is (5,0). Z is left at 0, and a new array is returned.
    ''' </summary>
    Public Function CoodinatesExchange(ByRef Point As Double()) As Double()

        '坐标点变换
        '起始点,输入需要变换的原坐标值,输出变换后的坐标值
        Dim mExChangeAngle As Double
        Dim mOriginPtX As Double
        Dim mOriginPtY As Double

        Dim mOriginX As Double
        Dim mOriginY As Double
        Dim mCoodinates(2) As Double
        If Point Is Nothing Or ExChangeOriginPt Is Nothing Then Return Nothing

        mOriginPtX = ExChangeOriginPt(0)
        mOriginPtY = ExChangeOriginPt(1)
        mExChangeAngle = ExChangeAngle
        mOriginX = Point(0)
        mOriginY = Point(1)
        mCoodinates(0) = (mOriginX - mOriginPtX) * System.Math.Cos(mExChangeAngle) + (mOriginY - mOriginPtY) * System.Math.Sin(mExChangeAngle)
        mCoodinates(1) = (mOriginY - mOriginPtY) * System.Math.Cos(mExChangeAngle) - (mOriginX - mOriginPtX) * System.Math.Sin(mExChangeAngle)

        Return mCoodinates

    End Function
    ''' <summary>
    ''' Converts a lone X value: only the X offset from the origin, scaled by cos. Y plays no
    ''' part. Example: Xk = 10, origin X = 2 and angle 0 give 8.
    ''' </summary>
    Public Function CoodinatesExchange(ByVal Xk As Double) As Double

        '起始点
        '输入需要变换的原坐标值
        Dim mOriginPtX As Double
        Dim mOriginPtY As Double
        Dim mExChangeAngle As Double

        Dim mCoodinateX As Double

        mOriginPtX = ExChangeOriginPt(0)
        mOriginPtY = ExChangeOriginPt(1)
        mExChangeAngle = ExChangeAngle
        mCoodinateX = (Xk - mOriginPtX) * System.Math.Cos(mExChangeAngle)

        Return mCoodinateX

    End Function
    ''' <summary>
    ''' Each vertex uses the same formula as the point overload and keeps its Mile. A single
    ''' vertex with no point makes the whole result Nothing, never a partial polyline.
    ''' </summary>
    Public Function CoodinatesExchange(ByRef Pline As Entity.Pline) As Entity.Pline
        Dim mExChangeAngle As Double
        Dim mOriginPtX As Double
        Dim mOriginPtY As Double
        Dim Index As Integer
        Dim mOriginX As Double
        Dim mOriginY As Double
        Dim mePline As Entity.Pline
        Dim mpt As Entity.Point
        If Pline Is Nothing Or ExChangeOriginPt Is Nothing Then Return Nothing

        mOriginPtX = ExChangeOriginPt(0)
        mOriginPtY = ExChangeOriginPt(1)
        mExChangeAngle = ExChangeAngle
        mePline = New Entity.Pline
        For Index = 0 To Pline.PtNum - 1

            If Pline.Pts(Index).Pt Is Nothing = False Then
                mOriginX = Pline.Pts(Index).Pt(0)
                mOriginY = Pline.Pts(Index).Pt(1)
                mpt = New Entity.Point
                mpt.Pt(0) = (mOriginX - mOriginPtX) * System.Math.Cos(mExChangeAngle) + (mOriginY - mOriginPtY) * System.Math.Sin(mExChangeAngle)
                mpt.Pt(1) = (mOriginY - mOriginPtY) * System.Math.Cos(mExChangeAngle) - (mOriginX - mOriginPtX) * System.Math.Sin(mExChangeAngle)

                mpt.Mile = Pline.Pts(Index).Mile
                mePline.Pts.Add(mpt)
            Else
                Return Nothing
            End If
        Next
        mePline.Layer = Pline.Layer
        mePline.LineType = Pline.LineType
        mePline.ConstantWidth = Pline.ConstantWidth
        mePline.LineTypeScale = Pline.LineTypeScale
        mePline.TrimDirection = Pline.TrimDirection
        Return mePline

    End Function
    ''' <summary>
    ''' Both endpoints go through the point overload, so an endpoint that is Nothing comes back
    ''' as Nothing. Layer, scale, miles and trim direction are copied.
    ''' </summary>
    Public Function CoodinatesExchange(ByRef line As Entity.Line) As Entity.Line
        '交换线坐标
        Dim mLine As Entity.Line

        If line Is Nothing Or ExChangeOriginPt Is Nothing Then Return Nothing

        mLine = New Entity.Line
        mLine.Pt1 = New Double(2) {}
        mLine.Pt2 = New Double(2) {}

        mLine.Pt1 = CoodinatesExchange(line.Pt1)
        mLine.Pt2 = CoodinatesExchange(line.Pt2)
        mLine.Layer = line.Layer
        mLine.LineTypeScale = line.LineTypeScale
        mLine.MileI = line.MileI
        mLine.MileJ = line.MileJ
        mLine.TrimDirection = line.TrimDirection
        Return mLine
    End Function
End Class
