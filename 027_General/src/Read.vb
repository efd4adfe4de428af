Public Class SupportPlane
    Private mSys As SystemData.Datas
    Private mScaleK As Double
    Private mTextH As Double
    Private mRouteMain As DataIO.RouteMain

    Public Sub New(ByVal MySys As SystemData.Datas, ByVal RouteMain As DataIO.RouteMain)
        mSys = MySys
        mRouteMain = RouteMain
        mScaleK = MySys.ScaleK
        mTextH = MySys.SetDWG.DimTextH
    End Sub

    ''' <summary>
    ''' Draws all pier plans and then places the bearing table. X0 is passed on ByRef, so after
    ''' DrawingPlane it holds the x just past the last pier. For example, if the last pier ends
    ''' at 310, the table base point becomes (330, 50).
    ''' </summary>
    Public Sub Drawing(ByVal X0 As Double, ByVal CurveData As DataIO.Datas, ByVal Sites() As PierAltitude, ByVal List As Entity.List)
        DrawingPlane(CurveData, Sites, List, X0)
        Dim BasePt(2) As Double
        BasePt(0) = X0 + 20
        BasePt(1) = 50

        Dim Table As New TableSupport()
        Table.GetTable(Sites, BasePt, List)
    End Sub

    ''' <summary>
    ''' Places the piers left to right along x. Each pier's centre sits 15 units past the left
    ''' edge of its scaled bounding box, measured from LastX. Each pier gets plan lines,
    ''' dimensions, a vertical centre line, a circled pier number, a chainage text and
    ''' bearing-pad leaders. LastX is then advanced past the pier. Example: LastX=100,
    ''' MinPt(0)=-4, MaxPt(0)=5 and scale 2 give a centre x of 100+8+15=123 and a new LastX of
    ''' 123+10+10=143.
    ''' </summary>
    Public Sub DrawingPlane(ByVal CurveData As DataIO.Datas, ByVal Sites() As PierAltitude, ByVal List As Entity.List, ByRef LastX As Double)
        Dim BeingH As Double
        ' Nothing is drawn when this lookup returns True.
        If ResourceStrings.ResourceLookup.GetFlag(124) Then Exit Sub
        Dim Pt(2) As Double
        Dim PtA(2) As Double
        Dim PtB(2) As Double

        Dim ptc(2) As Double
        ' The circle around the pier number has a radius equal to one dimension text height.
        Dim R As Double = mTextH * 1.0

        Dim L As Entity.Line, J As Integer

        Dim PlanePier As PlanePier
        Dim KB As Double

        Dim TextH As Double = mTextH

        Dim txt As New Entity.Text, line2 As New Entity.Line

        Dim Base As Double() = New Double(2) {}

        Dim MinPt As Double() = Nothing, MaxPt As Double() = Nothing
        Dim PlineSite As List(Of Entity.Pline) = Nothing
        Dim LineSite As List(Of Entity.Line) = Nothing

        Dim Mark As Entity.TextInCircle
        For J = 0 To UBound(Sites)
            With Sites(J)
                ' The pier's elevation becomes the model base point (0, KB), and the pier is
                ' drawn relative to it.
                KB = .Site.CenterZ
                ' Abutments get a PlaneAbutment, which is held in the PlanePier variable.
                ' Every other support type gets a plain PlanePier.
                If .PierSupportType <> DataIO.PierSupportIndex.Abutment Then
                    PlanePier = New PlanePier(mSys, Sites(J), List)
                Else
                    PlanePier = New PlaneAbutment(mSys, Sites(J), List)
                End If
                PlanePier.ScaleK = mSys.ScaleK
                ' MinPt and MaxPt are returned in model units. They are multiplied by mScaleK
                ' wherever drawing positions are derived from them.
                PlanePier.GetTopBoundingBox(MinPt, MaxPt)
                Base(0) = 0
                Base(1) = KB
                ' Math.Abs makes the gap from LastX equal the box's left extent, whatever the
                ' sign of MinPt(0).
                Pt(0) = LastX + Math.Abs(MinPt(0)) * mScaleK + 15
                Pt(1) = 0
                PlanePier.SupportLayer = ResourceStrings.ResourceLookup.GetString(788)
                ' Dimension rows are stacked in text heights. With DimTextH=2.5 the x offsets
                ' are 5 and 10, and the y offsets are 8.75 and 13.75.
                PlanePier.DimOffsetX0 = mSys.SetDWG.DimTextH * 2
                PlanePier.DimOffsetX1 = PlanePier.DimOffsetX0 + mSys.SetDWG.DimTextH * 2
                PlanePier.DimOffsetY0 = mSys.SetDWG.DimTextH * 3.5
                PlanePier.DimOffsetY1 = PlanePier.DimOffsetY0 + mSys.SetDWG.DimTextH * 2
                PlanePier.Drawing(Base, Pt, 0)
                PlanePier.GetDim(Base, Pt, 0, False)

                ' The vertical centre line runs through the pier centre and reaches 15 units
                ' beyond the bottom and top of the scaled box.
                L = New Entity.Line
                L.Pt1(0) = Pt(0)
                L.Pt1(1) = Pt(1) + MinPt(1) * mScaleK - 15
                L.Pt2(0) = Pt(0)
                L.Pt2(1) = Pt(1) + MaxPt(1) * mScaleK + 15
                L.Layer = ResourceStrings.ResourceLookup.GetString(808)
                L.LineTypeScale = 0.05
                List.Lines.Add(L)

                ' The label circle's centre comes from PointAtLine at distance -R from the
                ' upper end Pt2 along the line to Pt1. This ties the mark to the top of the
                ' centre line.
                ptc = Maths.Geometry.PointAtLine(-R, L.Pt2, L.Pt1)
                Mark = New Entity.TextInCircle
                Mark.Center = ptc
                Mark.Radius = R
                Mark.TextString = .Site.PiernumID
                Mark.Angle = BeingH
                Mark.GetList(List)

                txt = New Entity.Text
                ' The chainage text is taken from the route at the site's CenterX.
                txt.TextString = mRouteMain.GetMileK(.CenterX)
                txt.Height = mTextH
                txt.Width = mSys.SetDWG.TextWidth
                Entity.Text.GetTextCenterInsertPt(txt, L, False)
                List.Texts.Add(txt)

                ' Both pad rows use the same pier box, so their leaders land on the same left
                ' or right margins.
                DrawPads(List, Sites(J).Pad.PadDataA, MinPt(0), MaxPt(0), Base, Pt)
                DrawPads(List, Sites(J).Pad.PadDataB, MinPt(0), MaxPt(0), Base, Pt)
                ' The next pier starts 10 units past this pier's right extent.
                LastX = Pt(0) + Math.Abs(MaxPt(0)) * mScaleK + 10
            End With
        Next
    End Sub

    ''' <summary>
    ''' For each pad, builds a three-point leader in model units. It starts at the pad centre
    ''' (Xi, Zi) and then runs a short vertical segment outside the pier box. The leader is
    ''' scaled about SitePt and moved to Ptmove, the same placement as the pier. Y holds an x
    ''' coordinate: the margin where the vertical segment sits.
    ''' </summary>
    Private Sub DrawPads(ByVal List As Entity.List, ByVal PadA As List(Of DataIO.PadData), ByVal MinX As Double, ByVal MaxX As Double, ByVal SitePt As Double(), ByVal Ptmove As Double())
        ' Unlike the other guards, this one exits when the lookup returns False.
        If Not ResourceStrings.ResourceLookup.GetFlag(128) Then Exit Sub
        If PadA Is Nothing Then Exit Sub
        If PadA.Count = 0 Then Exit Sub
        Dim I As Integer
        Dim Pl As Entity.Pline
        Dim P As Entity.Point
        Dim TextPt(2) As Double
        Dim txt As Entity.Text
        Dim X As Double, Y As Double
        For I = 0 To PadA.Count - 1
            X = PadA(I).Xi
            Pl = New Entity.Pline
            P = New Entity.Point
            P.Pt(0) = X
            P.Pt(1) = PadA(I).Zi
            Pl.Pts.Add(P)
            ' Pads with Xi at or right of -0.01 go to the right margin, including pads exactly
            ' on the axis. On the right the margin is two text heights beyond the box, on the
            ' left one. Dividing by mScaleK turns drawing units into model units.
            If X < -0.01 Then
                Y = MinX - mSys.SetDWG.DimTextH / mScaleK
            Else
                Y = MaxX + mSys.SetDWG.DimTextH * 2 / mScaleK
            End If
            ' For a pad above the axis, the segment starts 1 drawing unit inside the pad's
            ' lower edge and runs 4 beyond it. For example, Zi=3, LengthZ=0.4 and scale 10
            ' give model points 2.9 and 2.4, a 5-unit drawn segment.
            If PadA(I).Zi > 0.01 Then
                P = New Entity.Point
                P.Pt(0) = Y
                P.Pt(1) = PadA(I).Zi - PadA(I).LengthZ / 2 + 1 / mScaleK
                Pl.Pts.Add(P)
                P = New Entity.Point
                P.Pt(0) = Y
                P.Pt(1) = PadA(I).Zi - PadA(I).LengthZ / 2 - 4 / mScaleK
                Pl.Pts.Add(P)
            Else
                ' For a pad on or below the axis, the segment is mirrored about the pad's
                ' upper edge.
                P = New Entity.Point
                P.Pt(0) = Y
                P.Pt(1) = PadA(I).Zi + PadA(I).LengthZ / 2 - 1 / mScaleK
                Pl.Pts.Add(P)
                P = New Entity.Point
                P.Pt(0) = Y
                P.Pt(1) = PadA(I).Zi + PadA(I).LengthZ / 2 + 4 / mScaleK
                Pl.Pts.Add(P)
            End If
            ' Scaling about SitePt keeps that point fixed, so the following move carries it
            ' exactly onto Ptmove. Both calls return new polylines, which is why Pl is
            ' reassigned.
            Pl = Pl.Scale(SitePt, mScaleK)
            Pl = Pl.Move(SitePt, Ptmove)
            Pl.Layer = ResourceStrings.ResourceLookup.GetString(832)
            List.PLines.Add(Pl)

            ' The pad index label sits half a text height plus 0.3 left of the vertical
            ' segment, at its mid-height.
            TextPt(0) = Pl.Pts(1).Pt(0) - mSys.SetDWG.DimTextH * 0.5 - 0.3
            TextPt(1) = (Pl.Pts(1).Pt(1) + Pl.Pts(2).Pt(1)) / 2
            txt = New Entity.Text
            txt.TextString = PadA(I).Index
            txt.InsertPt = CType(TextPt.Clone(), Double())
            ' 2*Atan(1) is pi/2, so the label is turned 90 degrees.
            txt.Angle = 2 * Math.Atan(1)
            txt.Alignment = Entity.Text.acAlignment.acAlignmentMiddle
            List.Texts.Add(txt)
        Next
    End Sub
End Class

''' <summary>
''' Gathers pile centres for every pier, fills a coordinate table, writes the table's entities
''' to a DXF file and returns that file's path.
''' </summary>
Public Class TablePile
    Private mText1 As String
    Private mText2 As String
    Private mText3 As String
    Private mText4 As String
    Private mRouteVatical As DataIO.RouteVatical
    Private mSys As SystemData.Datas
    Private mGround As DataIO.DataGround
    Private mScaleK As Double
    Private mTextH As Double
    Private mRouteMain As DataIO.RouteMain

    Public Sub New(ByVal RouteMain As DataIO.RouteMain)
        mRouteMain = RouteMain
    End Sub

    Public Function GetTable(ByVal MySYS As SystemData.Datas) As String
        Dim Pilecenter As List(Of Entity.Circle)() = Nothing
        Dim dts As DataIO.Datas
        Dim Set1 As SetDwg
        Dim AddDxf As CadDxf.AddDxf
        Dim DxfFile As String
        Dim List As Entity.List
        Dim Site As SelectedCompose
        Dim plane As MainPlane
        Dim Table As Table.Table = Nothing
        Dim Sites As PierAltitude() = Nothing
        ' Data is gathered only when this lookup returns False. Otherwise Sites, Pilecenter
        ' and Table stay Nothing.
        If Not ResourceStrings.ResourceLookup.GetFlag(132) Then
            Site = New SelectedCompose(mRouteMain)
            Sites = Site.GetPierAltitude(False)
            dts = New DataIO.Datas(mRouteMain)
            dts.GetDatas()
            Set1 = New SetDwg(mRouteMain)
            Set1.Input()

            plane = New MainPlane(MySYS, Set1)
            ' Returns one list of pile circles per site, indexed like Sites, which
            ' FillPileTable relies on.
            Pilecenter = plane.GetPileCircle(Sites, dts)

            Table = New Table.Table(MySYS)
        End If
        FillPileTable(Table, Sites, Pilecenter)

        List = New Entity.List
        Table.GetList(List)

        AddDxf = New CadDxf.AddDxf(MySYS, Nothing, Nothing)
        AddDxf.AddList(List)
        ' The DXF file name is derived from the user ID.
        DxfFile = DataIO.Method.GetDxfFileName(MySYS.UserID)
        AddDxf.WriteFile(DxfFile)

        Return DxfFile
    End Function

    ''' <summary>
    ''' Column 0 holds the pier ID, and each pile takes two columns. Rows 0 and 1 are headers,
    ''' and pier rows start at row 2. Col is the largest pile count over all piers, so 4 piles
    ''' give 9 columns.
    ''' </summary>
    Private Sub FillPileTable(ByRef Table As Table.Table, ByVal Sites() As PierAltitude, ByVal Pilecenter As List(Of Entity.Circle)())
        Dim A As Integer, B As Integer, Col As Integer
        If ResourceStrings.ResourceLookup.GetFlag(136) Then Exit Sub
        Table.Title = ResourceStrings.ResourceLookup.GetString(854)
        Table.RowCount = UBound(Sites) + 4
        Dim str As String
        Dim Union As Table.UnionCell
        Dim X As String, Y As String
        For A = 0 To UBound(Pilecenter)
            If Col < Pilecenter(A).Count Then Col = Pilecenter(A).Count
        Next
        Table.ColumnCount = 2 * Col + 1
        Table.ColumnWidth = New Double(Table.ColumnCount - 1) {}
        Table.ColumnAlignment = New Entity.Text.acAlignment(Table.ColumnCount - 1) {}
        For A = 0 To Table.ColumnCount - 1
            Table.ColumnWidth(A) = 20
            Table.ColumnAlignment(A) = Entity.Text.acAlignment.acAlignmentMiddle
        Next
        Table.ColumnWidth(0) = 10
        Table.RowHeight = New Double(Table.RowCount - 1) {}
        Table.Rows = New List(Of String)(Table.RowCount - 1) {}
        For A = 0 To Table.RowCount - 1
            Table.RowHeight(A) = 6
            Table.Rows(A) = New List(Of String)
        Next
        Table.Union = New List(Of Table.UnionCell)

        ' The first header cell is merged over rows 0–1 in column 0. The empty strings added
        ' below keep column positions aligned under that merged cell.
        Union = New Table.UnionCell
        Union.Alignment = Entity.Text.acAlignment.acAlignmentMiddle
        Union.LeftColumnID = 0
        Union.RightColumnID = 0
        Union.TopRowID = 0
        Union.LowRowID = 1
        Union.TextString = ResourceStrings.ResourceLookup.GetString(868)
        Union.Enable = True
        Table.Union.Add(Union)
        str = ""
        Table.Rows(0).Add(str)
        Table.Rows(1).Add(str)

        ' In row 0, each pile number is merged across its two columns. Row 1 carries the
        ' per-column headings.
        For A = 0 To Col - 1
            Union = New Table.UnionCell
            Union.Alignment = Entity.Text.acAlignment.acAlignmentMiddle
            Union.TopRowID = 0
            Union.LowRowID = 0
            Union.LeftColumnID = A * 2 + 1
            Union.RightColumnID = Union.LeftColumnID + 1
            Union.TextString = (A + 1) & ResourceStrings.ResourceLookup.GetString(876)
            Union.Enable = True
            Table.Union.Add(Union)
            Table.Rows(0).Add(ResourceStrings.ResourceLookup.GetString(884))
            Table.Rows(0).Add(ResourceStrings.ResourceLookup.GetString(890))
            Table.Rows(1).Add(ResourceStrings.ResourceLookup.GetString(896))
            Table.Rows(1).Add(ResourceStrings.ResourceLookup.GetString(916))
        Next

        ' Piers with fewer than Col piles get shorter rows; their remaining cells are never
        ' added.
        For A = 0 To UBound(Sites)
            Table.Rows(A + 2).Add(Sites(A).Site.PiernumID)
            For B = 0 To Pilecenter(A).Count - 1
                ' The first value of each pair is Center(1) and the second is Center(0), each
                ' formatted to 3 decimals.
                X = FormatNumber(Pilecenter(A)(B).Center(1), 3)
                Y = FormatNumber(Pilecenter(A)(B).Center(0), 3)
                Table.Rows(A + 2).Add(X)
                Table.Rows(A + 2).Add(Y)
            Next
        Next
    End Sub
