''' <summary>
''' Holds two outlines of one solid block, PLineI at level Zi and PLineJ at level Zj, and
''' derives from them side triangles, areas, volume and elevation lines. Nearly every method
''' pairs point i of PLineI with point i of PLineJ, so PLineJ must have at least as many points
''' as PLineI.
''' </summary>
Public Class SolidUnit

    ''' <summary>
    ''' Outline at level Zi. The loops in GetSolidData and the elevation builders take their
    ''' point count from this outline.
    ''' </summary>
    Public PLineI As Entity.Pline
    Public PLineJ As Entity.Pline
    ''' <summary>
    ''' Three points spanning the sloped plane through level Zi, filled by InitializeSlopeLine.
    ''' </summary>
    Public SlopePtI() As Entity.Point
    Public SlopePtJ() As Entity.Point
    Public UnionIndex As Integer
    Public Zi As Double
    Public Zj As Double
    ''' <summary>
    ''' Rise in Z per unit of Y for the plane at Zi. It tilts the lateral elevation lines and
    ''' the Z values built by InitializeSlopeLine and GetSlopePline.
    ''' </summary>
    Public SlopeYi As Double
    Public SlopeYj As Double
    Private mType As Short
    Private mIndex As Integer
    Private mID As Short

    ''' <summary>
    ''' Outline PLineI at level Zi and PLineJ at level Zj, with the slopes of the two level planes.
    ''' </summary>
    Public Sub New(ByVal PLineI As Entity.Pline, ByVal PLineJ As Entity.Pline, ByVal Zi As Double, ByVal Zj As Double, ByVal SlopeYi As Double, ByVal SlopeYj As Double)
        Me.PLineI = PLineI
        Me.PLineJ = PLineJ
        Me.Zi = Zi
        Me.Zj = Zj
        Me.SlopeYi = SlopeYi
        Me.SlopeYj = SlopeYj
        InitializeSlopeLine()
    End Sub

    ''' <summary>
    ''' Each point is replaced by a new Point built from a clone of its coordinates with Z set
    ''' to Zk. The Point objects the outline held before are left unchanged.
    ''' </summary>
    Public Shared Sub GetPLineZ(ByRef PLine As Entity.Pline, ByVal Zk As Double)
        For i As Integer = 0 To PLine.Pts.Count - 1
            Dim Pt As New Entity.Point
            Pt.Pt = PLine.Pts(i).Pt.Clone
            Pt.Pt(2) = Zk
            PLine.Pts(i) = Pt
        Next
    End Sub

    ''' <summary>
    ''' Each level gets a plane that contains a line parallel to X at its base height and tilts
    ''' only along Y. For example, Zi = 10 and SlopeYi = 0.02 give (-1,0,10), (1,0,10) and
    ''' (0,100,12).
    ''' </summary>
    Private Sub InitializeSlopeLine()
        'constraint lateralline
        ReDim SlopePtI(2)
        ReDim SlopePtJ(2)
        SlopePtI(0) = New Entity.Point
        SlopePtI(0).Pt(0) = -1
        SlopePtI(0).Pt(1) = 0
        SlopePtI(0).Pt(2) = Zi
        SlopePtI(1) = New Entity.Point
        SlopePtI(1).Pt(0) = 1
        SlopePtI(1).Pt(1) = 0
        SlopePtI(1).Pt(2) = Zi
        SlopePtI(2) = New Entity.Point
        SlopePtI(2).Pt(0) = 0
        SlopePtI(2).Pt(1) = 100
        SlopePtI(2).Pt(2) = Zi + 100 * SlopeYi

        SlopePtJ(0) = New Entity.Point
        SlopePtJ(0).Pt(0) = -1
        SlopePtJ(0).Pt(1) = 0
        SlopePtJ(0).Pt(2) = Zj
        SlopePtJ(1) = New Entity.Point
        SlopePtJ(1).Pt(0) = 1
        SlopePtJ(1).Pt(1) = 0
        SlopePtJ(1).Pt(2) = Zj
        SlopePtJ(2) = New Entity.Point
        SlopePtJ(2).Pt(0) = 0
        SlopePtJ(2).Pt(1) = 100
        SlopePtJ(2).Pt(2) = Zj + 100 * SlopeYj
    End Sub

    Private Sub AlignTopBottomPLine()
        Dim PlineNumI = 0, PlineNumJ = 0, PlineNumMax As Integer
        If Me.PLineI IsNot Nothing AndAlso Me.PLineI.Pts IsNot Nothing Then PlineNumI = Me.PLineI.Pts.Count
        If Me.PLineJ IsNot Nothing AndAlso Me.PLineJ.Pts IsNot Nothing Then PlineNumJ = Me.PLineJ.Pts.Count
        PlineNumMax = Math.Max(PlineNumI, PlineNumJ)
        If Me.PLineI IsNot Nothing Then Call AddPtToPline(Me.PLineI, PlineNumMax)
        If Me.PLineJ IsNot Nothing Then Call AddPtToPline(Me.PLineJ, PlineNumMax)
    End Sub

    ''' <summary>
    ''' Each segment i to i+1 of PLineI is paired with the same segment of PLineJ. For each pair
    ''' the method builds two section triangles at the segment ends and two boundary triangles
    ''' that split the quadrilateral side face. PLineJ must reach index PtNum - 1 of PLineI.
    ''' </summary>
    Public Function GetSolidData() As List(Of SolidData)
        Dim PLine1 = Me.PLineI
        Dim PLine2 = Me.PLineJ
        Dim MaxPta = Me.PLineI.GetMaxPt
        Dim MinPta = Me.PLineI.GetMinPt
        Dim MaxPtb = Me.PLineJ.GetMaxPt
        Dim MinPtb = Me.PLineJ.GetMinPt
        Dim XCi, Xmaxai, XCj, Xmaxaj As Double
        XCi = (MaxPta.Pt(0) + MinPta.Pt(0)) / 2
        XCj = (MaxPtb.Pt(0) + MinPtb.Pt(0)) / 2
        Xmaxai = (MaxPta.Pt(1) + MinPta.Pt(1)) / 2
        Xmaxaj = (MaxPtb.Pt(1) + MinPtb.Pt(1)) / 2

        Dim PtC(2) As Double
        PtC(0) = (Math.Max(MaxPta.Pt(0), MaxPtb.Pt(0)) + Math.Min(MinPta.Pt(0), MinPtb.Pt(0))) / 2
        PtC(1) = (Math.Max(MaxPta.Pt(1), MaxPtb.Pt(1)) + Math.Min(MinPta.Pt(1), MinPtb.Pt(1))) / 2
        Dim SolidList = New List(Of SolidData)
        Dim Pa(2) As Double, Pb(2) As Double
        Dim Pc(2) As Double, Pd(2) As Double
        For i As Integer = 0 To PLine1.PtNum - 2
            Dim SolidData As New SolidData
            ReDim SolidData.SectionPointsI(2)
            ReDim SolidData.SectionPointsJ(2)
            ReDim SolidData.BoundaryPointsI(2)
            ReDim SolidData.BoundaryPointsJ(2)
            Dim SideLengthI = Maths.Geometry.Distance(PLine1.Pts(i).Pt, PLine1.Pts(i + 1).Pt)
            Dim SideLengthJ = Maths.Geometry.Distance(PLine2.Pts(i).Pt, PLine2.Pts(i + 1).Pt)
            Pa = PLine1.Pts(i).Pt.Clone
            Pb = PLine1.Pts(i + 1).Pt.Clone
            Pc = PLine2.Pts(i).Pt.Clone
            Pd = PLine2.Pts(i + 1).Pt.Clone
            Dim XsmallAi = PLine1.Pts(i + 0).Pt(0)
            Dim YsmallAi = PLine1.Pts(i + 0).Pt(1)
            Dim ZsmallAi = PLine1.Pts(i + 0).Pt(2)
            Dim XsmallCj = PLine2.Pts(i + 0).Pt(0)
            Dim YsmallCj = PLine2.Pts(i + 0).Pt(1)
            Dim ZsmallCj = PLine2.Pts(i + 0).Pt(2)
            Dim XbigAi = PLine1.Pts(i + 1).Pt(0)
            Dim YbigAi = PLine1.Pts(i + 1).Pt(1)
            Dim ZbigAi = PLine1.Pts(i + 1).Pt(2)
            Dim XbigCj = PLine2.Pts(i + 1).Pt(0)
            Dim YbigCj = PLine2.Pts(i + 1).Pt(1)
            Dim ZbigCj = PLine2.Pts(i + 1).Pt(2)
            ' The segment counts as negative unless Y strictly grows from point i to point i+1
            ' on PLineI. Equal Y values keep Negative True.
            SolidData.Negative = True
            If YsmallAi < YbigAi Then
                SolidData.Negative = False
            End If
            Dim ii As Integer
            For ii = 0 To 2
                SolidData.SectionPointsI(ii) = New Entity.Point
                SolidData.SectionPointsJ(ii) = New Entity.Point
                SolidData.BoundaryPointsI(ii) = New Entity.Point
                SolidData.BoundaryPointsJ(ii) = New Entity.Point
            Next

            If Math.Max(YbigAi, YbigCj) > Math.Max(YsmallAi, YsmallCj) Then
                SolidData.SectionPointsI(0).Pt(0) = XbigAi
                SolidData.SectionPointsI(0).Pt(1) = YbigAi
                SolidData.SectionPointsI(0).Pt(2) = ZbigAi
                SolidData.SectionPointsI(1).Pt(0) = Math.Max(XbigAi, XbigCj) + 1
                SolidData.SectionPointsI(1).Pt(1) = YbigAi
                SolidData.SectionPointsI(1).Pt(2) = ZbigAi
                SolidData.SectionPointsI(2).Pt(0) = XbigCj
                SolidData.SectionPointsI(2).Pt(1) = YbigCj
                SolidData.SectionPointsI(2).Pt(2) = ZbigCj

                SolidData.SectionPointsJ(0).Pt(0) = XsmallAi
                SolidData.SectionPointsJ(0).Pt(1) = YsmallAi
                SolidData.SectionPointsJ(0).Pt(2) = ZsmallAi
                SolidData.SectionPointsJ(1).Pt(0) = Math.Min(XsmallAi, XsmallCj) - 1
                SolidData.SectionPointsJ(1).Pt(1) = YsmallAi
                SolidData.SectionPointsJ(1).Pt(2) = ZsmallAi
                SolidData.SectionPointsJ(2).Pt(0) = XsmallCj
                SolidData.SectionPointsJ(2).Pt(1) = YsmallCj
                SolidData.SectionPointsJ(2).Pt(2) = ZsmallCj
            Else
                SolidData.SectionPointsI(0).Pt(0) = XsmallAi
                SolidData.SectionPointsI(0).Pt(1) = YsmallAi
                SolidData.SectionPointsI(0).Pt(2) = ZsmallAi
                SolidData.SectionPointsI(1).Pt(0) = Math.Max(XsmallAi, XsmallCj) + 1
                SolidData.SectionPointsI(1).Pt(1) = YsmallAi
                SolidData.SectionPointsI(1).Pt(2) = ZsmallAi
                SolidData.SectionPointsI(2).Pt(0) = XsmallCj
                SolidData.SectionPointsI(2).Pt(1) = YsmallCj
                SolidData.SectionPointsI(2).Pt(2) = ZsmallCj

                SolidData.SectionPointsJ(0).Pt(0) = XbigAi
                SolidData.SectionPointsJ(0).Pt(1) = YbigAi
                SolidData.SectionPointsJ(0).Pt(2) = ZbigAi
                SolidData.SectionPointsJ(1).Pt(0) = Math.Min(XbigAi, XbigCj) - 1
                SolidData.SectionPointsJ(1).Pt(1) = YbigAi
                SolidData.SectionPointsJ(1).Pt(2) = ZbigAi
                SolidData.SectionPointsJ(2).Pt(0) = XbigCj
                SolidData.SectionPointsJ(2).Pt(1) = YbigCj
                SolidData.SectionPointsJ(2).Pt(2) = ZbigCj
            End If

            Dim DistAC = Maths.Geometry.DistanceToLine(Pc, Pd, Pa)
            Dim DistBC = Maths.Geometry.DistanceToLine(Pc, Pd, Pb)
            Dim DistCA = Maths.Geometry.DistanceToLine(Pa, Pb, Pc)
            Dim DistCB = Maths.Geometry.DistanceToLine(Pa, Pb, Pd)
            ' If C lies farther from edge AB than A lies from edge CD, the face is split along
            ' diagonal AD into CDA and DAB. Otherwise it is split along diagonal BC into ABC
            ' and BCD.
            If DistCA > DistAC Then
                SolidData.BoundaryPointsI(0).Pt = Pc.Clone
                SolidData.BoundaryPointsI(1).Pt = Pd.Clone
                SolidData.BoundaryPointsI(2).Pt = Pa.Clone
                SolidData.BoundaryPointsJ(0).Pt = Pd.Clone
                SolidData.BoundaryPointsJ(1).Pt = Pa.Clone
                SolidData.BoundaryPointsJ(2).Pt = Pb.Clone
            Else
                SolidData.BoundaryPointsI(0).Pt = Pa.Clone
                SolidData.BoundaryPointsI(1).Pt = Pb.Clone
                SolidData.BoundaryPointsI(2).Pt = Pc.Clone
                SolidData.BoundaryPointsJ(0).Pt = Pb.Clone
                SolidData.BoundaryPointsJ(1).Pt = Pc.Clone
                SolidData.BoundaryPointsJ(2).Pt = Pd.Clone
            End If
            SolidList.Add(SolidData)
        Next
        Return SolidList
    End Function


    ''' <summary>
    ''' These properties rebuild the lines on every read and keep nothing, so repeated reads
    ''' repeat the whole computation.
    ''' </summary>
    Public ReadOnly Property FrontVLine() As Entity.Pline()
        Get
            Return GetFrontVLine()
        End Get
    End Property
    Public ReadOnly Property PositiveLateralVLine() As Entity.Pline()
        Get
            Dim p() As Entity.Pline
            p = GetPositiveLateralVLine()
            Return p
        End Get
    End Property
    Public ReadOnly Property NegativeLateralVLine() As Entity.Pline()
        Get
            Return GetNegativeLateralVLine()
        End Get
    End Property

    Public Property ID() As Short
        Get
            Return mID
        End Get
        Set(ByVal value As Short)
            mID = value
        End Set
    End Property

    ''' <summary>
    ''' Volume is the mean of the two end areas times the height between levels, the sign of the
    ''' height dropped. For example, areas 10 and 6 with Zi = 0 and Zj = 4 give (10 + 6) / 2 * 4
    ''' = 32.
    ''' </summary>
    Public Function GetVolume() As Double
        Dim AreaI = GetArea(PLineI)
        Dim AreaJ = GetArea(PLineJ)
        Dim Volume = (AreaI + AreaJ) / 2 * Math.Abs(Zj - Zi)
        Return Volume
    End Function

    ''' <summary>
    ''' Returns Nothing if either outline is missing. Otherwise only the first Min(PtNum) paired
    ''' points are used, X and Y come from Maths.Geometry.MidValue and every Z is set to Zk.
    ''' </summary>
    Public Function GetMidPline(ByVal Zk As Double) As Entity.Pline
        Dim i As Integer
        Dim MidPLine As Entity.Pline
        Dim MidPt As Entity.Point
        MidPLine = New Entity.Pline
        If PLineI Is Nothing Or PLineJ Is Nothing Then Return Nothing
        For i = 0 To Math.Min(PLineI.PtNum, PLineJ.PtNum) - 1
            MidPt = New Entity.Point
            MidPt.Pt(0) = Maths.Geometry.MidValue(Zi, PLineI.Pts(i).Pt(0), Zj, PLineJ.Pts(i).Pt(0), Zk)
            MidPt.Pt(1) = Maths.Geometry.MidValue(Zi, PLineI.Pts(i).Pt(1), Zj, PLineJ.Pts(i).Pt(1), Zk)
            MidPt.Pt(2) = Zk
            MidPLine.Pts.Add(MidPt)
        Next
        Return MidPLine
    End Function

    ''' <summary>
    ''' Gives a front-elevation line, with X across and height up, lying at Zi and spanning the
    ''' X values of the points GetMinPt and GetMaxPt return for PLineI.
    ''' </summary>
    Public Function GetFrontXLineI() As Entity.Line
        Dim XLine As Entity.Line
        Dim MaxPt = PLineI.GetMaxPt
        Dim MinPt = PLineI.GetMinPt
        XLine = New Entity.Line
        XLine.Pt1(0) = MinPt.Pt(0)
        XLine.Pt1(1) = Zi
        XLine.Pt2(0) = MaxPt.Pt(0)
        XLine.Pt2(1) = Zi
        Return XLine
    End Function

    Public Function GetFrontXLineJ() As Entity.Line
        Dim XLine As Entity.Line
        Dim MaxPt = PLineJ.GetMaxPt
        Dim MinPt = PLineJ.GetMinPt
        XLine = New Entity.Line
        XLine.Pt1(0) = MinPt.Pt(0)
        XLine.Pt1(1) = Zj
        XLine.Pt2(0) = MaxPt.Pt(0)
        XLine.Pt2(1) = Zj
        Return XLine
    End Function

    ''' <summary>
    ''' In side elevation Y runs across, and the height follows the sloped plane as Zi + SlopeYi
    ''' * Y. For example, Zi = 10, SlopeYi = 0.02 and Y from -5 to 5 give heights 9.9 to 10.1.
    ''' </summary>
    Public Function GetLateralXLineI() As Entity.Line
        Dim MaxPt, MinPt As Entity.Point
        Dim XLine As Entity.Line
        XLine = New Entity.Line
        MaxPt = PLineI.GetMaxPt
        MinPt = PLineI.GetMinPt
        XLine.Pt1(0) = MinPt.Pt(1)
        XLine.Pt1(1) = Zi + SlopeYi * MinPt.Pt(1)
        XLine.Pt2(0) = MaxPt.Pt(1)
        XLine.Pt2(1) = Zi + SlopeYi * MaxPt.Pt(1)
        Return XLine
    End Function

    Public Function GetLateralXLineJ() As Entity.Line
        Dim MaxPt, MinPt As Entity.Point
        Dim XLine As Entity.Line
        MaxPt = PLineJ.GetMaxPt
        MinPt = PLineJ.GetMinPt
        XLine = New Entity.Line
        XLine.Pt1(0) = MinPt.Pt(1)
        XLine.Pt1(1) = Zj + SlopeYj * MinPt.Pt(1)
        XLine.Pt2(0) = MaxPt.Pt(1)
        XLine.Pt2(1) = Zj + SlopeYj * MaxPt.Pt(1)
        Return XLine
    End Function

    ''' <summary>
    ''' Each edge joining point i of PLineI to point i of PLineJ is projected to (X, Z), with Y
    ''' kept in the third coordinate as a depth for BuildVLines. Only pairs with both Y values
    ''' above 0 are taken. If there are none, pairs with both Y values below 0 are taken
    ''' instead. Pairs on Y = 0 or with mixed signs never appear.
    ''' </summary>
    Public Function GetFrontVLine() As Entity.Pline()
        Dim i As Integer
        Dim Lines(PLineI.Pts.Count - 1) As Entity.Line
        Dim LineNum As Integer
        Dim VLines() As Entity.Pline
        Dim XiI(), XiJ() As Double
        For i = 0 To PLineI.Pts.Count - 1
            If PLineI.Pts(i).Pt(1) > 0 And PLineJ.Pts(i).Pt(1) > 0 Then
                Lines(LineNum) = New Entity.Line
                Lines(LineNum).Pt1(0) = PLineI.Pts(i).Pt(0)
                Lines(LineNum).Pt1(1) = PLineI.Pts(i).Pt(2)
                Lines(LineNum).Pt1(2) = PLineI.Pts(i).Pt(1)
                Lines(LineNum).Pt2(0) = PLineJ.Pts(i).Pt(0)
                Lines(LineNum).Pt2(1) = PLineJ.Pts(i).Pt(2)
                Lines(LineNum).Pt2(2) = PLineJ.Pts(i).Pt(1)
                Lines(LineNum).Enabled = True
                LineNum += 1
            End If
        Next
        ' This fallback runs only when no pair lay fully at positive Y, so the two sides are
        ' never mixed in one result.
        If LineNum = 0 Then
            For i = 0 To PLineI.Pts.Count - 1
                If PLineI.Pts(i).Pt(1) < 0 And PLineJ.Pts(i).Pt(1) < 0 Then
                    Lines(LineNum) = New Entity.Line
                    Lines(LineNum).Pt1(0) = PLineI.Pts(i).Pt(0)
                    Lines(LineNum).Pt1(1) = PLineI.Pts(i).Pt(2)
                    Lines(LineNum).Pt1(2) = PLineI.Pts(i).Pt(1)
                    Lines(LineNum).Pt2(0) = PLineJ.Pts(i).Pt(0)
                    Lines(LineNum).Pt2(1) = PLineJ.Pts(i).Pt(2)
                    Lines(LineNum).Pt2(2) = PLineJ.Pts(i).Pt(1)
                    Lines(LineNum).Enabled = True
                    LineNum += 1
                End If
            Next
        End If
        If LineNum = 0 Then Return Nothing
        ' The unused tail left by skipped pairs is cut off before duplicates are removed,
        ' since RejectSameLines walks the whole array.
        ReDim Preserve Lines(LineNum - 1)
        Lines = RejectSameLines(Lines)
        ' The distinct X values (tolerance 0.001) are sorted ascending, so index 0 and the
        ' last index are the outline's extreme X values that BuildVLines compares against.
        XiI = PLineI.GetXi
        XiI = Maths.Array.RejectSame(XiI, 0.001)
        Maths.Array.MintoMax(XiI)
        XiJ = PLineJ.GetXi
        XiJ = Maths.Array.RejectSame(XiJ, 0.001)
        Maths.Array.MintoMax(XiJ)
        ' Slopes of 0 are passed because the front elevation is not tilted.
        VLines = BuildVLines(Lines, XiI, XiJ, 0, 0)
        Return VLines
    End Function

    ''' <summary>
    ''' Edges are projected to (Y, Z) with X as depth, keeping only pairs whose X is strictly
    ''' positive on both outlines.
    ''' </summary>
    Public Function GetPositiveLateralVLine() As Entity.Pline()
        Dim i As Integer
        Dim Lines(PLineI.Pts.Count - 1) As Entity.Line
        Dim LineNum As Integer
        For i = 0 To PLineI.Pts.Count - 1
            If PLineI.Pts(i).Pt(0) > 0 And PLineJ.Pts(i).Pt(0) > 0 Then
                Lines(LineNum) = New Entity.Line
                Lines(LineNum).Pt1(0) = PLineI.Pts(i).Pt(1)
                Lines(LineNum).Pt1(1) = PLineI.Pts(i).Pt(2)
                Lines(LineNum).Pt1(2) = PLineI.Pts(i).Pt(0)
                Lines(LineNum).Pt2(0) = PLineJ.Pts(i).Pt(1)
                Lines(LineNum).Pt2(1) = PLineJ.Pts(i).Pt(2)
                Lines(LineNum).Pt2(2) = PLineJ.Pts(i).Pt(0)
                Lines(LineNum).Enabled = True
                LineNum += 1
            End If
        Next
        If LineNum = 0 Then Return Nothing
        ReDim Preserve Lines(LineNum - 1)
        Lines = RejectSameLines(Lines)
        Dim VLines() As Entity.Pline
        Dim YiI() As Double = PLineI.GetYi
        YiI = Maths.Array.RejectSame(YiI, 0.001)
        Maths.Array.MintoMax(YiI)
        Dim YiJ() As Double = PLineJ.GetYi
        YiJ = Maths.Array.RejectSame(YiJ, 0.001)
        Maths.Array.MintoMax(YiJ)
        VLines = BuildVLines(Lines, YiI, YiJ, SlopeYi, SlopeYj)
        Return VLines
    End Function

    ''' <summary>
    ''' Uses the same (Y, Z) projection as the positive view, but every pair is taken whatever
    ''' the sign of its X, so LineNum equals the point count of PLineI.
    ''' </summary>
    Public Function GetNegativeLateralVLine() As Entity.Pline()
        Dim i As Integer
        Dim Lines(PLineI.Pts.Count - 1) As Entity.Line
        Dim LineNum As Integer
        For i = 0 To PLineI.Pts.Count - 1
            Lines(LineNum) = New Entity.Line
            Lines(LineNum).Pt1(0) = PLineI.Pts(i).Pt(1)
            Lines(LineNum).Pt1(1) = PLineI.Pts(i).Pt(2)
            Lines(LineNum).Pt1(2) = PLineI.Pts(i).Pt(0)
            Lines(LineNum).Pt2(0) = PLineJ.Pts(i).Pt(1)
            Lines(LineNum).Pt2(1) = PLineJ.Pts(i).Pt(2)
            Lines(LineNum).Pt2(2) = PLineJ.Pts(i).Pt(0)
            Lines(LineNum).Enabled = True
            LineNum += 1
        Next
        If LineNum = 0 Then Return Nothing
        ReDim Preserve Lines(LineNum - 1)
        Lines = RejectSameLines(Lines)
        Dim VLines() As Entity.Pline
        Dim YiI() As Double = PLineI.GetYi
        YiI = Maths.Array.RejectSame(YiI, 0.001)
        Maths.Array.MintoMax(YiI)
        Dim YiJ() As Double = PLineJ.GetYi
        YiJ = Maths.Array.RejectSame(YiJ, 0.001)
        Maths.Array.MintoMax(YiJ)
        VLines = BuildVLines(Lines, YiI, YiJ, SlopeYi, SlopeYj)
        Return VLines
    End Function

    ''' <summary>
    ''' Sums the trapezoids (X1 + X2) * dY / 2 between each segment and the Y axis, then drops
    ''' the sign that follows from the walking direction. For example, (0,0), (2,0), (2,3),
    ''' (0,3) give 0 + 6 + 0 = 6, the area of the 2 by 3 rectangle.
    ''' </summary>
    Public Shared Function GetArea(ByVal PlineA As Entity.Pline) As Double
        Dim Area, X1, X2 As Double
        Dim i As Integer
        If PlineA Is Nothing Then Return 0
        ' Points are inserted where the outline crosses X = 0, so every summed segment lies on
        ' one side of the axis.
        PlineA = AddPtAtX0(PlineA, 0)
        Area = 0
        For i = 1 To PlineA.PtNum - 1
            X1 = PlineA.Pts(i - 1).Pt(0)
            X2 = PlineA.Pts(i).Pt(0)
            Dim DY As Double = PlineA.Pts(i).Pt(1) - PlineA.Pts(i - 1).Pt(1)
            Area += (X1 + X2) * DY / 2
        Next
        Area = Math.Abs(Area)
        Return Area
    End Function

    ''' <summary>
    ''' Sums the areas of all outlines. A Nothing array gives 0, and Nothing entries add 0
    ''' through the single-outline overload.
    ''' </summary>
    Public Shared Function GetArea(ByVal PLines() As Entity.Pline) As Double
        If PLines Is Nothing Then Return 0
        Dim Area As Double
        For i As Integer = 0 To UBound(PLines)
            Area += GetArea(PLines(i))
        Next
        Return Area
    End Function

    ''' <summary>
    ''' Area and moment build up only over segments whose X1 + X2 is not near zero, which keeps
    ''' the division in YC finite. If every segment is skipped, Area stays 0 and the Double
    ''' division returns NaN rather than throwing.
    ''' </summary>
    Public Function GetX0(ByVal Pline As Entity.Pline) As Double
        Dim Area, X1, X2, DX As Double
        Dim i As Integer
        Dim Moment, Y1, Y2 As Double
        For i = 1 To Pline.PtNum - 1
            Y1 = Pline.Pts(i - 1).Pt(1)
            Y2 = Pline.Pts(i).Pt(1)
            X1 = Pline.Pts(i - 1).Pt(0)
            X2 = Pline.Pts(i).Pt(0)
            DX = X2 - X1
            If Math.Abs(X1 + X2) > 0.00000001 Then
                Area += (X1 + X2) * (Y2 - Y1) / 2
                Dim YC As Double = (X1 + 2 * X2) / 3 / (X1 + X2) * (Y2 - Y1)
                Moment += (X1 + X2) * (Y2 - Y1) / 2 * (Y1 + YC)
            End If
        Next
        Dim X0 As Double
        X0 = Moment / Area
        Return X0
    End Function

    ''' <summary>
    ''' Builds a new outline that reuses the original Point objects and adds a point with X = 0
    ''' inside each segment whose ends have strictly opposite X signs. An end lying exactly on X
    ''' = 0 adds nothing.
    ''' </summary>
    Public Shared Function AddPtAtX0(ByVal PLA As Entity.Pline, ByVal X0 As Double) As Entity.Pline
        Dim i, PtCount As Integer
        Dim NewPLine As Entity.Pline
        Dim Pa(), Pb(), Px() As Double
        NewPLine = New Entity.Pline
        ReDim Pa(2)
        ReDim Pb(2)
        ReDim Px(2)
        For i = 0 To PLA.PtNum - 2
            Pa = PLA.Pts(i).Pt.Clone
            Pb = PLA.Pts(i + 1).Pt.Clone
            NewPLine.Pts.Add(PLA.Pts(i))
            PtCount += 1
            If Pa(0) > 0 And Pb(0) < 0 Or Pa(0) < 0 And Pb(0) > 0 Then
                Px(0) = 0
                ' Linear interpolation in Y at X = 0, with the tiny term keeping the divisor
                ' off exactly zero. For example, Pa = (-2,1) and Pb = (2,5) give 1 + 4 / 4 * 2
                ' = 3. Px(2) is never written, so the inserted point has Z = 0.
                Px(1) = Pa(1) + (Pb(1) - Pa(1)) / (Pb(0) - Pa(0) + 1.0E-120) * -Pa(0)
                Dim Pt As New Entity.Point
                Pt.Pt = Px.Clone
                NewPLine.Pts.Add(Pt)
            End If
        Next
        ' The loop adds only the start of each segment, so the final point is added here. An
        ' outline with no points fails on this index.
        NewPLine.Pts.Add(PLA.Pts(PLA.PtNum - 1))
        Return NewPLine
    End Function

    ''' <summary>
    ''' Hides edges behind the outermost ones and turns the rest into drawing polylines. Across
    ''' the view, coordinate 0 is the horizontal position, 1 the height and 2 the depth. XiI and
    ''' XiJ must be sorted, since only their first and last entries are read.
    ''' </summary>
    Private Function BuildVLines(ByVal Lines() As Entity.Line, ByVal XiI() As Double, ByVal XiJ() As Double, ByVal SlopeI As Double, ByVal SlopeJ As Double) As Entity.Pline()
        Dim i, k As Integer
        Dim TempLine As Entity.Line
        Dim MaxZLast As Double
        ' Starting at -1000 means that, on a side with no edge at the extreme position, only
        ' edges deeper than -1000 are removed.
        Dim MaxZFirst As Double = -1000
        MaxZLast = -1000
        Dim VLines() As Entity.Pline
        For i = 0 To UBound(Lines)
            If Lines(i) IsNot Nothing Then
                ' Finds the greatest depth among edges starting at the smallest and at the
                ' largest horizontal value of outline I.
                If Math.Abs(Lines(i).Pt1(0) - XiI(0)) < 0.0001 And MaxZFirst < Lines(i).Pt1(2) Then
                    MaxZFirst = Lines(i).Pt1(2)
                End If
                If Math.Abs(Lines(i).Pt1(0) - XiI(UBound(XiI))) < 0.0001 And MaxZLast < Lines(i).Pt1(2) Then
                    MaxZLast = Lines(i).Pt1(2)
                End If
            End If
        Next
        ' An edge left of 0 that is shallower than the deepest edge at the left extreme is
        ' dropped, and the same rule applies on the right. Edges starting exactly at 0 are
        ' always kept.
        For i = 0 To UBound(Lines)
            If Lines(i) IsNot Nothing AndAlso Lines(i).Pt1(0) < 0 AndAlso Lines(i).Pt1(2) < MaxZFirst Then
                Lines(i) = Nothing
            End If
            If Lines(i) IsNot Nothing AndAlso Lines(i).Pt1(0) > 0 AndAlso Lines(i).Pt1(2) < MaxZLast Then
                Lines(i) = Nothing
            End If
        Next
        Dim Result(UBound(Lines)) As Entity.Line
        Dim LineNum As Integer = 0
        For i = 0 To UBound(Lines)
            If Lines(i) IsNot Nothing Then
                ' Depth is cleared once hiding is done, so the output lies flat in the drawing
                ' plane.
                Lines(i).Pt1(2) = 0
                Lines(i).Pt2(2) = 0
                Result(LineNum) = Lines(i)
                LineNum += 1
            End If
        Next
        If LineNum = 0 Then Return Nothing
        ReDim Preserve Result(LineNum - 1)
        ' Swaps only when both ends of the later edge lie left of the earlier one, so crossing
        ' edges keep their relative order and the result is not a strict sort.
        For i = 0 To UBound(Result) - 1
            For k = i + 1 To UBound(Result)
                If Result(k).Pt1(0) < Result(i).Pt1(0) And Result(k).Pt2(0) < Result(i).Pt2(0) Then
                    TempLine = Result(i)
                    Result(i) = Result(k)
                    Result(k) = TempLine
                End If
            Next
        Next
        ReDim VLines(UBound(Result))
        For i = 0 To UBound(Result)
            If Math.Abs(Result(i).Pt1(0) - XiI(0)) < 0.0001 And Math.Abs(Result(i).Pt2(0) - XiJ(0)) < 0.0001 Or Math.Abs(Result(i).Pt1(0) - XiI(UBound(XiI))) < 0.0001 And Math.Abs(Result(i).Pt2(0) - XiJ(UBound(XiJ))) < 0.0001 Then
                Result(i).Layer = ""
            Else
                Result(i).Layer = ""
            End If
            ' Lifts each end by its horizontal position times the slope so lateral views
            ' follow the sloped plane. For example, height 10 at Y = 50 with slope 0.02
            ' becomes 11. The front view passes 0 and stays unchanged.
            Result(i).Pt1(1) = Result(i).Pt1(1) + Result(i).Pt1(0) * SlopeI
            Result(i).Pt2(1) = Result(i).Pt2(1) + Result(i).Pt2(0) * SlopeJ
            VLines(i) = Result(i).ToPline()
        Next
        Return VLines
    End Function

    ''' <summary>
    ''' Drops every later line whose start and end both lie within 0.001 of an earlier line's
    ''' start and end. A reversed duplicate is kept. The array clone keeps the caller's array
    ''' unchanged, the survivors are returned as copies, and Nothing is returned when none
    ''' remain.
    ''' </summary>
    Private Function RejectSameLines(ByVal Lines() As Entity.Line) As Entity.Line()
        Dim i As Integer
        Dim Temp() As Entity.Line
        If Lines Is Nothing Then Return Nothing
        Temp = Lines.Clone
        Dim Dist1, Dist2 As Double
        Dim k As Integer
        Dim Result() As Entity.Line
        Dim LineNum As Integer
        For i = 0 To UBound(Temp) - 1
            If Temp(i) IsNot Nothing Then
                For k = i + 1 To UBound(Temp)
                    If Temp(k) IsNot Nothing Then
                        Dist1 = Maths.Geometry.Distance(Temp(i).Pt1, Temp(k).Pt1)
                        Dist2 = Maths.Geometry.Distance(Temp(i).Pt2, Temp(k).Pt2)
                        If Dist1 < 0.001 And Dist2 < 0.001 Then
                            Temp(k) = Nothing
                        End If
                    End If
                Next
            End If
        Next
        ReDim Result(UBound(Temp))
        LineNum = 0
        For i = 0 To UBound(Temp)
            If Temp(i) IsNot Nothing Then
                Result(LineNum) = Temp(i).Copy()
                LineNum += 1
            End If
        Next
        If LineNum > 0 Then
            ReDim Preserve Result(LineNum - 1)
        Else
            Result = Nothing
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Appends references to the current last point until the outline holds PtNum points, so
    ''' padding adds no new shape. For example, 4 points padded to 6 repeat the fourth point
    ''' twice. An empty outline with PtNum above 0 fails on index -1.
    ''' </summary>
    Private Sub AddPtToPline(ByRef PLine As Entity.Pline, ByVal PtNum As Integer)
        Dim i As Integer
        Dim NewPLine As Entity.Pline
        Dim OldNum As Integer = PLine.PtNum
        NewPLine = New Entity.Pline
        For i = 1 To PLine.Pts.Count - 1
            If PLine.Pts(i) Is Nothing Then
                NewPLine.Pts.Add(PLine.Pts(i - 1))
            End If
        Next
        If OldNum < PtNum Then
            For i = OldNum To PtNum - 1
                PLine.Pts.Add(PLine.Pts(i - 1))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Keeps X and Y and puts each point on the sloped plane at height Z0 + Y * Slope. For
    ''' example, Z0 = 10, Slope = 0.02 and Y = -50 give Z = 9.
    ''' </summary>
    Private Function GetSlopePline(ByVal PLine As Entity.Pline, ByVal Z0 As Double, ByVal Slope As Double) As Entity.Pline
        Dim i As Integer
        Dim SlopePLine As Entity.Pline
        Dim Pt As Entity.Point
        SlopePLine = New Entity.Pline
        For i = 0 To PLine.Pts.Count - 1
            Pt = New Entity.Point
            Pt.Pt(0) = PLine.Pts(i).Pt(0)
            Pt.Pt(1) = PLine.Pts(i).Pt(1)
            Pt.Pt(2) = Z0 + PLine.Pts(i).Pt(1) * Slope
            SlopePLine.Pts.Add(Pt)
        Next
        Return SlopePLine
    End Function
End Class
