Imports System.IO

''' <summary>
''' Holds one cross-plate definition. Its own fields are stored in a binary file and exchanged
''' as string tables. GetDatas expands a saved definition into one instance per position along
''' the span, and each instance carries its own X0, Angle and hole set.
''' </summary>
Public Class DataGrid
    Inherits BeamSize
    '-------------------定于参数--------------------------------
    Public Thickness As Double
    Public tDx As Double
    Public tDy As Double
    Public bDx As Double
    Public bDy As Double
    Public wDx As Double
    Public wDy As Double
    Public CharmferOff As Double
    ''' <summary>
    ''' Each hole is exchanged as eight values: HoleCenterSTR, HoleLowHy, HoleWidth, HoleHeight,
    ''' HoleTopDx, HoleTopDy, HoleLowDx, HoleLowDy. GetArray, GetData, InputData and WriteData
    ''' all use this order.
    ''' </summary>
    Public Holes() As GridHole
    '------------------from basedata-------------------------------
    Public ToCenter As Double
    Public Angle As Double
    ''' <summary>
    ''' GetDatas sets X0 to the plate's position along the span, clamped to the beam length. It
    ''' is also the sort key for the returned list.
    ''' </summary>
    Public X0 As Double
    '---------------计算参数-----------------
    Public AtSection As Boolean
    Public Site As GridSite
    Public LeftTDx As Double
    Public LeftBDx As Double
    Public LeftWDx As Double
    Public rightTDx As Double
    Public rightBDx As Double
    Public rightWDx As Double
    Public AtPierCenter As Boolean

    Public Enum GridSite
        StartSide
        Middle
        EndSide
    End Enum
    ''' <summary>
    ''' Each SecSite entry carries PierID, LocationX and Angle. GetDatas turns each entry into
    ''' zero or more span positions through SecSite.GetXi.
    ''' </summary>
    Public Location As List(Of SecSite)

    Public Sub New(ByVal UserID As String, ByVal BeamDir As String, _
            ByVal BeamID As String, ByVal Railway As Boolean)
        MyBase.New(UserID, BeamDir, BeamID, Railway)
    End Sub

    Public Sub New()
    End Sub


    Public Overrides ReadOnly Property FileName As String
        Get
            ' The path is the beam's data folder plus DataID with the ".T4-1" extension, so
            ' DataID must be set before Input or Write.
            Return BeamMain.GetDataPath(UserID, BeamDir, BeamID, RailWay) & "\" & DataID & ".T4-1"
        End Get
    End Property

    ''' <summary>
    ''' Builds string tables for display or editing: Array0 holds the eight scalars, ArrayA one
    ''' row per location and ArrayB one row per hole. Each table is Nothing when it has no data,
    ''' and numbers become strings through implicit conversion.
    ''' </summary>
    Friend Overrides Sub GetArray(ByRef Array0 As List(Of String), ByRef ArrayA() As List(Of String), _
        Optional ByRef ArrayB() As List(Of String) = Nothing)
        Array0 = Nothing
        ' Scalars are emitted only when Thickness is positive, so a zero-thickness plate gives
        ' Array0 = Nothing. CharmferOff is placed eighth here, although in the file it is
        ' written last.
        If Thickness > 0 Then
            Array0 = New List(Of String)
            Array0.Add(Thickness)
            Array0.Add(tDx)
            Array0.Add(tDy)
            Array0.Add(bDx)
            Array0.Add(bDy)
            Array0.Add(wDx)
            Array0.Add(wDy)
            Array0.Add(CharmferOff)
        End If
        ArrayA = Nothing
        If Not Location Is Nothing AndAlso Location.Count > 0 Then
            ReDim ArrayA(Location.Count - 1)
            For i As Integer = 0 To Location.Count - 1
                ArrayA(i) = New List(Of String)
                ArrayA(i).Add(Location(i).PierID)
                ArrayA(i).Add(Location(i).LocationX)
                ArrayA(i).Add(Location(i).Angle)
            Next
        End If

        ArrayB = Nothing
        If Not Holes Is Nothing AndAlso Holes.Length > 0 Then
            Dim n As Integer = UBound(Holes) + 1
            ReDim ArrayB(n - 1)
            For i As Integer = 0 To n - 1
                ArrayB(i) = New List(Of String)
                ArrayB(i).Add(Holes(i).HoleCenterSTR)
                ArrayB(i).Add(Holes(i).HoleLowHy)
                ArrayB(i).Add(Holes(i).HoleWidth)
                ArrayB(i).Add(Holes(i).HoleHeight)
                ArrayB(i).Add(Holes(i).HoleTopDx)
                ArrayB(i).Add(Holes(i).HoleTopDy)
                ArrayB(i).Add(Holes(i).HoleLowDx)
                ArrayB(i).Add(Holes(i).HoleLowDy)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Reverses GetArray. Each string is converted back to Double implicitly, so a non-numeric
    ''' cell raises a conversion error.
    ''' </summary>
    Friend Overrides Sub GetData(Array0 As List(Of String), ArrayA() As List(Of String), _
        Optional ByVal ArrayB() As List(Of String) = Nothing)
        Dim HoleCount As Integer
        ' When Array0 is Nothing the scalar fields keep their current values. Location and
        ' Holes, by contrast, are always reset below.
        If Not Array0 Is Nothing Then
            Thickness = Array0(0)
            tDx = Array0(1)
            tDy = Array0(2)
            bDx = Array0(3)
            bDy = Array0(4)
            wDx = Array0(5)
            wDy = Array0(6)
            CharmferOff = Array0(7)
        End If
        ' An empty or missing location table leaves Location as Nothing. GetDatas then skips
        ' this definition entirely.
        Location = Nothing
        If Not ArrayA Is Nothing AndAlso ArrayA.Length > 0 Then
            Location = New List(Of SecSite)
            Dim aTmp As SecSite
            For i As Integer = 0 To UBound(ArrayA)
                aTmp = New SecSite()
                aTmp.PierID = ArrayA(i)(0)
                aTmp.LocationX = ArrayA(i)(1)
                aTmp.Angle = ArrayA(i)(2)
                Location.Add(aTmp)
            Next
        End If
        HoleCount = 0
        Holes = Nothing
        If Not ArrayB Is Nothing AndAlso ArrayB.Length > 0 Then
            HoleCount = UBound(ArrayB) + 1
            ReDim Holes(HoleCount - 1)
            For i As Integer = 0 To HoleCount - 1
                Holes(i) = New GridHole()
                Holes(i).HoleCenterSTR = ArrayB(i)(0)
                Holes(i).HoleLowHy = ArrayB(i)(1)
                Holes(i).HoleWidth = ArrayB(i)(2)
                Holes(i).HoleHeight = ArrayB(i)(3)
                Holes(i).HoleTopDx = ArrayB(i)(4)
                Holes(i).HoleTopDy = ArrayB(i)(5)
                Holes(i).HoleLowDx = ArrayB(i)(6)
                Holes(i).HoleLowDy = ArrayB(i)(7)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Sums the net area of all holes. Each hole's area is HoleWidth times HoleHeight, minus a
    ''' top-corner and a bottom-corner deduction chosen by which chamfer legs exceed 0.001. For
    ''' example, a 400 by 600 hole with 50 by 50 top legs and no bottom legs gives 240000 minus
    ''' 2500, which is 237500. A Dy alone rounds the two corners with radius Dy, each taking away
    ''' Dy² (1 - π/4).
    ''' </summary>
    Public Function GetHoleArea() As Double
        Dim tmpArea As Double
        Dim tmpHoleArea As Double
        Dim tmpCornerArea As Double
        Dim tmpCornerArea1 As Double
        If Not Holes Is Nothing AndAlso Holes.Length > 0 Then
            Dim n As Integer = UBound(Holes) + 1
            For i As Integer = 0 To n - 1
                tmpCornerArea = 0
                tmpCornerArea1 = 0
                tmpHoleArea = Holes(i).HoleHeight * Holes(i).HoleWidth
                If Holes(i).HoleTopDx > 0.001 And Holes(i).HoleTopDy > 0.001 Then
                    tmpCornerArea = Holes(i).HoleTopDx * Holes(i).HoleTopDy
                ElseIf Holes(i).HoleTopDx < 0.001 And Holes(i).HoleTopDy > 0.001 Then
                    tmpCornerArea = Holes(i).HoleTopDy * Holes(i).HoleTopDy * (2.0 - 2.0 * Math.Atan(1.0))
                End If
                If Holes(i).HoleLowDx > 0.001 And Holes(i).HoleLowDy > 0.001 Then
                    tmpCornerArea1 = Holes(i).HoleLowDx * Holes(i).HoleLowDy
                ElseIf Holes(i).HoleLowDx < 0.001 And Holes(i).HoleLowDy > 0.001 Then
                    tmpCornerArea1 = Holes(i).HoleLowDy * Holes(i).HoleLowDy * (2.0 - 2.0 * Math.Atan(1.0))
                End If
                ' Deductions are subtracted hole by hole into one running total. With no holes
                ' the result is 0.
                tmpArea += tmpHoleArea - tmpCornerArea - tmpCornerArea1
            Next
        End If
        Return tmpArea
    End Function

    Public Overrides Sub Input()
        InputData(FileName, Me)
    End Sub

    ''' <summary>
    ''' Reads the binary record in a fixed order: the seven scalars, HoleCount, the hole
    ''' records, LocationCount, PierID/LocationX pairs, then all angles, then CharmferOff.
    ''' WriteData must keep exactly the same order.
    ''' </summary>
    Public Shared Sub InputData(ByVal FileName As String, ByRef Data As DataGrid)
        ' Location and Holes are cleared first. A missing file therefore yields a definition
        ' with no placements, while the scalar fields keep their previous values.
        Data.Location = Nothing
        Data.Holes = Nothing
        ' A failing open or read closes the file and raises the error to the caller. Fields
        ' read before a failure keep their values.
        On Error GoTo ReadFailed
        If Not File.Exists(FileName) Then Exit Sub
        ' File numbers 3 here and 4 in WriteData are fixed. Seek to 1 starts the read at the
        ' first byte.
        FileOpen(3, FileName, OpenMode.Binary)
        Seek(3, 1)
        With Data
            FileGetObject(3, .Thickness)
            FileGetObject(3, .tDx)
            FileGetObject(3, .tDy)
            FileGetObject(3, .bDx)
            FileGetObject(3, .bDy)
            FileGetObject(3, .wDx)
            FileGetObject(3, .wDy)
            Dim HoleCount As Integer
            FileGetObject(3, HoleCount)
            If HoleCount > 0 Then
                ReDim .Holes(HoleCount - 1)
                For i As Integer = 0 To HoleCount - 1
                    .Holes(i) = New GridHole()
                    FileGetObject(3, .Holes(i).HoleCenterSTR)
                    FileGetObject(3, .Holes(i).HoleLowHy)
                    FileGetObject(3, .Holes(i).HoleWidth)
                    FileGetObject(3, .Holes(i).HoleHeight)
                    FileGetObject(3, .Holes(i).HoleTopDx)
                    FileGetObject(3, .Holes(i).HoleTopDy)
                    FileGetObject(3, .Holes(i).HoleLowDx)
                    FileGetObject(3, .Holes(i).HoleLowDy)
                Next
            End If
            Dim LocationCount As Integer
            FileGetObject(3, LocationCount)
            ' Angles are stored in a separate block after all PierID/LocationX pairs. The list
            ' is therefore built first, and Angle is filled in by index in a second pass.
            If LocationCount > 0 Then
                .Location = New List(Of SecSite)
                Dim sTmp As SecSite
                For i As Integer = 0 To LocationCount - 1
                    sTmp = New SecSite
                    FileGetObject(3, sTmp.PierID)
                    FileGetObject(3, sTmp.LocationX)
                    .Location.Add(sTmp)
                Next
                Dim tmpDbl As Double
                For i As Integer = 0 To LocationCount - 1
                    FileGetObject(3, tmpDbl)
                    .Location(i).Angle = tmpDbl
                Next
            End If
            FileGetObject(3, .CharmferOff)
            ' Chamfer legs are completed from each other. When one leg is near zero and the
            ' other is positive, the zero leg takes the other's value. For example, tDx 0 with
            ' tDy 20 gives tDx 20; when both are zero, both stay zero.
            If .tDx < 0.001 And .tDy > 0.001 Then .tDx = .tDy
            If .tDy < 0.001 And .tDx > 0.001 Then .tDy = .tDx
            If .bDx < 0.001 And .bDy > 0.001 Then .bDx = .bDy
            If .bDy < 0.001 And .bDx > 0.001 Then .bDy = .bDx
            If .wDx < 0.001 And .wDy > 0.001 Then .wDx = .wDy
            If .wDy < 0.001 And .wDx > 0.001 Then .wDy = .wDx
        End With
        FileClose(3)
        Exit Sub
ReadFailed:
        Dim ReadError As Exception = Err.GetException()
        On Error Resume Next
        FileClose(3)
        On Error GoTo 0
        Throw ReadError
    End Sub

    Public Overrides Sub Write()
        WriteData(Me, FileName)
    End Sub

    ''' <summary>
    ''' Writes the record in the order InputData reads it. Counts come from the arrays, so
    ''' Nothing is written as a count of 0 with no records following.
    ''' </summary>
    Public Shared Sub WriteData(ByVal Data As DataGrid, ByVal FileName As String)
        ' Errors, such as an unwritable path, close the file and are raised to the caller.
        On Error GoTo WriteFailed
        ' Binary mode writes over the existing bytes from position 1 onward.
        FileOpen(4, FileName, OpenMode.Binary)
        Seek(4, 1)
        Dim HoleCount As Integer = 0
        If Not Data.Holes Is Nothing AndAlso Data.Holes.Length > 0 Then HoleCount = UBound(Data.Holes) + 1
        With Data
            FilePutObject(4, .Thickness)
            FilePutObject(4, .tDx)
            FilePutObject(4, .tDy)
            FilePutObject(4, .bDx)
            FilePutObject(4, .bDy)
            FilePutObject(4, .wDx)
            FilePutObject(4, .wDy)
            FilePutObject(4, HoleCount)
            If HoleCount > 0 Then
                For i As Integer = 0 To HoleCount - 1
                    FilePutObject(4, .Holes(i).HoleCenterSTR)
                    FilePutObject(4, .Holes(i).HoleLowHy)
                    FilePutObject(4, .Holes(i).HoleWidth)
                    FilePutObject(4, .Holes(i).HoleHeight)
                    FilePutObject(4, .Holes(i).HoleTopDx)
                    FilePutObject(4, .Holes(i).HoleTopDy)
                    FilePutObject(4, .Holes(i).HoleLowDx)
                    FilePutObject(4, .Holes(i).HoleLowDy)
                Next
            End If
            Dim LocationCount As Integer = 0
            ' Location may be Nothing or empty. Both cases are written as a count of 0, which
            ' InputData reads back as Location = Nothing.
            If Not .Location Is Nothing AndAlso .Location.Count > 0 Then LocationCount = .Location.Count
            FilePutObject(4, LocationCount)
            If LocationCount > 0 Then
                Dim sTmp As SecSite
                For i As Integer = 0 To LocationCount - 1
                    sTmp = .Location(i)
                    FilePutObject(4, sTmp.PierID)
                    FilePutObject(4, sTmp.LocationX)
                Next
                ' The angle block follows all PierID/LocationX pairs to match the two-pass
                ' read in InputData.
                For i As Integer = 0 To LocationCount - 1
                    sTmp = .Location(i)
                    FilePutObject(4, sTmp.Angle)
                Next
            End If
            ' CharmferOff is the last value in the record. Appending new fields after it keeps
            ' the earlier offsets unchanged.
            FilePutObject(4, .CharmferOff)
        End With
        FileClose(4)
        Exit Sub
WriteFailed:
        Dim WriteError As Exception = Err.GetException()
        On Error Resume Next
        FileClose(4)
        On Error GoTo 0
        Throw WriteError
    End Sub


    ''' <summary>
    ''' Copies DataID, the plate fields and the computed fields. It does not copy Location or
    ''' the UserID, BeamDir, BeamID and RailWay identity, so the copy's FileName is not usable
    ''' for Input or Write.
    ''' </summary>
    Public Function Copy() As DataGrid
        Dim tmp As DataGrid
        tmp = New DataGrid
        With tmp
            .DataID = DataID
            .Thickness = Thickness
            .tDx = tDx
            .tDy = tDy
            .bDx = bDx
            .bDy = bDy
            .wDx = wDx
            .wDy = wDy
            ' Holes is assigned by reference, so the copy and the source share one array.
            ' GetDatas replaces it on each copy before use.
            .Holes = Holes
            '-------------------from basedata-------------------------------
            .ToCenter = ToCenter
            .Angle = Angle
            .X0 = X0
        End With
        tmp.AtSection = AtSection
        tmp.Site = Site
        tmp.LeftTDx = LeftTDx
        tmp.LeftBDx = LeftBDx
        tmp.LeftWDx = LeftWDx
        tmp.rightTDx = rightTDx
        tmp.rightBDx = rightBDx
        tmp.rightWDx = rightWDx
        tmp.AtPierCenter = AtPierCenter
        '------------------------SuStruct---------------------------
        tmp.CharmferOff = CharmferOff
        Return tmp
    End Function

    ''' <summary>
    ''' Loads the three fixed definitions below for the given beam and expands each into placed
    ''' plates. Hole j is paired with location j, and each location yields one plate per
    ''' position from SecSite.GetXi. The result is sorted by X0.
    ''' </summary>
    Public Shared Function GetDatas(ByVal MySize As BeamSize) As List(Of DataGrid)
        Dim tmp As DataGrid
        Dim tmps As List(Of DataGrid)
        tmps = New List(Of DataGrid)
        Dim tmpIDs() As String = {"第一道支点横隔梁-A型-1", _
            "第一道支点横隔梁-A型-2", "中横隔梁-A型"}
        Dim tmpWs() As Double
        Dim tmpHoles() As GridHole = Nothing
        For i As Integer = 0 To UBound(tmpIDs)
            tmp = New DataGrid(MySize.UserID, MySize.BeamDir, _
                MySize.BeamID, MySize.RailWay)
            tmp.DataID = tmpIDs(i)
            tmp.Input()
            ' A definition with no file or no locations contributes nothing.
            If tmp.Location Is Nothing Then
                Continue For
            End If
            If Not tmp.Holes Is Nothing Then
                tmpHoles = tmp.Holes.Clone()
            Else
                tmpHoles = Nothing
            End If
            ' The hole list is resized to the location count so that index j matches location
            ' j. Extra holes are dropped, and locations without a hole get Nothing. When Holes
            ' is Nothing this creates an array of Nothing entries.
            ReDim Preserve tmpHoles(tmp.Location.Count - 1)
            For j As Integer = 0 To tmp.Location.Count - 1
                Dim tmpHole() As GridHole = Nothing
                ' HoleCenterSTR lists one or more center positions. The hole is duplicated
                ' once per value parsed by ApartDouble, and each copy gets that value as
                ' HoleCenterX. tmpHole is declared inside the loop, so it starts as Nothing
                ' for every location.
                If Not tmpHoles(j) Is Nothing AndAlso tmpHoles(j).HoleCenterSTR <> "" Then
                    tmpWs = Maths.Array.ApartDouble(tmpHoles(j).HoleCenterSTR, False)
                    If Not tmpWs Is Nothing Then
                        ReDim tmpHole(UBound(tmpWs))
                        For k As Integer = 0 To UBound(tmpWs)
                            tmpHole(k) = tmpHoles(j).copy()
                            tmpHole(k).HoleCenterX = tmpWs(k)
                        Next
                    End If
                End If

                Dim OnSite As DataGrid
                ' When GetXi returns no positions, this location adds no plates, and the loop
                ' moves on to the next location.
                Dim MySecSites() As Double = SecSite.GetXi(MySize, _
                    tmp.Location(j).PierID, tmp.Location(j).LocationX)
                If MySecSites Is Nothing OrElse MySecSites.Length <= 0 Then Continue For
                For k As Integer = 0 To MySecSites.Length - 1
                    OnSite = tmp.Copy
                    OnSite.X0 = MySecSites(k)
                    ' Keeps the whole plate thickness inside the beam. For example, with
                    ' Thickness 20 and SumL 30000, X 5 becomes 10 and X 29995 becomes 29990.
                    If OnSite.X0 < tmp.Thickness / 2 Then
                        OnSite.X0 = tmp.Thickness / 2
                    End If
                    If OnSite.X0 > (MySize.SumL - tmp.Thickness / 2) Then
                        OnSite.X0 = MySize.SumL - tmp.Thickness / 2
                    End If
                    If Not tmpHole Is Nothing Then
                        ' Each placed plate gets its own array through Array.Clone. The clone
                        ' is shallow, so plates from the same location share the same GridHole
                        ' objects.
                        OnSite.Holes = tmpHole.Clone
                    Else
                        OnSite.Holes = Nothing
                    End If
                    OnSite.Angle = tmp.Location(j).Angle
                    tmps.Add(OnSite)
                Next
            Next
        Next
        ' An exchange sort puts the list in ascending X0 order. Because the comparison is
        ' strict, a pair with equal X0 is never swapped with each other.
        For i As Integer = 0 To tmps.Count - 2
            For j As Integer = i + 1 To tmps.Count - 1
                If tmps(j).X0 < tmps(i).X0 Then
                    tmp = tmps(j)
                    tmps(j) = tmps(i)
                    tmps(i) = tmp
                End If
            Next
        Next
        Return tmps
    End Function

End Class
