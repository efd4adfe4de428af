Imports DataIO
Imports Maths

''' <summary>
''' Holds a pedestrian crowd load for one beam, given as intensity Q over Width. It stores the load
''' in a per-beam binary file and turns it into a LiveLoad. CrowdFull reuses all of this with its
''' own file and load type.
''' </summary>
Public Class Crowd
    Public Load As LiveLoad
    Public TransverseID As String
    Public GroupSTR As String
    Public GroupID() As Integer
    Public LoadType As LoadTypeID
    Public LaneNum As Double
    Public BrakeK As Double
    Public CentrifugalK As Double
    Public ImpactK As Double
    Public ImpactK_ As Double
    Public TransverseFx As Maths.Fx

    Friend mUserID As String
    Friend mBeamDir As String
    Friend mBeamID As String
    Friend mRailWay As Boolean

    Public Q As Double '集度
    Public Width As Double '宽度
    Public Sub New(Size As BeamSize)
        Me.Size = Size
        mUserID = Size.UserID
        mBeamID = Size.BeamID
        mBeamDir = Size.BeamDir
        mRailWay = Size.RailWay
    End Sub
    ''' <summary>
    ''' CrowdFull overrides this, so Input and Write reach a different file in the full-crowd case.
    ''' </summary>
    Public Overridable ReadOnly Property DataIndex As String
        Get
            Return DataIO.BeamMain.GetForceInputPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & Beam_Crowd
        End Get
    End Property

    Public Overridable ReadOnly Property Type As LoadTypeID
        Get
            Return LoadTypeID.人行道人群
        End Get
    End Property

    Public Function GetLiveLoad() As LiveLoad
        GetLiveLoad = Nothing
        ' A width under 0.1 or an intensity under 0.1 in magnitude produces no load, and callers
        ' receive Nothing.
        If Width < 0.1 Or Math.Abs(Q) < 0.1 Then Return Nothing

        GetLiveLoad = New LiveLoad
        GetLiveLoad.LoadType = Type
        GetLiveLoad.LoadForce = New SystemData.LoadData(mUserID)
        GetLiveLoad.LoadForce.GetCrowdLoad(Width, Q)
        ' A crowd is treated as a single lane with no braking, centrifugal or impact factors.
        GetLiveLoad.LaneNum = 1
        GetLiveLoad.BrakeK = 0
        GetLiveLoad.CentrifugalK = 0
        GetLiveLoad.ImpactK = 0
        ' Stays Nothing unless GetTransverseFx has run first.
        GetLiveLoad.TransverseFx = Me.TransverseFx

        If mRailWay Then
            GetLiveLoad.ForceID = 13
        Else
            GetLiveLoad.ForceID = 11
        End If
    End Function


    Public Size As BeamSize
    Public Sub Input()
        If IO.File.Exists(DataIndex) = False Then Exit Sub
        ' Silently skips any failed read, leaving that field at its previous value.
        On Error Resume Next
        FileOpen(2, DataIndex, OpenMode.Binary)
        Seek(2, 1)

        ' Reads the fields in the same order Write stores them. Changing either order breaks the
        ' files already written.
        FileGetObject(2, Q)
        FileGetObject(2, Width)
        FileGetObject(2, GroupSTR)
        FileGetObject(2, TransverseID)

        ' Derives GroupID here from GroupSTR; only GroupSTR is stored in the file.
        GroupID = Maths.Array.ApartInteger(GroupSTR, True)


        FileClose(2)

        LoadType = Type

    End Sub

    Public Sub Write()
        FileOpen(3, DataIndex, OpenMode.Binary)
        Try
            FilePutObject(3, Q)
            FilePutObject(3, Width)
            FilePutObject(3, GroupSTR)
            FilePutObject(3, TransverseID)
        Finally
            FileClose(3)
        End Try
    End Sub


    Public Sub GetTransverseFx()
        ' Needs TransverseID, so call this after Input or after setting TransverseID.
        Dim tb As New TransverseFx(Me.Size, Me.TransverseID)
        tb.Input()
        Me.TransverseFx = tb.Fx
    End Sub
End Class

Public Class CrowdFull
    Inherits Crowd

    Public Sub New(Size As BeamSize)
        MyBase.New(Size)
    End Sub
    Public Overrides ReadOnly Property DataIndex As String
        Get
            Return DataIO.BeamMain.GetForceInputPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & Beam_CrowdFull
        End Get
    End Property
    Public Overrides ReadOnly Property Type As LoadTypeID
        Get
            Return LoadTypeID.满人人群
        End Get
    End Property

End Class
