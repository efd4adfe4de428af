' GirderDrawing.vb: the server's part of the girder structure drawing (构造图) in the
' server stand-in. It draws the beam that the client uploaded with the program's own drawing classes: the
' elevation (017 vSection.GetOutline/GetCenterLine, 023 DimOutSection), the top and bottom slab plans
' (017 PlaneSide, DrawingRangeP, PlaneExchange; 028 PlaneTop/PlaneLow, DrawingTop/DrawingLow) and the cross
' sections (001 BeamSectionBar.Main.DoDrawing at 017 BeamDwgSet.GetSecX), all in one Entity.List written by
' 009 CadDxf.AddDxf. The DXF is offered as "<reply>.Temp", a Http.DataDeCompress archive holding it.
' Progress lines (the classes' ShowMsg) answer Get_Timer_Text; message boxes the classes open are closed and
' their text joins the progress. Runs on a thread of its own with WinForms, so the stand-in needs a display.

Module GirderDrawing
    ReadOnly Progress As New Concurrent.ConcurrentDictionary(Of String, String)

    Function ProgressText(MsgFile As String) As String
        Dim t As String = ""
        Progress.TryGetValue(If(MsgFile, ""), t)
        Return t
    End Function

    Sub RemoveProgress(MsgFile As String)
        Progress.TryRemove(If(MsgFile, ""), Nothing)
    End Sub

    ' Draw_Reinforced_Concrete_Beam_Cross_Section: keyname, PostString = [{BeamDir, BeamID, serverid, MsgFile, RailWay}].
    ' Answers the path "<keyname>\drawing\<file>.dxf", or "No_UserOperation" when nothing could be drawn.
    Function Draw(Root As String, Key As String, PostString As String) As String
        Dim Job = New JavaScriptSerializer().Deserialize(Of List(Of Dictionary(Of String, Object)))(PostString)(0)
        Dim Reply As String = "No_UserOperation"
        Dim T As New Threading.Thread(Sub()
                                          Try
                                              Reply = Run(Path.Combine(Root, Key), Key, CStr(Job("BeamDir")), CStr(Job("BeamID")), CBool(Job("RailWay")), CStr(Job("MsgFile")), Path.Combine(Root, "_system", "270"))
                                          Catch ex As Exception
                                              ' No display for the classes' message box, for one.
                                              Console.WriteLine(ex.ToString())
                                          End Try
                                      End Sub)
        T.SetApartmentState(Threading.ApartmentState.STA)
        T.Start()
        T.Join()
        Return Reply
    End Function

    Function Run(User As String, Key As String, BeamDir As String, BeamID As String, RailWay As Boolean, MsgFile As String, SystemPackage As String) As String
        ' The user's tree gets the start-up package as the client's first start does (DataPath(UserID) = UserID\System\).
        If Not Directory.Exists(Path.Combine(User, "System")) Then FileIO.FileSystem.CopyDirectory(SystemPackage, Path.Combine(User, "System"))
        Dim Msg As New FormSet.ShowMsg(New Panel, True)
        AddHandler Msg.RichTextBoxA.TextChanged, Sub() Progress(MsgFile) = Msg.RichTextBoxA.Text
        Dim Closer As New Timer With {.Interval = 300, .Enabled = True}
        AddHandler Closer.Tick, Sub()
                                    For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
                                        Msg.AddMsg(CStr(If(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)?.GetValue(f), f.Text)))
                                        f.Close()
                                    Next
                                End Sub
        Try
            Msg.AddMsg(BeamDir & "," & BeamID)
            Dim Beam As New BeamData.Datas(User, BeamDir, BeamID, RailWay)
            Dim MySys As SystemData.Datas = Beam.MySys
            Dim Size As DataIO.BeamSize = Beam.SizeData
            Dim Dwg As New BeamData.BeamDwgSet(Size)
            Dwg.InputBeamDWG()
            Dim Names() As String = Nothing, Xi() As Double = Nothing, Xj() As Double = Nothing
            Dwg.GetDrawingRange(Beam, Names, Xi, Xj)
            Dim List As New Entity.List
            Dim Low As Double = 0

            ' Elevation at the origin, at the vertical scale.
            MySys.ScaleK = MySys.GetScaleFactor(Dwg.VerticalScaleK)
            MySys.BasePt = {0.0, 0.0, 0.0}
            Dim V As New BeamData.DrawingRangeV With {.Beam = Beam, .SystemInfo = MySys, .DwgVRange = Dwg.DwgVRange, .StartX = Xi(0), .EndX = Xj(0)}
            V.GetRangeTrimLine()
            DrawView(Msg, "立面", Sub()
                                Beam.vSection.GetOutline(MySys, List, "立面")
                                Beam.vSection.GetCenterLine(V.StartX, V.EndX, MySys.DimSpace, MySys, List)
                                Dim D As New BeamVertical.DimOutSection(Beam, V, List)
                                D.DimTop()
                                D.DimSupport()
                                D.DimOutBeamHeight()
                            End Sub)
            Low = -(Size.MaxBeamH * MySys.ScaleK + 20 * MySys.DimSpace)

            ' The plans and the sections stand on the beam's plan outline.
            Dim Edge As BeamData.PlaneSide = Nothing
            DrawView(Msg, "平面", Sub() Edge = New BeamData.PlaneSide(Beam, Msg))
            If Edge Is Nothing OrElse Edge.FatalError Then GoTo Output

            ' Top and bottom slab plans below it, at the plane scale, turned so that the beam runs along X.
            MySys.ScaleK = MySys.GetScaleFactor(Dwg.PlaneScaleK)
            Dim Frame As New BeamData.PlaneExchange(Edge.LeftSide.SideEdge0, Edge.RightSide.SideEdge0,
                New Entity.Line With {.Pt1 = Edge.CenterLine.Pts(0).Pt, .Pt2 = Edge.CenterLine.Pts(Edge.CenterLine.PtNum - 1).Pt})
            Dim Top As New BeamPlane.PlaneTop(Edge, Msg)
            For Each Plane In {Top, New BeamPlane.PlaneLow(Edge, Msg, Top)}
                MySys.BasePt = {0.0, Low - Frame.TopPlaneBoundheight * MySys.ScaleK, 0.0}
                DrawView(Msg, Plane.PlaneLayer, Sub()
                                                Plane.GetLines()
                                                Dim R As New BeamData.DrawingRangeP With {.Beam = Beam, .SystemInfo = MySys, .Edge = Edge, .Exchange = Frame,
                                                    .DwgVRange = Dwg.DwgVRange, .DwgPRange = Dwg.DwgPRange, .StartX = Xi(0), .EndX = Xj(0)}
                                                R.GetRangeTrimLine()
                                                Dim P As BeamPlane.DrawingTop = If(TypeOf Plane Is BeamPlane.PlaneLow, New BeamPlane.DrawingLow(Nothing, Nothing, Plane, R), New BeamPlane.DrawingTop(Nothing, Nothing, Plane, R))
                                                P.OutLineLayer = "轮廓" : P.InLineLayerA = "内边线" : P.InLineLayerB = "内边线" : P.PlaneLayer = Plane.PlaneLayer
                                                P.Drawing(List, True, False)
                                            End Sub)
                Low -= (Frame.TopPlaneBoundheight + Frame.LowPlaneBoundheight) * MySys.ScaleK + 20 * MySys.DimSpace
            Next

            ' Cross sections in rows below, at the section scale.
            MySys.ScaleK = MySys.GetScaleFactor(Dwg.SectionScaleK)
            Dwg.GetSecX(Size)
            DrawView(Msg, "截面", Sub()
                                Dim S As New BeamSectionBar.Main(Edge, Dwg.SecX, Dwg.SecIndex, Dwg.DwgSecRange) With {.StartX0 = 0, .StartY0 = Low,
                                    .RightLimited = Size.SumL * MySys.GetScaleFactor(Dwg.VerticalScaleK), .OutLineLayer = "轮廓", .InLineLayerA = "内边线"}
                                Dim Centers() As Entity.Point = Nothing
                                S.DoDrawing(Centers, 20 * MySys.DimSpace, List)
                            End Sub)

