Imports DataIO
Imports Maths
Imports BeamData
''' <summary>
''' Holds one pier's site record, keyed by PiernumID, and persists it to its own .TPS file under the
''' route's data path.
''' </summary>
Public Class PiersSite
    Public CenterK As String
    Public SiteElevation As Double
    Public Rotation As Double
    Public PierHeight As Double

    Public PileLength As Double
    ''' <summary>
    ''' CenterZ, AltitudeZ, BeamTopI and BeamBottomI are never written to or read from the .TPS
    ''' file; only GetProperty sets them.
    ''' </summary>
    Public CenterZ As Double
    Public AltitudeZ As Double
    Public BeamTopI As Double
    Public BeamBottomI As Double

    ''' <summary>
    ''' PierProperty and Pad stay Nothing until GetProperty loads them for the pier's beam set.
    ''' </summary>
    Public PierProperty As DataIO.PierMain

    Public Pad As DataIO.Pad
    Public ComposeDir_ID As String
    Public FileDir As String
    Public FileID As String
    Public RouteMain As DataIO.RouteMain
    '-------------------------------------
    Public Property PiernumID As String
    Public ReadOnly Property FileName As String
        Get
            ' For PiernumID "P12" this gives the data path plus "\P12.TPS", so each pier has its
            ' own file.
            FileName = RouteMain.GetDataPath() & "\" & PiernumID & ".TPS"
        End Get
    End Property
    Public Property BaseHeight As Double
    '-------------------------------------
    Sub New(ByVal RouteMain As DataIO.RouteMain, ByVal PiernumID As String)
        Me.RouteMain = RouteMain
        Me.PiernumID = PiernumID
    End Sub
    Public Sub Input()
        If System.IO.File.Exists(FileName) = False Then Exit Sub
        ' Resume Next lets a failed read skip that field, so it keeps its earlier value instead of
        ' aborting the load.
        On Error Resume Next
        FileOpen(1, FileName, OpenMode.Binary)
        Seek(1, 1)
        ' Fields are read in exactly the order Write puts them (CenterK, SiteElevation, Rotation,
        ' PierHeight, PileLength, ComposeDir_ID); changing one order without the other shifts
        ' every later field.
        FileGet(1, CenterK)
        FileGet(1, SiteElevation)
        FileGet(1, Rotation)
        FileGet(1, PierHeight)
        FileGet(1, PileLength)


        FileGet(1, ComposeDir_ID) ' 组合梁Dir ID
        FileClose(1)

        ' FileDir and FileID are passed here along with the ComposeDir_ID just read, so they are
        ' refreshed on every load rather than kept in the file.
        DataIO.Method.GetBeamDirID(ComposeDir_ID, FileDir, FileID)
    End Sub
    Public Sub Write()
        ' Any write error is passed on to the caller after the file is closed.
        Try
        FileOpen(2, FileName, OpenMode.Binary)
        FilePut(2, Me.CenterK)
        FilePut(2, Me.SiteElevation)
        FilePut(2, Me.Rotation)
        FilePut(2, Me.PierHeight)
        FilePut(2, Me.PileLength)


        FilePut(2, Me.ComposeDir_ID) ' 组合梁Dir ID

        Finally
            FileClose(2)
        End Try
    End Sub
    '------------------------------------------------------------
    Public Shared Function GetSiteArray(ByVal SiteAlt() As PierAltitude) As List(Of String)()
        If SiteAlt Is Nothing OrElse SiteAlt.Length = 0 Then Return Nothing
        Dim Result(UBound(SiteAlt)) As List(Of String)
        For i = 0 To UBound(Result)
            Result(i) = New List(Of String)
            ' Every row is pre-filled with empty strings, so a Nothing entry or one without a Site
            ' still yields a blank row and row i always matches SiteAlt(i).
            For j = 0 To 11
                Result(i).Add("")
            Next
            If SiteAlt(i) Is Nothing Then Continue For
            If SiteAlt(i).Site Is Nothing Then Continue For
            Result(i).Item(0) = SiteAlt(i).Site.PiernumID
            Result(i).Item(1) = SiteAlt(i).Site.CenterK

            Result(i).Item(2) = SiteAlt(i).Site.ComposeDir_ID
            Result(i).Item(3) = SiteAlt(i).Site.SiteElevation
            Result(i).Item(4) = SiteAlt(i).Site.Rotation
            Result(i).Item(5) = SiteAlt(i).Site.PierHeight
            Result(i).Item(6) = SiteAlt(i).Site.PileLength
            Result(i).Item(7) = SiteAlt(i).CenterDesignY
            Result(i).Item(8) = SiteAlt(i).GroundY
            Result(i).Item(9) = SiteAlt(i).BaseTopY
            Result(i).Item(10) = SiteAlt(i).BaseCoverHeight
            Result(i).Item(11) = SiteAlt(i).PileBottomY


        Next
        Return Result
    End Function
    ''' <summary>
    ''' Reads back only columns 0–6 of rows shaped like GetSiteArray's, creating each pier with this
    ''' instance's RouteMain and saving it to disk immediately.
    ''' </summary>
    Public Function GetSiteData(ByVal ArrA() As List(Of String)) As PiersSite()
        If ArrA Is Nothing OrElse ArrA.Length = 0 Then Return Nothing
        Dim result(UBound(ArrA)) As PiersSite
        For i = 0 To UBound(ArrA)
            ' Rows without a pier ID leave Nothing at that index, so the result keeps the same
            ' length and indexing as the input.
            If ArrA(i) Is Nothing OrElse ArrA(i).Item(0) = "" Then Continue For
            Dim NewPierID As String = ArrA(i).Item(0)
            result(i) = New PiersSite(RouteMain, NewPierID)
            result(i).CenterK = ArrA(i).Item(1)

            result(i).ComposeDir_ID = ArrA(i).Item(2)
            Double.TryParse(ArrA(i).Item(3), result(i).SiteElevation)
            Double.TryParse(ArrA(i).Item(4), result(i).Rotation)
            Double.TryParse(ArrA(i).Item(5), result(i).PierHeight)
            Double.TryParse(ArrA(i).Item(6), result(i).PileLength)
            result(i).Write()

        Next
        Return result


    End Function
    ''' <summary>
    ''' Groups piers by beam set: each distinct non-empty ComposeDir_ID becomes one SelectedCompose
    ''' entry listing its piers, and the result is written.
    ''' </summary>
    Public Sub OverWriteCompose(ByVal Sites() As PiersSite)
        Dim SelectedCompose As New SelectedCompose(RouteMain)
        If Sites Is Nothing Then Exit Sub
        If Sites.Length = 0 Then Exit Sub


        Dim Arr(UBound(Sites)) As String
        Dim iA As Integer = 0
        For i = 0 To UBound(Sites)
            If Sites(i).ComposeDir_ID <> "" Then

                Arr(iA) = Sites(i).ComposeDir_ID
                iA = iA + 1
            End If
        Next
        If iA = 0 Then Exit Sub
        ReDim Preserve Arr(iA - 1)
        ' Duplicates are removed, e.g. P1→A, P2→A, P3→B gives Arr = {A, B} and Count = 2.
        Arr = Maths.Array.RejectSame(Arr)
        SelectedCompose.Count = UBound(Arr) + 1
        Dim dirNAME As String = ""
        Dim SubiD As String = ""
        Dim PierSTR As String = ""

        ReDim SelectedCompose.FileDir(SelectedCompose.Count - 1)
        ReDim SelectedCompose.FileID(SelectedCompose.Count - 1)
        ReDim SelectedCompose.PierNumSTR(SelectedCompose.Count - 1)

        For i = 0 To UBound(Arr)
            DataIO.Method.GetBeamDirID(Arr(i), dirNAME, SubiD)
            SelectedCompose.FileDir(i) = dirNAME
            SelectedCompose.FileID(i) = SubiD
            '----------------------------------------------------------------------
            PierSTR = ""
            ' The pier list for each beam set is comma-joined in site order, so A above becomes
            ' "P1,P2" before CompressContinune is applied.
            For j = 0 To UBound(Sites)
                If Sites(j).ComposeDir_ID = Arr(i) Then
                    If PierSTR = "" Then
                        PierSTR = Sites(j).PiernumID
                    Else
                        PierSTR = PierSTR & ","
                        PierSTR = PierSTR & Sites(j).PiernumID
                    End If
                End If
            Next
            SelectedCompose.PierNumSTR(i) = Maths.Array.CompressContinune(PierSTR)
            '-----------------------------------------------------------------------
        Next
        SelectedCompose.Write()
    End Sub
    ''' <summary>
    ''' Loads the pier and pad data for the beam set, then takes elevations from the cross-section
    ''' at the pier's mileage.
    ''' </summary>
    Public Sub GetProperty(ByVal Cross As DataIO.DataCross)
        DataIO.Method.GetBeamDirID(ComposeDir_ID, FileDir, FileID)
        Me.PierProperty = New DataIO.PierMain(RouteMain.UserID, FileDir, FileID, RouteMain.RailWay)
        ' PierProperty must be read before the Pad is built from it.
        Me.PierProperty.Input()
        Me.Pad = New DataIO.Pad(Me.PierProperty)
        Me.Pad.Input()
        Dim midx As Double = DataIO.RouteMain.GetMileX(Me.CenterK)

        Dim aCorssData As DataIO.CrossData = Cross.GetMidData(midx)
        ' The side is chosen by comparing the site elevation with the left elevation: site 100
        ' against left 102 takes the left values, while site 103 takes the right ones.
        If Me.SiteElevation < aCorssData.LeftAutitudeZi Then
            Me.AltitudeZ = aCorssData.LeftAutitudeZi
            Me.BeamTopI = aCorssData.LeftTopi
            Me.BeamBottomI = aCorssData.LeftBottomi
        Else
            Me.AltitudeZ = aCorssData.RightAutitudeZi
            Me.BeamTopI = aCorssData.RightTopi
            Me.BeamBottomI = aCorssData.RightBottomi
        End If

        Me.CenterZ = Me.SiteElevation

    End Sub
End Class
