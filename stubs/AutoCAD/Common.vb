' AutoCAD STAND-IN (see Interop.vb): drawing tables, entities, solids and enums of
' Autodesk.AutoCAD.Interop.Common, only as far as the BRM parts use them.

Namespace Autodesk.AutoCAD.Interop.Common

#Region "Enums (AutoCAD type-library values; only the members the code names)"
    Public Enum AcColor
        acByBlock = 0
        acRed = 1
        acYellow = 2
        acGreen = 3
        acCyan = 4
        acBlue = 5
        acMagenta = 6
        acWhite = 7
        acByLayer = 256
    End Enum
    Public Enum AcAlignment
        acAlignmentLeft = 0
        acAlignmentCenter = 1
        acAlignmentRight = 2
        acAlignmentAligned = 3
        acAlignmentMiddle = 4
        acAlignmentFit = 5
        acAlignmentTopLeft = 6
        acAlignmentTopCenter = 7
        acAlignmentTopRight = 8
        acAlignmentMiddleLeft = 9
        acAlignmentMiddleCenter = 10
        acAlignmentMiddleRight = 11
        acAlignmentBottomLeft = 12
        acAlignmentBottomCenter = 13
        acAlignmentBottomRight = 14
    End Enum
    Public Enum AcDimTextMovement
        acDimLineWithText = 0
        acMoveTextAddLeader = 1
        acMoveTextNoLeader = 2
    End Enum
    Public Enum AcDimArrowheadType
        acArrowDefault = 0
        acArrowOblique = 5
    End Enum
    Public Enum AcDimLUnits
        acDimLDecimal = 2
    End Enum
    Public Enum AcDimPrecision
        acDimPrecisionZero = 0
        acDimPrecisionOne = 1
        acDimPrecisionThree = 3
    End Enum
    Public Enum AcDimVerticalJustification
        acVertCentered = 0
        acAbove = 1
    End Enum
    Public Enum AcDimHorizontalJustification
        acHorzCentered = 0
    End Enum
    Public Enum AcAngleUnits
        acDegrees = 0
        acDegreeMinuteSeconds = 1
    End Enum
    Public Enum AcWindowState
        acNorm = 1
        acMin = 2
        acMax = 3
    End Enum
    Public Enum AcBooleanType
        acUnion = 0
        acIntersection = 1
        acSubtraction = 2
    End Enum
#End Region