Output:
            Dim Name As String = BeamID & "_" & MsgFile & ".dxf", File1 As String = Path.Combine(User, "drawing", Name)
            Directory.CreateDirectory(Path.GetDirectoryName(File1))
            Dim Dxf As New CadDxf.AddDxf(MySys, {0.0, Low * 2, 0.0}, {Size.SumL * MySys.ScaleK, Size.MaxBeamH * MySys.ScaleK, 0.0})
            Dxf.AddList(List)
            Dxf.WriteFile(File1)
            ' The client unpacks "<reply>.Temp" into its drawing folder: an archive whose one part is the file.
            Dim Pack As String = Path.Combine(Path.GetTempPath(), "brm" & Guid.NewGuid.ToString("N"))
            Directory.CreateDirectory(Pack)
            File.Copy(File1, Path.Combine(Pack, Name))
            Global.Http.DataDeCompress.PackageFolder(Pack, File1 & ".Temp", True)
            Directory.Delete(Pack, True)
            Msg.AddMsg(Name)
            Return Key & "\drawing\" & Name
        Catch ex As Exception
            Console.WriteLine(ex.ToString())
            Msg.AddMsg(ex.Message)
            Return "No_UserOperation"
        Finally
            Closer.Dispose()
        End Try
    End Function

    ' One view of the drawing; a view that fails is reported in the progress and the others are still drawn.
    Sub DrawView(Msg As FormSet.ShowMsg, Name As String, Work As Action)
        Msg.AddMsg(Name)
        Try
            Work()
        Catch ex As Exception
            Console.WriteLine(Name & ": " & ex.ToString())
            Msg.AddMsg(Name & ": " & ex.Message)
        End Try
    End Sub
End Module
