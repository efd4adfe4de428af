Imports Entity
Imports DataIO
''' <summary>
''' Holds one beam's live-load settings, stores them in a binary file beside the beam's force
''' inputs, and turns them into a LiveLoad. The constructor copies the beam identifiers from the
''' BeamSize. Input restores the fields, GetTransverseFx loads the distribution function from
''' TransverseID, and GetLiveLoad then builds the load data from the longest span. Write and Input
''' must keep the same field order, because values are read back by position. When DEBUG_ is True,
''' reading, writing and building all return without doing anything.
''' </summary>
Public Class Vehicle

    Public Size As BeamSize
    Sub New(Size As BeamSize)
        Me.Size = Size
        UserID = Size.UserID
        BeamID = Size.BeamID
        Dir = Size.BeamDir
        bRail = Size.RailWay
    End Sub
    Friend UserID, Dir, BeamID As String, bRail As Boolean
    Overridable ReadOnly Property DataIndex As String
        Get
            ' The path is rebuilt from Size on every access, so changing the copied UserID, Dir or
            ' BeamID fields does not move the file.
            Return BeamMain.GetForceInputPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & "活载.txt"
        End Get
    End Property

    Public LaneNumKx As Double
    Public Load As LiveLoad
    Public GroupSTR As String
    Public GroupID() As Integer
    Public LoadType As LoadTypeID
    Public TransverseID As String
    Public LaneNum As Double
    Public BrakeK As Double
    Public CentrifugalK As Double
    Public ImpactK As Double
    Public TransverseFx As Maths.Fx

    Overridable Sub GetLiveLoad()

        If DEBUG_ = True Then Exit Sub
        ' With no load class selected, any earlier Load is dropped and no load data is built.
        If LoadType = LoadTypeID.无 Then
            Load = Nothing : Exit Sub
        End If

        Load = New LiveLoad

        ' Only the highway classes use the span; the railway classes ignore it.
        Dim Span As Double = GetMaxSpanL()

        Select Case LoadType
            Case LoadTypeID.公路I级
                Load.LoadForce = New SystemData.LoadData(UserID)
                Load.LoadForce.GetLoadHeightWayI(Span)
            Case LoadTypeID.公路Ⅱ级
                Load.LoadForce = New SystemData.LoadData(UserID)
                Load.LoadForce.GetLoadHeightWayII(Span)
            Case LoadTypeID.中活载
                Load.LoadForce = New SystemData.LoadData(UserID)
                Load.LoadForce.GetLoadRailWayZHZ()
            Case LoadTypeID.ZK活载
                Load.LoadForce = New SystemData.LoadData(UserID)
                Load.LoadForce.GetLoadRailWayZK()
            Case LoadTypeID.无
                Load = Nothing
        End Select

        If Load Is Nothing = False Then
            ' The factors are copied only when a branch created LoadForce. TransverseFx is taken
            ' as it stands, so GetTransverseFx should run first or Nothing is copied.
            If Load.LoadForce Is Nothing = False Then
                Load.LoadType = LoadType
                Load.LaneNum = LaneNum
                Load.BrakeK = BrakeK
                Load.CentrifugalK = CentrifugalK
                Load.ImpactK = ImpactK
                Load.TransverseFx = TransverseFx
                ' ForceID is 6 for railway beams and 7 otherwise.
                If bRail = True Then
                    Load.ForceID = 6
                Else
                    Load.ForceID = 7
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' The maximum starts at 1, so the result is never below 1. Spans of 20, 32.5 and 20 give 32.5,
    ''' and a beam with no spans gives 1.
    ''' </summary>
    Private Function GetMaxSpanL()
        Dim i As Integer
        Dim maxL As Double = 1
        For i = 0 To Size.SpanNum - 1
            maxL = Math.Max(maxL, Size.SpansL(i))
        Next
        Return maxL
    End Function
    Overridable Sub Input()

        If DEBUG_ = True Then Exit Sub
        ' With no file, the current field values are left as they are.
        If IO.File.Exists(DataIndex) = False Then Exit Sub
        ' Any failing read is skipped and the next read still runs, so fields after a short or
        ' damaged file keep their earlier values.
        On Error Resume Next
        FileOpen(2, DataIndex, OpenMode.Binary)
        ' Reading starts at the file's first byte, where Write's first field begins.
        Seek(2, 1)

        FileGetObject(2, LoadType)

        FileGetObject(2, LaneNum)
        FileGetObject(2, LaneNumKx)

        FileGetObject(2, BrakeK)
        FileGetObject(2, CentrifugalK)
        FileGetObject(2, ImpactK)

        FileGetObject(2, TransverseID)
        FileGetObject(2, GroupSTR)
        FileClose(2)

        ' GroupID is set only here, from the stored group string.
        GroupID = Maths.Array.ApartInteger(GroupSTR, True)

    End Sub
    Overridable Sub Write()

        If DEBUG_ = True Then Exit Sub
        ' The fields are written in exactly the order Input reads them.
        FileOpen(3, DataIndex, OpenMode.Binary)
        Try

            FilePutObject(3, LoadType)
            FilePutObject(3, LaneNum)
            FilePutObject(3, LaneNumKx)

            FilePutObject(3, BrakeK)
            FilePutObject(3, CentrifugalK)
            FilePutObject(3, ImpactK)
            FilePutObject(3, TransverseID)
            FilePutObject(3, GroupSTR)
        Finally
            FileClose(3)
        End Try

    End Sub

    ''' <summary>
    ''' Uses the TransverseID restored by Input.
    ''' </summary>
    Sub GetTransverseFx()
        Dim vTransverse As New TransverseFx(Size, TransverseID)
        vTransverse.Input()
        Me.TransverseFx = vTransverse.Fx
    End Sub

End Class
