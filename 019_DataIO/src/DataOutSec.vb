Option Explicit On
Imports Maths.Array
Imports FormSet

''' <summary>
''' Holds one set of left and right section parameters, saves and loads them as a binary .OSEC file,
''' and swaps them with string-list arrays through GetArray and GetData. Input and WriteSec must
''' keep the same field order. GetTopPLine turns the widths, overhangs and cross slopes into a top
''' polyline, and the web point functions hang inclined lines from it down to depth BeamH to get the
''' bottom width. GetDatas loads every section file of a beam, places one copy at each span position
''' its sites resolve to, and returns them sorted by X0, with the first at 0 and the last at the
''' beam's SumL. TheSame, CheckOutData and Copy compare, validate and duplicate these records.
''' </summary>
Public Class DataOutSec
    Inherits BeamSize

    Public LeftL As Double
    Public LeftD1 As Double
    Public LeftD2 As Double
    Public LeftD0 As Double
    Public LeftH1 As Double
    Public LeftH2 As Double
    Public LeftH3 As Double
    Public LeftSideDx As Double
    Public LeftSideDy As Double
    Public LeftR1 As Double
    Public LeftR2 As Double
    Public LeftWEBi As Double
    Public LeftLOWi As Double
    Public LeftLowArcRadius As Double
    Public LeftLowArcToSideX As Double
    Public LeftTopi As Double
    ''' <summary>
    ''' Twice LeftLowArcRadius; it is computed on each read, so only the radius is stored and
    ''' written.
    ''' </summary>
    Public ReadOnly Property LeftLowArcDiameter() As Double
        Get
            Return LeftLowArcRadius * 2.0#
        End Get
    End Property
    '右边截面
    Public RightL As Double
    Public RightD1 As Double
    Public RightD2 As Double
    Public RightD0 As Double
    Public RightH1 As Double
    Public RightH2 As Double
    Public RightH3 As Double
    Public RightR1 As Double
    Public RightR2 As Double
    Public RightWEBi As Double
    Public RightLOWi As Double
    Public RightLowArcRadius As Double
    Public RightLowArcToSideX As Double
    Public RightTopi As Double
    Public ReadOnly Property RightLowArcDiameter() As Double
        Get
            Return RightLowArcRadius * 2.0#
        End Get
    End Property

    '悬出截面
    Public lHoofH As Double
    Public lHoofDx As Double
    Public lHoofDy As Double
    Public rHoofH As Double
    Public rHoofDx As Double
    Public rHoofDy As Double
    ''' <summary>
    ''' Stored as text but used as a number in GetTopPLine, where it is the x of the line's break
    ''' point, so it must hold numeric text; BottomDxI is only stored, exchanged and copied in this
    ''' class.
    ''' </summary>
    Public TopDxI As String
    Public BottomDxI As String
    Public Angle As Double
    Public ToCenter As Double
    '用于内部运算
    Public X0 As Double
    ''' <summary>
    ''' Sites that each resolve through SecSite.GetXi to one or more span positions; after Input it
    ''' always holds at least one entry.
    ''' </summary>
    Public Location As List(Of SecSite)
    Public Mirror As Boolean
    Public RightsideDx As Double
    Public RightsideDy As Double
    ''' <summary>
    ''' Set to LeftD1 and RightD1 at the end of Input and used by the web top points, so they are
    ''' zero until Input runs or a copy carries them.
    ''' </summary>
    Public LeftArmLength As Double
    Public RightArmLength As Double

    Public Property BeamH As Double

    ''' <summary>
    ''' Built from the beam's data folder plus DataID and the .OSEC extension; Input and Write both
    ''' go through it.
    ''' </summary>
    Public Overrides ReadOnly Property FileName() As String
        Get
            Return BeamMain.GetDataPath(UserID, BeamDir, BeamID, RailWay) & "\" & DataID & ".OSEC"
        End Get
    End Property
    Public Sub New(UserID As String, BeamDir As String, BeamID As String, Railway As Boolean)
        MyBase.New(UserID, BeamDir, BeamID, Railway)
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub
#Region "增加中介量"
    ''' <summary>
    ''' LeftL1 is D2 and LeftL2 is the rest of D1; for D1 = 3 and D2 = 1, L1 = 1 and L2 = 2. Because
    ''' Input zeroes D2 when it is within 0.001 of D1, that case gives L1 = 0 and L2 = D1.
    ''' </summary>
    Public ReadOnly Property LeftL1() As Double
        Get
            Return LeftD2
        End Get
    End Property
    Public ReadOnly Property LeftL2() As Double
        Get
            Return LeftD1 - LeftL1
        End Get
    End Property
    Public ReadOnly Property RightL1() As Double
        Get
            Return RightD2
        End Get
    End Property
    Public ReadOnly Property RightL2() As Double
        Get
            Return RightD1 - RightL1
        End Get
    End Property
    ''' <summary>
    ''' LeftLastLength and LeftLastWidth give the same sum, LeftL + LeftD0, which is the outer x
    ''' reach of the top line on that side.
    ''' </summary>
    Public ReadOnly Property LeftLastLength() As Double
        Get
            Return LeftL + LeftD0
        End Get
    End Property
    Public ReadOnly Property RightLastLength() As Double
        Get
            Return RightL + RightD0
        End Get
    End Property
    Public ReadOnly Property LeftWidth() As Double
        Get
            Return LeftL
        End Get
    End Property
    Public ReadOnly Property RightWidth() As Double
        Get
            Return RightL
        End Get
    End Property
    Public ReadOnly Property LeftLastWidth() As Double
        Get
            Return LeftL + LeftD0
        End Get
    End Property
    Public ReadOnly Property RightLastWidth() As Double
        Get
            Return RightL + RightD0
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Fills three outputs. Array holds TopDxI and BottomDxI. ArrayA has 16 rows with the left
    ''' value at index 0 and the right value at index 1. ArrayB has one PierID and LocationX pair
    ''' per site. GetData reads the same layout, so both must change together.
    ''' </summary>
    Friend Overrides Sub GetArray(ByRef Array As List(Of String), ByRef ArrayA() As List(Of String), Optional ByRef ArrayB() As List(Of String) = Nothing)
        Array = New List(Of String)
        Array.Add(TopDxI)
        Array.Add(BottomDxI)

        ReDim ArrayA(15)
        For i As Integer = 0 To 15
            ArrayA(i) = New List(Of String)
        Next
        ' Doubles go into List(Of String) through implicit conversion, so each value becomes its
        ' text form.
        ArrayA(00).Add(LeftL) : ArrayA(00).Add(RightL)
        ArrayA(01).Add(LeftD1) : ArrayA(01).Add(RightD1)
        ArrayA(02).Add(LeftD2) : ArrayA(02).Add(RightD2)
        ArrayA(03).Add(LeftD0) : ArrayA(03).Add(RightD0)
        ArrayA(04).Add(LeftH1) : ArrayA(04).Add(RightH1)
        ArrayA(05).Add(LeftH2) : ArrayA(05).Add(RightH2)
        ArrayA(06).Add(LeftH3) : ArrayA(06).Add(RightH3)
        ArrayA(07).Add(LeftSideDx) : ArrayA(07).Add(RightsideDx)
        ArrayA(08).Add(LeftSideDy) : ArrayA(08).Add(RightsideDy)
        ArrayA(09).Add(LeftR1) : ArrayA(09).Add(RightR1)
        ArrayA(10).Add(LeftR2) : ArrayA(10).Add(RightR2)
        ArrayA(11).Add(LeftWEBi) : ArrayA(11).Add(RightWEBi)
        ArrayA(12).Add(LeftLOWi) : ArrayA(12).Add(RightLOWi)
        ArrayA(13).Add(LeftLowArcRadius) : ArrayA(13).Add(RightLowArcRadius)
        ArrayA(14).Add(LeftLowArcToSideX) : ArrayA(14).Add(RightLowArcToSideX)
        ArrayA(15).Add(LeftTopi) : ArrayA(15).Add(RightTopi)

        ' When there are no sites, ArrayB is left exactly as the caller passed it.
        If Not (Location Is Nothing OrElse Location.Count <= 0) Then
            ReDim ArrayB(Location.Count - 1)
            For i As Integer = 0 To Location.Count - 1
                ArrayB(i) = New List(Of String)
                ArrayB(i).Add(Location(i).PierID)
                ArrayB(i).Add(Location(i).LocationX)
            Next
        End If

    End Sub
    ''' <summary>
    ''' Converts the text back to numbers by implicit conversion, so a non-numeric entry throws
    ''' here. Row and column positions must match GetArray.
    ''' </summary>
    Friend Overrides Sub GetData(ByVal Array As List(Of String), ByVal ArrayA() As List(Of String), Optional ByVal ArrayB() As List(Of String) = Nothing)
        TopDxI = Array(0)
        BottomDxI = Array(1)


        LeftL = ArrayA(00)(0)
        LeftD1 = ArrayA(01)(0)
        LeftD2 = ArrayA(02)(0)
        LeftD0 = ArrayA(03)(0)
        LeftH1 = ArrayA(04)(0)
        LeftH2 = ArrayA(05)(0)
        LeftH3 = ArrayA(06)(0)
        LeftSideDx = ArrayA(07)(0)
        LeftSideDy = ArrayA(08)(0)
        LeftR1 = ArrayA(09)(0)
        LeftR2 = ArrayA(10)(0)
        LeftWEBi = ArrayA(11)(0)
        LeftLOWi = ArrayA(12)(0)
        LeftLowArcRadius = ArrayA(13)(0)
        LeftLowArcToSideX = ArrayA(14)(0)
        LeftTopi = ArrayA(15)(0)

        RightL = ArrayA(00)(1)
        RightD1 = ArrayA(01)(1)
        RightD2 = ArrayA(02)(1)
        RightD0 = ArrayA(03)(1)
        RightH1 = ArrayA(04)(1)
        RightH2 = ArrayA(05)(1)
        RightH3 = ArrayA(06)(1)
        RightsideDx = ArrayA(07)(1)
        RightsideDy = ArrayA(08)(1)
        RightR1 = ArrayA(09)(1)
        RightR2 = ArrayA(10)(1)
        RightWEBi = ArrayA(11)(1)
        RightLOWi = ArrayA(12)(1)
        RightLowArcRadius = ArrayA(13)(1)
        RightLowArcToSideX = ArrayA(14)(1)
        RightTopi = ArrayA(15)(1)
        ' With no ArrayB the existing Location list is kept; when one is given, the list is
        ' replaced, not merged.
        If Not (ArrayB Is Nothing) Then
            Location = New List(Of SecSite)
            For i As Integer = 0 To UBound(ArrayB)
                Dim Site As New SecSite
                Site.PierID = ArrayB(i)(0)
                Site.LocationX = ArrayB(i)(1)
                Location.Add(Site)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Reads the binary file in exactly the order WriteSec writes it. A missing file leaves every
    ''' field untouched.
    ''' </summary>
    Public Overrides Sub Input()
        ' Any read error moves on to the next statement, so a short or damaged file leaves the
        ' later fields at their previous values.
        On Error Resume Next
        If Not IO.File.Exists(FileName) Then Exit Sub
        FileOpen(3, FileName, OpenMode.Binary)
        ' Binary file positions start at 1, so this rewinds to the first byte.
        Seek(3, 1)
        FileGetObject(3, LeftL)
        FileGetObject(3, LeftD1)
        FileGetObject(3, LeftD2)
        FileGetObject(3, LeftD0)
        FileGetObject(3, LeftH1)
        FileGetObject(3, LeftH2)
        FileGetObject(3, LeftH3)
        FileGetObject(3, LeftSideDx)
        FileGetObject(3, LeftSideDy)
        FileGetObject(3, LeftR1)
        FileGetObject(3, LeftR2)
        FileGetObject(3, LeftWEBi)
        FileGetObject(3, LeftLOWi)
        FileGetObject(3, lHoofH)
        FileGetObject(3, lHoofDx)
        FileGetObject(3, lHoofDy)
        FileGetObject(3, RightL)
        FileGetObject(3, RightD1)
        FileGetObject(3, RightD2)
        FileGetObject(3, RightD0)
        FileGetObject(3, RightH1)
        FileGetObject(3, RightH2)
        FileGetObject(3, RightH3)
        FileGetObject(3, RightsideDx)
        FileGetObject(3, RightsideDy)
        FileGetObject(3, RightR1)
        FileGetObject(3, RightR2)
        FileGetObject(3, RightWEBi)
        FileGetObject(3, RightLOWi)
        FileGetObject(3, rHoofH)
        FileGetObject(3, rHoofDx)
        FileGetObject(3, rHoofDy)
        FileGetObject(3, LeftTopi)
        FileGetObject(3, RightTopi)
        FileGetObject(3, LeftLowArcRadius)
        FileGetObject(3, LeftLowArcToSideX)
        FileGetObject(3, RightLowArcRadius)
        FileGetObject(3, RightLowArcToSideX)

        ' Mirror, the site count and the sites follow the 38 doubles; the two string fields come
        ' last.
        FileGetObject(3, Mirror)
        Dim Location_Count As Integer
        FileGetObject(3, Location_Count)
        Location = New List(Of SecSite)
        ' A stored count of zero or less gives one default site, so callers such as GetDatas
        ' always have at least one site to place.
        If Location_Count > 0 Then
            For i As Integer = 0 To Location_Count - 1
                Dim Site As New SecSite
                FileGetObject(3, Site.PierID)
                FileGetObject(3, Site.LocationX)
                Location.Add(Site)
            Next
        Else
            Dim Site As New SecSite
            Site.PierID = "L0"
            Site.LocationX = "1000#"
            Location.Add(Site)
        End If

        FileGetObject(3, TopDxI)
        FileGetObject(3, BottomDxI)
        FileClose(3)
        ' The file values are normalised after loading: H2 is raised to at least H1, and D2 is
        ' zeroed when it is within 0.001 of D1. For D1 = 2.5 and D2 = 2.5005, D2 becomes 0.
        If LeftH2 < LeftH1 Then
            LeftH2 = LeftH1
        End If
        If RightH2 < RightH1 Then
            RightH2 = RightH1
        End If
        If Math.Abs(LeftD1 - LeftD2) < 0.001 Then
            LeftD2 = 0
        End If
        If Math.Abs(RightD1 - RightD2) < 0.001 Then
            RightD2 = 0
        End If
        ' The arm lengths are taken from D1 here and are not stored in the file.
        LeftArmLength = LeftD1
        RightArmLength = RightD1

    End Sub
    Public Overrides Sub Write()
        WriteSec(FileName)
    End Sub
    ''' <summary>
    ''' Writes with file number 4 in the byte order Input reads with file number 3; adding a field
    ''' means adding it at the same place in both.
    ''' </summary>
    Public Sub WriteSec(ByVal fName As String)
        ' With no UserID nothing is written and no file is created.
        If UserID = "" Then Exit Sub
        FileOpen(4, fName, OpenMode.Binary)
        FilePutObject(4, LeftL)
        FilePutObject(4, LeftD1)
        FilePutObject(4, LeftD2)
        FilePutObject(4, LeftD0)
        If Math.Abs(LeftD1 - LeftD2) < 0.001 Then
            LeftD2 = 0
        End If

        FilePutObject(4, LeftH1)
        FilePutObject(4, LeftH2)
        If LeftH2 < 0.001 Then
            LeftH2 = LeftH1
        End If
        FilePutObject(4, LeftH3)
        FilePutObject(4, LeftSideDx)
        FilePutObject(4, LeftSideDy)
        FilePutObject(4, LeftR1)
        FilePutObject(4, LeftR2)
        FilePutObject(4, LeftWEBi)
        FilePutObject(4, LeftLOWi)

        FilePutObject(4, lHoofH)
        FilePutObject(4, lHoofDx)
        FilePutObject(4, lHoofDy)

        FilePutObject(4, RightL)
        FilePutObject(4, RightD1)
        FilePutObject(4, RightD2)
        If Math.Abs(RightD1 - RightD2) < 0.001 Then
            RightD2 = 0
        End If
        FilePutObject(4, RightD0)

        FilePutObject(4, RightH1)
        FilePutObject(4, RightH2)
        If RightH2 < 0.001 Then
            RightH2 = RightH1
        End If
        FilePutObject(4, RightH3)
        FilePutObject(4, RightsideDx)
        FilePutObject(4, RightsideDy)
        FilePutObject(4, RightR1)
        FilePutObject(4, RightR2)
        FilePutObject(4, RightWEBi)
        FilePutObject(4, RightLOWi)
        FilePutObject(4, rHoofH)
        FilePutObject(4, rHoofDx)
        FilePutObject(4, rHoofDy)
        FilePutObject(4, LeftTopi)
        FilePutObject(4, RightTopi)
        FilePutObject(4, LeftLowArcRadius)
        FilePutObject(4, LeftLowArcToSideX)
        FilePutObject(4, RightLowArcRadius)
        FilePutObject(4, RightLowArcToSideX)
        ' Writes a count of 0 when Location is Nothing or empty, which Input turns into its single
        ' default site.
        FilePutObject(4, Mirror)
        Dim Location_Count As Integer = 0
        If Not (Location Is Nothing OrElse Location.Count <= 0) Then
            Location_Count = Location.Count
        End If
        FilePutObject(4, Location_Count)
        If Location_Count > 0 Then
            For I As Integer = 0 To Location_Count - 1
                Dim Site As SecSite = Location(I)
                FilePutObject(4, Site.PierID)
                FilePutObject(4, Site.LocationX)
            Next
        End If
        FilePutObject(4, TopDxI)
        FilePutObject(4, BottomDxI)
        FileClose(4)
    End Sub
    ''' <summary>
    ''' Builds a new polyline on every read, so callers that use it twice, like the web top point
    ''' functions, build it twice.
    ''' </summary>
    Public Overloads ReadOnly Property TopPLine() As Entity.Pline
        Get
            Return Me.GetTopPLine()
        End Get
    End Property

    ''' <summary>
    ''' Returns the Topi value of the first interval [topXi(i-1), topXi(i)] that contains Xi, ends
    ''' included; the value of segment i is taken from Topi(i).
    ''' </summary>
    Public Function GetMidTopi(Topi() As Double, topXi() As Double, _
                               Xi As Double) As Double
        For i As Integer = 1 To UBound(topXi)
            If (Xi >= topXi(i - 1)) And (Xi <= topXi(i)) Then
                Dim midTopi As Double = Topi(i)
                Return midTopi
            End If

        Next


    End Function

    ''' <summary>
    ''' Merges the break positions of profiles A and B as fractions, drops near-duplicates with a
    ''' 0.001 tolerance, then gives each merged break a slope interpolated linearly between section
    ''' A at XA and section B at XM's share of XB - XA. MidXi is the fraction scaled to TopWidth.
    ''' </summary>
    Public Sub GetMidTopi(ByVal XA As Double, ByVal TopiA() As Double, ByVal topXiA() As Double, _
                          ByVal XB As Double, ByVal TopiB() As Double, ByVal topXiB() As Double, _
                          ByVal XM As Double, ByVal TopWidth As Double, _
                          ByRef Midi() As Double, ByRef MidXi() As Double)
        Dim i As Integer

        Dim Count As Integer = UBound(topXiA) + 1 + UBound(topXiB) + 1
        ReDim Midi(Count - 2)
        ReDim MidXi(Count - 1)
        Dim iA, iB As Double
        Dim Xis() As Double
        ReDim Xis(Count - 1)
        Count = 0
        For i = 0 To UBound(topXiA)
            Xis(Count) = topXiA(i) / topXiA(UBound(topXiA))
            Count = Count + 1
        Next
        For i = 0 To UBound(topXiB)
            Xis(Count) = topXiB(i) / topXiB(UBound(topXiB))
            Count = Count + 1
        Next
        Xis = RejectSame(Xis, 0.001)
        Count = UBound(Xis) + 1
        ReDim Midi(Count - 1)
        ReDim MidXi(Count - 1)

        For i = 0 To Count - 1
            iA = Xis(i) * topXiA(UBound(topXiA))
            Dim tI As Double = GetMidTopi(TopiA, topXiA, iA)
            iB = Xis(i) * topXiB(UBound(topXiB))
            Dim bI As Double = GetMidTopi(TopiB, topXiB, iB)
            MidXi(i) = Xis(i) * TopWidth
            ' Linear interpolation along the span: with tI = 0.02, bI = 0.04, XA = 0, XB = 10 and
            ' XM = 5, Midi = 0.02 + 0.002 * 5 = 0.03. XB equal to XA divides by zero.
            Midi(i) = tI + (bI - tI) / (XB - XA) * (XM - XA)
        Next

    End Sub
    ''' <summary>
    ''' Parses the slope list and the position list through ApartString. Err is set when either list
    ''' fails to parse or the two lists differ in length, so a caller should check Err before using
    ''' the arrays.
    ''' </summary>
    Public Shared Sub GetTopi(ByVal iString As String, ByVal ixString As String, _
                              ByRef topi() As Double, ByRef Topix() As Double, _
                              Optional ByRef Err As Boolean = False)
        Err = False
        Try
            Dim siS() As String = Nothing
            siS = ApartString(iString, True)

            ReDim topi(UBound(siS))
            For i As Integer = 0 To UBound(siS)
                ' Implicit String to Double conversion; non-numeric text throws and is caught
                ' below as Err = True.
                topi(i) = siS(i)
            Next
            siS = ApartString(ixString, True)
            ReDim Topix(UBound(siS))
            For i As Integer = 0 To UBound(siS)
                Topix(i) = siS(i)
            Next
        Catch ex As Exception
            Err = True
        End Try
        ' UBound on an array that was never sized throws, which is also reported through Err.
        Try
            If UBound(Topix) <> UBound(topi) Then
                Err = True
            End If
        Catch ex As Exception
            Err = True
        End Try
    End Sub

    ''' <summary>
    ''' Lays out five points from left to right: the outer left edge and the start of the slope at y
    ''' = 0, the break at TopDxI, the right side end, and the outer right edge level with it. All
    ''' points are then shifted down by the break height, so the break sits at y = 0.
    ''' </summary>
    Private Function GetTopPLine() As Entity.Pline
        Dim high As Double
        Dim pl As Entity.Pline
        Dim Pt As Entity.Point
        pl = New Entity.Pline
        ' Height gained from x = -LeftL to the break: with LeftL = 5, TopDxI = 0 and LeftTopi =
        ' 0.02, high = 0.1.
        high = (LeftL + TopDxI) * LeftTopi
        Pt = New Entity.Point
        Pt.Pt(0) = -(LeftL + LeftD0)
        Pt.Pt(1) = 0.0#
        pl.Pts.Add(Pt)
        Pt = New Entity.Point
        ' The span from -(LeftL + LeftD0) to -LeftL stays flat; the cross slope only starts here.
        Pt.Pt(0) = -LeftL
        Pt.Pt(1) = 0.0#
        pl.Pts.Add(Pt)
        Pt = New Entity.Point
        Pt.Pt(0) = TopDxI
        Pt.Pt(1) = (LeftL + TopDxI) * LeftTopi
        '在开发插件的时候，发现截面出错
        pl.Pts.Add(Pt)
        Pt = New Entity.Point
        ' The right side continues from the break height with slope RightTopi. With RightL = 5 and
        ' RightTopi = -0.02 it falls back to 0, so after the shift both ends lie at -0.1.
        Pt.Pt(0) = RightL
        Pt.Pt(1) = high + (RightL - TopDxI) * RightTopi

        pl.Pts.Add(Pt)
        Pt = New Entity.Point
        Pt.Pt(0) = RightL + RightD0
        Pt.Pt(1) = high + (RightL - TopDxI) * RightTopi
        pl.Pts.Add(Pt)
        ' Subtracting high moves the break to y = 0, so deck points elsewhere are measured
        ' relative to it.
        Dim npl As New Entity.Pline
        For i As Integer = 0 To pl.PtNum - 1
            Pt = New Entity.Point
            Pt.Pt(0) = pl.Pts(i).Pt(0)
            Pt.Pt(1) = pl.Pts(i).Pt(1) - high
            npl.Pts.Add(Pt)
        Next
        npl = npl.ClearPt
        Return npl

    End Function
    ''' <summary>
    ''' The x lies one arm length inside the outer line, -(LeftL - LeftD1) once Input has set the
    ''' arm length. The y is the top line height there minus LeftH3. Returns Nothing only when the
    ''' top line is Nothing.
    ''' </summary>
    Public Function GetLeftWebTopPt() As Double()
        If TopPLine Is Nothing Then Return Nothing
        Dim Pt(2) As Double
        Pt(0) = -(LeftWidth - LeftArmLength)
        Pt(1) = TopPLine.GetMidYFromX(Pt(0)) - LeftH3
        Return Pt
    End Function
    Public Function GetRightWebTopPt() As Double()
        If TopPLine Is Nothing Then Return Nothing
        Dim Pt(2) As Double
        Pt(0) = (RightWidth - RightArmLength)
        Pt(1) = TopPLine.GetMidYFromX(Pt(0)) - RightH3
        Return Pt
    End Function

    ''' <summary>
    ''' Runs a line down from the web top point and meets it with a line through (0, -|BeamH|) of
    ''' slope LeftLOWi; Entity.Cross.GetIntersection returns the meeting point.
    ''' </summary>
    Public Function GetLeftWebLowPt(ByVal BeamH As Double) As Double()
        Dim pt0() As Double = Me.GetLeftWebTopPt
        Dim Deg, Alfa, Beta, GAMA As Double
        ' 2 * Atan(1) is a right angle in radians, so the line starts vertical and is tilted by
        ' atan(|LeftWEBi|).
        Deg = 2 * Math.Atan(1.0#)
        Alfa = Deg
        GAMA = Math.Atan(Math.Abs(LeftWEBi))
        Beta = Alfa + GAMA
        ' Adding the tilt past the right angle gives a negative slope. For LeftWEBi = 0.1, k is
        ' about -10, so going down the line moves toward x = 0, inward for the left side. LeftWEBi
        ' = 0 gives a near-vertical, very large slope.
        Dim k As Double = Math.Tan(Beta + 1.0E-20)
        Dim pt1(2) As Double
        pt1(0) = 0.0#
        pt1(1) = -Math.Abs(BeamH)
        Dim h As Double = LeftLOWi
        Return Entity.Cross.GetIntersection(pt0, k, pt1, h)
    End Function
    Public Function GetRightWebLowPt(ByVal BeamH As Double) As Double()
        Dim pt0() As Double = Me.GetRightWebTopPt
        Dim Deg, Alfa, Beta, GAMA As Double
        Deg = 2 * Math.Atan(1.0#)
        Alfa = Deg
        GAMA = Math.Atan(Math.Abs(RightWEBi))
        ' Subtracting the tilt mirrors the left side. For RightWEBi = 0.1, k is about +10, so the
        ' right line also moves toward x = 0 going down.
        Beta = Alfa - GAMA
        Dim k As Double = Math.Tan(Beta + 1.0E-20)
        Dim pt1(2) As Double
        pt1(0) = 0.0#
        pt1(1) = -Math.Abs(BeamH)
        Dim h As Double = RightLOWi
        Return Entity.Cross.GetIntersection(pt0, k, pt1, h)
    End Function
    ''' <summary>
    ''' Horizontal distance between the two bottom points at depth BeamH. Both sides rebuild the top
    ''' line, so any top-line input changes the result.
    ''' </summary>
    Public Function GetBottomWideth(ByVal BeamH As Double)
        Dim LeftLowPt() As Double = GetLeftWebLowPt(BeamH)
        Dim rightLowPt() As Double = GetRightWebLowPt(BeamH)
        Return Math.Abs(rightLowPt(0) - LeftLowPt(0))
    End Function

#Region "继承"
    ''' <summary>
    ''' Two sections match when all 32 geometry values listed agree within 0.001. Cross slopes,
    ''' bottom arc values, the break strings, Mirror and Location are not compared.
    ''' </summary>
    Public Shared Function TheSame(ByVal SecI As DataOutSec, ByVal SecJ As DataOutSec) As Boolean
        ' Sized generously, then trimmed to the number of checks filled in, so adding a comparison
        ' only needs another Same(Ind) line and Ind += 1.
        Dim Same(1000) As Boolean
        Dim Ind As Integer = 0
        Same(Ind) = (Math.Abs(SecI.LeftL - SecJ.LeftL) < 0.001)
        Ind += 1
        Same(Ind) = (Math.Abs(SecI.LeftD1 - SecJ.LeftD1) < 0.001)
        Ind += 1
        Same(Ind) = (Math.Abs(SecI.LeftD2 - SecJ.LeftD2) < 0.001)
        Ind += 1
        Same(Ind) = (Math.Abs(SecI.LeftD0 - SecJ.LeftD0) < 0.001)
        Ind += 1
        Same(Ind) = (Math.Abs(SecI.LeftH1 - SecJ.LeftH1) < 0.001)
        Ind += 1
        Same(Ind) = (Math.Abs(SecI.LeftH2 - SecJ.LeftH2) < 0.001)
        Ind += 1
        Same(Ind) = (Math.Abs(SecI.LeftH3 - SecJ.LeftH3) < 0.001)
        Ind += 1
        Same(Ind) = (Math.Abs(SecI.LeftSideDx - SecJ.LeftSideDx) < 0.001)
        Ind += 1
        Same(Ind) = (Math.Abs(SecI.LeftSideDy - SecJ.LeftSideDy) < 0.001)
        Ind += 1
        Same(Ind) = (Math.Abs(SecI.LeftR1 - SecJ.LeftR1) < 0.001)
        Ind += 1
        Same(Ind) = (Math.Abs(SecI.LeftR2 - SecJ.LeftR2) < 0.001)
        Ind += 1
        Same(Ind) = (Math.Abs(SecI.LeftWEBi - SecJ.LeftWEBi) < 0.001)
        Ind += 1
        Same(Ind) = (Math.Abs(SecI.LeftLOWi - SecJ.LeftLOWi) < 0.001)
        Ind += 1
        Same(Ind) = (Math.Abs(SecI.lHoofH - SecJ.lHoofH) < 0.001)
        Ind += 1
        Same(Ind) = (Math.Abs(SecI.lHoofDx - SecJ.lHoofDx) < 0.001)
        Ind += 1
        Same(Ind) = (Math.Abs(SecI.lHoofDy - SecJ.lHoofDy) < 0.001)
        Ind += 1
        Same(Ind) = (Math.Abs(SecI.RightL - SecJ.RightL) < 0.001)
        Ind += 1
        Same(Ind) = (Math.Abs(SecI.RightD1 - SecJ.RightD1) < 0.001)
        Ind += 1
        Same(Ind) = (Math.Abs(SecI.RightD2 - SecJ.RightD2) < 0.001)
        Ind += 1
        Same(Ind) = (Math.Abs(SecI.RightD0 - SecJ.RightD0) < 0.001)
        Ind += 1
        Same(Ind) = (Math.Abs(SecI.RightH1 - SecJ.RightH1) < 0.001)
        Ind += 1
        Same(Ind) = (Math.Abs(SecI.RightH2 - SecJ.RightH2) < 0.001)
        Ind += 1
        Same(Ind) = (Math.Abs(SecI.RightH3 - SecJ.RightH3) < 0.001)
        Ind += 1
        Same(Ind) = (Math.Abs(SecI.RightsideDx - SecJ.RightsideDx) < 0.001)
        Ind += 1
        Same(Ind) = (Math.Abs(SecI.RightsideDy - SecJ.RightsideDy) < 0.001)
        Ind += 1
        Same(Ind) = (Math.Abs(SecI.RightR1 - SecJ.RightR1) < 0.001)
        Ind += 1
        Same(Ind) = (Math.Abs(SecI.RightR2 - SecJ.RightR2) < 0.001)
        Ind += 1
        Same(Ind) = (Math.Abs(SecI.RightWEBi - SecJ.RightWEBi) < 0.001)
        Ind += 1
        Same(Ind) = (Math.Abs(SecI.RightLOWi - SecJ.RightLOWi) < 0.001)
        Ind += 1
        Same(Ind) = (Math.Abs(SecI.rHoofH - SecJ.rHoofH) < 0.001)
        Ind += 1
        Same(Ind) = (Math.Abs(SecI.rHoofDx - SecJ.rHoofDx) < 0.001)
        Ind += 1
        Same(Ind) = (Math.Abs(SecI.rHoofDy - SecJ.rHoofDy) < 0.001)
        Ind += 1
        ReDim Preserve Same(Ind - 1)
        Dim Info As Boolean = True
        For i As Integer = 0 To UBound(Same)
            If Not (Same(i)) Then
                Info = False : Exit For
            End If
        Next
        Return Info
    End Function

    ''' <summary>
    ''' Each .OSEC file in the beam's folder is loaded through Input and expanded into one copy per
    ''' span position its sites resolve to. Nothing is returned when there are no files or no
    ''' positions.
    ''' </summary>
    Public Shared Function GetDatas(ByVal MySize As BeamSize) As List(Of DataOutSec)
        Dim TPArr As List(Of DataOutSec) = New List(Of DataOutSec)
        Dim New1 As DataOutSec
        Dim FileName As String
        Dim NewSec As DataOutSec
        Dim SecDir As String = BeamMain.GetDataPath(MySize.UserID, MySize.BeamDir, MySize.BeamID, MySize.RailWay)
        FileName = "\*.OSEC"
        Dim arr As String() = Method.GetFiles(SecDir, FileName)
        If arr Is Nothing OrElse arr.Length = 0 Then Return Nothing
        Dim i, j, k As Integer
        For i = 0 To UBound(arr)
            If Not (arr(i) = "") Then
                New1 = New DataOutSec(MySize.UserID, MySize.BeamDir, MySize.BeamID, MySize.RailWay)
                New1.DataID = arr(i)
                New1.Input()
                If Not (New1.Location Is Nothing) Then
                    For j = 0 To New1.Location.Count - 1
                        ' One site can give several positions, and every position gets its own
                        ' copy with X0 set.
                        Dim Xi() As Double = SecSite.GetXi(MySize, New1.Location(j).PierID, New1.Location(j).LocationX)
                        If Not (Xi Is Nothing OrElse Xi.Length <= 0) Then
                            For k = 0 To UBound(Xi)
                                NewSec = New1.Copy
                                NewSec.X0 = Xi(k)
                                TPArr.Add(NewSec)
                            Next
                        End If
                    Next
                End If
            End If
        Next
        If TPArr Is Nothing OrElse TPArr.Count = 0 Then Return Nothing
        ' Ensures at least two sections. A single copy at X0 = 12 gets a partner at 99999; after
        ' sorting and clamping with SumL = 40, they end up at 0 and 40.
        If TPArr.Count = 1 Then
            NewSec = TPArr(0).Copy
            NewSec.X0 = 99999
            TPArr.Add(NewSec)
        End If
        ' Selection-style swap sort into ascending X0; equal X0 values keep no defined order
        ' between themselves.
        For i = 0 To TPArr.Count - 2
            For j = i + 1 To TPArr.Count - 1
                If TPArr(j).X0 < TPArr(i).X0 Then
                    NewSec = TPArr(j)
                    TPArr(j) = TPArr(i)
                    TPArr(i) = NewSec
                End If
            Next
        Next
        ' Clamps every X0 into [0, SumL]; sorted values -5, 12 and 55 with SumL = 40 become 0, 12
        ' and 40.
        For j = 0 To TPArr.Count - 1
            TPArr(j).X0 = Math.Max(0.0#, TPArr(j).X0)
            TPArr(j).X0 = Math.Min(TPArr(j).X0, MySize.SumL)
        Next
        ' Stretches the ends so the sorted sections always cover the whole span from 0 to SumL,
        ' even when no site lies exactly at an end.
        If TPArr(0).X0 > 0.0# Then TPArr(0).X0 = 0.0#
        If TPArr(TPArr.Count - 1).X0 < MySize.SumL Then TPArr(TPArr.Count - 1).X0 = MySize.SumL
        Return TPArr
    End Function

    ''' <summary>
    ''' Adds one message per bad value to Msg. Widths below 0.1 and cross slopes with magnitude
    ''' above 0.06 also set DataFatalErr; for example, LeftTopi = 0.08 is fatal. The other checks
    ''' only add messages.
    ''' </summary>
    Public Shared Sub CheckOutData(ByVal DataID As Integer, ByVal Dat As DataOutSec, ByVal Msg As ShowMsg)
        If Dat.LeftL < 0.1 Then Msg.AddMsg("第" & DataID & "个数据" & Dat.DataID & "起始宽度错误", False) : Msg.DataFatalErr = True
        If Dat.RightL < 0.1 Then Msg.AddMsg("第" & DataID & "个数据" & Dat.DataID & "终止宽度错误", False) : Msg.DataFatalErr = True

        If Math.Abs(Dat.LeftTopi) > 0.06 Then Msg.AddMsg("第" & DataID & "个数据" & Dat.DataID & "变化率错误", False) : Msg.DataFatalErr = True
        If Math.Abs(Dat.RightTopi) > 0.06 Then Msg.AddMsg("第" & DataID & "个数据" & Dat.DataID & "变化率错误", False) : Msg.DataFatalErr = True

        ' Arm width and height checks report without marking the data fatal.
        If Dat.LeftD1 < 0.1 Then Msg.AddMsg("第" & DataID & "个数据" & Dat.DataID & "起始边宽错误", False)
        If Dat.RightD1 < 0.1 Then Msg.AddMsg("第" & DataID & "个数据" & Dat.DataID & "终止边宽错误", False)

        If Dat.LeftH1 < 0.1 Then Msg.AddMsg("第" & DataID & "个数据" & Dat.DataID & "边箱起始高度错误", False)
        If Dat.RightH1 < 0.1 Then Msg.AddMsg("第" & DataID & "个数据" & Dat.DataID & "边箱终止高度错误", False)

        ' The left top thickness message goes straight into ErrorMsg rather than through AddMsg.
        If Dat.LeftH3 < 0.1 Then Msg.ErrorMsg.Add("第" & DataID & "个数据" & Dat.DataID & "顶板起始厚度错误")
        If Dat.RightH3 < 0.1 Then Msg.AddMsg("第" & DataID & "个数据" & Dat.DataID & "顶板终止厚度错误", False)

        If Dat.LeftWEBi < 0.0001 Then
            Msg.AddMsg(DataID & "个数据" & Dat.DataID & "起始腹板变化率错误", False)
        Else
            Msg.AddMsg("第" & DataID & "个数据" & Dat.DataID & "腹板起始点变化率过大", False)
        End If

        If Dat.RightWEBi < 0.0001 Then
            Msg.AddMsg(DataID & "个数据" & Dat.DataID & "起始腹板变化率错误", False)
        Else
            Msg.AddMsg(DataID & "个数据" & Dat.DataID & "腹板终止点变化率过大", False)
        End If
    End Sub

    ''' <summary>
    ''' Field-by-field duplicate used by GetDatas so each span position gets its own X0 and its own
    ''' geometry values.
    ''' </summary>
    Public Function Copy() As DataOutSec
        Dim New1 As New DataOutSec
        New1.DataID = DataID
        New1.LeftArmLength = LeftArmLength
        New1.RightArmLength = RightArmLength
        New1.LeftL = LeftL
        New1.LeftD1 = LeftD1
        New1.LeftD2 = LeftD2
        New1.LeftD0 = LeftD0
        New1.LeftH1 = LeftH1
        New1.LeftH2 = LeftH2
        New1.LeftH3 = LeftH3
        New1.LeftSideDx = LeftSideDx
        New1.LeftSideDy = LeftSideDy
        New1.LeftR1 = LeftR1
        New1.LeftR2 = LeftR2
        New1.LeftWEBi = LeftWEBi
        New1.LeftLOWi = LeftLOWi
        New1.RightL = RightL
        New1.RightD1 = RightD1
        New1.RightD2 = RightD2
        New1.RightD0 = RightD0
        New1.RightH1 = RightH1
        New1.RightH2 = RightH2
        New1.RightH3 = RightH3
        New1.RightsideDx = RightsideDx
        New1.RightsideDy = RightsideDy
        New1.RightR1 = RightR1
        New1.RightR2 = RightR2
        New1.RightWEBi = RightWEBi
        New1.RightLOWi = RightLOWi
        New1.lHoofH = lHoofH
        New1.lHoofDx = lHoofDx
        New1.lHoofDy = lHoofDy
        New1.rHoofH = rHoofH
        New1.rHoofDx = rHoofDx
        New1.rHoofDy = rHoofDy
        New1.Angle = Angle
        New1.LeftLowArcRadius = LeftLowArcRadius
        New1.LeftLowArcToSideX = LeftLowArcToSideX
        New1.RightLowArcRadius = RightLowArcRadius
        New1.RightLowArcToSideX = RightLowArcToSideX
        '用于内部运算
        New1.X0 = X0
        ' Location is a reference type, so the copy shares the same site list; changing the list
        ' through one copy changes it for all of them.
        New1.Location = Location
        New1.Mirror = Mirror
        New1.LeftTopi = LeftTopi
        New1.RightTopi = RightTopi
        New1.TopDxI = TopDxI
        New1.BottomDxI = BottomDxI
        Return New1
    End Function
#End Region
End Class