End Class

''' <summary>
''' Builds a table of bearing IDs. Column 0 holds the pier ID, followed by ColA columns for pad
''' row A and ColB columns for pad row B. Row 0 is the header, and pier rows start at row 1.
''' </summary>
Public Class TableSupport
    Private mText1 As String
    Private mText2 As String
    Private mText3 As String
    Private mText4 As String
    Private mSys As SystemData.Datas
    Dim Lw As Double
    Dim LS As Double

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Fills the table, positions it at BasePt and appends its entities to List.
    ''' </summary>
    Public Sub GetTable(ByVal Sites() As PierAltitude, ByVal BasePt() As Double, ByVal List As Entity.List)
        Dim Table As New Table.Table(mSys)
        FillSupportTable(Table, Sites)
        Table.BasePt = BasePt
        Table.GetList(List)
    End Sub

    Private Sub FillSupportTable(ByRef Table As Table.Table, ByVal Sites() As PierAltitude)
        Dim A As Integer, B As Integer, ColA As Integer, ColB As Integer
        If ResourceStrings.ResourceLookup.GetFlag(140) Then Exit Sub
        Table.Title = ResourceStrings.ResourceLookup.GetString(936)
        Table.RowCount = UBound(Sites) + 3
        Dim str As String
        ' Widths come from the largest pad counts; lists that are Nothing or empty are
        ' skipped. A-counts 2,3 and B-counts 0,2 give ColA=3, ColB=2 and 6 columns.
        For A = 0 To UBound(Sites)
            If Sites(A).Pad.PadDataA IsNot Nothing AndAlso Sites(A).Pad.PadDataA.Count > 0 Then
                ColA = Math.Max(ColA, Sites(A).Pad.PadDataA.Count)
            End If
            If Sites(A).Pad.PadDataB IsNot Nothing AndAlso Sites(A).Pad.PadDataB.Count > 0 Then
                ColB = Math.Max(ColB, Sites(A).Pad.PadDataB.Count)
            End If
        Next
        Table.ColumnCount = ColA + ColB + 1
        Table.ColumnWidth = New Double(Table.ColumnCount - 1) {}
        Table.ColumnAlignment = New Entity.Text.acAlignment(Table.ColumnCount - 1) {}
        For A = 0 To Table.ColumnCount - 1
            Table.ColumnWidth(A) = 30
            Table.ColumnAlignment(A) = Entity.Text.acAlignment.acAlignmentMiddle
        Next
        Table.ColumnWidth(0) = 10
        Table.RowHeight = New Double(Table.RowCount - 1) {}
        Table.Rows = New List(Of String)(Table.RowCount - 1) {}
        For A = 0 To Table.RowCount - 1
            Table.RowHeight(A) = 6
            Table.Rows(A) = New List(Of String)
        Next
        ' The header row is made 7 high, one unit taller than the data rows.
        Table.RowHeight(0) = 7
        Table.Rows(0).Add(ResourceStrings.ResourceLookup.GetString(950))
        For A = 0 To ColA - 1
            str = ResourceStrings.ResourceLookup.GetString(958) & (A + 1) & ResourceStrings.ResourceLookup.GetString(964)
            Table.Rows(0).Add(str)
        Next
        For A = 0 To ColB - 1
            str = ResourceStrings.ResourceLookup.GetString(974) & (A + 1) & ResourceStrings.ResourceLookup.GetString(980)
            Table.Rows(0).Add(str)
        Next
        For A = 0 To UBound(Sites)
            Table.Rows(A + 1).Add(Sites(A).Site.PiernumID)
            For B = 0 To ColA - 1
                str = ""
                ' Missing pads yield empty strings, so every pier row has ColA+ColB+1 cells
                ' and stays aligned with the headers.
                If Sites(A).Pad.PadDataA IsNot Nothing AndAlso B <= Sites(A).Pad.PadDataA.Count - 1 Then
                    str = Sites(A).Pad.PadDataA(B).SupportData.ID
                End If
                Table.Rows(A + 1).Add(str)
            Next
            For B = 0 To ColB - 1
                str = ""
                If Sites(A).Pad.PadDataB IsNot Nothing AndAlso B <= Sites(A).Pad.PadDataB.Count - 1 Then
                    str = Sites(A).Pad.PadDataB(B).SupportData.ID
                End If
                Table.Rows(A + 1).Add(str)
            Next
        Next
    End Sub
End Class
