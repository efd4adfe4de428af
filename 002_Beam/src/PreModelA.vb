Imports System.IO
Imports DataIO
Imports Maths
Public Class PreModelA
#Region "成员"
    ''' <summary>
    ''' Web tendon input; Input fills it from the file, SaveWebPreShape reads it, and SavePreSameH
    ''' also reads its Zb0 and Zb1 lateral positions as reference offsets for the deck tendons.
    ''' </summary>
    Public DataWeb As WebPreSameH
    ''' <summary>
    ''' Top slab tendons; its read and write blocks sit between the web block and the bottom slab
    ''' block in the file, and that order must be kept.
    ''' </summary>
    Public DataTop As DeckPreSameH
    ''' <summary>
    ''' Bottom slab tendons; SplitWebOffsetShapes gives every split part the anchor and material
    ''' indexes of the shape it was split from.
    ''' </summary>
    Public DataLow As DeckPreSameH
    Public UserID As String
    Public FileID As String
    ''' <summary>
    ''' Set only by the three-argument constructor; FileName passes it to GetModelPath to choose the
    ''' model folder.
    ''' </summary>
    Private Railway As Boolean
#End Region
    Public Sub New()

    End Sub
    ''' <summary>
    ''' The parameterless constructor leaves UserID and FileID as Nothing and Railway False, so
    ''' FileName would then be built from those defaults.
    ''' </summary>
    Public Sub New(ByVal UserID As String, ByVal Railway As Boolean, ByVal FileID As String)
        Me.UserID = UserID
        Me.FileID = FileID
        Me.Railway = Railway
    End Sub
