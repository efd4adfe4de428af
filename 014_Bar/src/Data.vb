Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic

Imports BeamData

Imports SystemData
Imports DataIO
Imports Maths
Imports FormSet
Imports Entity
Imports Shape
Imports Block
Imports System.Windows.Forms

Public Class Data
    Public Enum Alignment
        Left
        Middle
        Right
        TwoSide
        Average
        ' The pile-cap drawing (021) names the middle so.
        Center = Middle
    End Enum
    Public Enum WebSiteIndex
        LeftWeb
        MidWeb
        RightWeb
    End Enum
    Public Enum HoopBarIndex
        WholeHoopBar
        SideHoopBar
        MidHoopBar
        SingleHoopBar
        ' The two kinds of pile-cap support bar (021): its width shows in the front view for Hook
        ' and in the side view for Straight.
        Hook = WholeHoopBar
        Straight = SideHoopBar
    End Enum
    Public Child As List(Of Data)
    Public Parent As Data
    Public DirPoint() As Entity.Point
    Public SpreadXi() As Double
    Public DrawingXi() As Double
    Public DrawingXiCenter() As Double
    Public HoopIndex As HoopBarIndex
    Public TextHeight As Double
    Public BarSet As SetBar
    ''' <summary>
    ''' Takes its text height from the supplied set, and falls back to 2 when the set gives 0, so
    ''' text sizing below never works from a zero height.
    ''' </summary>
    Sub New(ByVal BarSet As SetBar)
        MyBase.New()
        Me.BarSet = BarSet
        Me.TextHeight = BarSet.TextHeight
        If Me.TextHeight = 0 Then Me.TextHeight = 2
    End Sub

    Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Makes a shallow copy: Parent, Child and BarSet are shared by reference, so the copy and the
    ''' original use the same Child list. Count, RowCount, AverageLength, the offsets, TextHeight
    ''' and the explicit cover and head distances are not carried over. The anchor lengths are read
    ''' through their getters, so a negative "compute it" marker is stored in the copy as the
    ''' resolved length.
    ''' </summary>
    Public Overridable Function Copy() As Object
        Dim I As Data
        I = New Data
        I.BarSet = Me.BarSet
        I.BeamLength = Me.BeamLength
        I.Diameter = Me.Diameter

        I.Index = Me.Index
        I.AntiKnock = Me.AntiKnock
        I.TheDouble = Me.TheDouble

        I.MinSpace = Me.MinSpace
        I.MaxSpace = Me.MaxSpace

        I.StartXi = Me.StartXi
        I.EndXi = Me.EndXi
        I.StartAnchorLength = Me.StartAnchorLength
        I.EndAnchorLength = Me.EndAnchorLength
        I.StartHookHead = Me.StartHookHead
        I.EndHookHead = Me.EndHookHead
        I.StartHookAngle = Me.StartHookAngle
        I.EndHookAngle = Me.EndHookAngle

        I.Concrete = Me.Concrete
        I.Layer = Me.Layer
        I.WebSite = Me.WebSite
        I.ParentID = Me.ParentID
        I.Parent = Me.Parent
        I.Child = Me.Child

        I.BarSet = Me.BarSet

        I.Align = Me.Align

        Copy = I
    End Function


    Public Property Layer As BarLayer
    Public Property ParentID As String
    Public Property DxToParent As Double
    Public Property DyToParent As Double
    Public Property WebSite As WebSiteIndex
    Public Property Enable As Boolean
    Public Property BeamLength As Double
    Public Property AntiKnock As Boolean
    Private _NetSpace As Double
    ''' <summary>
    ''' Always reads the owning set's value, so BarSet must be assigned first; _NetSpace is never
    ''' consulted.
    ''' </summary>
    Public ReadOnly Property NetSpace() As Double
        Get
            NetSpace = Me.BarSet.NetSpace
        End Get
    End Property
    ''' <summary>
    ''' Clear distance plus one bar diameter in metres, or two diameters when bars are paired side
    ''' by side. For example, NetSpace 0.025 with Diameter 25 gives 0.05, or 0.075 for 水平并列.
    ''' </summary>
    Public ReadOnly Property MinSpreadSpace() As Double
        Get
            If Me.TheDouble = DoubleBarIndex.水平并列 Then
                Return NetSpace + 2 * Me.Diameter / 1000
            Else
                Return NetSpace + Me.Diameter / 1000
            End If
        End Get
    End Property
    Public Property LineCenterToPlane As Double
    Public Property StartLineCenterToSide As Double
    Public Property EndLineCenterToSide As Double

    Private _StartHeadToSide As Double
    ''' <summary>
    ''' A stored value of 0 means "not set". The getter then returns the cover plus half the outer
    ''' diameter in metres. For example, cover 0.025 with Diameter 20 (outer 22) gives 0.025 + 0.011
    ''' = 0.036.
    ''' </summary>
    Public Property StartHeadToSide As Double
        Get
            StartHeadToSide = _StartHeadToSide
            If StartHeadToSide = 0 Then
                StartHeadToSide = Me.NetCover + _
                            Me.OutDiameter / 2000
            End If
        End Get
        Set(ByVal Value As Double)
            _StartHeadToSide = Value
        End Set
    End Property

    Private _EndHeadToSide As Double
    ''' <summary>
    ''' Same 0-means-unset fallback as StartHeadToSide, applied at the end of the bar.
    ''' </summary>
    Public Property EndHeadToSide As Double
        Get
            EndHeadToSide = _EndHeadToSide
            If EndHeadToSide = 0 Then
                EndHeadToSide = Me.NetCover + _
                            Me.OutDiameter / 2000
            End If
        End Get
        Set(ByVal Value As Double)
            _EndHeadToSide = Value
        End Set
    End Property
    Private _NetCover As Double
    ''' <summary>
    ''' A stored cover below 1 mm defers to the set's beam cover, when a set is attached. The result
    ''' is then raised to at least 0.025 m, so an unset cover with no set reads 0.025.
    ''' </summary>
    Public Property NetCover() As Double
        Get
            If _NetCover < 0.001 And Me.BarSet IsNot Nothing Then
                NetCover = BarSet.BeamNetCover
            Else
                NetCover = _NetCover
            End If
            If NetCover < 0.025 Then NetCover = 0.025
        End Get
        Set(ByVal value As Double)
            _NetCover = value
        End Set
    End Property
    Public Property Concrete As String
    Public Overridable Property Index As String
    Private _Grade As Short
    ''' <summary>
    ''' With no stored grade, it is derived from the diameter: 12 and above gives 3, anything
    ''' smaller gives 1.
    ''' </summary>
    Public ReadOnly Property Grade As Short
        Get
            If _Grade = 0 Then
                If Me.Diameter >= 12 Then
                    Return 3
                Else
                    Return 1
                End If
            Else
                Return _Grade
            End If
        End Get
    End Property
    Private _Material As String
    ''' <summary>
    ''' An empty or unset material is filled from MaterialIndex_ only for grades 1 and 2; for grade
    ''' 3 it stays empty.
    ''' </summary>
    Public Property Material As String
        Get
            Material = _Material
            If Material = "" Then
                If Me.Grade = 1 Then Material = MaterialIndex_(370)
                If Me.Grade = 2 Then Material = MaterialIndex_(386)
            End If
        End Get
        Set(ByVal value As String)
            _Material = value
        End Set
    End Property
    Private _Specification As String
    ''' <summary>
    ''' Falls back to the diameter as text, so Diameter 16 reads "16" until a specification is set.
    ''' </summary>
    Public Property Specification As String
        Get
            Specification = _Specification
            If Specification = "" Then
                Specification = CStr(Diameter)
            End If
        End Get
        Set(ByVal value As String)
            _Specification = value
        End Set
    End Property
    Public Property Diameter As Short
    Public Property LeftDX As Double
    Public Property LeftDY As Double
    Public Property RightDX As Double
    Public Property RightDY As Double
    Public Property MidLength As Double
    Public Property MidDX As Double
    Public Property MidDY As Double
    Public Property TopDX As Double
    Public Property TopDY As Double

    Public Property TheDouble As DoubleBarIndex
    ''' <summary>
    ''' The Double from GetOutDiameter is rounded into a Short with VB's round-half-to-even. For
    ''' example, 20 gives 22 and 12 gives 13.5, which rounds to 14.
    ''' </summary>
    Public Overridable ReadOnly Property OutDiameter() As Short
        Get
            OutDiameter = GetOutDiameter(Me.Diameter)
        End Get
    End Property

    Public Property MaxSpace As Double
    Public Property MinSpace As Double

    ''' <summary>
    ''' Mean of MaxSpace and MinSpace; AverageSpace computes the same value.
    ''' </summary>
    Public ReadOnly Property SpreadSpace As Double
        Get
            Return (Me.MaxSpace + Me.MinSpace) / 2
        End Get
    End Property

    Public Property RowSpreadSpace As Double

    Public ReadOnly Property AverageSpace As Double
        Get
            Return (Me.MaxSpace + Me.MinSpace) / 2
        End Get
    End Property

    Public Property Align As Alignment
    Public mStartXi As Double
    Public mEndXi As Double
    ''' <summary>
    ''' Overridable, so a derived type may move the span; the lookups below read StartXi and EndXi
    ''' through these properties.
    ''' </summary>
    Public Overridable Property StartXi As Double
        Get
            StartXi = mStartXi
        End Get
        Set(ByVal value As Double)
            mStartXi = value
        End Set
    End Property
    Public Overridable Property EndXi As Double
        Get
            Return mEndXi
        End Get
        Set(ByVal value As Double)
            mEndXi = value
        End Set
    End Property
    Public Property StartTensile As Boolean
    Public Property EndTensile As Boolean
    Public Property StartHookAngle As Double
    Public Property EndHookAngle As Double
    Public Property HoopWidth As Double

    Private _StartAnchorLength As Double
    ''' <summary>
    ''' A stored value below -0.01 asks for the length to be computed from the diameter and concrete
    ''' on every read. Any other value, including the default 0, is returned as stored.
    ''' </summary>
    Public Property StartAnchorLength As Double
        Get
            If _StartAnchorLength < -0.01 Then
                StartAnchorLength = Me.GetAnchorlength(Me.StartHookHead)
            Else
                StartAnchorLength = _StartAnchorLength
            End If
        End Get
        Set(ByVal value As Double)
            _StartAnchorLength = value
        End Set
    End Property

    Private _EndAnchorLength As Double
    ''' <summary>
    ''' Same rule as StartAnchorLength, using the end hook head.
    ''' </summary>
    Public Property EndAnchorLength As Double
        Get
            If _EndAnchorLength < -0.01 Then
                EndAnchorLength = Me.GetAnchorlength(Me.EndHookHead)
            Else
                EndAnchorLength = _EndAnchorLength
            End If
        End Get
        Set(ByVal value As Double)
            _EndAnchorLength = value
        End Set
    End Property

    Public Property StartHookHead As Double
    Public Property EndHookHead As Double

    Public Property Count As Integer
    Public Property RowCount As Integer
    Public Property AverageLength As Double
    ''' <summary>
    ''' The product is converted to Integer, so it is rounded to a whole number. For example,
    ''' AverageLength 2.6 with Count 3 gives 7.8, which becomes 8.
    ''' </summary>
    Public ReadOnly Property SumLength As Integer
        Get
            SumLength = Me.AverageLength * Me.Count
        End Get
    End Property

    Public ReadOnly Property PerWeight() As Double
        Get
            Return Me.GetPerWeight()
        End Get
    End Property
    ''' <summary>
    ''' Multiplies the already rounded SumLength by the per-metre weight.
    ''' </summary>
    Public ReadOnly Property SumWeight() As Double
        Get
            SumWeight = Me.SumLength * PerWeight
        End Get
    End Property

    Public Property DetailPline As Pline

    Public Property DimUnit As String

    ''' <summary>
    ''' Width grows at 0.55 text heights per character of Index, plus a fixed 0.8. For example, a
    ''' 4-character Index at height 2.5 gives 4 × 0.55 × 2.5 + 0.8 = 6.3; an empty Index gives 0.8.
    ''' </summary>
    Public Function GetTextLength(TextH As Double) As Double
        Dim DiaS As String = CStr(Me.Diameter)
        Dim L As Single = Len(Me.Index)
        GetTextLength = L * 0.55 * TextH + 0.8
    End Function

    '输入钢筋长度 输出锚固长度
    Public Function GetAnchorlength(hookLength As Double)
        If Me.Grade = 1 Then
            GetAnchorlength = 30 * Me.Diameter / 1000
            If Me.Concrete = MaterialIndex_(406) Then
                GetAnchorlength = 40 * Me.Diameter / 1000
            End If
            If Me.Concrete = MaterialIndex_(416) Then
                GetAnchorlength = 35 * Me.Diameter / 1000
            End If
            If Me.Concrete = MaterialIndex_(426) Then
                GetAnchorlength = 30 * Me.Diameter / 1000
            End If
            If Me.Concrete = MaterialIndex_(436) Then
                GetAnchorlength = 30 * Me.Diameter / 1000
            End If
        Else
            ' Grades other than 1 take this branch, where only one concrete entry raises the
            ' multiple, to 40 diameters.
            GetAnchorlength = 30 * Me.Diameter / 1000
            If Me.Concrete = MaterialIndex_(446) Then
                GetAnchorlength = 40 * Me.Diameter / 1000
            End If
            If Me.Concrete = MaterialIndex_(456) Then
                GetAnchorlength = 30 * Me.Diameter / 1000
            End If
            If Me.Concrete = MaterialIndex_(466) Then
                GetAnchorlength = 30 * Me.Diameter / 1000
            End If
            If Me.Concrete = MaterialIndex_(476) Then
                GetAnchorlength = 30 * Me.Diameter / 1000
            End If
        End If
    End Function
    ''' <summary>
    ''' Diameters up to 10 are returned unchanged. Larger listed diameters map to their table value,
    ''' and an unlisted diameter above 10 returns 0.
    ''' </summary>
    Public Shared Function GetOutDiameter(ByVal Diam As Integer) As Double
        If Diam <= 10 Then
            Return Diam
        End If
        Select Case Diam
            Case 6
                GetOutDiameter = 6.75
            Case 8
                GetOutDiameter = 9
            Case 10
                GetOutDiameter = 11.3
            Case 12
                GetOutDiameter = 13.5
            Case 14
                GetOutDiameter = 15.5
            Case 16
                GetOutDiameter = 18
            Case 18
                GetOutDiameter = 20
            Case 20
                GetOutDiameter = 22
            Case 22
                GetOutDiameter = 24
            Case 25
                GetOutDiameter = 27
            Case 28
                GetOutDiameter = 30.5
            Case 32
                GetOutDiameter = 34.5
            Case 36
                GetOutDiameter = 39.5
            Case 40
                GetOutDiameter = 43.5
            Case Else

        End Select
    End Function
    Public Function GetPerWeight() As Double
        ' This value is kept only for diameters missing from the table below; listed diameters are
        ' overwritten with their tabulated kg/m.
        GetPerWeight = FormatNumber(Math.Atan(1) * (Me.Diameter / 10) ^ 2 * 0.785, 3)
        Select Case Me.Diameter
            Case 6
                GetPerWeight = 0.222
            Case 8
                GetPerWeight = 0.395
            Case 10
                GetPerWeight = 0.617
            Case 12
                GetPerWeight = 0.888
            Case 14
                GetPerWeight = 1.21
            Case 16
                GetPerWeight = 1.58
            Case 18
                GetPerWeight = 2.0
            Case 20
                GetPerWeight = 2.47
            Case 22
                GetPerWeight = 2.98
            Case 25
                GetPerWeight = 3.85
            Case 28
                GetPerWeight = 4.83
            Case 32
                GetPerWeight = 6.31
            Case 36
                GetPerWeight = 7.99
            Case 40
                GetPerWeight = 9.87
            Case 50
                GetPerWeight = 15.42
            Case Else

        End Select
    End Function

    ''' <summary>
    ''' Writes the Index of each non-null bar in BarsA into Index starting at position N, and
    ''' advances N past them. The caller must size Index large enough for the entries. When BarsB is
    ''' passed it is resized to BarsA's bounds, keeping its existing entries.
    ''' </summary>
    Public Shared Sub GetBarIndex_Diameter(ByRef N As Integer, ByRef Index() As String, ByVal BarsA() As Data, Optional ByRef BarsB() As Data = Nothing)

        If BarsA Is Nothing Then
            Exit Sub
        End If

        If BarsB IsNot Nothing Then
            ReDim Preserve BarsB(UBound(BarsA))
        End If

        For I As Integer = 0 To UBound(BarsA)
            If BarsA(I) IsNot Nothing Then
                Index(N) = BarsA(I).Index
                N = N + 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns copies of the bars whose span contains X0, or Nothing when the input is empty or
    ''' none match. Bar(0) and every element must be non-null, since all are dereferenced.
    ''' </summary>
    Public Shared Function GetSectionBars(ByVal Beam As BeamData.Datas, ByVal Bar As Data(), ByVal X0 As Double) As Data()

        Dim I As Integer, J As Integer

        If Bar Is Nothing OrElse Bar.Length = 0 Then Exit Function
        Dim B(UBound(Bar)) As Data

        ' X0 is clamped into the beam interior using the first bar's diameter and cover plus a
        ' 0.02 m margin. For example, Diameter 20 with cover 0.025 gives a lower limit of 0.02 +
        ' 0.025 + 0.02 = 0.065, and the upper limit is SumL minus the same amount.
        If X0 < Bar(0).Diameter / 1000 + Bar(0).NetCover + 0.02 Then
            X0 = Bar(0).Diameter / 1000 + Bar(0).NetCover + 0.02
        End If
        If X0 > Beam.SizeData.SumL - Bar(0).Diameter / 1000 - Bar(0).NetCover - 0.02 Then
            X0 = Beam.SizeData.SumL - Bar(0).Diameter / 1000 - Bar(0).NetCover - 0.02
        End If
        J = 0
        If Bar IsNot Nothing Then
            For I = 0 To UBound(Bar)
                ' A 1 mm tolerance on both ends keeps bars that end exactly at the section despite
                ' rounding.
                If Bar(I).StartXi - 0.001 <= X0 And Bar(I).EndXi + 0.001 >= X0 Then
                    ' Copies are returned, so callers can change the section bars without touching
                    ' the beam's own bars.
                    B(J) = Bar(I).Copy
                    J = J + 1
                End If
            Next
        End If
        If J > 0 Then
            ReDim Preserve B(J - 1)
        Else
            B = Nothing
        End If
        GetSectionBars = B
    End Function
    ''' <summary>
    ''' Returns the first non-null bar whose span contains X0, or Nothing. It returns the original
    ''' object, not a copy, and unlike GetSectionBars it applies no 1 mm tolerance.
    ''' </summary>
    Public Shared Function GetSectionBarI(ByVal Beam As BeamData.Datas, ByVal Bar As Data(), ByVal X0 As Double)

        Dim I As Integer
        If Bar Is Nothing OrElse Bar.Length = 0 Then Exit Function
        GetSectionBarI = Nothing
        ' Only the first non-null bar's diameter and cover set the clamp; Exit For stops after it.
        For I = 0 To UBound(Bar)
            If Bar(I) IsNot Nothing Then
                If X0 < Bar(I).Diameter / 1000 + Bar(I).NetCover + 0.02 Then
                    X0 = Bar(I).Diameter / 1000 + Bar(I).NetCover + 0.02
                End If
                If X0 > Beam.SizeData.SumL - Bar(I).Diameter / 1000 - Bar(I).NetCover - 0.02 Then
                    X0 = Beam.SizeData.SumL - Bar(I).Diameter / 1000 - Bar(I).NetCover - 0.02
                End If
                Exit For
            End If
        Next

        If Bar IsNot Nothing Then
            For I = 0 To UBound(Bar)
                If Bar(I) IsNot Nothing Then
                    If X0 >= Bar(I).StartXi And X0 <= Bar(I).EndXi Then
                        GetSectionBarI = Bar(I)
                        Exit For
                    End If
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Keeps the bars overlapping the range from Xi to Xj. Only Xi is raised and only Xj is lowered
    ''' by the same cover margin as the single-section lookup. The original objects are returned, so
    ''' edits change the caller's bars.
    ''' </summary>
    Public Shared Function GetSectionBars(ByVal Beam As BeamData.Datas, ByVal Bar As Data(), ByVal Xi As Double, ByVal Xj As Double) As Data()

        Dim I As Integer, J As Integer
        If Bar Is Nothing OrElse Bar.Length = 0 Then Exit Function
        Dim B(UBound(Bar)) As Data

        If Xi < Bar(0).Diameter / 1000 + Bar(0).NetCover + 0.02 Then
            Xi = Bar(0).Diameter / 1000 + Bar(0).NetCover + 0.02
        End If
        If Xj > Beam.SizeData.SumL - Bar(0).Diameter / 1000 - Bar(0).NetCover - 0.02 Then
            Xj = Beam.SizeData.SumL - Bar(0).Diameter / 1000 - Bar(0).NetCover - 0.02
        End If

        If Bar IsNot Nothing Then
            For I = 0 To UBound(Bar)
                ' A bar is dropped if it starts at or after Xj, or ends before Xi. For example,
                ' with range 3 to 5, a bar from 0 to 3 is kept, and a bar from 5 to 7 is dropped.
                If Not (Bar(I).StartXi >= Xj Or Bar(I).EndXi < Xi) Then
                    B(J) = Bar(I)
                    J = J + 1
                End If
            Next
        End If
        ' The array is trimmed to the J matches, and Nothing is returned when nothing overlaps.
        If J > 0 Then
            ReDim Preserve B(J - 1)
        Else
            B = Nothing
        End If
        GetSectionBars = B
    End Function
End Class
