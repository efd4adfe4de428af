Imports Shape
Imports SystemData
Imports FormSet
Imports Entity

''' <summary>
''' Holds a pier's plan data and moves it between memory and one binary project file, and turns the
''' stored cross-section steps into corner segments. Input and Write walk the same fixed sequence of
''' records: section steps, front recesses, side recesses, height levels, axis alignment, abutment
''' beam values, then concrete grade. Any change to one must be made in the other in the same order.
''' GetSecCorner reads only SecY, or, when that is empty, asks a PierFront built on the same
''' PierMain for its geometry. Every public method does nothing when the access check returns True.
''' </summary>
Public Class PierPlane
    Public ConcreteID As ConcreteID
    'Plan Uşa
    Public FrontU_Count, LateralU_Count As Integer
    ''' <summary>
    ''' Each count field must not exceed the length of its list, because Write indexes the list up
    ''' to that count.
    ''' </summary>
    Public FrontU, LateralU As List(Of ShapeU)
    Public SecY As List(Of SecCorner)
    'ارتفاع ستون
    Public CountZ As Integer
    ''' <summary>
    ''' Zi, DY and Mirror are parallel arrays, one entry per height level, sized by CountZ.
    ''' </summary>
    Public Zi() As Double
    Public DY() As Double
    Public Mirror() As Boolean
    Public AlignAxis As Short
    'ABUTMENT BEAM----------------------------------
    Public BeamZ_Height As Double
    Public BeamZ_Width As Double
    Public BeamZ_CenterToPierTop As Double
    Public BeamZ_DX As Double
    Public BeamZ_DY As Double
    '-------------------------------------------------

    Public PierMain As PierMain
    Sub New(PierMain As PierMain)
        Me.PierMain = PierMain
    End Sub
    ''' <summary>
    ''' The file path comes from the data folder of the owning PierMain, so Input and Write always
    ''' use the same file.
    ''' </summary>
    Public Overridable ReadOnly Property FileIndex As String
        Get
            Return PierMain.GetDataPath() & "\PierPlane.ads"
        End Get

    End Property

    ''' <summary>
    ''' Pairs each SecY entry with the next into a segment from end i to end j, so SecY is expected
    ''' in falling Yn order.
    ''' </summary>
    Public Function GetSecCorner() As List(Of SecCorner)
        If FormSet.AppName.GetAccess("GarmevioBridge.Pier") Then Return Nothing

        Dim SecCorner As New List(Of DataIO.SecCorner)

        ' With no stored steps, returns one segment with zero offsets and slopes, running from Y 0
        ' to the second coordinate of the last left corner of the front geometry.
        If SecY Is Nothing OrElse SecY.Count = 0 Then
            Dim BulkPierFront As New PierFront(PierMain)
            BulkPierFront.GetGeometry()

            Dim Sec As New DataIO.SecCorner
            Sec.Yi = 0
            Sec.DXi = 0
            Sec.DZi = 0
            Sec.SlopeI = 0
            Sec.Yj = BulkPierFront.LeftData.Corner(BulkPierFront.LeftData.Corner.Count - 1).Pt(1)
            Sec.DXj = 0
            Sec.DZj = 0
            Sec.SlopeJ = 0
            SecCorner.Add(Sec)
        Else
            For I As Integer = 0 To SecY.Count - 2
                Dim Sec0 As DataIO.SecCorner = SecY(I)
                ' Keeps a pair only when Y drops by more than 0.001. With Yn values 10, 6, 6, 2,
                ' the segments are 10→6 and 6→2, and the 6→6 pair is skipped.
                If Sec0.Yn - SecY(I + 1).Yn > 0.001 Then
                    Dim Sec As New DataIO.SecCorner
                    Sec.Yi = SecY(I).Yn
                    Sec.DXi = SecY(I).DXn
                    Sec.DZi = SecY(I).DZn
                    Sec.SlopeI = SecY(I).SlopeN
                    Sec.Yj = SecY(I + 1).Yn
                    Sec.DXj = SecY(I + 1).DXn
                    Sec.DZj = SecY(I + 1).DZn
                    Sec.SlopeJ = SecY(I + 1).SlopeN
                    SecCorner.Add(Sec)
                End If
            Next
        End If

        Return SecCorner
    End Function
    Public Sub Input()
        If FormSet.AppName.GetAccess("GarmevioBridge.Pier") Then Return
        If Not IO.File.Exists(FileIndex) Then Exit Sub
        Dim I As Integer
        Dim j As Integer
        Dim C As SecCorner
        ' With this handler, a failed read or a short file moves on to the next statement, and the
        ' fields that were not read keep their earlier values.
        On Error Resume Next
        Dim U As New ShapeU
        ' The recess lists are reset on every load. SecY is replaced only when the stored count is
        ' above zero, so a zero count keeps any SecY already held.
        FrontU = New List(Of ShapeU)
        LateralU = New List(Of ShapeU)
        FileOpen(3, FileIndex, OpenMode.Binary)
        ' Reads from byte 1, in the order Write used. FileGetObject reads each value in the type
        ' of its target, so field types must stay the same as when the file was written.
        Seek(3, 1)
        FileGetObject(3, j)
        If j > 0 Then
            SecY = New List(Of SecCorner)
            For I = 0 To j - 1
                C = New SecCorner
                FileGetObject(3, C.Yn)
                FileGetObject(3, C.DXn)
                FileGetObject(3, C.DZn)
                FileGetObject(3, C.SlopeN)
                SecY.Add(C)
            Next
        End If


        FileGetObject(3, FrontU_Count)
        If FrontU_Count > 0 Then
            For I = 0 To FrontU_Count - 1
                U = New ShapeU
                FileGetObject(3, U.StrXZ)
                FileGetObject(3, U.Yi)
                FileGetObject(3, U.Width)
                FileGetObject(3, U.Height)
                FileGetObject(3, U.InDX)
                FileGetObject(3, U.InDY)
                FileGetObject(3, U.OutDX)
                FileGetObject(3, U.OutDY)
                FrontU.Add(U)
            Next
        End If

        FileGetObject(3, LateralU_Count)
        If LateralU_Count > 0 Then
            For I = 0 To LateralU_Count - 1
                U = New ShapeU
                FileGetObject(3, U.StrXZ)
                FileGetObject(3, U.Yi)
                FileGetObject(3, U.Width)
                FileGetObject(3, U.Height)
                FileGetObject(3, U.InDX)
                FileGetObject(3, U.InDY)
                FileGetObject(3, U.OutDX)
                FileGetObject(3, U.OutDY)
                LateralU.Add(U)
            Next
        End If

        FileGetObject(3, CountZ)
        If CountZ > 0 Then
            ReDim Zi(CountZ - 1), DY(CountZ - 1), Mirror(CountZ - 1)
            For I = 0 To CountZ - 1
                FileGetObject(3, Zi(I))
                ' For each level, Mirror is stored before DY, which is the same order Write uses.
                FileGetObject(3, Mirror(I))
                FileGetObject(3, DY(I))
            Next
        End If
        FileGetObject(3, AlignAxis)

        'ABUTMENT BEAM-------------------------------------------------------
        FileGetObject(3, BeamZ_Height)
        FileGetObject(3, BeamZ_Width)
        FileGetObject(3, BeamZ_CenterToPierTop)
        FileGetObject(3, BeamZ_DX)
        FileGetObject(3, BeamZ_DY)
        '----------------------------------------------------------------------

        FileGetObject(3, ConcreteID)
        ' Makes sure there is always at least one height level: with none stored, there is one
        ' level with Zi 0 and Mirror False.
        If CountZ = 0 Then
            CountZ = 1
            ReDim Zi(0), DY(0), Mirror(0)
        End If
        FileClose(3)


    End Sub
    ''' <summary>
    ''' SecY must not be Nothing, and Zi, Mirror and DY must each hold at least CountZ entries, or
    ''' the loops below fail.
    ''' </summary>
    Public Sub Write()
        If FormSet.AppName.GetAccess("GarmevioBridge.Pier") Then Exit Sub
        Dim I As Integer
        Dim C As SecCorner
        Dim U As ShapeU
        FileOpen(4, FileIndex, OpenMode.Binary)
        Try
        ' Writes from byte 1 in the exact order Input reads, so every record lines up when the
        ' file is loaded again.
        Seek(4, 1)
        FilePutObject(4, SecY.Count)
        If SecY.Count > 0 Then
            For I = 0 To SecY.Count - 1
                C = SecY(I)
                FilePutObject(4, C.Yn)
                FilePutObject(4, C.DXn)
                FilePutObject(4, C.DZn)
                FilePutObject(4, C.SlopeN)
            Next
        End If


        FilePutObject(4, FrontU_Count)
        If FrontU_Count > 0 Then
            For I = 0 To FrontU_Count - 1
                U = FrontU(I)
                FilePutObject(4, U.StrXZ)
                FilePutObject(4, U.Yi)
                FilePutObject(4, U.Width)
                FilePutObject(4, U.Height)
                FilePutObject(4, U.InDX)
                FilePutObject(4, U.InDY)
                FilePutObject(4, U.OutDX)
                FilePutObject(4, U.OutDY)
            Next
        End If

        FilePutObject(4, LateralU_Count)
        If LateralU_Count > 0 Then
            For I = 0 To LateralU_Count - 1
                U = LateralU(I)
                FilePutObject(4, U.StrXZ)
                FilePutObject(4, U.Yi)
                FilePutObject(4, U.Width)
                FilePutObject(4, U.Height)
                FilePutObject(4, U.InDX)
                FilePutObject(4, U.InDY)
                FilePutObject(4, U.OutDX)
                FilePutObject(4, U.OutDY)
            Next
        End If

        FilePutObject(4, CountZ)
        If CountZ > 0 Then
            For I = 0 To CountZ - 1
                FilePutObject(4, Zi(I))
                FilePutObject(4, Mirror(I))
                FilePutObject(4, DY(I))
            Next
        End If
        FilePutObject(4, AlignAxis)

        'ABUTMENT BEAM-------------------------------------------------------
        FilePutObject(4, BeamZ_Height)
        FilePutObject(4, BeamZ_Width)
        FilePutObject(4, BeamZ_CenterToPierTop)
        FilePutObject(4, BeamZ_DX)
        FilePutObject(4, BeamZ_DY)
        '----------------------------------------------------------------------

        FilePutObject(4, ConcreteID)
        Finally
        FileClose(4)
        End Try
    End Sub
End Class