#Region "属性"
    ''' <summary>
    ''' Overridable, so a derived class can redirect Input and Write to another file.
    ''' </summary>
    Overridable ReadOnly Property FileName() As String
        Get
            ' For example, FileID "2" gives "<model path>\预结构\PreModel2.dat".
            Return BeamMain.GetModelPath(UserID, Railway) & "\预结构\PreModel" & FileID & ".dat"
        End Get
    End Property
#End Region
#Region "输入"
    ''' <summary>
    ''' Reads the three data blocks in a fixed order: web, top slab, then bottom slab. Each block
    ''' starts with scalars, then its counts, then arrays sized from those counts, then trailing
    ''' scalars. The order must match Write item for item, because the binary file holds no field
    ''' names.
    ''' </summary>
    Public Sub Input()
        ' With On Error Resume Next, a failing read moves on to the next statement, so a short or
        ' damaged file leaves later fields at their defaults instead of raising an error.
        On Error Resume Next
        ' When the file does not exist, DataWeb, DataTop and DataLow keep their current values,
        ' which are Nothing on a fresh instance.
        If File.Exists(FileName) = False Then Exit Sub
        ' File number 1 is fixed, so no other file may be open on number 1 while Input runs.
        FileOpen(1, FileName, OpenMode.Binary)
        ' Moves to byte 1 so reading starts at the beginning of the file.
        Seek(1, 1)
        ' A fresh object is created for each block, so nothing from a previous load carries over.
        DataWeb = New WebPreSameH
        FileGetObject(1, DataWeb.Mat)
        FileGetObject(1, DataWeb.LeftAnchor)
        FileGetObject(1, DataWeb.RightAnchor)
        FileGetObject(1, DataWeb.ID0)
        FileGetObject(1, DataWeb.Nv)
        FileGetObject(1, DataWeb.Np0)
        FileGetObject(1, DataWeb.Np1)
        ' The counts Nv, Np0 and Np1 must be read before the arrays, since they set the array
        ' sizes. A count of zero skips its array entirely, and the file then holds no entries for
        ' it.
        If DataWeb.Nv > 0 Then
            ReDim DataWeb.Ya(DataWeb.Nv - 1)
            ReDim DataWeb.Yb(DataWeb.Nv - 1)
            ReDim DataWeb.Yc(DataWeb.Nv - 1)
            For i As Integer = 0 To DataWeb.Nv - 1
                FileGetObject(1, DataWeb.Ya(i))
                FileGetObject(1, DataWeb.Yb(i))
                FileGetObject(1, DataWeb.Yc(i))
            Next
        End If
        ' Za0/Zb0 pairs give the lateral offsets that SaveWebPreShape applies to the two outermost
        ' webs.
        If DataWeb.Np0 > 0 Then
            ReDim DataWeb.Za0(DataWeb.Np0 - 1)
            ReDim DataWeb.Zb0(DataWeb.Np0 - 1)
            For i As Integer = 0 To DataWeb.Np0 - 1
                FileGetObject(1, DataWeb.Za0(i))
                FileGetObject(1, DataWeb.Zb0(i))
            Next
        End If
        If DataWeb.Np1 > 0 Then
            ReDim DataWeb.Za1(DataWeb.Np1 - 1)
            ReDim DataWeb.Zb1(DataWeb.Np1 - 1)
            For i As Integer = 0 To DataWeb.Np1 - 1
                FileGetObject(1, DataWeb.Za1(i))
                FileGetObject(1, DataWeb.Zb1(i))
            Next
        End If
        FileGetObject(1, DataWeb.A1)
        FileGetObject(1, DataWeb.A2)
        FileGetObject(1, DataWeb.B1)
        FileGetObject(1, DataWeb.B2)
        FileGetObject(1, DataWeb.A2_)
        FileGetObject(1, DataWeb.B1_)
        FileGetObject(1, DataWeb.B2_)
        FileGetObject(1, DataWeb.R1)
        FileGetObject(1, DataWeb.R2)
        FileGetObject(1, DataWeb.R3)
        FileGetObject(1, DataWeb.R4)
        FileGetObject(1, DataWeb.d1)
        FileGetObject(1, DataWeb.d2)
        ' The top slab block uses the same layout as the bottom slab block: three counts (L, R,
        ' M), then the pair arrays for each, then d1, d2, A1, A2, Y1, Y2, R1, R2.
        DataTop = New DeckPreSameH
        FileGetObject(1, DataTop.Mat)
        FileGetObject(1, DataTop.LeftAnchor)
        FileGetObject(1, DataTop.RightAnchor)
        FileGetObject(1, DataTop.ID0)
        FileGetObject(1, DataTop.NpL)
        FileGetObject(1, DataTop.NpR)
        FileGetObject(1, DataTop.NpM)
        ' The groups are read in the order L, R, M. This differs from the L, M, R order in which
        ' SavePreSameH collects offsets, but the file order only has to match Write.
        If DataTop.NpL > 0 Then
            ReDim DataTop.ZaL(DataTop.NpL - 1)
            ReDim DataTop.ZbL(DataTop.NpL - 1)
            For i As Integer = 0 To DataTop.NpL - 1
                FileGetObject(1, DataTop.ZaL(i))
                FileGetObject(1, DataTop.ZbL(i))
            Next
        End If
        If DataTop.NpR > 0 Then
            ReDim DataTop.ZaR(DataTop.NpR - 1)
            ReDim DataTop.ZbR(DataTop.NpR - 1)
            For i As Integer = 0 To DataTop.NpR - 1
                FileGetObject(1, DataTop.ZaR(i))
                FileGetObject(1, DataTop.ZbR(i))
            Next
        End If
        If DataTop.NpM > 0 Then
            ReDim DataTop.ZaM(DataTop.NpM - 1)
            ReDim DataTop.ZbM(DataTop.NpM - 1)
            For i As Integer = 0 To DataTop.NpM - 1
                FileGetObject(1, DataTop.ZaM(i))
                FileGetObject(1, DataTop.ZbM(i))
            Next
        End If
        ' These scalars are passed to GetVerticalCurve (A1, A2, Y1, Y2, R1) and GetPlaneCurve (A1,
        ' d1, d2, R2) in SavePreSameH.
        FileGetObject(1, DataTop.d1)
        FileGetObject(1, DataTop.d2)
        FileGetObject(1, DataTop.A1)
        FileGetObject(1, DataTop.A2)
        FileGetObject(1, DataTop.Y1)
        FileGetObject(1, DataTop.Y2)
        FileGetObject(1, DataTop.R1)
        FileGetObject(1, DataTop.R2)

        ' The bottom slab block is identical in layout to the top slab block that precedes it.
        DataLow = New DeckPreSameH
        FileGetObject(1, DataLow.Mat)
        FileGetObject(1, DataLow.LeftAnchor)
        FileGetObject(1, DataLow.RightAnchor)
        FileGetObject(1, DataLow.ID0)
        FileGetObject(1, DataLow.NpL)
        FileGetObject(1, DataLow.NpR)
        FileGetObject(1, DataLow.NpM)
        If DataLow.NpL > 0 Then
            ReDim DataLow.ZaL(DataLow.NpL - 1)
            ReDim DataLow.ZbL(DataLow.NpL - 1)
            For i As Integer = 0 To DataLow.NpL - 1
                FileGetObject(1, DataLow.ZaL(i))
                FileGetObject(1, DataLow.ZbL(i))
            Next
        End If
        If DataLow.NpR > 0 Then
            ReDim DataLow.ZaR(DataLow.NpR - 1)
            ReDim DataLow.ZbR(DataLow.NpR - 1)
            For i As Integer = 0 To DataLow.NpR - 1
                FileGetObject(1, DataLow.ZaR(i))
                FileGetObject(1, DataLow.ZbR(i))
            Next
        End If
        If DataLow.NpM > 0 Then
            ReDim DataLow.ZaM(DataLow.NpM - 1)
            ReDim DataLow.ZbM(DataLow.NpM - 1)
            For i As Integer = 0 To DataLow.NpM - 1
                FileGetObject(1, DataLow.ZaM(i))
                FileGetObject(1, DataLow.ZbM(i))
            Next
        End If
        FileGetObject(1, DataLow.d1)
        FileGetObject(1, DataLow.d2)
        FileGetObject(1, DataLow.A1)
        FileGetObject(1, DataLow.A2)
        FileGetObject(1, DataLow.Y1)
        FileGetObject(1, DataLow.Y2)
        FileGetObject(1, DataLow.R1)
        FileGetObject(1, DataLow.R2)


        ' Closing file number 1 frees it for the next Input call.
        FileClose(1)
    End Sub
#End Region
#Region "输出"
    ''' <summary>
    ''' Writes the three blocks in exactly the order Input reads them. DataWeb, DataTop and DataLow
    ''' must all be set, and each array must hold at least as many elements as its count.
    ''' </summary>
    Public Sub Write()
        ' File number 6 is fixed, so no other file may be open on number 6 while Write runs.
        FileOpen(6, FileName, OpenMode.Binary)
        Try
        FilePutObject(6, DataWeb.Mat)
        FilePutObject(6, DataWeb.LeftAnchor)
        FilePutObject(6, DataWeb.RightAnchor)
        FilePutObject(6, DataWeb.ID0)
        FilePutObject(6, DataWeb.Nv)
        FilePutObject(6, DataWeb.Np0)
        FilePutObject(6, DataWeb.Np1)
        ' Each array is written only when its count is positive, matching the conditional ReDim
        ' and loop in Input.
        If DataWeb.Nv > 0 Then
            For i As Integer = 0 To DataWeb.Nv - 1
                FilePutObject(6, DataWeb.Ya(i))
                FilePutObject(6, DataWeb.Yb(i))
                FilePutObject(6, DataWeb.Yc(i))
            Next
        End If
        If DataWeb.Np0 > 0 Then
            For i As Integer = 0 To DataWeb.Np0 - 1
                FilePutObject(6, DataWeb.Za0(i))
                FilePutObject(6, DataWeb.Zb0(i))
            Next
        End If
        If DataWeb.Np1 > 0 Then
            For i As Integer = 0 To DataWeb.Np1 - 1
                FilePutObject(6, DataWeb.Za1(i))
                FilePutObject(6, DataWeb.Zb1(i))
            Next
        End If
        FilePutObject(6, DataWeb.A1)
        FilePutObject(6, DataWeb.A2)
        FilePutObject(6, DataWeb.B1)
        FilePutObject(6, DataWeb.B2)
        FilePutObject(6, DataWeb.A2_)
        FilePutObject(6, DataWeb.B1_)
        FilePutObject(6, DataWeb.B2_)
        FilePutObject(6, DataWeb.R1)
        FilePutObject(6, DataWeb.R2)
        FilePutObject(6, DataWeb.R3)
        FilePutObject(6, DataWeb.R4)
        FilePutObject(6, DataWeb.d1)
        FilePutObject(6, DataWeb.d2)
        ' The top slab block follows directly after the web block, with no separator.
        FilePutObject(6, DataTop.Mat)
        FilePutObject(6, DataTop.LeftAnchor)
        FilePutObject(6, DataTop.RightAnchor)
        FilePutObject(6, DataTop.ID0)
        FilePutObject(6, DataTop.NpL)
        FilePutObject(6, DataTop.NpR)
        FilePutObject(6, DataTop.NpM)
        If DataTop.NpL > 0 Then
            For i As Integer = 0 To DataTop.NpL - 1
                FilePutObject(6, DataTop.ZaL(i))
                FilePutObject(6, DataTop.ZbL(i))
            Next
        End If
        If DataTop.NpR > 0 Then
            For i As Integer = 0 To DataTop.NpR - 1
                FilePutObject(6, DataTop.ZaR(i))
                FilePutObject(6, DataTop.ZbR(i))
            Next
        End If
        If DataTop.NpM > 0 Then
            For i As Integer = 0 To DataTop.NpM - 1
                FilePutObject(6, DataTop.ZaM(i))
                FilePutObject(6, DataTop.ZbM(i))
            Next
        End If
        FilePutObject(6, DataTop.d1)
        FilePutObject(6, DataTop.d2)
        FilePutObject(6, DataTop.A1)
        FilePutObject(6, DataTop.A2)
        FilePutObject(6, DataTop.Y1)
        FilePutObject(6, DataTop.Y2)
        FilePutObject(6, DataTop.R1)
        FilePutObject(6, DataTop.R2)

        FilePutObject(6, DataLow.Mat)
        FilePutObject(6, DataLow.LeftAnchor)
        FilePutObject(6, DataLow.RightAnchor)
        FilePutObject(6, DataLow.ID0)
        FilePutObject(6, DataLow.NpL)
        FilePutObject(6, DataLow.NpR)
        FilePutObject(6, DataLow.NpM)
        If DataLow.NpL > 0 Then
            For i As Integer = 0 To DataLow.NpL - 1
                FilePutObject(6, DataLow.ZaL(i))
                FilePutObject(6, DataLow.ZbL(i))
            Next
        End If
        If DataLow.NpR > 0 Then
            For i As Integer = 0 To DataLow.NpR - 1
                FilePutObject(6, DataLow.ZaR(i))
                FilePutObject(6, DataLow.ZbR(i))
            Next
        End If
        If DataLow.NpM > 0 Then
            For i As Integer = 0 To DataLow.NpM - 1
                FilePutObject(6, DataLow.ZaM(i))
                FilePutObject(6, DataLow.ZbM(i))
            Next
        End If
        FilePutObject(6, DataLow.d1)
        FilePutObject(6, DataLow.d2)
        FilePutObject(6, DataLow.A1)
        FilePutObject(6, DataLow.A2)
        FilePutObject(6, DataLow.Y1)
        FilePutObject(6, DataLow.Y2)
        FilePutObject(6, DataLow.R1)
        FilePutObject(6, DataLow.R2)

        ' Closing file number 6 flushes the data to disk.
        Finally
            FileClose(6)
        End Try
    End Sub
    ''' <summary>
    ''' 保存预结构线型至数据库
    ''' </summary>
    Public Sub SavePreShape(ByVal Datas As BeamData.Datas)

        ' The web shapes are saved first. SavePreSameH also reads DataWeb.Zb0 and Zb1, so Input
        ' must have filled DataWeb before this call.
        SaveWebPreShape(Datas)
        SavePreSameH(Datas, DataTop, DataIO.PreLocation.Top)
        SavePreSameH(Datas, DataLow, DataIO.PreLocation.Low)

    End Sub
    ''' <summary>
    ''' Creates one web tendon per vertical row k (0 to Nv-1). Each one gets a vertical curve built
    ''' from cumulative heights, then one plane variant per distinct lateral offset among the Np0
    ''' and Np1 pairs. Sites are placed on the two outer webs and on each inner web. Interior-web
    ''' offset parts are split off, and every part is written to the data store.
    ''' </summary>
    Private Sub SaveWebPreShape(ByVal pDatas As BeamData.Datas)

        ' When IsStandardCode is true, nothing is saved.
        If IsStandardCode Then Exit Sub
        With pDatas.SizeData
            ' Errors are skipped here as well, so a failure in one tendon row does not stop the
            ' remaining rows.
            On Error Resume Next
            Dim vBaseIDStr As String = ""
            Dim vStartIndex As Integer
            ' When Nv is zero, no web shapes are written.
            If DataWeb.Nv > 0 Then
                For k As Integer = 0 To DataWeb.Nv - 1
                    ' Called on every pass with the same ID0, so vBaseIDStr and vStartIndex come
                    ' out the same each time.
                    Maths.Array.SeparateString_Int(DataWeb.ID0, vBaseIDStr, vStartIndex)
                    ' For example, base "N" and start index 1 give IDs N1, N2, N3 for k = 0, 1, 2.
                    Dim vIDStr As String = vBaseIDStr & CStr(vStartIndex + k)
                    Dim pVPreShape As New DataIO.PreShape(.UserID, .BeamDir, .BeamID, .RailWay)
                    pVPreShape.Location = PreLocation.Web
                    pVPreShape.DataID = vIDStr
                    pVPreShape.NumberIndex = vIDStr
                    pVPreShape.StartAnchorIndex = DataWeb.LeftAnchor
                    pVPreShape.EndAnchorIndex = DataWeb.RightAnchor
                    pVPreShape.MaterialIndex = DataWeb.Mat
                    ' LongWebPressModel holds the geometry for row k. GetPreShapeVpts turns it
                    ' into the vertical curve points.
                    Dim Web As New LongWebPressModel
                    Web.A1 = DataWeb.A1
                    Dim sumYb, sumYc, sumYa As Double
                    Dim i, j As Integer
                    sumYb = 0.0
                    sumYc = 0.0
                    sumYa = 0.0
                    ' Yb and Ya are summed over the first k+1 rows. For example, with Yb = {0.2,
                    ' 0.3, 0.3}, row k=1 gets Y1 = 0.5.
                    For i = 0 To k
                        sumYb += DataWeb.Yb(i)
                        sumYa += DataWeb.Ya(i)
                    Next
                    ' Yc is summed over indexes 0 to Nv-1-k. With Nv = 3: k=0 sums Yc(0..2), k=1
                    ' sums Yc(0..1), and k=2 uses only Yc(0). So Y2 counts from the other end of
                    ' the stack.
                    For i = DataWeb.Nv - 1 To k Step -1
                        sumYc += DataWeb.Yc(DataWeb.Nv - 1 - i)
                    Next
                    ' The first row takes the unprimed A2, B1, B2 and the last row takes the
                    ' primed ones. Rows in between are interpolated linearly. With Nv = 1 the
                    ' first branch applies, so the division by Nv-1 is never reached.
                    If k = 0 Then
                        Web.A2 = DataWeb.A2
                        Web.B1 = DataWeb.B1
                        Web.B2 = DataWeb.B2
                    ElseIf k = DataWeb.Nv - 1 Then
                        Web.A2 = DataWeb.A2_
                        Web.B1 = DataWeb.B1_
                        Web.B2 = DataWeb.B2_
                    Else
                        ' Example: with A2 = 1.2, A2_ = 0.6, Nv = 4 and k = 1, the result is 1.2 -
                        ' 0.6/3*1 = 1.0. For k = 2 it is 0.8.
                        Web.A2 = DataWeb.A2 - (DataWeb.A2 - DataWeb.A2_) / (DataWeb.Nv - 1) * k
                        Web.B1 = DataWeb.B1 - (DataWeb.B1 - DataWeb.B1_) / (DataWeb.Nv - 1) * k
                        Web.B2 = DataWeb.B2 - (DataWeb.B2 - DataWeb.B2_) / (DataWeb.Nv - 1) * k

                    End If
                    ' Y1, Y2 and Y3 come from the Yb, Yc and Ya sums respectively, not in name
                    ' order.
                    Web.Y1 = sumYb
                    Web.Y2 = sumYc
                    Web.Y3 = sumYa
                    Web.R1 = DataWeb.R1
                    Web.R2 = DataWeb.R2
                    Web.R3 = DataWeb.R3
                    ' The vertical curve is computed once per row and shared by all plane variants
                    ' of that row.
                    pVPreShape.vPts = Web.GetPreShapeVpts(pDatas.SizeData)
                    ' A single vertical site is used, covering stages 1 to 99 at Xp = 0 with no
                    ' mirroring.
                    pVPreShape.vSite = New List(Of VerticalSite)
                    Dim pSateLite As New DataIO.VerticalSite
                    pSateLite.FileID = vIDStr
                    pSateLite.PierID = 0
                    pSateLite.Xp = 0.0
                    pSateLite.Yi = 0.0
                    pSateLite.StartStage = 1
                    pSateLite.EndStage = 99
                    pSateLite.StartSlot = ""
                    pSateLite.EndSlot = ""
                    pSateLite.Mirror = 0
                    pVPreShape.vSite.Add(pSateLite)

                    ' vDz collects the absolute lateral offset of every Np0 and Np1 pair. t counts
                    ' the entries, and it can stay 0 when there are no pairs.
                    Dim vDz(100) As Double, t As Integer = 0, vDzs(-1) As Double
                    If DataWeb.Np0 > 0 Then
                        For i = 0 To DataWeb.Np0 - 1
                            ' Rounding to 3 decimals is what makes the later equality test in the
                            ' site loops match these values exactly.
                            vDz(t) = FormatNumber(Math.Abs(DataWeb.Za0(i) - DataWeb.Zb0(i)), 3)   '由于预留弯曲范围误差，故取3位小数，
                            t += 1
                        Next
                    End If
                    If DataWeb.Np1 > 0 Then

                        For i = 0 To DataWeb.Np1 - 1
                            vDz(t) = FormatNumber(Math.Abs(DataWeb.Za1(i) - DataWeb.Zb1(i)), 3)
                            t += 1
                        Next
                    End If
                    ' When there are no offset pairs at all, this row's shape is never written.
                    If t > 0 Then
                        ReDim Preserve vDz(t - 1)
                        ' Each value of vDzs that comes back becomes one plane variant with its
                        ' own curve and sites.
                        vDzs = Maths.Array.RejectSame(vDz, 0.001)
                        For i = 0 To UBound(vDzs)
                            Dim vPreShape As DataIO.PreShape = pVPreShape
                            ' An offset below 0.001 leaves pBasePts as Nothing, meaning no plane
                            ' curve. A larger offset gets a plane curve from GetPlaneCurve.
                            If vDzs(i) < 0.001 Then
                                vPreShape.pBasePts = Nothing
                            Else
                                vPreShape.pBasePts = PublicClass.GetPlaneCurve(pDatas.SizeData, vDzs(i), DataWeb.A1, DataWeb.d1, DataWeb.d2, DataWeb.R4)
                            End If

                            vPreShape.DataID = vIDStr
                            ' With more than one offset value, the IDs get letter suffixes, for
                            ' example N2a and N2b. With a single value the plain ID is kept.
                            If UBound(vDzs) > 0 Then vPreShape.DataID = vIDStr & Chr(Asc("a") + i)
                            vPreShape.NumberIndex = vPreShape.DataID
                            vPreShape.pSite = New List(Of PlaneSite)
                            ' sTemp keeps its sign. The sign decides the mirroring, while its
                            ' absolute value selects which variant a pair belongs to.
                            Dim sTemp As Double
                            If DataWeb.Np0 > 0 Then
                                For j = 0 To DataWeb.Np0 - 1
                                    sTemp = FormatNumber(DataWeb.Za0(j) - DataWeb.Zb0(j), 3)
                                    ' Only pairs whose rounded absolute offset equals this
                                    ' variant's value are placed on it.
                                    If vDzs(i) = Math.Abs(sTemp) Then
                                        Dim p1 As New DataIO.PlaneSite()
                                        ' Each matching Np0 pair produces two sites: one on web 0
                                        ' at +Zb0, and one on the last web (index UBound(Webs)) at
                                        ' -Zb0. Their Mirror flags are set by opposite sign tests,
                                        ' so the two outer webs get symmetric copies. For example,
                                        ' Za0 - Zb0 = -0.2 mirrors web 0 and leaves the last web
                                        ' unmirrored.
                                        p1.WebIDStr = "0"
                                        p1.DZi = DataWeb.Zb0(j)
                                        p1.DZj = p1.DZi
                                        If sTemp < -0.001 Then
                                            p1.Mirror = 1
                                        Else
                                            p1.Mirror = 0
                                        End If
                                        vPreShape.pSite.Add(p1)
                                        ' Mirror is 1 here when sTemp > 0.001, the opposite of the
                                        ' test used for web 0.
                                        Dim p2 As New DataIO.PlaneSite()   ''添加另一部分
                                        p2.WebIDStr = CStr(UBound(pDatas.Webs))
                                        p2.DZi = -DataWeb.Zb0(j)
                                        p2.DZj = p2.DZi
                                        If sTemp > 0.001 Then
                                            p2.Mirror = 1
                                        Else
                                            p2.Mirror = 0
                                        End If
                                        vPreShape.pSite.Add(p2)

                                    End If
                                Next
                            End If
                            ' Np1 pairs apply to every inner web, 1 to UBound(Webs)-1, all at the
                            ' same +Zb1 offset. With three or fewer webs this inner loop adds
                            ' nothing.
                            If DataWeb.Np1 > 0 Then
                                For j = 0 To DataWeb.Np1 - 1
                                    sTemp = FormatNumber(DataWeb.Za1(j) - DataWeb.Zb1(j), 3)
                                    If vDzs(i) = Math.Abs(sTemp) Then
                                        ' For example, with Webs indexed 0 to 3, inner webs 1 and
                                        ' 2 each receive one site per matching pair.
                                        For m As Integer = 1 To UBound(pDatas.Webs) - 1
                                            Dim p1 As New DataIO.PlaneSite()
                                            p1.WebIDStr = CStr(m)
                                            p1.DZi = DataWeb.Zb1(j)
                                            p1.DZj = DataWeb.Zb1(j)
                                            If sTemp < -0.001 Then
                                                p1.Mirror = 1
                                            Else
                                                p1.Mirror = 0
                                            End If
                                            vPreShape.pSite.Add(p1)

                                        Next
                                    End If
                                Next
                            End If
                            ' SplitWebOffsetShapes moves the sites of qualifying inner webs into
                            ' separate trimmed shapes and removes them from vPreShape.pSite. That
                            ' is why vPreShape is written after the split: it then holds only the
                            ' remaining sites.
                            Dim lst As List(Of PreShape) = SplitWebOffsetShapes(pDatas, DataWeb.A1, vPreShape)
                            If (lst Is Nothing) OrElse lst.Count <= 0 Then
                            Else
                                For Each pShape As PreShape In lst
                                    pShape.Writedata()
                                Next
                            End If
                            ' The main variant is written even if the split left it with no plane
                            ' sites.
                            vPreShape.Writedata()
                        Next
                    End If
                Next
            End If

        End With
    End Sub
    ''' <summary>
    ''' Creates one deck tendon shape for the top or bottom slab (pLocation). It builds one vertical
    ''' curve from the slab's own scalars, then one plane variant per distinct offset among its L, M
    ''' and R pairs. Sites are positioned relative to the web offsets in DataWeb. Offset parts are
    ''' split off as in SaveWebPreShape, and every part is written.
    ''' </summary>
    Private Sub SavePreSameH(ByVal pDatas As BeamData.Datas, ByVal pData As DeckPreSameH, ByVal pLocation As DataIO.PreLocation)

        If IsStandardCode Then Exit Sub
        With pDatas.SizeData
            On Error Resume Next
            Dim vBaseIDStr As String = ""
            Dim vStartIndex As Integer
            ' A single shape family is created when any group has pairs. Its ID uses vStartIndex
            ' with no row increment.
            If pData.NpL > 0 Or pData.NpM > 0 Or pData.NpR > 0 Then
                ' Unlike the web routine, the ID here is built only once, because there is only
                ' one vertical row.
                Maths.Array.SeparateString_Int(pData.ID0, vBaseIDStr, vStartIndex)
                Dim vIDStr As String = vBaseIDStr & CStr(vStartIndex)
                Dim pVPreShape As New DataIO.PreShape(.UserID, .BeamDir, .BeamID, .RailWay)
                pVPreShape.DataID = vIDStr
                pVPreShape.Location = pLocation
                pVPreShape.NumberIndex = vIDStr
                pVPreShape.StartAnchorIndex = pData.LeftAnchor
                pVPreShape.EndAnchorIndex = pData.RightAnchor
                pVPreShape.MaterialIndex = pData.Mat
                ' The vertical curve comes directly from the slab's A1, A2, Y1, Y2 and R1, with no
                ' per-row interpolation.
                pVPreShape.vPts = PublicClass.GetVerticalCurve(pDatas.SizeData, pData.A1, pData.A2, pData.Y1, pData.Y2, pData.R1)
                pVPreShape.vSite = New List(Of VerticalSite)
                Dim pSateLite As New DataIO.VerticalSite
                pSateLite.FileID = vIDStr
                pSateLite.PierID = 0
                pSateLite.Xp = 0.0
                pSateLite.Yi = 0.0
                pSateLite.StartStage = 1
                pSateLite.EndStage = 99
                pSateLite.StartSlot = ""
                pSateLite.EndSlot = ""
                pSateLite.Mirror = 0
                pVPreShape.vSite.Add(pSateLite)
                ' x1 and x2 are reference offsets taken from the web lateral positions. Left and
                ' middle sites are measured from the minimum, and right sites from the maximum.
                Dim vDz(100) As Double, i, j As Integer, t As Integer = 0, vDzs(-1) As Double

                Dim x1, x2 As Double
                If pData.NpL > 0 Then
                    For i = 0 To pData.NpL - 1
                        vDz(t) = FormatNumber(Math.Abs(pData.ZaL(i) - pData.ZbL(i)), 3)
                        t += 1
                    Next
                End If
                If pData.NpM > 0 Then
                    For i = 0 To pData.NpM - 1
                        vDz(t) = FormatNumber(Math.Abs(pData.ZaM(i) - pData.ZbM(i)), 3)
                        t += 1
                    Next
                End If
                If pData.NpR > 0 Then
                    For i = 0 To pData.NpR - 1
                        vDz(t) = FormatNumber(Math.Abs(pData.ZaR(i) - pData.ZbR(i)), 3)
                        t += 1
                    Next
                End If
                ' There is no check for t > 0 before this line. The outer If ensures at least one
                ' group has pairs, so t is at least 1.
                ReDim Preserve vDz(t - 1)
                vDzs = Maths.Array.RejectSame(vDz, 0.001)
                ' Each distinct offset becomes a variant, named with letter suffixes when there is
                ' more than one, in the same way as the web routine.
                For i = 0 To UBound(vDzs)
                    Dim vPreShape As DataIO.PreShape = pVPreShape
                    If vDzs(i) < 0.001 Then
                        vPreShape.pBasePts = Nothing
                    Else
                        vPreShape.pBasePts = PublicClass.GetPlaneCurve(pDatas.SizeData, vDzs(i), pData.A1, pData.d1, pData.d2, pData.R2)
                    End If

                    vPreShape.DataID = vIDStr
                    If UBound(vDzs) > 0 Then vPreShape.DataID = vIDStr & Chr(Asc("a") + i)
                    vPreShape.NumberIndex = vPreShape.DataID
                    vPreShape.pSite = New List(Of PlaneSite)
                    Dim sTemp As Double
                    ' Left-group sites are produced only for the top slab. For the bottom slab,
                    ' NpL pairs still add offset values to vDzs but never add sites.
                    If pData.NpL > 0 And pLocation = PreLocation.Top Then
                        x1 = 1.0
                        ' x1 starts at 1.0, so it is the smallest Zb0 capped at 1.0. When Np0 is
                        ' 0, x1 stays 1.0.
                        For j = 0 To DataWeb.Np0 - 1
                            x1 = Math.Min(x1, DataWeb.Zb0(j))
                        Next

                        For j = 0 To pData.NpL - 1
                            sTemp = FormatNumber(pData.ZaL(j) - pData.ZbL(j), 3)
                            If vDzs(i) = Math.Abs(sTemp) Then
                                Dim p11 As New DataIO.PlaneSite()
                                p11.WebIDStr = ID_TopPreLeftDeck_L     '左顶板负值，需添加另一部分
                                ' Example: with Zb0 = {0.8, 1.5} and ZbL = 0.3, x1 = 0.8, so this
                                ' site gets DZi = -0.5 and the site on the last web gets +0.5.
                                p11.DZi = pData.ZbL(j) - x1
                                p11.DZj = p11.DZi
                                If sTemp > 0.001 Then
                                    p11.Mirror = 1
                                Else
                                    p11.Mirror = 0
                                End If
                                vPreShape.pSite.Add(p11)
                                Dim p22 As New DataIO.PlaneSite()   ''添加另一部分
                                ' The paired site goes on the last web with the negated offset,
                                ' and its Mirror flag uses the opposite sign test.
                                p22.WebIDStr = CStr(UBound(pDatas.Webs))  '左顶板负值，需添加另一部分
                                p22.DZi = -(pData.ZbL(j) - x1)
                                p22.DZj = p22.DZi
                                If sTemp < -0.001 Then
                                    p22.Mirror = 1
                                Else
                                    p22.Mirror = 0
                                End If
                                vPreShape.pSite.Add(p22)
                            End If
                        Next

                    End If
                    ' Right-group sites are produced for both slabs and are measured outward from
                    ' the largest web Zb0.
                    If pData.NpR > 0 Then
                        ' x2 starts at 0.0, so it is the largest Zb0 but never below 0. When Np0
                        ' is 0, x2 stays 0.
                        x2 = 0.0
                        For j = 0 To DataWeb.Np0 - 1
                            x2 = Math.Max(x2, DataWeb.Zb0(j))
                        Next
                        For j = 0 To pData.NpR - 1
                            sTemp = FormatNumber(pData.ZaR(j) - pData.ZbR(j), 3)
                            If vDzs(i) = Math.Abs(sTemp) Then
                                Dim p11 As New DataIO.PlaneSite()
                                p11.WebIDStr = ID_TopPreRightDeck_R    '右顶板负值，需添加另一部分
                                ' Example: with Zb0 = {0.8, 1.5} and ZbR = 0.4, x2 = 1.5, so this
                                ' site gets DZi = 1.9 and the last-web site gets -1.9.
                                p11.DZi = x2 + pData.ZbR(j)
                                p11.DZj = p11.DZi
                                If sTemp < -0.0001 Then
                                    p11.Mirror = 1
                                Else
                                    p11.Mirror = 0
                                End If
                                vPreShape.pSite.Add(p11)
                                Dim p22 As New DataIO.PlaneSite()   ''添加另一部分
                                p22.WebIDStr = CStr(UBound(pDatas.Webs))    '右顶板负值，需添加另一部分
                                p22.DZi = -(x2 + pData.ZbR(j))
                                p22.DZj = p22.DZi
                                If sTemp > 0.0001 Then
                                    p22.Mirror = 1
                                Else
                                    p22.Mirror = 0
                                End If
                                vPreShape.pSite.Add(p22)
                            End If
                        Next
                    End If
                    ' Middle-group sites use the smallest inner-web offset Zb1, capped at 1.0, as
                    ' their reference.
                    If pData.NpM > 0 Then
                        x1 = 1.0
                        For j = 0 To DataWeb.Np1 - 1
                            x1 = Math.Min(x1, DataWeb.Zb1(j))
                        Next
                        For j = 0 To pData.NpM - 1
                            sTemp = FormatNumber(pData.ZaM(j) - pData.ZbM(j), 3)
                            If vDzs(i) = Math.Abs(sTemp) Then
                                ' Each inner web gets two sites per matching pair, at -(ZbM - x1)
                                ' and +(ZbM - x1), with opposite Mirror tests. With three or fewer
                                ' webs, no middle sites are added.
                                For ix As Integer = 1 To UBound(pDatas.Webs) - 1
                                    Dim p11 As New DataIO.PlaneSite()
                                    p11.WebIDStr = CStr(ix)           '左底板负值，需添加另一部分
                                    p11.DZi = -(pData.ZbM(j) - x1)
                                    p11.DZj = p11.DZi
                                    If sTemp < -0.0001 Then
                                        p11.Mirror = 1
                                    Else
                                        p11.Mirror = 0
                                    End If
                                    vPreShape.pSite.Add(p11)
                                    Dim p22 As New DataIO.PlaneSite()   ''添加另一部分
                                    p22.WebIDStr = CStr(ix)          '左底板负值，需添加另一部分
                                    p22.DZi = pData.ZbM(j) - x1
                                    p22.DZj = p22.DZi
                                    If sTemp > 0.00001 Then
                                        p22.Mirror = 1
                                    Else
                                        p22.Mirror = 0
                                    End If
                                    vPreShape.pSite.Add(p22)
                                Next
                            End If
                        Next

                    End If
                    ' As in the web routine, the split removes the qualifying inner-web sites from
                    ' vPreShape before it is written.
                    Dim lst As List(Of PreShape) = SplitWebOffsetShapes(pDatas, pData.A1, vPreShape)
                    If (lst Is Nothing) OrElse lst.Count <= 0 Then
                    Else
                        For Each pShape As PreShape In lst
                            pShape.Writedata()
                        Next
                    End If
                    ' The main shape is written after its split parts, carrying only the sites
                    ' that were not moved.
                    vPreShape.Writedata()
                Next
            End If
        End With
    End Sub
    ''' <summary>
    ''' 按腹板位置拆分平面线形，返回偏离腹板的部分
    ''' </summary>
    ''' <param name="pDatas">基础数据</param>
    ''' <param name="offset">偏离中线距离</param>
    ''' <param name="pShape">平面线形</param>
    ''' <remarks></remarks>
    Private Function SplitWebOffsetShapes(ByVal pDatas As BeamData.Datas, ByVal offset As Double, ByRef pShape As DataIO.PreShape) As List(Of DataIO.PreShape)
        ' Splits pShape for each inner web i. When the web's first element lies more than 0.1
        ' right of x = 0, its sites go into a "_负偏" shape whose curves are trimmed to the right of
        ' CenterX + offset. When the web's last element lies more than 0.1 left of SumL, its sites
        ' go into a "_正偏" shape trimmed to the left of CenterX - offset. Moved sites are then
        ' removed from pShape, which is passed ByRef.
        Dim bFound As Boolean
        Dim i As Integer
        Dim nID As Integer
        ' Returns an empty list, never Nothing, when no part is split off.
        SplitWebOffsetShapes = New List(Of DataIO.PreShape)
        ' sLeftX and sRightX are the beam ends, 0 and SumL. They are used to tell whether an inner
        ' web stops short of either end.
        Dim sLeftX As Double = 0.0
        Dim sRightX As Double = pDatas.SizeData.SumL
        Dim j As Integer
        ' All sites start enabled. Only those moved into a split part are disabled, and the
        ' disabled ones are dropped at the end.
        For j = 0 To pShape.pSite.Count - 1
            pShape.pSite(j).Enabled = True
        Next
        ' With three or fewer webs there are no inner webs, so nothing is split.
        If UBound(pDatas.Webs) > 1 Then

            For i = 1 To UBound(pDatas.Webs) - 1
                bFound = False
                Dim pTmps As New List(Of DataIO.PlaneSite)
                ' The 0.1 tolerance ignores webs that start practically at the beam start.
                If pDatas.Webs(i)(0).CenterX - sLeftX > 0.1 Then
                    For j = 0 To pShape.pSite.Count - 1
                        ' WebIDStr is compared with the integer i, so a site matches only if its
                        ' string converts to that web index. Top-slab and bottom-slab sites on
                        ' named constants do not match here.
                        If pShape.pSite(j).WebIDStr = i Then
                            pShape.pSite(j).Enabled = False
                            pTmps.Add(pShape.pSite(j))   '增加
                            bFound = True
                        End If
                    Next
                End If
                ' When the web has no sites, no part is created for it, even if it stops short of
                ' the beam end.
                If bFound And pTmps.Count > 0 Then
                    ' nID is shared by both kinds of split. For example, the first inner web could
                    ' give "_负偏1" and "_正偏2", and the next web continues at 3.
                    nID += 1
                    Dim vPreShape As New DataIO.PreShape
                    vPreShape.UserID = pShape.UserID
                    vPreShape.BeamDir = pShape.BeamDir
                    vPreShape.BeamID = pShape.BeamID
                    vPreShape.RailWay = pShape.RailWay
                    ' The part's ID is built from the main shape's DataID, which at this point
                    ' already includes any letter suffix.
                    vPreShape.DataID = pShape.DataID & "_负偏" & nID
                    vPreShape.Location = pShape.Location
                    vPreShape.NumberIndex = pShape.NumberIndex & "_负偏" & nID
                    vPreShape.StartAnchorIndex = pShape.StartAnchorIndex
                    vPreShape.EndAnchorIndex = pShape.EndAnchorIndex
                    vPreShape.MaterialIndex = pShape.MaterialIndex
                    vPreShape.vSite = pShape.vSite
                    vPreShape.pSite = pTmps

                    ' The vertical curve and the plane base curve are both cut at the same x. A
                    ' shape with no plane curve keeps Nothing here.
                    vPreShape.vPts = CurveRightOf(pDatas.Webs(i)(0).CenterX + offset, pShape.vPts)
                    vPreShape.pBasePts = CurveRightOf(pDatas.Webs(i)(0).CenterX + offset, pShape.pBasePts)

                    SplitWebOffsetShapes.Add(vPreShape)
                End If
                ' Enabled is not checked in the second pass, so a site already taken by the left
                ' part is added again to the right part when the web stops short at both ends.
                bFound = False
                Dim pTmps2 As New List(Of DataIO.PlaneSite)
                ' The test uses the last element's CenterX, measured against the beam end SumL.
                If sRightX - pDatas.Webs(i)(pDatas.Webs(i).Count - 1).CenterX > 0.1 Then
                    For j = 0 To pShape.pSite.Count - 1
                        If pShape.pSite(j).WebIDStr = i Then
                            pShape.pSite(j).Enabled = False
                            pTmps2.Add(pShape.pSite(j))
                            bFound = True
                        End If
                    Next
                End If
                If bFound And pTmps2.Count > 0 Then
                    nID += 1
                    Dim vPreShape As New DataIO.PreShape
                    vPreShape.UserID = pShape.UserID
                    vPreShape.BeamDir = pShape.BeamDir
                    vPreShape.BeamID = pShape.BeamID
                    vPreShape.RailWay = pShape.RailWay
                    vPreShape.DataID = pShape.DataID & "_正偏" & nID
                    vPreShape.Location = pShape.Location
                    vPreShape.NumberIndex = pShape.NumberIndex & "_正偏" & nID
                    vPreShape.StartAnchorIndex = pShape.StartAnchorIndex
                    vPreShape.EndAnchorIndex = pShape.EndAnchorIndex
                    vPreShape.MaterialIndex = pShape.MaterialIndex
                    vPreShape.vSite = pShape.vSite
                    vPreShape.pSite = pTmps2

                    ' The cut is placed offset inward from the web's end, mirroring the start case
                    ' where the cut is at CenterX + offset.
                    vPreShape.vPts = CurveLeftOf(pDatas.Webs(i)(pDatas.Webs(i).Count - 1).CenterX - offset, pShape.vPts)
                    vPreShape.pBasePts = CurveLeftOf(pDatas.Webs(i)(pDatas.Webs(i).Count - 1).CenterX - offset, pShape.pBasePts)


                    SplitWebOffsetShapes.Add(vPreShape)
                End If
            Next
        End If
        ' Only sites still enabled, meaning not moved into any part, are kept on the main shape.
        Dim pSt As New List(Of DataIO.PlaneSite)
        For j = 0 To pShape.pSite.Count - 1
            If pShape.pSite(j).Enabled = True Then pSt.Add(pShape.pSite(j))
        Next
        ' The list is replaced rather than edited, so the caller's shape sees the new list through
        ' the ByRef parameter.
        pShape.pSite = pSt

    End Function
    ''' <summary>
    ''' Returns the part of curve that lies right of x. It starts with a radius-0 point at x, taken
    ''' from the first segment whose x-range contains x, followed by every corner with Pt(0) &gt; x.
    ''' Nothing in gives Nothing out.
    ''' </summary>
    Private Function CurveRightOf(ByVal x As Double, ByVal curve As Shape.Curve)
        If Not curve Is Nothing Then
            CurveRightOf = New Shape.Curve
            Dim i As Integer
            ' GetArcProrperty(0.1) is run on the source curve before GetMidPt is used on it.
            Call curve.GetArcProrperty(0.1)
            ' Example: with corners at x = 0, 10, 20 and a cut at x = 5, the result is the point
            ' at 5 followed by corners 10 and 20. When x lies outside every segment, no
            ' interpolated start point is added.
            For i = 1 To curve.Corner.Count - 1
                If x >= curve.Corner(i - 1).Pt(0) And x <= curve.Corner(i).Pt(0) Then
                    Dim c As New Shape.CornerPt
                    c.Pt = curve.GetMidPt(x)
                    c.Radius = 0
                    CurveRightOf.Corner.Add(c)
                    Exit For
                End If
            Next
            ' The strict > means a cut exactly at a corner, such as x = 10, keeps only the
            ' interpolated point at 10, with no duplicate corner.
            For i = 0 To curve.Corner.Count - 1
                If curve.Corner(i).Pt(0) > x Then
                    Dim c As New Shape.CornerPt
                    c.Pt = curve.Corner(i).Pt.Clone
                    c.Radius = curve.Corner(i).Radius
                    CurveRightOf.Corner.Add(c)
                End If

            Next
        Else
            CurveRightOf = Nothing
        End If
    End Function

    ''' <summary>
    ''' Returns the part of curve left of x. It copies every corner with Pt(0) &lt; x, then ends
    ''' with a radius-0 point at x from the first segment containing x. Nothing in gives Nothing
    ''' out.
    ''' </summary>
    Private Function CurveLeftOf(ByVal x As Double, ByVal curve As Shape.Curve)
        If Not curve Is Nothing Then
            CurveLeftOf = New Shape.Curve
            Dim i As Integer
            Call curve.GetArcProrperty(0.1)
            ' The corners are copied first so that the interpolated point comes last, keeping the
            ' points in increasing x order.
            For i = 0 To curve.Corner.Count - 1
                If curve.Corner(i).Pt(0) < x Then
                    Dim d As New Shape.CornerPt
                    d.Pt = curve.Corner(i).Pt.Clone
                    d.Radius = curve.Corner(i).Radius
                    CurveLeftOf.Corner.Add(d)
                End If

            Next
            ' Example: with corners at x = 0, 10, 20 and a cut at x = 15, the result is corners 0
            ' and 10 followed by the point at 15.
            For i = 1 To curve.Corner.Count - 1
                If x >= curve.Corner(i - 1).Pt(0) And x <= curve.Corner(i).Pt(0) Then
                    Dim c As New Shape.CornerPt
                    c.Pt = curve.GetMidPt(x)
                    c.Radius = 0
                    CurveLeftOf.Corner.Add(c)
                    Exit For
                End If
            Next
        Else
            CurveLeftOf = Nothing
        End If

    End Function
#End Region
End Class
