Public Class Line
    ''' <summary>
    ''' Both endpoints start as three-element arrays (X, Y, Z) filled with zeros, so methods
    ''' such as Move, Rotate, Scale, GetVLine and GetHLine can write coordinates straight into a
    ''' new Line without allocating first.
    ''' </summary>
    Public Pt1() As Double = New Double(2) {}
    Public Pt2() As Double = New Double(2) {}
    Public MileI As Double 'Đầu nhịp
    Public MileJ As Double 'Cuối nhịp
    Dim mBasePt() As Double
    ''' <summary>
    ''' Enabled is kept as a Double; the property maps it to and from Boolean, so any nonzero
    ''' value reads back as True.
    ''' </summary>
    Dim mEnabled As Double
    Dim mMile As Double
    Dim mLayer As String
    Dim mLineType As String
    Dim mLineTypeScale As Double
    Dim mTrimDirection As String

    ''' <summary>
    ''' Kiểm tra xem đối tượng có Valid không?
    ''' </summary>
    Public ReadOnly Property Valid() As Boolean
        Get
            If Me Is Nothing Then Return False
            If Pt1 Is Nothing Then Return False
            If Pt2 Is Nothing Then Return False
            ' Endpoints closer than 0.0001 count as invalid. If either endpoint is Nothing,
            ' DX, DY and DZ return 0, so Length is 0 and this check also rejects it.
            If Me.Length <= 0.0001 Then Return False
            Return True
        End Get
    End Property

    Public Property BasePt() As Double()
        Get
            Return mBasePt
        End Get
        Set(value As Double())
            mBasePt = value
        End Set
    End Property

    Public ReadOnly Property StartPt() As Point
        Get
            Dim Pt As New Point
            ' The array is cloned, so changing the returned Point never moves this line's
            ' start.
            Pt.Pt = Pt1.Clone
            Return Pt
        End Get
    End Property

    Public ReadOnly Property EndPt() As Point
        Get
            Dim Pt As New Point
            Pt.Pt = Pt2.Clone
            Return Pt
        End Get
    End Property


    Public Property Enabled() As Boolean
        Get
            Return Not (Me.mEnabled = 0)
        End Get
        Set(value As Boolean)
            ' CDbl(True) is -1 in Visual Basic; the getter only tests for zero, so the sign
            ' does not matter.
            mEnabled = CDbl(value)
        End Set
    End Property

    Public Property Mile() As Double
        Get
            Return mMile
        End Get
        Set(value As Double)
            mMile = value
        End Set
    End Property
    Public ReadOnly Property X1() As Double
        Get
            X1 = Pt1(0)
        End Get
    End Property

    Public ReadOnly Property X2() As Double
        Get
            X2 = Pt2(0)
        End Get
    End Property

    Public ReadOnly Property Y1() As Double
        Get
            Y1 = Pt1(1)
        End Get
    End Property

    Public ReadOnly Property Y2() As Double
        Get
            Y2 = Pt2(1)
        End Get
    End Property

    Public ReadOnly Property DX() As Double
        Get
            ' A missing endpoint gives 0 here instead of an exception; Length and Valid rely
            ' on this.
            If Pt2 Is Nothing Or Pt1 Is Nothing Then Return 0
            DX = Pt2(0) - Pt1(0)
        End Get
    End Property

    Public ReadOnly Property DY() As Double
        Get
            If Pt2 Is Nothing Or Pt1 Is Nothing Then Return 0
            DY = Pt2(1) - Pt1(1)
        End Get
    End Property

    Public ReadOnly Property DZ() As Double
        Get
            If Pt2 Is Nothing Or Pt1 Is Nothing Then Return 0
            DZ = Pt2(2) - Pt1(2)
        End Get
    End Property

    Public ReadOnly Property Angle() As Double
        Get
            Angle = Maths.Geometry.Angle(Pt1, Pt2)
        End Get
    End Property

    Public ReadOnly Property CosX() As Double
        Get
            ' For a zero-length line this is 0/0, which yields NaN in Double arithmetic; CosY
            ' and CosZ behave the same way.
            CosX = Me.DX / Me.Length
        End Get
    End Property

    ''' <summary>
    ''' Trả về cosin của trục Y
    ''' </summary>
    Public ReadOnly Property CosY() As Double
        Get
            CosY = Me.DY / Me.Length
        End Get
    End Property

    ''' <summary>
    ''' Trả về cosin của trục Z
    ''' </summary>
    Public ReadOnly Property CosZ() As Double
        Get
            CosZ = Me.DZ / Me.Length
        End Get
    End Property

    Public ReadOnly Property Length() As Double
        Get
            ' The length is the full 3D Euclidean distance, not a plan length; for example,
            ' (0,0,0) to (3,4,12) gives 13.
            Length = (Me.DX ^ 2 + Me.DY ^ 2 + Me.DZ ^ 2) ^ 0.5
        End Get
    End Property

    Public ReadOnly Property Slope() As Decimal
        Get
            ' The tiny term keeps a vertical line from dividing by zero. For DX=0 and DY=5 the
            ' result is 5E+20, which still fits in Decimal. For ordinary DX it has no effect:
            ' DX=2 and DY=1 give 0.5.
            Slope = (Me.DY / (Me.DX + 0.00000000000000000001))
        End Get
    End Property

    Public ReadOnly Property Intercept() As Double
        Get
            ' This is the Y value where the infinite line through the two points crosses X=0,
            ' b = (x2*y1 - x1*y2)/(x2 - x1); for (0,1) and (2,5) it gives 2/2 = 1. The tiny
            ' term plays the same role as in Slope.
            Intercept = (Me.X2 * Me.Y1 - Me.X1 * Me.Y2) / (Me.X2 - Me.X1 + 0.00000000000000000001)
        End Get
    End Property

    Public Property Layer() As String
        Get
            Return mLayer
        End Get
        Set(value As String)
            mLayer = value
        End Set
    End Property

    ''' <summary>
    ''' Kiểu đường
    ''' </summary>
    Public Property LineType() As String
        Get
            Return mLineType
        End Get
        Set(value As String)
            mLineType = value
        End Set
    End Property

    ''' <summary>
    ''' Tỷ lệ kiểu đường
    ''' </summary>
    Public Property LineTypeScale() As Double
        Get
            Return mLineTypeScale
        End Get
        Set(value As Double)
            mLineTypeScale = value
        End Set
    End Property

    ''' <summary>
    ''' Hướng kéo dài
    ''' StartPt: P1-0
    ''' EndPt: P2-1
    ''' Both_Direction: P1-P2
    ''' </summary>
    Public Property TrimDirection() As String
        Get
            Return mTrimDirection
        End Get
        Set(value As String)
            mTrimDirection = value
        End Set
    End Property

    Public ReadOnly Property MidPoint() As Double()
        Get
            ' Each read builds a new array when both endpoints exist, but see GetMidPoint for
            ' the case of a single endpoint.
            Return GetMidPoint()
        End Get
    End Property

    ''' <summary>
    ''' Joins two arrays and drops Nothing entries. It returns Nothing when both inputs are
    ''' Nothing or when no non-Nothing element remains.
    ''' </summary>
    Shared Function AddArray(ByVal A0() As Line, ByVal A1() As Line) As Line()
        Dim lb0, lb1 As Integer
        Dim i, j As Integer
        If A0 Is Nothing And A1 Is Nothing Then
            Return Nothing
        End If
        lb0 = -1
        lb1 = -1
        If Not A0 Is Nothing Then lb0 = UBound(A0)
        If Not A1 Is Nothing Then lb1 = UBound(A1)
        'Khởi tạo
        AddArray = Nothing
        ' Upper bound lb0 + lb1 + 1 gives room for every element of both arrays. A missing
        ' array counts as -1, so A0 with three items and A1 = Nothing gives bound 2, which is
        ' three slots.
        ReDim AddArray(lb0 + lb1 + 1)
        j = 0
        'Điền giá trị vào
        For i = 0 To lb0
            If Not A0(i) Is Nothing Then
                AddArray.SetValue(A0(i), j)
                j += 1
            End If
        Next
        For i = 0 To lb1
            If Not A1(i) Is Nothing Then
                AddArray.SetValue(A1(i), j)
                j += 1
            End If
        Next
        If j > 0 Then
            ' The array is trimmed to the count actually filled. With one Nothing among A0's
            ' three items, j ends at 2 and the result keeps indices 0 to 1.
            ReDim Preserve AddArray(j - 1)
        Else
            AddArray = Nothing
        End If
    End Function

    Public Function Copy() As Line
        ' Only endpoints, layer, line type, scale, Enabled and the span marks are copied.
        ' BasePt, Mile and TrimDirection stay at their defaults in the copy.
        If Pt1 Is Nothing OrElse Pt2 Is Nothing Then Return Nothing
        Dim NewLine As New Line
        NewLine.Pt1 = Pt1.Clone
        NewLine.Pt2 = Pt2.Clone
        NewLine.Layer = Me.Layer
        NewLine.LineType = LineType
        NewLine.LineTypeScale = LineTypeScale
        NewLine.Enabled = Enabled
        NewLine.MileI = MileI
        NewLine.MileJ = MileJ
        Return NewLine
    End Function

    Public Function GetMidXFromY(ByVal Y As Double) As Double
        Dim X As Double
        X = (Pt2(0) + Pt1(0)) / 2
        ' This is linear interpolation along the line, and Y outside the span extrapolates:
        ' with (0,0) to (4,2) and Y=1, X=2. When the line is flat within 1E-8, any Y maps to
        ' the average of the two X values.
        If Math.Abs(Pt2(1) - Pt1(1)) > 0.00000001 Then
            X = Pt1(0) + (Y - Pt1(1)) / (Pt2(1) - Pt1(1)) * (Pt2(0) - Pt1(0))
        End If
        Return X
    End Function

    Public Function GetMidYFromX(ByVal X As Double) As Double
        Dim Y As Double
        Y = (Pt2(1) + Pt1(1)) / 2
        ' This mirrors GetMidXFromY with the axes swapped; a line that is vertical within 1E-8
        ' returns the average Y.
        If Math.Abs(Pt2(0) - Pt1(0)) > 0.00000001 Then
            Y = Pt1(1) + (X - Pt1(0)) / (Pt2(0) - Pt1(0)) * (Pt2(1) - Pt1(1))
        End If
        Return Y
    End Function

    Public Function ToPline() As Pline
        Dim Line1 As Pline
        If Pt1 Is Nothing Or Pt2 Is Nothing Then Return Nothing
        Line1 = New Pline
        Line1.Pts = New System.Collections.Generic.List(Of Point)
        ' StartPt and EndPt clone the coordinates, so the polyline's points are independent of
        ' this line.
        Line1.Pts.Add(Me.StartPt)
        Line1.Pts.Add(Me.EndPt)
        Line1.Layer = Layer
        Line1.Mile = Mile
        ' This assigns the same BasePt array reference, so the line and the polyline share one
        ' array. MileI and MileJ are not carried over.
        Line1.BasePt = BasePt
        Line1.Enabled = Enabled
        Line1.LineType = Me.LineType
        Line1.LineTypeScale = LineTypeScale
        Return Line1
    End Function

    Public Function Extend(ByVal StartLength As Double, ByVal EndLength As Double) As Line
        If Pt1 Is Nothing Or Pt2 Is Nothing Then Return Nothing
        Extend = New Line
        ' Lengths within 0.0001 of zero leave that end as an exact clone. Otherwise the start
        ' is computed from Pt1 toward Pt2 and the end from Pt2 toward Pt1, both with the
        ' length negated, so the two ends are treated alike. The result carries no layer or
        ' line type.
        If Math.Abs(StartLength) > 0.0001 Then
            Extend.Pt1 = Maths.Geometry.PointAtLine(-StartLength, Pt1, Pt2)
        Else
            If Not Pt1 Is Nothing Then
                Extend.Pt1 = Pt1.Clone
            End If
        End If
        If Math.Abs(EndLength) > 0.0001 Then
            Extend.Pt2 = Maths.Geometry.PointAtLine(-EndLength, Pt2, Pt1)
        Else
            If Not Pt2 Is Nothing Then
                Extend.Pt2 = Pt2.Clone
            End If
        End If
    End Function

    Public Function GetStartCrossLine() As Line
        Dim Line0 As New Line
        ' Both cross-line methods use the same fixed 100 argument; the start version passes
        ' the endpoints in reverse order (Pt2, Pt1) compared with GetEndCrossLine.
        Line0.Pt1 = Maths.Geometry.LeftPoint(Pt2, Pt1, 100)
        Line0.Pt2 = Maths.Geometry.RightPoint(Pt2, Pt1, 100)
        Return Line0
    End Function

    Public Function GetEndCrossLine() As Line
        Dim Line0 As New Line
        Line0.Pt1 = Maths.Geometry.LeftPoint(Pt1, Pt2, 100)
        Line0.Pt2 = Maths.Geometry.RightPoint(Pt1, Pt2, 100)
        Return Line0
    End Function

    Private Function GetMidPoint() As Double()
        Dim MidPoint(2) As Double
        ' With only one endpoint present, that endpoint's own array is returned, not a copy,
        ' so writing into the result changes the line. With neither present, the result is all
        ' zeros.
        If Pt1 Is Nothing And Pt2 IsNot Nothing Then Return Pt2
        If Pt1 IsNot Nothing And Pt2 Is Nothing Then Return Pt1
        If Pt1 IsNot Nothing And Pt2 IsNot Nothing Then
            MidPoint(0) = (Pt1(0) + Pt2(0)) / 2
            MidPoint(1) = (Pt1(1) + Pt2(1)) / 2
            MidPoint(2) = (Pt1(2) + Pt2(2)) / 2
        End If
        Return MidPoint
    End Function

    ''' <summary>
    ''' Tịnh tiến đường trong không gian
    ''' </summary>
    Public Function Move(ByVal LastPt() As Double, ByVal NewPt() As Double) As Line
        If NewPt Is Nothing Then Return Nothing
        ' A missing LastPt is treated as the origin, so NewPt itself becomes the displacement.
        ' The ReDim only replaces the local parameter.
        If LastPt Is Nothing Then ReDim LastPt(2)
        Dim Line0 As New Line
        ' Each coordinate shifts by NewPt - LastPt; for example, LastPt (1,1,0) and NewPt
        ' (4,5,0) move both ends by (3,4,0). Only coordinates are set on the result.
        Line0.Pt1(0) = Pt1(0) + NewPt(0) - LastPt(0)
        Line0.Pt1(1) = Pt1(1) + NewPt(1) - LastPt(1)
        Line0.Pt1(2) = Pt1(2) + NewPt(2) - LastPt(2)

        Line0.Pt2(0) = Pt2(0) + NewPt(0) - LastPt(0)
        Line0.Pt2(1) = Pt2(1) + NewPt(1) - LastPt(1)
        Line0.Pt2(2) = Pt2(2) + NewPt(2) - LastPt(2)
        Return Line0
    End Function


    ''' <summary>
    ''' Quay đối tượng quanh trục của nó
    ''' </summary>
    ''' <param name="Pt0">Điểm gốc</param>
    ''' <param name="Alf">Góc theo radian</param>
    Public Function Rotate(ByVal Pt0() As Double, ByVal Alf As Double) As Line
        If Pt0 Is Nothing Then Return Nothing
        Dim Line0 As New Line
        ' This is a plane rotation about Pt0 in X and Y, counterclockwise for positive Alf:
        ' Pt0 at the origin, (1,0) and Alf = Pi/2 give (0,1). The result's Z values stay 0
        ' from the array initializer.
        Line0.Pt1(0) = Pt0(0) + (Pt1(0) - Pt0(0)) * Math.Cos(Alf) - (Pt1(1) - Pt0(1)) * Math.Sin(Alf)
        Line0.Pt1(1) = Pt0(1) + (Pt1(0) - Pt0(0)) * Math.Sin(Alf) + (Pt1(1) - Pt0(1)) * Math.Cos(Alf)

        Line0.Pt2(0) = Pt0(0) + (Pt2(0) - Pt0(0)) * Math.Cos(Alf) - (Pt2(1) - Pt0(1)) * Math.Sin(Alf)
        Line0.Pt2(1) = Pt0(1) + (Pt2(0) - Pt0(0)) * Math.Sin(Alf) + (Pt2(1) - Pt0(1)) * Math.Cos(Alf)
        Return Line0
    End Function

    ''' <summary>
    ''' Lấy đường đối xứng
    ''' </summary>
    ''' <param name="Axis">Trục đối xứng</param>
    Public Function Mirror(ByVal Axis As Line) As Line
        Dim Pt0 As New Point
        Pt0.Pt = Pt1.Clone
        ' This local Pt2 hides the field, which is why the next line reaches the field through
        ' Me.Pt2.
        Dim Pt2 As New Point
        Pt2.Pt = Me.Pt2.Clone

        Mirror = New Line
        Mirror.Pt1 = Pt0.Mirror(Axis).Clone
        Mirror.Pt2 = Pt2.Mirror(Axis).Clone
        ' Only Layer is carried to the mirrored line; line type, scale and Enabled stay at
        ' their defaults.
        Mirror.Layer = Me.Layer
    End Function

    ''' <summary>
    ''' The BasePt parameter hides the BasePt property inside this method.
    ''' </summary>
    Public Function Scale(ByVal BasePt() As Double, ByVal ScaleK As Double) As Line
        If Me Is Nothing Then Return Nothing
        Scale = New Line
        ' Each coordinate becomes base + (p - base) * k; for example, base (0,0,0), point
        ' (2,4,0) and k = 0.5 give (1,2,0). A negative k also flips the line through the base
        ' point. Attributes are not copied.
        Scale.Pt1(0) = BasePt(0) + (Pt1(0) - BasePt(0)) * ScaleK
        Scale.Pt1(1) = BasePt(1) + (Pt1(1) - BasePt(1)) * ScaleK
        Scale.Pt1(2) = BasePt(2) + (Pt1(2) - BasePt(2)) * ScaleK

        Scale.Pt2(0) = BasePt(0) + (Pt2(0) - BasePt(0)) * ScaleK
        Scale.Pt2(1) = BasePt(1) + (Pt2(1) - BasePt(1)) * ScaleK
        Scale.Pt2(2) = BasePt(2) + (Pt2(2) - BasePt(2)) * ScaleK

    End Function

    Public Function GetYi(ByVal Xi As Double) As Double
        Return Maths.Geometry.MidValue(X1, Y1, X2, Y2, Xi)
    End Function

    Public Function GetXi(ByVal Yi As Double) As Double
        ' This passes the same endpoints with the X and Y roles exchanged, so one helper
        ' serves both directions.
        Return Maths.Geometry.MidValue(Y1, X1, Y2, X2, Yi)
    End Function

    ''' <summary>
    ''' No return type is declared, so callers receive Object. Atan(1) is Pi/4, so the windows
    ''' are about -Pi/2 to Pi/2 and 3Pi/2 to 2Pi. Inside them a full Copy is returned; otherwise
    ''' the ends are swapped, with no attributes.
    ''' </summary>
    Public Function OrderLineDirecton()
        Dim Line0 As New Line
        Dim Alf As Double = Angle
        Dim Alf1 As Double = -Math.Atan(1) * 2 + 0.001
        Dim Alf2 As Double = Math.Atan(1) * 2 + 0.0001
        Dim Alf3 As Double = Math.Atan(1) * 6 + 0.001
        Dim Alf4 As Double = Math.Atan(1) * 8 + 0.0001
        If (Alf > Alf1 And Alf < Alf2) Or (Alf > Alf3 And Alf < Alf4) Then
            'Phương trục mở rộng dương
            Line0 = Copy()
        Else
            Line0.Pt1 = Pt2.Clone
            Line0.Pt2 = Pt1.Clone
        End If
        Return Line0
    End Function


    Public Function Distance(ByVal Pt() As Double) As Decimal
        If Pt Is Nothing Or Pt1 Is Nothing Or Pt2 Is Nothing Then Return 0
        Dim K1, K2 As Decimal
        ' For a vertical line (DX under 1E-10) the slope is replaced by 1E+18. For two
        ' coincident points it becomes 0. Only X and Y take part, so Z is ignored.
        If Math.Abs(Pt1(0) - Pt2(0)) < 0.0000000001 Then
            If Math.Abs(Pt1(1) - Pt2(1)) = 0 Then
                K1 = 0
            Else
                K1 = 1.0E+18
            End If
        Else
            K1 = (Pt1(1) - Pt2(1)) / (Pt1(0) - Pt2(0))
        End If
        If Math.Abs(K1) < 0.0000000001 Then
            K2 = 1.0E+18
        Else
            K2 = -1 / K1
        End If
        Dim Pt0() As Double = Maths.Geometry.GetIntersection(Pt1, K1, Pt, K2)
        Distance = Maths.Geometry.Distance(Pt0, Pt)
    End Function

    Public Function GetNearestPt(ByVal PtI() As Double) As Double()
        ' Slope is Decimal and widens to Double here. A horizontal line uses -1E+18 as the
        ' cross slope, the opposite sign to the constant in Distance.
        Dim K0 As Double = Slope
        Dim K1 As Double
        If K0 = 0 Then
            K1 = -1.0E+18
        Else
            K1 = -1 / K0
        End If
        GetNearestPt = Maths.Geometry.GetIntersection(Pt1, K0, PtI, K1)
    End Function

    ''' <summary>
    ''' Khoảng cách giữa điểm đến đường
    ''' </summary>
    Public Function AbsolutDistanece(ByVal Pt0() As Double) As Decimal
        ' These locals hide the fields; the next two lines load them from Me.
        Dim Pt1(), Pt2(), A, B, C, P As Double
        Dim S, Dis, Hb, Hc As Double
        Pt1 = Me.Pt1
        Pt2 = Me.Pt2
        A = Maths.Geometry.Distance(Pt0, Pt1)
        B = Maths.Geometry.Distance(Pt0, Pt2)
        C = Maths.Geometry.Distance(Pt1, Pt2)
        ' A zero-length line returns 0 rather than dividing by C below.
        If C < 0.0000000000001 Then Return 0
        P = (A + B + C) / 2
        'Diện tích
        S = (P * Math.Abs((P - A) * (P - B) * (P - C))) ^ 0.5
        'Khoảng cách đến đường
        Dis = (2 * S) / C
        'Hình chiếu
        Hb = (A ^ 2 - Dis ^ 2) ^ 0.5
        ' A is the distance to Pt1, B to Pt2 and C the length. Heron's formula gives the area
        ' S, and 2S/C is the height, with Abs absorbing small negative rounding. Hb and Hc are
        ' the projections of A and B onto the line. For (0,0) to (4,0) and Pt0 (2,3), the
        ' height is 3 and Hb = Hc = 2. For Pt0 (6,3), Hb = 6 > 4, so the result is B, about
        ' 3.606.
        Hc = (B ^ 2 - Dis ^ 2) ^ 0.5
        If Hb > C Or Hc > C Then
            'Chân đường vuông góc nằm ngoài đường thẳng
            Dis = Math.Min(A, B)
        End If
        Return Dis
    End Function

    Public Shared Function ChangeCoordinates(ByVal Line1 As Line, ByVal ScaleK As Double,
        ByVal BasePt() As Double) As Line
        If Line1 Is Nothing Then Return Nothing
        Dim Line2 As New Line
        ' Layer, LineType, LineTypeScale and TrimDirection are carried over; Enabled, Mile and
        ' the span marks are not.
        Line2.Pt1 = Point.ChangeCoordinates(Line1.Pt1, ScaleK, BasePt)
        Line2.Pt2 = Point.ChangeCoordinates(Line1.Pt2, ScaleK, BasePt)
        Line2.Layer = Line1.Layer
        Line2.LineType = Line1.LineType
        Line2.LineTypeScale = Line1.LineTypeScale
        Line2.TrimDirection = Line1.TrimDirection
        Return Line2
    End Function


#Region " Support"

    ''' <summary>
    ''' This builds a fixed vertical line at X = Xk spanning Y from -1000 to 1000 with Z = 0.
    ''' GetHLine does the same horizontally at Y = Yk.
    ''' </summary>
    Shared Function GetVLine(ByVal Xk As Double) As Line
        GetVLine = New Line
        GetVLine.Pt1(0) = Xk
        GetVLine.Pt1(1) = -1000
        GetVLine.Pt2(0) = Xk
        GetVLine.Pt2(1) = 1000
    End Function

    Shared Function GetHLine(ByVal Yk As Double) As Line
        GetHLine = New Line
        GetHLine.Pt1(0) = -1000
        GetHLine.Pt1(1) = Yk
        GetHLine.Pt2(0) = 1000
        GetHLine.Pt2(1) = Yk
    End Function

    Public Function Inverse() As Line
        Dim L As New Line
        ' The ends are swapped and the drawing attributes kept. MileI and MileJ are neither
        ' copied nor exchanged.
        L.Pt1 = Pt2.Clone
        L.Pt2 = Pt1.Clone
        L.Layer = Layer
        L.LineType = LineType
        L.LineTypeScale = LineTypeScale
        L.Enabled = Enabled
        Return L
    End Function

    ''' <summary>
    ''' Hướng dương
    ''' </summary>
    Public Function PositiveDir() As Boolean
        Dim Alf As Double = Angle
        Dim Alf1 As Double = -Math.Atan(1) * 2 - 0.0001
        Dim Alf2 As Double = Math.Atan(1) * 2 + 0.0001
        Dim Alf3 As Double = Math.Atan(1) * 6 + 0.0001
        Dim Alf4 As Double = Math.Atan(1) * 8 + 0.0001
        ' The windows are (-Pi/2 - 0.0001, Pi/2 + 0.0001) and (3Pi/2 + 0.0001, 2Pi + 0.0001).
        ' An angle of exactly Pi/2 counts as positive, while Pi or 3Pi/2 does not. Accepting
        ' both negative and near-2Pi values covers either angle convention.
        If (Alf > Alf1 And Alf < Alf2) Or (Alf > Alf3 And Alf < Alf4) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Sub GetBoundingBox(ByRef MinPt() As Double, ByRef MaxPt() As Double)
        ' ReDim(3) makes four elements; index 3 is never set and stays 0. Because the arrays
        ' are ByRef, the caller's arrays are replaced, not filled.
        ReDim MinPt(3)
        ReDim MaxPt(3)
        MinPt(0) = Math.Min(Pt1(0), Pt2(0))
        MinPt(1) = Math.Min(Pt1(1), Pt2(1))
        MinPt(2) = Math.Min(Pt1(2), Pt2(2))

        MaxPt(0) = Math.Max(Pt1(0), Pt2(0))
        MaxPt(1) = Math.Max(Pt1(1), Pt2(1))
        MaxPt(2) = Math.Max(Pt1(2), Pt2(2))
    End Sub
#End Region
End Class
