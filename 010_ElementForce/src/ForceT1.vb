''' <summary>
''' 降温
''' </summary>
Public Class ForceT1
    Public MaxT, MinT As Double
    Public MaxGroupSTR, MinGroupSTR As String '截面温度作用的单元
    Public MaxGroupID(), MinGroupID() As Integer '截面温度作用的单元
    Public ForceSTR As String                   '荷载大小

    Public CreepDays As Integer         '0~3600 每跨根据混凝土龄期自动计算
    Public StageID As Integer
    Public Size As DataIO.BeamSize
    '--------------------------------------------------------------------------------
    Public Sub New(ByVal Size As DataIO.BeamSize, ByVal StageID As Integer)
        Me.Size = Size
        Me.StageID = StageID
    End Sub
    '---------------------------------------------------------------------------------
    Public ReadOnly Property LoadType1 As String
        Get
            Return "降温作用"
        End Get
    End Property
    Public ReadOnly Property LoadType2 As String
        Get
            Return "降温板梁温差"
        End Get
    End Property
    Public ReadOnly Property DataIndex() As String
        Get
            ' Only LoadType1 forms the file name, one file per stage.
            Return DataIO.BeamMain.GetForceInputPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & LoadType1 & CStr(StageID) & ".dat"
        End Get
    End Property
    Public Sub Input()
        If Not IO.File.Exists(DataIndex) Then Return
        On Error Resume Next
        FileOpen(2, DataIndex, OpenMode.Binary)
        Seek(2, 1)
        ' Fields are read in the same order Write puts them: CreepDays, MaxT, MinT, then the two
        ' group strings.
        FileGetObject(2, Me.CreepDays)
        FileGetObject(2, Me.MaxT)
        FileGetObject(2, Me.MinT)
        FileGetObject(2, Me.MaxGroupSTR)
        FileGetObject(2, Me.MinGroupSTR)
        FileClose(2)
        ' The group strings are split after the file is closed, so the ID arrays follow whatever
        ' text was read, including Nothing from a failed read.
        Me.MaxGroupID = Maths.Array.ApartInteger(Me.MaxGroupSTR, True)
        Me.MinGroupID = Maths.Array.ApartInteger(Me.MinGroupSTR, True)
    End Sub
    Public Sub Write()
        FileOpen(3, DataIndex, OpenMode.Binary)
        FilePutObject(3, Me.CreepDays)
        FilePutObject(3, Me.MaxT)
        FilePutObject(3, Me.MinT)
        FilePutObject(3, Me.MaxGroupSTR)
        FilePutObject(3, Me.MinGroupSTR)
        FileClose(3)
    End Sub

    Public Function GetElementNodeForces(ByVal T As Double, ByVal Eles As List(Of Element2D)) As List(Of Force)
        Dim TF As Force
        Dim FNI, EA As Double
        Dim TForces As List(Of Force)
        Dim I As Integer
        Dim TMat As SystemData.Properties
        ' A zero temperature or an empty element list returns Nothing rather than an empty list.
        If T = 0 OrElse Eles Is Nothing OrElse Eles.Count = 0 Then Return Nothing
        TForces = New List(Of Force)
        For I = 0 To Eles.Count - 1
            TMat = Eles(I).MainMat
            ' The section area is taken as the mean of the two end areas.
            EA = (Eles(I).SectionI.SecM.A + Eles(I).SectionJ.SecM.A) / 2
            TF = New Force
            TF.EleID = Eles(I).ID
            TF.NI = Eles(I).NI
            TF.NJ = Eles(I).NJ
            TF.Fij = New Double(5) {}
            FNI = -TMat.E * TMat.Alf * EA * T * 1000
            TF.Fij(0) = FNI
            TF.Fij(3) = -FNI
            ' RT and R are looked up at index EleID-1, so element k must sit at position k-1 in
            ' Eles for them to belong to the same element.
            TF.RT = Eles(TF.EleID - 1).RT6
            TF.R = Eles(TF.EleID - 1).R6
            TForces.Add(TF)
        Next
        Return TForces
    End Function
End Class