#Region "Tables"
    Public Class AcadLayers
        Private ReadOnly Items As New List(Of AcadLayer)
        ''' <summary>Returns the layer of that name, adding it when absent.</summary>
        Public Function Add(Name As String) As AcadLayer
            Dim L As AcadLayer = Items.Find(Function(x) String.Equals(x.Name, Name, StringComparison.OrdinalIgnoreCase))
            If L Is Nothing Then L = New AcadLayer With {.Name = Name} : Items.Add(L)
            Return L
        End Function
    End Class

    Public Class AcadLayer
        Friend Name As String
        Public Property Color As AcColor = AcColor.acWhite
    End Class

    Public Class AcadLineTypes
        Implements IEnumerable
        Private ReadOnly Items As New List(Of AcadLineType)
        ''' <summary>Like AutoCAD, loading a name that is already there fails.</summary>
        Public Sub Load(Name As String, FileName As String)
            For Each L As AcadLineType In Items
                If String.Equals(L.Name, Name, StringComparison.OrdinalIgnoreCase) Then Throw New ArgumentException("Duplicate record name: " & Name)
            Next
            Items.Add(New AcadLineType(Name))
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class AcadLineType
        Public ReadOnly Property Name As String
        Friend Sub New(Name As String)
            Me.Name = Name
        End Sub
    End Class

    Public Class AcadTextStyles
        Implements IEnumerable
        Friend ReadOnly Items As New List(Of AcadTextStyle)
        Private ReadOnly Doc As AcadDocument
        Friend Sub New(Doc As AcadDocument)
            Me.Doc = Doc
        End Sub
        Friend Function Find(Name As String) As AcadTextStyle
            Return Items.Find(Function(x) String.Equals(x.Name, Name, StringComparison.OrdinalIgnoreCase))
        End Function
        ''' <summary>Returns the style of that name, adding it when absent.</summary>
        Public Function Add(Name As String) As AcadTextStyle
            Dim S As AcadTextStyle = Find(Name)
            If S Is Nothing Then S = New AcadTextStyle(Name, Doc) : Items.Add(S)
            Return S
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
        Public Function Item(Index As Integer) As AcadTextStyle
            Return Items(Index)
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class AcadTextStyle
        Public ReadOnly Property Name As String
        Public Property Height As Double
        Public Property Width As Double = 1
        Public Property FontFile As String = ""
        Public Property BigFontFile As String = ""
        Private ReadOnly Doc As AcadDocument
        Friend Sub New(Name As String, Doc As AcadDocument)
            Me.Name = Name
            Me.Doc = Doc
        End Sub
        ''' <summary>Like AutoCAD, the active style cannot be deleted.</summary>
        Public Sub Delete()
            If Doc.ActiveTextStyle Is Me Then Throw New InvalidOperationException("Object is referenced: " & Name)
            Doc.TextStyles.Items.Remove(Me)
        End Sub
    End Class

    Public Class AcadBlocks
        Private ReadOnly Items As New List(Of AcadBlock)
        Public Function Add(InsertionPoint As Object, Name As String) As AcadBlock
            Dim B As New AcadBlock With {.Name = Name, .Origin = Pt(InsertionPoint)}
            Items.Add(B)
            Return B
        End Function
    End Class

    Public Class AcadBlock
        Friend Name As String
        Friend Origin As Double()
    End Class

    Public Class AcadUtility
        ''' <summary>Nobody is there to pick: it fails as a cancelled pick does in AutoCAD.</summary>
        Public Function GetPoint(Optional Point As Object = Nothing, Optional Prompt As Object = Nothing) As Object
            Throw New OperationCanceledException("No point picked: the AutoCAD stand-in has no user input.")
        End Function
        Public Sub Prompt(Message As String)
        End Sub
    End Class

    Public Class AcadSelectionSets
        Private ReadOnly Items As New List(Of AcadSelectionSet)
        Private ReadOnly Doc As AcadDocument
        Friend Sub New(Doc As AcadDocument)
            Me.Doc = Doc
        End Sub
        ''' <summary>Like AutoCAD, an absent name fails.</summary>
        Public Function Item(Index As Object) As AcadSelectionSet
            Dim S As AcadSelectionSet = Items.Find(Function(x) String.Equals(x.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
            If S Is Nothing Then Throw New KeyNotFoundException(CStr(Index))
            Return S
        End Function
        Public Function Add(Name As String) As AcadSelectionSet
            Dim S As New AcadSelectionSet(Name, Doc, Items)
            Items.Add(S)
            Return S
        End Function
    End Class

    Public Class AcadSelectionSet
        Implements IEnumerable
        Friend ReadOnly Name As String
        Private ReadOnly Doc As AcadDocument
        Private ReadOnly Owner As List(Of AcadSelectionSet)
        Private ReadOnly Items As New List(Of AcadEntity)
        Friend Sub New(Name As String, Doc As AcadDocument, Owner As List(Of AcadSelectionSet))
            Me.Name = Name
            Me.Doc = Doc
            Me.Owner = Owner
        End Sub
        ''' <summary>No screen here: the user "selects" every entity of the drawing.</summary>
        Public Sub SelectOnScreen()
            Items.AddRange(Doc.ModelSpace.Items)
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
        Public Sub Delete()
            Owner.Remove(Me)
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.ToArray().GetEnumerator()
        End Function
    End Class
#End Region

#Region "Model space"
    Public Class AcadModelSpace
        Friend ReadOnly Items As New List(Of AcadEntity)
        Private ReadOnly Doc As AcadDocument
        Friend Sub New(Doc As AcadDocument)
            Me.Doc = Doc
        End Sub

        Friend Function Keep(Of T As AcadEntity)(E As T) As T
            E.Doc = Doc
            Items.Add(E)
            Dump.Added(E)
            Return E
        End Function

        Public Function AddLine(StartPoint As Object, EndPoint As Object) As AcadLine
            Return Keep(New AcadLine(Pt(StartPoint), Pt(EndPoint)))
        End Function
        ''' <summary>PointsArray holds x,y,z triples.</summary>
        Public Function Add3DPoly(PointsArray As Object) As Acad3DPolyline
            Dim A As Double() = PointsArray, L As New Acad3DPolyline
            For i As Integer = 0 To A.Length - 3 Step 3
                L.Vertices.Add(New Double() {A(i), A(i + 1), A(i + 2)})
            Next
            Return Keep(L)
        End Function
        ''' <summary>VerticesList holds x,y pairs.</summary>
        Public Function AddLightWeightPolyline(VerticesList As Object) As AcadLWPolyline
            Dim A As Double() = VerticesList, L As New AcadLWPolyline
            For i As Integer = 0 To A.Length - 2 Step 2
                L.Vertices.Add(New Double() {A(i), A(i + 1), 0})
            Next
            Return Keep(L)
        End Function
        Public Function AddCircle(Center As Object, Radius As Double) As AcadCircle
            Return Keep(New AcadCircle With {.C = Pt(Center), .Radius = Radius})
        End Function
        Public Function AddArc(Center As Object, Radius As Double, StartAngle As Double, EndAngle As Double) As AcadArc
            Return Keep(New AcadArc With {.C = Pt(Center), .Radius = Radius, .StartAngle = Norm(StartAngle), .EndAngle = Norm(EndAngle)})
        End Function
        ''' <summary>The text takes the active text style, as in AutoCAD.</summary>
        Public Function AddText(TextString As String, InsertionPoint As Object, Height As Double) As AcadText
            Dim P As Double() = Pt(InsertionPoint)
            Return Keep(New AcadText With {.TextString = TextString, .InsPt = P, .AlignPt = P.Clone, .Height = Height, .StyleName = Doc.ActiveTextStyle.Name})
        End Function
        Public Function AddDimAligned(ExtLine1Point As Object, ExtLine2Point As Object, TextPosition As Object) As AcadDimAligned
            Return Keep(New AcadDimAligned With {.Points = {Pt(ExtLine1Point), Pt(ExtLine2Point), Pt(TextPosition)}})
        End Function
        Public Function AddDimOrdinate(DefinitionPoint As Object, LeaderEndPoint As Object, UseXAxis As Integer) As AcadDimOrdinate
            Return Keep(New AcadDimOrdinate With {.Points = {Pt(DefinitionPoint), Pt(LeaderEndPoint)}, .UseXAxis = UseXAxis <> 0})
        End Function
        Public Function AddDimAngular(AngleVertex As Object, FirstEndPoint As Object, SecondEndPoint As Object, TextPoint As Object) As AcadDimAngular
            Return Keep(New AcadDimAngular With {.Points = {Pt(AngleVertex), Pt(FirstEndPoint), Pt(SecondEndPoint), Pt(TextPoint)}})
        End Function
        Public Function InsertBlock(InsertionPoint As Object, Name As String, Xscale As Double, Yscale As Double, Zscale As Double, Rotation As Double) As AcadBlockReference
            Return Keep(New AcadBlockReference With {.InsPt = Pt(InsertionPoint), .Name = Name, .Scale = {Xscale, Yscale, Zscale}, .Rotation = Rotation})
        End Function
        ''' <summary>Returns an array holding one region made from the given closed curves.</summary>
        Public Function AddRegion(ObjectList As Object) As Object
            Dim R As New AcadRegion
            For Each E As AcadEntity In CType(ObjectList, IEnumerable)
                R.Curves.Add(E.ObjectName & " " & E.Handle)
            Next
            Return New AcadRegion() {Keep(R)}
        End Function
        ''' <summary>The sweep is kept as the box around its path; nothing reads its shape.</summary>
        Public Function AddExtrudedSolidAlongPath(Profile As Object, Path As Object) As Acad3DSolid
            Dim V As List(Of Double()) = CType(Path, Acad3DPolyline).Vertices
            Dim Lo(2), Hi(2) As Double
            For k As Integer = 0 To 2
                Dim Axis As Integer = k
                Lo(k) = V.Min(Function(p) p(Axis)) : Hi(k) = V.Max(Function(p) p(Axis))
            Next
            Return Keep(New Acad3DSolid(New Csg With {.V = Lo, .W = Hi}))
        End Function
        ''' <summary>Origin is the centre of the box; Length, Width, Height run along X, Y, Z.</summary>
        Public Function AddBox(Origin As Object, Length As Double, Width As Double, Height As Double) As Acad3DSolid
            Dim C As Double() = Pt(Origin), H As Double() = {Length / 2, Width / 2, Height / 2}
            Return Keep(New Acad3DSolid(New Csg With {.V = {C(0) - H(0), C(1) - H(1), C(2) - H(2)}, .W = {C(0) + H(0), C(1) + H(1), C(2) + H(2)}}))
        End Function
    End Class
#End Region

#Region "Entities"
    ''' <summary>
    ''' Base of every drawn object. Move, Rotate and Rotate3D transform the points an entity keeps
    ''' (Transform); Delete takes it out of model space.
    ''' </summary>
    Public MustInherit Class AcadEntity
        Private Shared LastHandle As Integer
        Friend Doc As AcadDocument
        Friend ReadOnly Handle As Integer
        Public ReadOnly Property ObjectName As String
        Private m_Layer As String = "0"
        ''' <summary>Typed Object as callers assign System.Drawing.Color to it (Shape.Solid); the name is kept as text.</summary>
        Public Property Layer As Object
            Get
                Return m_Layer
            End Get
            Set(value As Object)
                m_Layer = If(TypeOf value Is String, CStr(value), value.ToString())
            End Set
        End Property
        Public Property Linetype As String = "ByLayer"
        Public Property LinetypeScale As Double = 1

        Protected Sub New(ObjectName As String)
            Me.ObjectName = ObjectName
            LastHandle += 1
            Handle = LastHandle
        End Sub

        Protected Overridable Sub Transform(F As Func(Of Double(), Double()))
        End Sub
        ''' <summary>One line of the drawing dump: the entity's own data.</summary>
        Protected MustOverride Function Describe() As String
        Friend Function DumpLine() As String
            Return Handle & vbTab & ObjectName & vbTab & "layer=" & m_Layer & vbTab & "linetype=" & Linetype & vbTab & Describe()
        End Function

        Public Overridable Sub Move(FromPoint As Object, ToPoint As Object)
            Dim A As Double() = Pt(FromPoint), B As Double() = Pt(ToPoint)
            Transform(Function(p) New Double() {p(0) + B(0) - A(0), p(1) + B(1) - A(1), p(2) + B(2) - A(2)})
        End Sub
        ''' <summary>Turns the entity in the XY plane about BasePoint (angle in radians).</summary>
        Public Overridable Sub Rotate(BasePoint As Object, RotationAngle As Double)
            Dim C As Double() = Pt(BasePoint), Co As Double = Math.Cos(RotationAngle), Si As Double = Math.Sin(RotationAngle)
            Transform(Function(p) New Double() {C(0) + (p(0) - C(0)) * Co - (p(1) - C(1)) * Si, C(1) + (p(0) - C(0)) * Si + (p(1) - C(1)) * Co, p(2)})
        End Sub
        ''' <summary>Turns the entity about the axis Point1-Point2 (Rodrigues' formula).</summary>
        Public Sub Rotate3D(Point1 As Object, Point2 As Object, RotationAngle As Double)
            Dim A As Double() = Pt(Point1), B As Double() = Pt(Point2)
            Dim K As Double() = {B(0) - A(0), B(1) - A(1), B(2) - A(2)}
            Dim Ln As Double = Math.Sqrt(K(0) ^ 2 + K(1) ^ 2 + K(2) ^ 2)
            For i As Integer = 0 To 2 : K(i) /= Ln : Next
            Dim Co As Double = Math.Cos(RotationAngle), Si As Double = Math.Sin(RotationAngle)
            Transform(Function(p)
                          Dim V As Double() = {p(0) - A(0), p(1) - A(1), p(2) - A(2)}
                          Dim D As Double = K(0) * V(0) + K(1) * V(1) + K(2) * V(2)
                          Dim X As Double() = {K(1) * V(2) - K(2) * V(1), K(2) * V(0) - K(0) * V(2), K(0) * V(1) - K(1) * V(0)}
                          Return New Double() {A(0) + V(0) * Co + X(0) * Si + K(0) * D * (1 - Co),
                                               A(1) + V(1) * Co + X(1) * Si + K(1) * D * (1 - Co),
                                               A(2) + V(2) * Co + X(2) * Si + K(2) * D * (1 - Co)}
                      End Function)
        End Sub
        Public Sub Delete()
            Doc.ModelSpace.Items.Remove(Me)
            Dump.Deleted(Me)
        End Sub
        Public Sub Update()
        End Sub
    End Class

    Public Class AcadLine
        Inherits AcadEntity
        Private S, E As Double()
        Friend Sub New(S As Double(), E As Double())
            MyBase.New("AcDbLine")
            Me.S = S : Me.E = E
        End Sub
        Public ReadOnly Property StartPoint As Double()
            Get
                Return S.Clone
            End Get
        End Property
        Public ReadOnly Property EndPoint As Double()
            Get
                Return E.Clone
            End Get
        End Property
        Protected Overrides Sub Transform(F As Func(Of Double(), Double()))
            S = F(S) : E = F(E)
        End Sub
        Protected Overrides Function Describe() As String
            Return P(S) & " " & P(E)
        End Function
    End Class

    Public Class Acad3DPolyline
        Inherits AcadEntity
        Friend ReadOnly Vertices As New List(Of Double())
        Friend Sub New()
            MyBase.New("AcDb3dPolyline")
        End Sub
        Protected Overrides Sub Transform(F As Func(Of Double(), Double()))
            For i As Integer = 0 To Vertices.Count - 1 : Vertices(i) = F(Vertices(i)) : Next
        End Sub
        Protected Overrides Function Describe() As String
            Return String.Join(" ", Vertices.Select(AddressOf P))
        End Function
    End Class

    ''' <summary>ObjectName is "AcDbLwPolyline", the name ReadDrawing looks for.</summary>
    Public Class AcadLWPolyline
        Inherits AcadEntity
        Friend ReadOnly Vertices As New List(Of Double())
        Private ReadOnly Widths As New SortedDictionary(Of Integer, String)
        Public Property Closed As Boolean
        Public Property ConstantWidth As Double
        Public Property LinetypeGeneration As Boolean
        Friend Sub New()
            MyBase.New("AcDbLwPolyline")
        End Sub
        ''' <summary>A fresh flat array of x,y pairs (callers may write into it).</summary>
        Public ReadOnly Property Coordinates As Object
            Get
                Return Vertices.SelectMany(Function(v) {v(0), v(1)}).ToArray()
            End Get
        End Property
        Public Sub SetWidth(SegmentIndex As Integer, StartWidth As Double, EndWidth As Double)
            Widths(SegmentIndex) = N(StartWidth) & "-" & N(EndWidth)
        End Sub
        Protected Overrides Sub Transform(F As Func(Of Double(), Double()))
            For i As Integer = 0 To Vertices.Count - 1 : Vertices(i) = F(Vertices(i)) : Next
        End Sub
        Protected Overrides Function Describe() As String
            Return String.Join(" ", Vertices.Select(AddressOf P)) & vbTab & "closed=" & Closed & " width=" & N(ConstantWidth) &
                String.Concat(Widths.Select(Function(w) " w" & w.Key & "=" & w.Value))
        End Function
    End Class

    Public Class AcadCircle
        Inherits AcadEntity
        Friend C As Double()
        Public Property Radius As Double
        Friend Sub New()
            MyBase.New("AcDbCircle")
        End Sub
        Protected Sub New(ObjectName As String)
            MyBase.New(ObjectName)
        End Sub
        Public ReadOnly Property Center As Double()
            Get
                Return C.Clone
            End Get
        End Property
        Protected Overrides Sub Transform(F As Func(Of Double(), Double()))
            C = F(C)
        End Sub
        Protected Overrides Function Describe() As String
            Return P(C) & " r=" & N(Radius)
        End Function
    End Class

    ''' <summary>Angles in radians, kept in [0, 2π) as AutoCAD does.</summary>
    Public Class AcadArc
        Inherits AcadCircle
        Public Property StartAngle As Double
        Public Property EndAngle As Double
        Friend Sub New()
            MyBase.New("AcDbArc")
        End Sub
        Public Overrides Sub Rotate(BasePoint As Object, RotationAngle As Double)
            MyBase.Rotate(BasePoint, RotationAngle)
            StartAngle = Norm(StartAngle + RotationAngle) : EndAngle = Norm(EndAngle + RotationAngle)
        End Sub
        Protected Overrides Function Describe() As String
            Return MyBase.Describe() & " a=" & N(StartAngle) & ".." & N(EndAngle)
        End Function
    End Class

    ''' <summary>
    ''' Single-line text. Its box is estimated: each character is 0.7 × Height wide (1.0 for CJK),
    ''' times the Width factor of its style; the box spans baseline … baseline + Height and is placed
    ''' by Alignment about TextAlignmentPoint (Left, Aligned and Fit about the insertion point), then
    ''' turned by Rotation.
    ''' </summary>
    Public Class AcadText
        Inherits AcadEntity
        Public Property TextString As String
        Public Property Height As Double
        Public Property Rotation As Double
        Public Property StyleName As String
        Public Property Alignment As AcAlignment
        Friend InsPt, AlignPt As Double()
        Friend Sub New()
            MyBase.New("AcDbText")
        End Sub
        Public Property TextAlignmentPoint As Object
            Get
                Return AlignPt.Clone
            End Get
            Set(value As Object)
                AlignPt = Pt(value)
            End Set
        End Property
        ''' <summary>The left end of the baseline.</summary>
        Public ReadOnly Property InsertionPoint As Double()
            Get
                Return Corners()(0)
            End Get
        End Property
        Public Sub GetBoundingBox(ByRef MinPoint As Object, ByRef MaxPoint As Object)
            Dim C As Double()() = Corners()
            MinPoint = New Double() {C.Min(Function(q) q(0)), C.Min(Function(q) q(1)), C(0)(2)}
            MaxPoint = New Double() {C.Max(Function(q) q(0)), C.Max(Function(q) q(1)), C(0)(2)}
        End Sub
        Private Function Corners() As Double()()
            Dim Style As AcadTextStyle = Doc.TextStyles.Find(StyleName)
            Dim W As Double = 0
            For Each ch As Char In If(TextString, "")
                W += If(AscW(ch) > 255, 1.0, 0.7) * Height * If(Style Is Nothing, 1, Style.Width)
            Next
            Dim A As Integer = Alignment
            Dim Dx As Double = -W / 2 * {0, 1, 2, 0, 1, 0, 0, 1, 2, 0, 1, 2, 0, 1, 2}(A)
            Dim Dy As Double = -Height * {0, 0, 0, 0, 0.5, 0, 1, 1, 1, 0.5, 0.5, 0.5, 0, 0, 0}(A)
            Dim O As Double() = If(A = 0 OrElse A = 3 OrElse A = 5, InsPt, AlignPt)
            Dim Co As Double = Math.Cos(Rotation), Si As Double = Math.Sin(Rotation)
            Return {New Double() {Dx, Dy}, New Double() {Dx + W, Dy}, New Double() {Dx, Dy + Height}, New Double() {Dx + W, Dy + Height}}.
                Select(Function(q) New Double() {O(0) + q(0) * Co - q(1) * Si, O(1) + q(0) * Si + q(1) * Co, O(2)}).ToArray()
        End Function
        Public Overrides Sub Rotate(BasePoint As Object, RotationAngle As Double)
            MyBase.Rotate(BasePoint, RotationAngle)
            Rotation += RotationAngle
        End Sub
        Protected Overrides Sub Transform(F As Func(Of Double(), Double()))
            InsPt = F(InsPt) : AlignPt = F(AlignPt)
        End Sub
        Protected Overrides Function Describe() As String
            Return P(InsertionPoint) & " h=" & N(Height) & " rot=" & N(Rotation) & " align=" & Alignment.ToString().Substring(11) &
                " style=" & StyleName & vbTab & """" & TextString & """"
        End Function
    End Class

    ''' <summary>Dimensions: every property is set for effect only and kept for the dump.</summary>
    Public MustInherit Class AcadDimension
        Inherits AcadEntity
        Friend Points As Double()()
        Public Property LinearScaleFactor As Double = 1
        Public Property TextMovement As AcDimTextMovement
        Public Property DimensionLineExtend As Double
        Public Property DimLineInside As Boolean
        Public Property ArrowheadSize As Double
        Public Property Arrowhead1Type As AcDimArrowheadType
        Public Property Arrowhead2Type As AcDimArrowheadType
        Public Property DimLine1Suppress As Boolean
        Public Property DimLine2Suppress As Boolean
        Public Property TextPosition As Object
        Public Property ExtensionLineExtend As Double
        Public Property ExtensionLineOffset As Double
        Public Property SuppressTrailingZeros As Boolean
        Public Property ToleranceSuppressTrailingZeros As Boolean
        Public Property TextGap As Double
        Public Property TextInside As Boolean
        Public Property UnitsFormat As AcDimLUnits
        Public Property DecimalSeparator As String = "."
        Public Property PrimaryUnitsPrecision As AcDimPrecision
        Public Property TextPrecision As AcDimPrecision
        Public Property AngleFormat As AcAngleUnits
        Public Property VerticalTextPosition As AcDimVerticalJustification
        Public Property HorizontalTextPosition As AcDimHorizontalJustification
        Public Property TextOverride As String = ""
        Public Property TextPrefix As String = ""
        Public Property TextHeight As Double
        Public Property TextStyle As String = "Standard"
        Protected Sub New(ObjectName As String)
            MyBase.New(ObjectName)
        End Sub
        Protected Overrides Sub Transform(F As Func(Of Double(), Double()))
            Points = Points.Select(F).ToArray()
        End Sub
        Protected Overrides Function Describe() As String
            Return String.Join(" ", Points.Select(AddressOf P)) & " scale=" & N(LinearScaleFactor) & " style=" & TextStyle & vbTab & """" & TextPrefix & TextOverride & """"
        End Function
    End Class

    Public Class AcadDimAligned
        Inherits AcadDimension
        Friend Sub New()
            MyBase.New("AcDbAlignedDimension")
        End Sub
    End Class

    Public Class AcadDimOrdinate
        Inherits AcadDimension
        Friend UseXAxis As Boolean
        Friend Sub New()
            MyBase.New("AcDbOrdinateDimension")
        End Sub
    End Class

    Public Class AcadDimAngular
        Inherits AcadDimension
        Friend Sub New()
            MyBase.New("AcDb2LineAngularDimension")
        End Sub
    End Class

    Public Class AcadBlockReference
        Inherits AcadEntity
        Friend InsPt, Scale As Double(), Name As String, Rotation As Double
        Friend Sub New()
            MyBase.New("AcDbBlockReference")
        End Sub
        Protected Overrides Sub Transform(F As Func(Of Double(), Double()))
            InsPt = F(InsPt)
        End Sub
        Protected Overrides Function Describe() As String
            Return P(InsPt) & " scale=" & P(Scale) & " rot=" & N(Rotation) & vbTab & """" & Name & """"
        End Function
    End Class

    Public Class AcadRegion
        Inherits AcadEntity
        Friend ReadOnly Curves As New List(Of String)
        Friend Sub New()
            MyBase.New("AcDbRegion")
        End Sub
        Protected Overrides Function Describe() As String
            Return "from " & String.Join(", ", Curves)
        End Function
    End Class
#End Region

#Region "Solids"
    ''' <summary>
    ''' A solid as constructive geometry over boxes: Boolean, SliceSolid and Move build on the tree,
    ''' Volume samples it. AutoCAD erases the operand of a Boolean, and so does this.
    ''' </summary>
    Public Class Acad3DSolid
        Inherits AcadEntity
        Friend Body As Csg
        Friend Sub New(Body As Csg)
            MyBase.New("AcDb3dSolid")
            Me.Body = Body
        End Sub
        Public ReadOnly Property Volume As Double
            Get
                Return Body.Volume()
            End Get
        End Property
        Public Sub [Boolean](Operation As AcBooleanType, SolidObject As Acad3DSolid)
            Body = New Csg With {.Kind = Operation + 1, .A = Body, .B = SolidObject.Body}
            SolidObject.Delete()
        End Sub
        Public Function Copy() As Object
            Return Doc.ModelSpace.Keep(New Acad3DSolid(Body) With {.Layer = Layer})
        End Function
        Public Overrides Sub Move(FromPoint As Object, ToPoint As Object)
            Dim A As Double() = Pt(FromPoint), B As Double() = Pt(ToPoint)
            Body = New Csg With {.Kind = 5, .A = Body, .V = {B(0) - A(0), B(1) - A(1), B(2) - A(2)}}
        End Sub
        ''' <summary>
        ''' Cuts by the plane through Point1..3. This solid keeps the side the normal
        ''' (Point2−Point1)×(Point3−Point1) points to; the other side comes back as a new solid.
        ''' A plane that misses the solid cuts nothing: Nothing comes back.
        ''' </summary>
        Public Function SliceSolid(Point1 As Object, Point2 As Object, point3 As Object, Negative As Boolean) As Acad3DSolid
            Dim A As Double() = Pt(Point1), B As Double() = Pt(Point2), C As Double() = Pt(point3)
            Dim U As Double() = {B(0) - A(0), B(1) - A(1), B(2) - A(2)}, V As Double() = {C(0) - A(0), C(1) - A(1), C(2) - A(2)}
            Dim Nr As Double() = {U(1) * V(2) - U(2) * V(1), U(2) * V(0) - U(0) * V(2), U(0) * V(1) - U(1) * V(0)}
            If Nr.All(Function(x) x = 0) Then Throw New ArgumentException("The three points do not define a plane.")
            Dim Keeps As New Csg With {.Kind = 4, .A = Body, .V = A, .W = Nr}
            Dim Gives As New Csg With {.Kind = 4, .A = Body, .V = A, .W = Nr.Select(Function(x) -x).ToArray()}
            If Keeps.Volume() = 0 OrElse Gives.Volume() = 0 Then Return Nothing
            Body = Keeps
            Return Doc.ModelSpace.Keep(New Acad3DSolid(Gives) With {.Layer = Layer})
        End Function
        Protected Overrides Function Describe() As String
            Dim Lo As Double() = Nothing, Hi As Double() = Nothing
            Body.Bounds(Lo, Hi)
            Return "box " & P(Lo) & " " & P(Hi) & " volume=" & N(Body.Volume())
        End Function
    End Class

    ''' <summary>
    ''' Node of a solid: Kind 0 box V..W; 1 union, 2 intersection, 3 subtraction of A and B (the
    ''' AcBooleanType value + 1); 4 A cut by the plane through V, keeping the side W points to;
    ''' 5 A moved by V.
    ''' </summary>
    Friend Class Csg
        Friend Kind As Integer
        Friend A, B As Csg
        Friend V, W As Double()
        Private Const Grid As Integer = 40

        Function Inside(p As Double()) As Boolean
            Select Case Kind
                Case 0 : Return p(0) >= V(0) AndAlso p(0) <= W(0) AndAlso p(1) >= V(1) AndAlso p(1) <= W(1) AndAlso p(2) >= V(2) AndAlso p(2) <= W(2)
                Case 1 : Return A.Inside(p) OrElse B.Inside(p)
                Case 2 : Return A.Inside(p) AndAlso B.Inside(p)
                Case 3 : Return A.Inside(p) AndAlso Not B.Inside(p)
                Case 4 : Return (p(0) - V(0)) * W(0) + (p(1) - V(1)) * W(1) + (p(2) - V(2)) * W(2) >= 0 AndAlso A.Inside(p)
                Case Else : Return A.Inside({p(0) - V(0), p(1) - V(1), p(2) - V(2)})
            End Select
        End Function

        Sub Bounds(ByRef Lo As Double(), ByRef Hi As Double())
            Select Case Kind
                Case 0 : Lo = V.Clone : Hi = W.Clone : Return
                Case 5
                    A.Bounds(Lo, Hi)
                    For k As Integer = 0 To 2 : Lo(k) += V(k) : Hi(k) += V(k) : Next
                Case 1, 2
                    Dim L2 As Double() = Nothing, H2 As Double() = Nothing
                    A.Bounds(Lo, Hi) : B.Bounds(L2, H2)
                    For k As Integer = 0 To 2
                        Lo(k) = If(Kind = 1, Math.Min(Lo(k), L2(k)), Math.Max(Lo(k), L2(k)))
                        Hi(k) = If(Kind = 1, Math.Max(Hi(k), H2(k)), Math.Min(Hi(k), H2(k)))
                    Next
                Case Else : A.Bounds(Lo, Hi)
            End Select
        End Sub

        ''' <summary>Counts cell centres of a Grid³ lattice over the bounds that lie inside.</summary>
        Function Volume() As Double
            Dim Lo As Double() = Nothing, Hi As Double() = Nothing
            Bounds(Lo, Hi)
            Dim D As Double() = {(Hi(0) - Lo(0)) / Grid, (Hi(1) - Lo(1)) / Grid, (Hi(2) - Lo(2)) / Grid}
            If D.Any(Function(x) x <= 0) Then Return 0
            Dim Count As Integer = 0
            For i As Integer = 0 To Grid - 1
                For j As Integer = 0 To Grid - 1
                    For k As Integer = 0 To Grid - 1
                        If Inside({Lo(0) + (i + 0.5) * D(0), Lo(1) + (j + 0.5) * D(1), Lo(2) + (k + 0.5) * D(2)}) Then Count += 1
                    Next
                Next
            Next
            Return Count * D(0) * D(1) * D(2)
        End Function
    End Class
#End Region

    ''' <summary>Points, numbers and the drawing dump.</summary>
    Friend Module Dump
        Private Pending As AcadEntity
        Private ReadOnly FileName As String = If(Environment.GetEnvironmentVariable("BRM_ACAD_DUMP"), IO.Path.Combine(Environment.CurrentDirectory, "acad-drawing.txt"))

        Sub New()
            AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() Write(Nothing)
        End Sub

        ''' <summary>An entity's line is written once it is set up: when the next one is added, at a document change or at exit.</summary>
        Sub Added(E As AcadEntity)
            Write(Nothing)
            Pending = E
        End Sub
        Sub Deleted(E As AcadEntity)
            If Pending Is E Then Pending = Nothing Else Write(E.Handle & vbTab & "erase")
        End Sub
        Sub Write(Line As String)
            Dim Text As String = If(Pending Is Nothing, "", Pending.DumpLine() & Environment.NewLine) & If(Line Is Nothing, "", Line & Environment.NewLine)
            Pending = Nothing
            If Text = "" Then Return
            Try
                IO.File.AppendAllText(FileName, Text)
            Catch ex As Exception
            End Try
        End Sub

        Function Pt(o As Object) As Double()
            Dim A As Double() = o
            Return {A(0), A(1), If(A.Length > 2, A(2), 0)}
        End Function
        Function Norm(Angle As Double) As Double
            Angle = Angle Mod (2 * Math.PI)
            Return If(Angle < 0, Angle + 2 * Math.PI, Angle)
        End Function
        Function N(x As Double) As String
            Return x.ToString("0.####", CultureInfo.InvariantCulture)
        End Function
        Function P(Pnt As Double()) As String
            Return "(" & String.Join(",", Pnt.Select(AddressOf N)) & ")"
        End Function
    End Module
End Namespace
