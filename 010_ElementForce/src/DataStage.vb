Imports System.IO
Imports BeamData
Imports DataIO
Imports Maths
Public Class DataStage

    ''' <summary>
    ''' Stage record read by Input and written by Write. Input is the only place that creates it, so
    ''' GetArray, GetData and Write need it loaded first.
    ''' </summary>
    Public Data As ConstructionData
    Public NodeForce As ForceNodeP
    Public EleForce As ForceElementP
    Public EleQ As ForceElementQ
    Public BeamQ As ForceBeamQ
    Public SupportDis As ForceSupportDis
    Public T1 As ForceT1
    Public Eles() As Element2D
    Public NewEles As List(Of Element2D)
    Public OutEles As List(Of Element2D)

    ''' <summary>
    ''' Elements and tendon bindings active in this stage. GetDatas builds them from the previous
    ''' stage's lists, and the next stage builds on them in turn.
    ''' </summary>
    Public StageEles As List(Of Element2D)
    Public StageBeamEles As List(Of Element2D)

    Public Binds As List(Of PreBind)
    Public StageBinds As List(Of PreBind)
    Public NewBinds As List(Of PreBind)
    Public OutBinds As List(Of PreBind)
    Public SupportDatas As List(Of SupportData)
    Public StageSupR As List(Of SupportR)
    Public OutSups As List(Of SupportR)
    Public Size As BeamSize
    ''' <summary>
    ''' Stage number kept as text. It names the stage's subfolder and is stamped as the start or end
    ''' stage on elements and tendon sites.
    ''' </summary>
    Public StageID As String
    Public Sub New(ByVal Size As BeamSize, ByVal StageID As Integer)
        Me.Size = Size
        Me.StageID = (StageID)
    End Sub
    Dim _StageTime As Integer
    Public Property StageTime As Integer
        Get
            Return _StageTime
        End Get
        Set(ByVal value As Integer)
            _StageTime = value
        End Set
    End Property
    ''' <summary>
    ''' The stage data file sits in the beam's force input folder, under a fixed analysis subfolder
    ''' and a folder named by StageID, with a fixed file name.
    ''' </summary>
    Public ReadOnly Property DataIndex As String
        Get
            Dim Index As String
            Index = BeamMain.GetForceInputPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & "分析\" & StageID & "\施工数据.dat"
            Return Index
        End Get
    End Property
    ''' <summary>
    ''' Lists the eleven values in the order GetData expects: name, days, t0, ts, the three
    ''' temperatures, then the four element and tendon strings. This order differs from the file
    ''' order used by Input and Write.
    ''' </summary>
    Public Sub GetArray(ByRef Arr0 As List(Of String))


        Arr0 = New List(Of String)
        Arr0.Add(Data.ConSTR)
        Arr0.Add(Data.Days)
        Arr0.Add(Data.t0)
        Arr0.Add(Data.ts)
        Arr0.Add(Data.Temp0)
        Arr0.Add(Data.TempU)
        Arr0.Add(Data.TempD)
        Arr0.Add(Data.sEleIn)
        Arr0.Add(Data.sEleOut)
        Arr0.Add(Data.sPressIn)
        Arr0.Add(Data.sPressOut)
    End Sub
    ''' <summary>
    ''' Reverse of GetArray. The list needs at least eleven entries in the same order, and a Nothing
    ''' list leaves Data unchanged.
    ''' </summary>
    Public Sub GetData(ByVal Arr0 As List(Of String))
        If Arr0 Is Nothing Then Return
        Data.ConSTR = Arr0(0)
        Data.Days = Arr0(1)
        Data.t0 = Arr0(2)
        Data.ts = Arr0(3)
        Data.Temp0 = Arr0(4)
        Data.TempU = Arr0(5)
        Data.TempD = Arr0(6)
        Data.sEleIn = Arr0(7)
        Data.sEleOut = Arr0(8)
        Data.sPressIn = Arr0(9)
        Data.sPressOut = Arr0(10)

    End Sub
    Public Sub Input()
        ' A missing file leaves Data as it was.
        If Not File.Exists(DataIndex) Then Return
        ' From here a failing read moves on to the next statement, so a short file leaves the
        ' later fields at their defaults.
        On Error Resume Next
        FileOpen(2, DataIndex, OpenMode.Binary)
        Seek(2, 1)
        Data = New ConstructionData
        ' The field order here must match Write exactly, since the binary file stores values one
        ' after another with no field names.
        FileGetObject(2, Data.ConSTR)
        FileGetObject(2, Data.Days)
        FileGetObject(2, Data.t0)
        FileGetObject(2, Data.ts)
        FileGetObject(2, Data.sEleIn)
        FileGetObject(2, Data.sEleOut)
        FileGetObject(2, Data.sPressIn)
        FileGetObject(2, Data.sPressOut)

        FileGetObject(2, Data.TempU)
        FileGetObject(2, Data.TempD)
        FileGetObject(2, Data.Temp0)
        ' Defaults for unset values: a duration under 3 days, such as 2, becomes 15; a zero t0
        ' becomes 10 and a zero ts becomes 5.
        If Data.Days < 3 Then Data.Days = 15
        If Data.t0 = 0 Then Data.t0 = 10
        If Data.ts = 0 Then Data.ts = 5
        FileClose(2)
    End Sub
    ''' <summary>
    ''' Creates and reads this stage's support and load inputs. GetData later sets any load set that
    ''' came back empty to Nothing.
    ''' </summary>
    Public Sub InputData()
        Me.DataSupport = New DataSupport(Size, (StageID))
        Me.DataSupport.Input()

        NodeForce = New ForceNodeP(Size, (StageID))
        NodeForce.Input()

        EleForce = New ForceElementP(Size, (StageID))
        EleForce.Input()

        EleQ = New ForceElementQ(Size, (StageID))
        EleQ.Input()

        BeamQ = New ForceBeamQ(Size, (StageID))
        BeamQ.Input()

        SupportDis = New ForceSupportDis(Size, (StageID))
        SupportDis.Input()
    End Sub
    Public Sub Write()
        Dim Path As String
        Path = BeamMain.GetForceInputPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & "分析\" & StageID
        If Not IO.Directory.Exists(Path) Then
            My.Computer.FileSystem.CreateDirectory(Path)
        End If
        FileOpen(3, DataIndex, OpenMode.Binary)
        ' The four ID strings are compressed before saving, so after Write, Data holds the
        ' compressed form.
        Data.sEleIn = Maths.Array.CompressContinune(Data.sEleIn)
        Data.sEleOut = Maths.Array.CompressContinune(Data.sEleOut)
        Data.sPressIn = Maths.Array.CompressContinune(Data.sPressIn)
        Data.sPressOut = Maths.Array.CompressContinune(Data.sPressOut)


        FilePutObject(3, Data.ConSTR)
        FilePutObject(3, Data.Days)
        FilePutObject(3, Data.t0)
        FilePutObject(3, Data.ts)

        FilePutObject(3, Data.sEleIn)
        FilePutObject(3, Data.sEleOut)
        FilePutObject(3, Data.sPressIn)
        FilePutObject(3, Data.sPressOut)

        FilePutObject(3, Data.TempU)
        FilePutObject(3, Data.TempD)
        FilePutObject(3, Data.Temp0)

        FileClose(3)
        ' WritePre must run first, because WriteEle and WriteSupRByStage read the integer arrays
        ' it fills.
        WritePre()
        WriteEle()
        WriteSupRByStage()
    End Sub
    ''' <summary>
    ''' Loads all elements. It stamps this stage as StartStage on each element whose ID is in EleIn,
    ''' and as EndStage on each element whose ID is in EleOut, then saves the element data. Example:
    ''' EleIn {4, 5} marks the elements with IDs 4 and 5 as installed in this stage.
    ''' </summary>
    Private Sub WriteEle()
        If Data.EleIn Is Nothing And Data.EleOut Is Nothing Then Return
        Dim Ds As New DataElement(Size)
        Ds.Input()
        For I = 0 To Ds.EleNum - 1
            If Not Data.EleIn Is Nothing Then
                For J = 0 To UBound(Data.EleIn)
                    If Data.EleIn(J) = Ds.Eles(I).ID Then
                        Ds.Eles(I).StartStage = (StageID)
                        Exit For
                    End If
                Next
            End If
            If Not Data.EleOut Is Nothing Then
                For J = 0 To UBound(Data.EleOut)
                    If Data.EleOut(J) = Ds.Eles(I).ID Then
                        Ds.Eles(I).EndStage = (StageID)
                        Exit For
                    End If
                Next
            End If
        Next
        Ds.Write()
    End Sub

    ''' <summary>
    ''' Does the same stamping for prestress tendon sites, read through BeamMain into a PreSite and
    ''' saved back. PressIn and PressOut hold one-based site numbers, so number 2 matches
    ''' DP.Site(1).
    ''' </summary>
    Private Sub WriteSupRByStage()
        If Data.PressIn Is Nothing And Data.PressOut Is Nothing Then Return
        Dim Bm As New BeamMain(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay)
        Dim DP As New PreSite
        Bm.SetData(DP)
        Bm.Input()
        For I = 0 To DP.Site.Count - 1
            If Not Data.PressIn Is Nothing Then
                For J = 0 To UBound(Data.PressIn)
                    If Data.PressIn(J) = I + 1 Then
                        DP.Site(I).StartStage = (StageID)
                        Exit For
                    End If
                Next
            End If
            If Not Data.PressOut Is Nothing Then
                For J = 0 To UBound(Data.PressOut)
                    If Data.PressOut(J) = I + 1 Then
                        DP.Site(I).EndStage = (StageID)
                        Exit For
                    End If
                Next
            End If
        Next
        DP.WriteData()

    End Sub
    ''' <summary>
    ''' Parses the four ID strings into the integer arrays used by WriteEle and WriteSupRByStage.
    ''' </summary>
    Private Sub WritePre()
        Data.EleIn = Maths.Array.ApartInteger(Data.sEleIn, True)
        Data.EleOut = Maths.Array.ApartInteger(Data.sEleOut, True)
        Data.PressIn = Maths.Array.ApartInteger(Data.sPressIn, True)
        Data.PressOut = Maths.Array.ApartInteger(Data.sPressOut, True)
    End Sub
    Dim DataSupport As DataSupport
    ''' <summary>
    ''' Needs Data already loaded by Input. Reads the stage loads, parses the ID lists, and picks
    ''' this stage's new and removed elements out of ELE.Eles.
    ''' </summary>
    Public Sub GetData(ByVal ELE As DataElement)
        InputData()
        SupportDatas = DataSupport.Datas
        Data.EleIn = Maths.Array.ApartInteger(Data.sEleIn, True)
        Data.EleOut = Maths.Array.ApartInteger(Data.sEleOut, True)
        Data.PressIn = Maths.Array.ApartInteger(Data.sPressIn, True)
        Data.PressOut = Maths.Array.ApartInteger(Data.sPressOut, True)
        StageSupR = SupportR.GetSupportR(SupportDatas)
        NewEles = DataElement.GetElements(Data.EleIn, ELE.Eles, (StageID))
        OutEles = DataElement.GetElements(Data.EleOut, ELE.Eles, (StageID))
        If Not NewEles Is Nothing Then
            For I = 0 To NewEles.Count - 1
                ' Install time is StageTime as it stands at this call minus the stage duration.
                ' With StageTime 45 and Days 15 it is 30.
                NewEles(I).InstalTime = StageTime - Data.Days
            Next
        End If
        T1 = New ForceT1(Size, (StageID))
        T1.Input()
        ' Load sets with no entries are set to Nothing, so later code can test for Nothing instead
        ' of counting entries.
        If NodeForce.ForceI Is Nothing OrElse NodeForce.ForceI.Length = 0 Then NodeForce = Nothing
        If EleForce.ForceI Is Nothing OrElse EleForce.ForceI.Length = 0 Then EleForce = Nothing
        If EleQ.ForceI Is Nothing OrElse EleQ.ForceI.Length = 0 Then EleQ = Nothing
        If BeamQ.Forces Is Nothing OrElse BeamQ.Forces.Count = 0 Then BeamQ = Nothing
        ' The temperature load is dropped when both its maximum and its minimum lie within 0.01 of
        ' zero.
        If Math.Abs(T1.MaxT) <= 0.01 And Math.Abs(T1.MinT) < 0.01 Then T1 = Nothing
        If SupportDis.ForceI Is Nothing OrElse SupportDis.ForceI.Length = 0 Then SupportDis = Nothing
    End Sub
    ''' <summary>
    ''' Builds the active element and binding lists from the previous stage. A LastStage of Nothing
    ''' means the first stage, which starts from empty previous lists.
    ''' </summary>
    Public Sub GetDatas(ByVal LastStage As DataStage, ByVal ELE As DataElement, ByVal Binds As List(Of PreBind))
        GetData(ELE)
        If Not ELE Is Nothing Then
            Dim LastEles As List(Of Element2D) = Nothing
            Dim LastBinds As List(Of PreBind) = Nothing
            If Not LastStage Is Nothing Then
                LastEles = LastStage.StageEles
                LastBinds = LastStage.StageBinds
            End If
            StageEles = DataElement.GetStageElements(LastEles, NewEles, OutEles, (StageID))
            StageBeamEles = DataElement.GetBeamElement(StageEles)
            NewBinds = PreBind.GetPreBinds(Data.PressIn, Binds, (StageID))
            OutBinds = PreBind.GetPreBinds(Data.PressOut, Binds, (StageID))
            StageBinds = PreBind.GetStageBinds(LastBinds, NewBinds, OutBinds)

        End If
    End Sub
    ''' <summary>
    ''' Builds all stages in order, because each stage needs the previous one's StageEles and
    ''' StageBinds. Stage IDs are one-based, and StageTime is cumulative: durations 15, 20 and 10
    ''' give times 15, 35 and 45.
    ''' </summary>
    Public Shared Function GetStages(ByVal Size As BeamSize, ByVal EleData As DataElement, ByVal Binds As List(Of PreBind)) As DataStage()
        Dim ConStageCount As Integer
        Dim DataMain As New DataMain(Size)
        DataMain.Input()
        Dim Stages(DataMain.StageCount - 1) As DataStage
        ConStageCount = DataMain.StageCount

        Dim LastStage As DataStage = Nothing
        For J = 0 To DataMain.StageCount - 1
            Stages(J) = New DataStage(Size, J + 1)
            Stages(J).StageID = J + 1
            Stages(J).Input()


            If J > 0 Then LastStage = Stages(J - 1) Else LastStage = Nothing
            If J > 0 Then
                Stages(J).StageTime = Stages(J - 1).StageTime + Stages(J).Data.Days
            Else
                Stages(J).StageTime = Stages(J).Data.Days
            End If
            Stages(J).GetDatas(LastStage, EleData, Binds)
            ' Every stage refers to the same Binds list object.
            Stages(J).Binds = Binds

        Next
        Return Stages
    End Function
End Class

''' <summary>
''' Plain record of one support, filled elsewhere. GetData takes these from DataSupport and turns
''' them into SupportR values through SupportR.GetSupportR.
''' </summary>
Public Class SupportData

    Public Enabled As Boolean
    Public NodeID As Integer
    Public MetrixID As String
    Public Ki() As String

    Public Type() As String
    Public K(,) As Double
    Public Dis() As Double
    Public Force() As Double
    Public MaxForce() As Double
    Public MinForce() As Double
    Public Displace() As Double
    Public DirSTR As String
    Public INF() As Fx
    Public Pt() As Double
End Class
