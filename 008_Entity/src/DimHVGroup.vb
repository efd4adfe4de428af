Imports SystemData

Public Class DimHVGroup
    ''' <summary>
    ''' Shared drawing context that supplies text height and width, ScaleK, Unit, BasePt and the
    ''' DimTextReplace formatter to everything below.
    ''' </summary>
    Friend SystemContext As Datas

    Friend ExtraSpace As Double
    Friend SpaceOffset As Double
    Public TextReplace() As String
    ''' <summary>
    ''' Ordered spacings along the baseline; GetDimSingle turns each one into a segment that starts
    ''' where the previous one ended.
    ''' </summary>
    Friend Spaces() As Double
    Public DimXi() As Double
    ''' <summary>
    ''' After GetDimSingle, this equals the number of entries kept in AllDim; after the instance
    ''' ChangeTextReplace, it equals the number of merged spacings.
    ''' </summary>
    Public DimNum As Integer

    ''' <summary>
    ''' Filled by GetDimSingle and trimmed to the dimensions actually built; AddList and the shared
    ''' GetDim helpers read it.
    ''' </summary>
    Public AllDim() As Entity.DimHV
    Friend Label As String
    Private mLeftLineLength As Double
    Private mRightLineLength As Double
    Private mBaseLine As Entity.Line
    Private mBaseLineChanged As Boolean
    Private mSpaceScaleK As Double
    Private mTextDistance As Double
    Private mSpaceScaled As Boolean

    Public Sub New(ByVal MySys As Datas)
        MyBase.New()
        Me.SystemContext = MySys
    End Sub
    Public Sub New(ByVal MySys As Datas, ByVal AllDimSpace As Double(), ByVal DimTextReplace As String())
        MyBase.New()
        Me.SystemContext = MySys
        Me.Spaces = AllDimSpace
        TextReplace = DimTextReplace
    End Sub

    ''' <summary>
    ''' Same as the previous constructor, but also sets the text distance that GetDimSingle copies
    ''' onto every dimension.
    ''' </summary>
    Public Sub New(ByVal MySys As Datas, ByVal MyDimSpace As Double(), ByVal DimTextReplace As String(), ByVal MyTextDistance As Double)
        MyBase.New()

        Me.SystemContext = MySys
        Me.Spaces = MyDimSpace
        TextReplace = DimTextReplace
        Me.TextDistance = MyTextDistance

    End Sub
    Public Sub New(ByVal MySys As Datas, ByVal DimTextReplace As String(), ByVal myDimXi() As Double, ByVal MyTextDistance As Double, Optional ByVal Angle As Double() = Nothing)
        MyBase.New()
        Me.SystemContext = MySys
        Me.DimXi = myDimXi
        ' GetSpaceFromXi returns absolute differences, so coordinates given in descending order
        ' still give positive spacings.
        Me.Spaces = GetSpaceFromXi(DimXi)
        TextReplace = DimTextReplace
        Me.TextDistance = MyTextDistance
    End Sub
    ''' <summary>
    ''' Unlike GetSpaceFromXi, this keeps the sign of each difference; for example, DimXI {300, 100}
    ''' gives Spaces {-200}.
    ''' </summary>
    Public Sub New(ByVal MySys As Datas, ByVal DimTextReplace As String(), ByVal DimXI() As Double)
        MyBase.New()
        Me.SystemContext = MySys
        TextReplace = DimTextReplace

        Dim i As Integer
        ' With n coordinates there are n - 1 gaps, so the last index is UBound(DimXI) - 1.
        ReDim Spaces(UBound(DimXI) - 1)
        For i = 0 To UBound(DimXI) - 1
            Spaces(i) = DimXI(i + 1) - DimXI(i)
        Next i

    End Sub

    Public Property LeftLineLength() As Double
        Get
            Return Me.mLeftLineLength
        End Get
        Set(ByVal value As Double)
            Me.mLeftLineLength = value
        End Set
    End Property
    Public Property RightLineLength() As Double
        Get
            Return Me.mRightLineLength
        End Get
        Set(ByVal value As Double)
            Me.mRightLineLength = value
        End Set
    End Property

    Public ReadOnly Property DimTextH() As Double
        Get
            Return SystemContext.SetDWG.DimTextH
        End Get
    End Property
    Public ReadOnly Property TextWidth() As Double
        Get
            Return SystemContext.SetDWG.TextWidth
        End Get
    End Property
    Public ReadOnly Property Unit() As SystemData.DrawingUnit
        Get
            Return SystemContext.Unit
        End Get
    End Property
    Public ReadOnly Property ScaleK() As Double
        Get
            Return SystemContext.ScaleK
        End Get
    End Property

    Public Overridable Property BaseLine() As Entity.Line
        Get
            Return mBaseLine
        End Get
        Set(ByVal value As Entity.Line)
            mBaseLine = value
        End Set
    End Property

    ''' <summary>
    ''' When True, each dimension receives a copy of the computed baseline as is; when False, its
    ''' end points are passed through Point.ChangeCoordinates with ScaleK and BasePt.
    ''' </summary>
    Public Property BaseLineChanged() As Boolean
        Get
            Return mBaseLineChanged
        End Get
        Set(ByVal value As Boolean)
            mBaseLineChanged = value
        End Set
    End Property
    ''' <summary>
    ''' Tỉ lệ khoảng ngăn ký huệu cách nhau.
    ''' Khi đề Khoảng cách N = mặc định = 1
    ''' Khi nhập N = ... thì N>1 thì SpaceScaleK phải khác 1
    ''' đoạn theo tỉ lệ
    ''' </summary>
    Public Property SpaceScaleK() As Double
        Get
            Dim b As Double = mSpaceScaleK

            ' A zero value means the property was never set, and it is read as 1. DimTextMove
            ' therefore never receives zero as the factor.
            If b = 0 Then
                b = 1
            End If
            Return b
        End Get
        Set(ByVal value As Double)
            mSpaceScaleK = value
        End Set
    End Property

    Public Property TextDistance() As Double
        Get
            Return mTextDistance
        End Get
        Set(ByVal value As Double)
            mTextDistance = value

        End Set
    End Property

    ''' <summary>
    ''' When False, GetDimSingle multiplies each spacing by ScaleK; the shared GetDimH and GetDimV
    ''' helpers set this to True because their spacings are already in drawing units.
    ''' </summary>
    Public Property SpaceScaled() As Boolean
        Get
            Return mSpaceScaled
        End Get
        Set(ByVal value As Boolean)
            mSpaceScaled = value
        End Set
    End Property

    ''' <summary>
    ''' Call order: BaseLine and Spaces must be set first. GetDimSingle then builds AllDim, and
    ''' DimTextMove places the texts using the text height, the text width and SpaceScaleK. The two
    ''' flags are passed to it unchanged.
    ''' </summary>
    Public Overridable Sub GetDim(ByVal StartToLeftSide As Boolean, Optional ByVal LastToRightSide As Boolean = True)
        If BaseLine Is Nothing Then
            Exit Sub
        End If
        With SystemContext
            GetDimSingle()
            Dim textMove As New DimTextMove(SystemContext.SetDWG.DimTextH, SystemContext.SetDWG.TextWidth, SpaceScaleK)
            textMove.GetTextLocation(AllDim, StartToLeftSide, LastToRightSide)
        End With

    End Sub
    ''' <summary>
    ''' Same as the other overload, but with both side flags fixed to True.
    ''' </summary>
    Public Overridable Sub GetDim()

        If BaseLine Is Nothing Then
            Exit Sub
        End If
        GetDimSingle()

        Dim textMove As New DimTextMove(SystemContext.SetDWG.DimTextH, SystemContext.SetDWG.TextWidth, SpaceScaleK)
        textMove.GetTextLocation(AllDim, True, True)


    End Sub
    ''' <summary>
    ''' Walks the spacings, keeping K0 as the running distance from BaseLine.Pt1. Each step makes a
    ''' segment from the previous distance to the new one along the baseline.
    ''' </summary>
    Private Sub GetDimSingle()
        If BaseLine Is Nothing Then
            Exit Sub
        End If
        If Spaces IsNot Nothing Then
            DimNum = UBound(Spaces) + 1
        Else
            DimNum = 0
            Exit Sub
        End If

        With Me
            Dim s As DimAligned

            Dim Pt0() As Double = .BaseLine.Pt1
            Dim Pt1n() As Double = .BaseLine.Pt2
            Dim i As Integer
            Dim Temp1() As Double = New Double(2) {}
            Dim BasePoint1() As Double = New Double(2) {}

            ' AllDim is sized for every spacing and trimmed at the end, because zero-length
            ' spacings are skipped and leave no entry.
            ReDim AllDim(Me.DimNum - 1)
            Dim j As Integer = 0
            Dim K0 As Double = 0
            Dim olx As Double
            ' When no labels were supplied, the array is created with unset entries, which the
            ' loop below turns into empty strings.
            If Me.TextReplace Is Nothing Then
                ReDim TextReplace(Me.DimNum - 1)
            End If

            For i = 0 To DimNum - 1

                s = New DimAligned(SystemContext)
                olx = K0
                If SpaceScaled Then
                    K0 = K0 + Spaces(i)
                Else

                    K0 = K0 + Spaces(i) * ScaleK

                End If
                ' Spacings of 0.001 or less add no dimension. For example, Spaces {100, 0, 200}
                ' with SpaceScaled True takes K0 from 0 to 100, 100 and 300, so only two
                ' dimensions result.
                If Math.Abs(K0 - olx) > 1 / 1000 Then
                    s.BaseLine.Pt1 = Maths.Geometry.PointAtLine(olx, Pt0, Pt1n)
                    s.BaseLine.Pt2 = Maths.Geometry.PointAtLine(K0, Pt0, Pt1n)

                    ' In Visual Basic, comparing with vbNullString is also true for an empty
                    ' string, so both unset and empty labels end up as "".
                    If Me.TextReplace Is Nothing OrElse Me.TextReplace(i) = vbNullString Then
                        Me.TextReplace(i) = ""
                    End If


                    If s.DimLine.Length > 1 / 1000 Then

                        s.TextReplace = TextReplace(i)

                        ' Only dimensions whose DimLine is longer than 0.001 are stored, and j
                        ' packs them to the front of AllDim without gaps.
                        If s IsNot Nothing AndAlso s.DimLine IsNot Nothing AndAlso s.DimLine.Length > 1 / 1000 Then
                            AllDim(j) = New DimHV(SystemContext)
                            If BaseLineChanged Then
                                AllDim(j).BaseLine = s.BaseLine.Copy
                            Else
                                AllDim(j).BaseLine.Pt1 = Point.ChangeCoordinates(s.BaseLine.Pt1, SystemContext.ScaleK, SystemContext.BasePt)
                                AllDim(j).BaseLine.Pt2 = Point.ChangeCoordinates(s.BaseLine.Pt2, SystemContext.ScaleK, SystemContext.BasePt)
                            End If
                            AllDim(j).TextDistance = TextDistance
                            AllDim(j).TextReplace = s.TextReplace
                            AllDim(j).LeftLineLength = Me.LeftLineLength
                            AllDim(j).RightLineLength = Me.RightLineLength

                            j = j + 1
                        End If
                    End If
                End If
            Next i

            ' DimNum now counts only the stored dimensions. If none were stored, ReDim Preserve to
            ' index -1 leaves AllDim as an empty array.
            Me.DimNum = j
            ReDim Preserve AllDim(j - 1)

        End With

    End Sub


    ''' <summary>
    ''' Merges runs of equal neighbouring spacings, within 0.001, into one spacing labelled "count x
    ''' spacing". The optional FirstSpace and LastSpace are added at the two ends when they are
    ''' larger than 0.001.
    ''' </summary>
    Public Sub ChangeTextReplace(ByVal FirstSpace As Double, ByVal LastSpace As Double)
        With SystemContext
            Dim TextReplace() As String
            Dim dimSpace() As Double
            Dim j As Integer
            Dim txt1 As String
            Dim Txt2 As String
            dimSpace = Spaces
            With Me
                ReDim .TextReplace(UBound(dimSpace) + 2)
                ReDim .Spaces(UBound(dimSpace) + 2)
                j = 0
                If FirstSpace > 1 / 1000 Then
                    .TextReplace(j) = ""
                    .Spaces(j) = FirstSpace
                    j = j + 1
                End If

                Dim Bang As Boolean = False
                Dim NumSta As Integer = 0
                Dim ViTri As Integer
                Bang = False
                ' NumSta counts equal adjacent pairs in the current run, and ViTri remembers an
                ' index inside it. A run is written out when it breaks or when the last pair is
                ' reached.
                For i As Integer = 0 To UBound(dimSpace) - 1
                    If (Math.Abs(dimSpace(i) - dimSpace(i + 1)) < 0.001) Then
                        Bang = True
                        NumSta = NumSta + 1
                        ViTri = i
                    Else
                        Bang = False
                    End If

                    If ((Bang = False) Or (Bang = True And i = UBound(dimSpace) - 1)) Then
                        If NumSta > 0 Then
                            ' The pair count plus one gives the number of spacings. For example,
                            ' {100, 100, 100, 200} gives two pairs, so NumSta becomes 3 and the
                            ' merged spacing is 300, labelled 3 x the formatted 100.
                            NumSta = NumSta + 1
                            txt1 = CStr(NumSta) & " x " & SystemContext.DimTextReplace(dimSpace(ViTri))
                            Txt2 = " = " & SystemContext.DimTextReplace(NumSta * dimSpace(ViTri))
                            ' The " = total" suffix, formatted through DimTextReplace, is kept
                            ' only when the run has six or more spacings.
                            If NumSta < 6 Then Txt2 = ""
                            .Spaces(j) = NumSta * dimSpace(ViTri)
                            .TextReplace(j) = txt1 & Txt2
                        Else
                            .Spaces(j) = dimSpace(i)
                            .TextReplace(j) = ""
                        End If
                        j = j + 1
                        NumSta = 0
                    End If
                Next
                ' The last spacing still has to be written when it is the only one, or when it
                ' differs from its neighbour. A run that reached the end has already included it.
                ' The example above adds 200 here, giving {300, 200}.
                If UBound(dimSpace) = 0 OrElse (UBound(dimSpace) > 0 AndAlso Math.Abs(dimSpace(UBound(dimSpace)) - dimSpace(UBound(dimSpace) - 1)) > 1 / 1000) Then
                    .Spaces(j) = dimSpace(UBound(dimSpace))
                    .TextReplace(j) = ""
                    j = j + 1
                End If

                If LastSpace > 1 / 1000 Then
                    .TextReplace(j) = ""
                    .Spaces(j) = LastSpace
                    j = j + 1
                End If
                .DimNum = j
                ReDim Preserve .TextReplace(j - 1)
                ReDim Preserve .Spaces(j - 1)

            End With

        End With
    End Sub
    ''' <summary>
    ''' Shared form of the same merge, with a tighter 0.0001 equality tolerance. It works on a copy
    ''' of the old spacings and rebuilds dimSpace and TextReplace through the ByRef arguments.
    ''' </summary>
    Public Shared Sub ChangeTextReplace(ByVal FirstSpace As Double, ByVal LastSpace As Double, ByVal MySys As Datas, ByRef dimSpace() As Double, ByRef TextReplace() As String)
        Dim TextReplace1() As String = Nothing

        With MySys
            ' A Nothing spacing array leaves both ByRef arguments unchanged.
            If dimSpace Is Nothing Then Exit Sub
            Dim j As Integer
            Dim txt1 As String
            Dim Txt2 As String
            ' OldSpace keeps the old array after dimSpace is redimensioned, so the loop reads the
            ' original values while it writes the merged ones.
            Dim OldSpace() As Double = dimSpace
            ReDim TextReplace(UBound(OldSpace) + 2)
            ReDim dimSpace(UBound(OldSpace) + 2)
            j = 0
            If FirstSpace > 1 / 1000 Then
                TextReplace(j) = ""
                dimSpace(j) = FirstSpace
                j = j + 1
            End If

            Dim Bang As Boolean = False
            Dim NumSta As Integer = 0
            Dim ViTri As Integer
            Bang = False
            For i As Integer = 0 To UBound(OldSpace) - 1
                If (Math.Abs(OldSpace(i) - OldSpace(i + 1)) < 0.0001) Then
                    Bang = True
                    NumSta = NumSta + 1
                    ViTri = i
                Else
                    Bang = False
                End If

                If ((Bang = False) Or (Bang = True And i = UBound(OldSpace) - 1)) Then
                    If NumSta > 0 Then
                        NumSta = NumSta + 1
                        txt1 = CStr(NumSta) & " x " & MySys.DimTextReplace(OldSpace(ViTri))
                        Txt2 = " = " & MySys.DimTextReplace(NumSta * OldSpace(ViTri))
                        If NumSta < 6 Then Txt2 = ""
                        dimSpace(j) = NumSta * OldSpace(ViTri)
                        TextReplace(j) = txt1 & Txt2
                    Else
                        dimSpace(j) = OldSpace(i)
                        TextReplace(j) = ""
                    End If
                    j = j + 1
                    NumSta = 0
                End If
            Next
            If UBound(OldSpace) = 0 OrElse (UBound(OldSpace) > 0 AndAlso Math.Abs(OldSpace(UBound(OldSpace)) - OldSpace(UBound(OldSpace) - 1)) > 0.0001) Then
                dimSpace(j) = OldSpace(UBound(OldSpace))
                TextReplace(j) = ""
                j = j + 1
            End If

            If LastSpace > 1 / 1000 Then
                TextReplace(j) = ""
                dimSpace(j) = LastSpace
                j = j + 1
            End If

            ReDim Preserve TextReplace(j - 1)
            ReDim Preserve dimSpace(j - 1)

        End With
    End Sub
    ''' <summary>
    ''' Uses the caller's labels for each spacing without merging runs. Pt2 only sets a horizontal
    ''' line through Y0; the dimension ends come from the cumulative spacings given to PointAtLine.
    ''' </summary>
    Public Shared Function GetDimH(ByVal Xi() As Double, ByVal StartX As Double, ByVal Y0 As Double, ByVal H As Double, ByVal MySys As Datas, ByVal TextReplace() As String, Optional ByVal BaseLineChanged As Boolean = False) As Entity.DimHV()
        Dim Space() As Double = GetSpaceFromXi(Xi)

        ' Fewer than two coordinates give no spacings, so the result is Nothing rather than an
        ' empty array.
        If Space Is Nothing OrElse Space.Length = 0 Then Return Nothing

        Dim BaseLine As New Entity.Line
        Dim TextReplace1() As String = Nothing
        BaseLine.Pt1(0) = StartX
        BaseLine.Pt1(1) = Y0
        BaseLine.Pt2(0) = StartX + 100
        BaseLine.Pt2(1) = Y0
        Dim x As New Entity.DimHVGroup(MySys, Space, TextReplace)
        x.BaseLineChanged = BaseLineChanged
        x.BaseLine = BaseLine
        x.TextDistance = H
        x.SpaceScaled = True
        x.GetDim(True, True)


        Return x.AllDim

    End Function
    ''' <summary>
    ''' With GetTextReplaceNX, the labels come from GetSpread.ChangeTextReplace with no end
    ''' spacings; otherwise, a label array with one blank entry per spacing is used.
    ''' </summary>
    Public Shared Function GetDimH(ByVal Xi() As Double, ByVal StartX As Double, ByVal Y0 As Double, ByVal H As Double, ByVal MySys As Datas, Optional ByVal BaseLineChanged As Boolean = False, Optional ByVal GetTextReplaceNX As Boolean = True) As Entity.DimHV()
        Dim Space() As Double = GetSpaceFromXi(Xi)

        If Space Is Nothing OrElse Space.Length = 0 Then Return Nothing

        Dim TextReplace1() As String = Nothing
        Dim BaseLine As New Entity.Line
        BaseLine.Pt1(0) = StartX
        BaseLine.Pt1(1) = Y0
        BaseLine.Pt2(0) = StartX + 100
        BaseLine.Pt2(1) = Y0
        Dim TextReplace() As String = Nothing
        If (GetTextReplaceNX) Then
            GetSpread.ChangeTextReplace(0, 0, Space, TextReplace, MySys, False, False)
        Else
            ReDim TextReplace(UBound(Space))
        End If
        Dim x As New Entity.DimHVGroup(MySys, Space, TextReplace)
        x.BaseLineChanged = BaseLineChanged
        x.BaseLine = BaseLine
        x.TextDistance = H
        x.SpaceScaled = True
        x.GetDim(True, True)

        Return x.AllDim
    End Function
    ''' <summary>
    ''' The chain starts StartSpace before the first coordinate and ends EndSpace after the last
    ''' one. GetSpread.ChangeTextReplace receives both end spacings so that they become the first
    ''' and last dimensions.
    ''' </summary>
    Public Shared Function GetDimH(ByVal Xi() As Double, ByVal StartSpace As Double, ByVal EndSpace As Double, ByVal Y0 As Double, ByVal H As Double, ByVal MySys As Datas, Optional ByVal BaseLineChanged As Boolean = False) As Entity.DimHV()
        ' Only a Nothing array is rejected here; a single coordinate reaches GetSpread with no
        ' gaps between points.
        If Xi Is Nothing Then Return Nothing

        Dim Space() As Double = GetSpread.GetSpaceFromXi(Xi)
        Dim TextReplace() As String = Nothing


        GetSpread.ChangeTextReplace(StartSpace, EndSpace, Space, TextReplace, MySys, BaseLineChanged, True)

        Dim BaseLine As New Entity.Line
        ' Pt1 is moved back by StartSpace, so the first spacing, the start spacing, begins there
        ' and the coordinate spacings follow from Xi(0).
        BaseLine.Pt1(0) = Xi(0) - StartSpace
        BaseLine.Pt1(1) = Y0
        BaseLine.Pt2(0) = Xi(UBound(Xi)) + EndSpace
        BaseLine.Pt2(1) = Y0
        Dim x As New Entity.DimHVGroup(MySys, Space, TextReplace)
        x.BaseLineChanged = BaseLineChanged
        x.BaseLine = BaseLine
        x.TextDistance = H
        x.SpaceScaled = True
        x.GetDim(True, True)
        Return x.AllDim
    End Function
    ''' <summary>
    ''' Vertical counterpart of the horizontal overload with the optional label flag: the baseline
    ''' runs along +Y at X0, starting at StartY.
    ''' </summary>
    Public Shared Function GetDimV(ByVal Yi() As Double, ByVal StartY As Double, ByVal X0 As Double, ByVal H As Double, ByVal MySys As Datas, Optional ByVal BaseLineChanged As Boolean = False, Optional ByVal GetTextReplaceNX As Boolean = True) As Entity.DimHV()
        Dim Space() As Double = GetSpaceFromXi(Yi)

        If Space Is Nothing OrElse Space.Length = 0 Then Return Nothing

        Dim BaseLine As New Entity.Line
        Dim TextReplace1() As String = Nothing
        BaseLine.Pt1(0) = X0
        BaseLine.Pt1(1) = StartY
        BaseLine.Pt2(0) = X0
        BaseLine.Pt2(1) = StartY + 100
        Dim TextReplace() As String = Nothing

        If (GetTextReplaceNX) Then

            GetSpread.ChangeTextReplace(0, 0, Space, TextReplace, MySys, False, False)
        Else
            ReDim TextReplace(UBound(Space))
        End If
        Dim x As New Entity.DimHVGroup(MySys, Space, TextReplace)

        x.BaseLineChanged = BaseLineChanged
        x.BaseLine = BaseLine
        x.TextDistance = H
        x.SpaceScaled = True
        x.GetDim(True, True)

        Return x.AllDim
    End Function

    ''' <summary>
    ''' Builds the chain in three parts: one dimension from Yi(0) - StartSpace up to Yi(0), the
    ''' chain through all of Yi, and one dimension from the last Yi up by EndSpace.
    ''' </summary>
    Public Shared Function GetDimV(ByVal Yi() As Double, ByVal StartSpace As Double, ByVal EndSpace As Double, ByVal X0 As Double, ByVal H As Double, ByVal MySys As Datas, Optional ByVal BaseLineChanged As Boolean = False) As Entity.DimHV()

        Dim myedim() As DimHV
        Dim Alldims() As Entity.DimHV

        If Yi Is Nothing Then Return Nothing
        ' n coordinates give at most n - 1 chain dimensions plus the two end dimensions, so n + 2
        ' slots are enough; the array is trimmed to j afterwards.
        ReDim Alldims(UBound(Yi) + 2)

        Dim i As Integer
        Dim j As Integer


        Dim StartY As Double
        StartY = Yi(0) - StartSpace

        ' j starts at 0 because Integer locals are zero-initialised, so the leading end dimension
        ' takes slot 0.
        Alldims(j) = Entity.DimHV.GetDimV(MySys, StartY, Yi(0), X0, H, BaseLineChanged)

        j = j + 1
        StartY = Yi(0)


        ' The chain starts at Yi(0). With the flag set to True, equal runs in the middle part are
        ' merged into "n x d" labels.
        myedim = GetDimV(Yi, StartY, X0, H, MySys, BaseLineChanged, True)
        If Not myedim Is Nothing Then
            For i = 0 To UBound(myedim)
                If myedim Is Nothing Then Continue For
                Alldims(j) = myedim(i)
                j = j + 1
            Next
        End If

        StartY = Yi(UBound(Yi))

        Alldims(j) = Entity.DimHV.GetDimV(MySys, StartY, StartY + EndSpace, X0, H, BaseLineChanged)
        j = j + 1
        ReDim Preserve Alldims(j - 1)
        Return Alldims

    End Function

    ''' <summary>
    ''' Returns the n - 1 absolute gaps between n coordinates. For example, {0, 150, 300} gives
    ''' {150, 150}; Nothing or a single value gives Nothing.
    ''' </summary>
    Public Shared Function GetSpaceFromXi(ByVal Xi() As Double) As Double()
        If Xi Is Nothing OrElse UBound(Xi) < 1 Then Return Nothing

        Dim dimSpace(UBound(Xi) - 1) As Double
        Dim i As Integer
        For i = 0 To UBound(Xi) - 1
            dimSpace(i) = Math.Abs(Xi(i + 1) - Xi(i))
        Next i
        Return dimSpace
    End Function
    ''' <summary>
    ''' D1 and D2 are the spacings added before the first coordinate and after the last one. Every
    ''' dimension produced is appended to List.HVdims in chain order.
    ''' </summary>
    Public Shared Sub AddDimH(ByVal List As Entity.List, ByVal MySys As SystemData.Datas, ByVal Y0 As Double, ByVal Xi() As Double, ByVal D1 As Double, ByVal D2 As Double, ByVal TextDistance As Double)
        If Xi Is Nothing Then Exit Sub
        Dim myDimAutoSpace() As Entity.DimHV = Entity.DimHVGroup.GetDimH(Xi, D1, D2, Y0, TextDistance, MySys, False)

        If Not myDimAutoSpace Is Nothing Then
            Dim i As Integer
            For i = 0 To UBound(myDimAutoSpace)
                List.HVdims.Add(myDimAutoSpace(i))
            Next
        End If

    End Sub
    ''' <summary>
    ''' Inverse of GetSpaceFromXi for positive spacings: it accumulates from X0. For example, X0 =
    ''' 10 and Space {5, 5} give {10, 15, 20}.
    ''' </summary>
    Public Shared Function GetXiFromSpace(ByVal X0 As Double, ByVal Space() As Double) As Double()
        Dim i As Integer
        Dim Xi(UBound(Space) + 1) As Double
        Xi(0) = X0
        For i = 0 To UBound(Space)

            Xi(i + 1) = Xi(i) + Space(i)
        Next
        Return Xi

    End Function
    ''' <summary>
    ''' Appends whatever GetDim last produced. Before GetDim has run, AllDim is Nothing and nothing
    ''' is added.
    ''' </summary>
    Public Sub AddList(ByVal List As Entity.List)
        If AllDim Is Nothing Then Exit Sub
        Dim i As Integer
        For i = 0 To UBound(AllDim)

            List.HVdims.Add(AllDim(i))
        Next
    End Sub

End Class
