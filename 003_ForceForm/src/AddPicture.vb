Imports System.IO
Imports DataIO.Method
Imports Resources2

''' <summary>
''' Draws one beam's report pictures and writes them as files into a single folder. The
''' constructor and the loaded result data are shared by every drawing method. SavePicture is
''' the only public entry point that draws anything.
''' </summary>
Public Class AddPicture

    ''' <summary>
    ''' The system data is loaded once, here. Every VSDrawing.Main created later is built from
    ''' SysMain, so GetData must run before any picture is saved.
    ''' </summary>
    Public Sub New(ByVal Size As DataIO.BeamSize, ByVal Msg As FormSet.ShowMsg)
        Me.Size = Size
        MsgBox = Msg
        SysMain = New SystemData.Datas(Size.UserID)
        SysMain.GetData()
    End Sub

    ''' <summary>
    ''' Beam identity: UserID, BeamDir, BeamID and RailWay. These build every path, and RailWay
    ''' picks the group readers in SaveGroup.
    ''' </summary>
    Public Size As DataIO.BeamSize

    ''' <summary>
    ''' Progress sink. Every call in this class passes False as the second argument to AddMsg.
    ''' </summary>
    Private MsgBox As FormSet.ShowMsg

    Private SysMain As SystemData.Datas

    ''' <summary>
    ''' Supplies SizeData.SumL, which scales every picture's width, and vSection, which gives
    ''' the beam height used for the layout. It is created in InputStages.
    ''' </summary>
    Private Method As BeamData.Datas

    ''' <summary>
    ''' ForceMain gives StageCount and GroupCount, which drive the stage and group loops.
    ''' EleData holds the elements that every graph draws.
    ''' </summary>
    Private ForceMain As ElementForce.DataMain
    Private EleData As ElementForce.DataElement

    ''' <summary>
    ''' Stage list built from EleData. Stage number n is read from Stages(n - 1), and the last
    ''' entry is the final layout.
    ''' </summary>
    Private Stages() As ElementForce.DataStage

    ''' <summary>
    ''' Loads all result data the drawing methods read. When the flag is off it returns before
    ''' loading anything, so the fields keep whatever they already held.
    ''' </summary>
    Private Sub InputStages()
        If StringTable.GetFlag(176) = False Then
            Return
        End If
        ' The picture folder is created here before any data is read. SavePicture lists and
        ' deletes files in that folder right after this call.
        If Directory.Exists(PicPath) = False Then
            My.Computer.FileSystem.CreateDirectory(PicPath)
        End If
        MsgBox.AddMsg(StringTable.GetString(11502), False)
        ForceMain = New ElementForce.DataMain(Size)
        ForceMain.Input()
        Method = New BeamData.Datas(Size)
        EleData = New ElementForce.DataElement(Size)
        ' The order matters: Input fills the elements, then GetElementStartSection runs on
        ' them, and only then are stages derived from the prepared element data.
        EleData.Input()
        EleData.GetElementStartSection()
        MsgBox.AddMsg(StringTable.GetString(11522), False)
        Stages = ElementForce.AutoStage.GetStages(EleData, Nothing)
    End Sub

    ''' <summary>
    ''' Report folder of the beam plus a fixed sub-path. Every picture property below starts
    ''' with this value, so all pictures land in one folder.
    ''' </summary>
    Public ReadOnly Property PicPath() As String
        Get
            Return DataIO.BeamMain.GetForceBookPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & StringTable.GetString(11546)
        End Get
    End Property

    Public ReadOnly Property ElementPicFile() As String
        Get
            Return PicPath & StringTable.GetString(11566)
        End Get
    End Property

    Public ReadOnly Property StagesPicFile() As String
        Get
            Return PicPath & StringTable.GetString(11592)
        End Get
    End Property

    ''' <summary>
    ''' Because this property is Default, indexing an AddPicture object by a stage number
    ''' returns the stage force picture path.
    ''' </summary>
    Default Public ReadOnly Property StageForcePicFile(ByVal StageID As Integer) As String
        Get
            Return PicPath & StringTable.GetString(11616) & StageID & StringTable.GetString(11626)
        End Get
    End Property

    Public ReadOnly Property StageDisPicFile(ByVal StageID As Integer) As String
        Get
            Return PicPath & StringTable.GetString(11644) & StageID & StringTable.GetString(11654)
        End Get
    End Property

    Public ReadOnly Property StageStressPicFile(ByVal StageID As Integer) As String
        Get
            Return PicPath & StringTable.GetString(11672) & StageID & StringTable.GetString(11682)
        End Get
    End Property

    ''' <summary>
    ''' Type is a load-case file name found in SaveStages. That name goes straight into the
    ''' picture's file name.
    ''' </summary>
    Public ReadOnly Property UsagForcePicFile(ByVal Type As String) As String
        Get
            Return PicPath & StringTable.GetString(11700) & Type & StringTable.GetString(11706)
        End Get
    End Property

    Public ReadOnly Property UsagDisPicFile(ByVal Type As String) As String
        Get
            Return PicPath & StringTable.GetString(11724) & Type & StringTable.GetString(11738)
        End Get
    End Property

    ''' <summary>
    ''' Two pieces are joined into the name: the live-load file name and one of the six
    ''' force-type strings, giving one file per pair.
    ''' </summary>
    Public ReadOnly Property UsagLiveForcePicFile(ByVal LiveLoadType As String, ByVal ForceType As String) As String
        Get
            Return PicPath & StringTable.GetString(11756) & LiveLoadType & StringTable.GetString(11770) & ForceType & StringTable.GetString(11776)
        End Get
    End Property

    Public ReadOnly Property UsagLiveDisPicFile(ByVal LiveLoadType As String) As String
        Get
            Return PicPath & StringTable.GetString(11794) & LiveLoadType & StringTable.GetString(11808)
        End Get
    End Property

    ''' <summary>
    ''' Shared by the strength, query and stress pictures of a group. Each call passes a
    ''' different fixed Stength string, so a group gets three distinct files.
    ''' </summary>
    Public ReadOnly Property StengthPicFile(ByVal GroupID As Integer, ByVal Stength As String) As String
        Get
            Return PicPath & StringTable.GetString(11826) & GroupID & StringTable.GetString(11844) & Stength & StringTable.GetString(11850)
        End Get
    End Property

    Public ReadOnly Property UsagSumDisPicFile(ByVal GroupID As Integer) As String
        Get
            Return PicPath & StringTable.GetString(11864) & GroupID & StringTable.GetString(11882)
        End Get
    End Property

    ''' <summary>
    ''' Sequence: load the data, clear the old pictures, measure the layout, then draw the
    ''' element and stage pictures, the load-case pictures and the group pictures. It ends with
    ''' a final progress message.
    ''' </summary>
    Public Sub SavePicture()
        If StringTable.GetFlag(180) Then
            Return
        End If
        InputStages()
        ' Removes earlier pictures matching the pattern, so files are not mixed across runs.
        ' An exception on a single file is swallowed and the loop continues.
        Dim Files() As String = Directory.GetFiles(PicPath, StringTable.GetString(11900)), i As Integer
        If Not Files Is Nothing Then
            For i = 0 To UBound(Files)
                Try
                    If File.Exists(Files(i)) Then
                        File.Delete(Files(i))
                    End If
                Catch ex As Exception

                End Try
            Next
        End If
        Dim Min() As Double = Nothing, Max() As Double = Nothing
        ' Min and Max receive the bounding box of all elements, with index 0 as x and index 1
        ' as y.
        ElementForce.DataElement.GetBoundBox(EleData.Eles, Min, Max)
        ' L2 is the horizontal middle of the box. For example, Min(0) = 0 and Max(0) = 40 give
        ' L2 = 20, and this value is passed to every drawer.
        Dim L2 As Double = (Min(0) + Max(0)) / 2, Yt As Double = Max(1), Yb As Double = Min(1), H As Double
        H = Method.vSection.GetMaxBeamHeight(0, Method.SizeData.SumL)
        ' The drawing height is the larger of the box height and the maximum section height
        ' over the full length. A box height of 1.8 against a beam height of 2.2 gives 2.2.
        H = Math.Max(Yt - Yb, H)
        SaveElement(L2, H)
        SaveStages(L2)
        ' Groups are numbered from 1, so loop index i draws group i + 1.
        If ForceMain.GroupCount > 0 Then
            For i = 0 To ForceMain.GroupCount - 1
                SaveGroup(L2, i + 1)
            Next
        End If
        MsgBox.AddMsg(StringTable.GetString(11914), False)
    End Sub

    ''' <summary>
    ''' The Yt parameter receives H from SavePicture. The method draws the final layout, all
    ''' stages, and then the force, displacement and stress pictures of each stage.
    ''' </summary>
    Private Sub SaveElement(ByVal L2 As Double, ByVal Yt As Double)
        If StringTable.GetFlag(184) Then
            Return
        End If
        MsgBox.AddMsg(StringTable.GetString(11936), False)
        Dim List As Entity.List, Draw As ForceIO.DwgStage
        List = New Entity.List
        Draw = New ForceIO.DwgStage(List)
        Draw.OriginX = 1
        Draw.OriginY = -2
        ' Only the last entry of Stages is drawn here, so Stages must hold at least one entry.
        Draw.DrawingLastStage(EleData, Stages(UBound(Stages)), L2)
        Dim Pic As New VSDrawing.Main(SysMain, 3, 6)
        Pic.ScaleK = 50
        ' The width is 50 pixels per unit of length plus a margin, in step with ScaleK = 50.
        ' SumL = 32 gives 1700.
        Pic.PicWideth = Method.SizeData.SumL * 50 + 100
        Pic.PicHeight = Yt * 50 + 200
        Pic.SavePictureFile(ElementPicFile, List)
        Draw = Nothing
        List = Nothing
        Pic = Nothing
        MsgBox.AddMsg(StringTable.GetString(11968), False)
        List = New Entity.List
        Draw = New ForceIO.DwgStage(List)
        Draw.AddGraph = True
        Draw.OriginX = 1
        Draw.OriginY = -7.5
        Draw.DrawingStages(EleData, Stages, L2, Yt)
        Pic = New VSDrawing.Main(SysMain, 3, 6)
        Pic.ScaleK = 50
        Pic.PicWideth = Method.SizeData.SumL * 50 + 100
        ' Each stage takes Yt + 7.5 units, which matches the Y0 offset of -7.5. Three stages
        ' with Yt = 2 give 3 × 9.5 × 50 + 200 = 1625.
        Pic.PicHeight = (UBound(Stages) + 1) * (Yt + 7.5) * 50 + 200
        Pic.SavePictureFile(StagesPicFile, List)
        Draw = Nothing
        List = Nothing
        Pic = Nothing
        ' The same sub-path is given to both the force and the displacement readers of each
        ' stage.
        Dim TPath As String = StringTable.GetString(11998)
        Dim Files As List(Of String)()
        Dim i As Integer
        Dim ForceDir As List(Of ElementForce.Force)
        Dim Stage As Integer
        Dim LEles As List(Of ElementForce.Element2D)
        Dim Input As ForceIO.StageIO
        Dim StressInput As ForceIO.StagePC_StressIO
        Dim DwF As ForceIO.DwgForce

        ' For each stage, up to three pictures are drawn: forces, displacements and prestress
        ' stresses. Each one is skipped when its reader returns Nothing.
        For i = 0 To ForceMain.StageCount - 1
            Stage = i + 1
            ' Stage i + 1 takes its element subset from Stages(i), so Stages must have at
            ' least StageCount entries. Only these elements are drawn for the stage.
            LEles = Stages(i).StageEles
            Input = New ForceIO.StageIO(Size, Stage)
            MsgBox.AddMsg(StringTable.GetString(12016) & Stage & StringTable.GetString(12030), False)
            Files = Input.InputForce(TPath)
            If Not Files Is Nothing Then
                ' Raw result file lines are turned into element forces matched against
                ' EleData.
                ForceDir = ForceIO.StageIO.GetStageEleForce(EleData, Files)
                List = New Entity.List
                DwF = New ForceIO.DwgForce(EleData, LEles, List)
                ' Every graph in this class starts at origin (1, -13) and is centred on L2, so
                ' pictures of one kind line up.
                DwF.GetGraph(StringTable.GetString(12048) & Stage, StringTable.GetString(12056), ForceDir, 1, -13, L2)
                Pic = New VSDrawing.Main(SysMain, 3, 6)
                Pic.ScaleK = 50
                ' This width has a 200 margin, while the other pictures use 100. SumL = 32
                ' gives 1800.
                Pic.PicWideth = Method.SizeData.SumL * 50 + 200
                ' Force and displacement graphs use a fixed height of 3200 pixels, whatever
                ' the number of elements. Stress graphs use 2100.
                Pic.PicHeight = 3200
                Pic.SavePictureFile(StageForcePicFile(Stage), List)
                ForceDir = Nothing
                List = Nothing
                DwF = Nothing
                Pic = Nothing
            End If
            Files = Nothing
            MsgBox.AddMsg(StringTable.GetString(12064) & Stage & StringTable.GetString(12078), False)
            Files = Input.InputDisplacement(TPath)
            If Not Files Is Nothing Then
                Dim Dis As List(Of ElementForce.NodeDis) = ForceIO.StageIO.GetNodeDis(Files)
                List = New Entity.List
                Dim DwD As New ForceIO.DisplacementDrawer(EleData, LEles, List)
                DwD.GetGraph(StringTable.GetString(12096) & Stage, StringTable.GetString(12104), Dis, 1, -13, L2)
                Pic = New VSDrawing.Main(SysMain, 3, 6)
                Pic.ScaleK = 50
                Pic.PicWideth = Method.SizeData.SumL * 50 + 100
                Pic.PicHeight = 3200
                Pic.SavePictureFile(StageDisPicFile(Stage), List)
                List = Nothing
                DwD = Nothing
                Pic = Nothing
            End If
            MsgBox.AddMsg(StringTable.GetString(12112) & Stage & StringTable.GetString(12126), False)
            ' Stresses come from a separate reader made for each stage, not from the StageIO
            ' used for forces and displacements.
            StressInput = New ForceIO.StagePC_StressIO(Size, Stage)
            Files = StressInput.Input()
            If Not Files Is Nothing Then
                Dim Stress As List(Of ElementForce.Force) = ForceIO.StagePC_StressIO.GetEleStress(EleData, Files)
                List = New Entity.List
                Dim Draw2 As New ForceIO.DwgStagePcStress(EleData, LEles, List)
                Draw2.GetGraph(StringTable.GetString(12144) & Stage, StringTable.GetString(12152), Stress, 1, -13, L2)
                Pic = New VSDrawing.Main(SysMain, 3, 6)
                Pic.ScaleK = 50
                Pic.PicWideth = Method.SizeData.SumL * 50 + 100
                Pic.PicHeight = 2100
                Pic.SavePictureFile(StageStressPicFile(Stage), List)
                List = Nothing
                Draw2 = Nothing
                Pic = Nothing
            End If
            Input = Nothing
            Files = Nothing
        Next
    End Sub

    ''' <summary>
    ''' Runs only when its flag is set. It scans the force book folder with four file patterns:
    ''' dead-load forces, dead-load displacements, live-load forces and live-load displacements.
    ''' </summary>
    Private Sub SaveStages(ByVal L2 As Double)
        If StringTable.GetFlag(188) Then
            MsgBox.AddMsg(StringTable.GetString(12160), False)
            Dim Files As List(Of String)()
            Dim UsageDead As New ForceIO.UsageDeadIO(Size)
            Dim ForceStr As String = DataIO.BeamMain.GetForceBookPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & StringTable.GetString(12184)
            ' The file name found here serves three purposes: it is the input to the reader,
            ' the graph title and part of the picture's file name. When the lookup returns
            ' Nothing, the loop is skipped.
            Dim tFiles() As String = GetFiles(ForceStr, StringTable.GetString(12196)), i As Integer
            Dim ForceDir As List(Of ElementForce.Force)
            Dim List As Entity.List
            Dim Pic As VSDrawing.Main
            Dim DwD As ForceIO.DwgForce
            If Not tFiles Is Nothing Then
                For i = 0 To UBound(tFiles)
                    MsgBox.AddMsg(StringTable.GetString(12216) & tFiles(i) & StringTable.GetString(12240), False)
                    Files = UsageDead.InputForce(tFiles(i))
                    If Not Files Is Nothing Then
                        ForceDir = ForceIO.StageIO.GetStageEleForce(EleData, Files)
                        List = New Entity.List
                        ' Load-case graphs pass EleData.Eles, the whole element set, instead
                        ' of one stage's subset.
                        DwD = New ForceIO.DwgForce(EleData, EleData.Eles, List)
                        DwD.GetGraph(StringTable.GetString(12250), tFiles(i), ForceDir, 1, -13, L2)
                        Pic = New VSDrawing.Main(SysMain, 3, 6)
                        Pic.ScaleK = 50
                        Pic.PicWideth = Method.SizeData.SumL * 50 + 100
                        Pic.PicHeight = 3200
                        Pic.SavePictureFile(UsagForcePicFile(tFiles(i)), List)
                        List = Nothing
                        DwD = Nothing
                        Pic = Nothing
                    End If
                    ForceDir = Nothing
                    Files = Nothing
                    List = Nothing
                    DwD = Nothing
                Next
            End If
            tFiles = GetFiles(ForceStr, StringTable.GetString(12262))
            If Not tFiles Is Nothing Then
                For i = 0 To UBound(tFiles)
                    MsgBox.AddMsg(StringTable.GetString(12282) & tFiles(i) & StringTable.GetString(12306), False)
                    Files = UsageDead.InputDisplacement(tFiles(i))
                    If Not Files Is Nothing Then
                        Dim Dis As List(Of ElementForce.NodeDis) = ForceIO.StageIO.GetNodeDis(Files)
                        List = New Entity.List
                        Dim DwD2 As New ForceIO.DisplacementDrawer(EleData, EleData.Eles, List)
                        ' Unlike the force graph above, the title and subtitle here are fixed
                        ' strings, not the file name.
                        DwD2.GetGraph(StringTable.GetString(12316), StringTable.GetString(12328), Dis, 1, -13, L2)
                        Pic = New VSDrawing.Main(SysMain, 3, 6)
                        Pic.ScaleK = 50
                        Pic.PicWideth = Method.SizeData.SumL * 50 + 100
                        Pic.PicHeight = 3200
                        Pic.SavePictureFile(UsagDisPicFile(tFiles(i)), List)
                        DwD2 = Nothing
                        Pic = Nothing
                    End If
                    Files = Nothing
                    List = Nothing
                    DwD = Nothing
                Next
            End If
            tFiles = GetFiles(ForceStr, StringTable.GetString(12336))
            Dim UsageLive As New ForceIO.UsageLiveIO(Size)
            ' Six force-type names, one per list that GetEleForce returns. Forces(k) is drawn
            ' under ForceType(k), so the reader must return at least six lists.
            Dim ForceType() As String = {StringTable.GetString(12360), StringTable.GetString(12376), StringTable.GetString(12392), StringTable.GetString(12408), StringTable.GetString(12424), StringTable.GetString(12440)}
            Dim k As Integer
            If Not tFiles Is Nothing Then
                For i = 0 To UBound(tFiles)
                    Dim Forces() As List(Of ElementForce.Force) = UsageLive.GetEleForce(EleData, tFiles(i))
                    If Not Forces Is Nothing Then
                        ' One file holds six force lists, so each live-load file yields six
                        ' pictures, one per force type.
                        For k = 0 To 5
                            MsgBox.AddMsg(StringTable.GetString(12456) & tFiles(i) & ForceType(k) & StringTable.GetString(12480), False)
                            List = New Entity.List
                            DwD = New ForceIO.DwgForce(EleData, EleData.Eles, List)
                            DwD.GetGraph(tFiles(i), ForceType(k), Forces(k), 1, -13, L2)
                            Pic = New VSDrawing.Main(SysMain, 3, 6)
                            Pic.ScaleK = 50
                            Pic.PicWideth = Method.SizeData.SumL * 50 + 100
                            Pic.PicHeight = 3200
                            Pic.SavePictureFile(UsagLiveForcePicFile(tFiles(i), ForceType(k)), List)
                            DwD = Nothing
                            Pic = Nothing
                        Next
                    End If
                    Forces = Nothing
                    List = Nothing
                Next
            End If
            tFiles = GetFiles(ForceStr, StringTable.GetString(12490))
            If Not tFiles Is Nothing Then
                For i = 0 To UBound(tFiles)
                    MsgBox.AddMsg(StringTable.GetString(12514) & tFiles(i) & StringTable.GetString(12530), False)
                    List = New Entity.List
                    Dim UsageDisLive As New ForceIO.UsageLiveIO(Size)
                    ' GetDis returns an array of displacement lists. GraphSumDis draws them
                    ' together in one picture, not one picture per list.
                    Dim Forces() As List(Of ElementForce.NodeDis) = UsageDisLive.GetDis(tFiles(i))
                    If Not Forces Is Nothing Then
                        Dim DwD2 As New ForceIO.DisplacementDrawer(EleData, EleData.Eles, List)
                        DwD2.GraphSumDis(tFiles(i), Forces, 1, -13, L2)
                        Pic = New VSDrawing.Main(SysMain, 3, 6)
                        Pic.ScaleK = 50
                        Pic.PicWideth = Method.SizeData.SumL * 50 + 100
                        ' Combined displacement pictures are 6140 pixels tall, taller than the
                        ' 3200 of the single graphs, to fit several curves.
                        Pic.PicHeight = 6140
                        Pic.SavePictureFile(UsagLiveDisPicFile(tFiles(i)), List)
                        DwD2 = Nothing
                        Pic = Nothing
                    End If
                    UsageDisLive = Nothing
                    Forces = Nothing
                    List = Nothing
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws four pictures for a group: strength, query-based strength, a stack of stresses and
    ''' combined displacements. Each is skipped when its reader returns Nothing.
    ''' </summary>
    Private Sub SaveGroup(ByVal L2 As Double, ByVal GroupID As Integer)
        If StringTable.GetFlag(192) Then
            Return
        End If
        MsgBox.AddMsg(StringTable.GetString(12542) & GroupID & StringTable.GetString(12566), False)
        Dim List As Entity.List
        Dim Pic As VSDrawing.Main
        Dim SumForce As List(Of ElementForce.Force)
        Dim DwS As ForceIO.DwgStengthM
        ' RailWay chooses the reader family, Rw when True and Hw when False. Both return the
        ' same List(Of Force), so the drawing after it is shared.
        If Not Size.RailWay Then
            Dim HwM As New ForceIO.HW_mIO(Size, GroupID)
            SumForce = HwM.GetEleSumForce(EleData)
            HwM = Nothing
        Else
            Dim RwM As New ForceIO.RwBeamIO(Size, GroupID)
            SumForce = RwM.GetEleSumForce(EleData)
            RwM = Nothing
        End If
        If Not SumForce Is Nothing Then
            List = New Entity.List
            DwS = New ForceIO.DwgStengthM(EleData, EleData.Eles, List)
            ' This call and the query call below differ only in their title string and third
            ' argument, 2 here and 1 there.
            DwS.GetGraphSum(StringTable.GetString(12594), SumForce, 2, 1, -13, L2)
            Pic = New VSDrawing.Main(SysMain, 3, 6)
            Pic.ScaleK = 50
            Pic.PicWideth = Method.SizeData.SumL * 50 + 100
            Pic.PicHeight = 2200
            Pic.SavePictureFile(StengthPicFile(GroupID, StringTable.GetString(12606)), List)
            DwS = Nothing
            Pic = Nothing
        End If
        SumForce = Nothing
        List = Nothing
        MsgBox.AddMsg(StringTable.GetString(12624) & GroupID & StringTable.GetString(12648), False)
        If Not Size.RailWay Then
            Dim HwQ As New ForceIO.HwQueryIO(Size, GroupID)
            SumForce = HwQ.GetEleSumForce(EleData)
        Else
            Dim RwQ As New ForceIO.RwQueryIO(Size, GroupID)
            SumForce = RwQ.GetEleSumForce(EleData)
        End If
        If Not SumForce Is Nothing Then
            List = New Entity.List
            DwS = New ForceIO.DwgStengthM(EleData, EleData.Eles, List)
            DwS.GetGraphSum(StringTable.GetString(12676), SumForce, 1, 1, -13, L2)
            Pic = New VSDrawing.Main(SysMain, 3, 6)
            Pic.ScaleK = 50
            Pic.PicWideth = Method.SizeData.SumL * 50 + 100
            Pic.PicHeight = 2200
            Pic.SavePictureFile(StengthPicFile(GroupID, StringTable.GetString(12688)), List)
            DwS = Nothing
            Pic = Nothing
        End If
        SumForce = Nothing
        List = Nothing
        MsgBox.AddMsg(StringTable.GetString(12706) & GroupID & StringTable.GetString(12730), False)
        List = New Entity.List
        ' One drawer and one list gather all the stress graphs, so they end up in a single
        ' picture.
        Dim DwG As New ForceIO.DwgStressGroup(EleData, EleData.Eles, List)
        ' Stress(i) is drawn under StressType(i), so the reader may return at most six lists.
        Dim StressType() As String = {StringTable.GetString(12754), StringTable.GetString(12774), StringTable.GetString(12794), StringTable.GetString(12812), StringTable.GetString(12830), StringTable.GetString(12844)}
        Dim StressInput As New ForceIO.UsageStressIO(Size, GroupID)
        Dim Stress() As List(Of ElementForce.Force) = StressInput.GetEleStress(EleData)
        Dim i As Integer
        Dim Y As Double
        If Not Stress Is Nothing Then
            For i = 0 To UBound(Stress)
                ' Each stress graph sits 20 units below the previous one. i = 0 gives Y = -18,
                ' and i = 5 gives -118.
                Y = -18 - i * 20
                DwG.GetGrapthStress(StressType(i), Stress(i), 1, Y, L2)
            Next
            Pic = New VSDrawing.Main(SysMain, 3, 6)
            Pic.ScaleK = 50
            Pic.PicWideth = Method.SizeData.SumL * 50 + 100
            ' The height grows by 1000 pixels per stress graph: six lists give 6 × 1000 + 100
            ' = 6100.
            Pic.PicHeight = (UBound(Stress) + 1) * 1000 + 100
            Pic.SavePictureFile(StengthPicFile(GroupID, StringTable.GetString(12858)), List)
            DwG = Nothing
            Pic = Nothing
        End If
        List = Nothing
        StressInput = Nothing
        Stress = Nothing
        MsgBox.AddMsg(StringTable.GetString(12872) & GroupID & StringTable.GetString(12896), False)
        List = New Entity.List
        Dim SaveSumD As New ForceIO.Displace_IO(Size, GroupID)
        ' Group displacements are read by a fixed name and drawn together like the live-load
        ' displacement sets, using the same 6140-pixel height.
        Dim Dis As List(Of ElementForce.NodeDis)() = SaveSumD.GetDis(StringTable.GetString(12918))
        Dim DwD2 As ForceIO.DisplacementDrawer
        If Not Dis Is Nothing Then
            DwD2 = New ForceIO.DisplacementDrawer(EleData, EleData.Eles, List)
            DwD2.GraphSumDis(StringTable.GetString(12932), Dis, 1, -13, L2)
            Pic = New VSDrawing.Main(SysMain, 3, 6)
            Pic.ScaleK = 50
            Pic.PicWideth = Method.SizeData.SumL * 50 + 100
            Pic.PicHeight = 6140
            Pic.SavePictureFile(UsagSumDisPicFile(GroupID), List)
            DwD2 = Nothing
            Pic = Nothing
        End If
        SaveSumD = Nothing
        Dis = Nothing
        List = Nothing
    End Sub

End Class
