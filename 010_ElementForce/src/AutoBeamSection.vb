Imports System.IO
Imports DataIO
Imports Maths
Imports Shape
Imports BeamSectionBar
Imports BeamData
''' <summary>
''' Turns one girder side into section, reinforcement and deck-width files for the force analysis,
''' and fills each element's section, point and width references. UserID, BeamDir and BeamID are the
''' fields that DeckWidth copies onto every width record.
''' </summary>
Public Class AutoBeamSection
    Private MySide As PlaneSide
    Private MySize As BeamSize
    Private UserID, BeamDir, BeamID As String

    ''' <summary>
    ''' Passed by GetBeamSection into GetJSec and DeckWidth. It is not assigned anywhere in this
    ''' class.
    ''' </summary>
    Private AutoSec As Boolean
    Sub New(ByVal Edge As PlaneSide)
        MySide = Edge
        MySize = Edge.Datas.SizeData
        UserID = MySize.UserID
        BeamDir = MySize.BeamDir
        BeamID = MySize.BeamID
        ' Runs on construction, so node-section and cross-beam files written by an earlier run are
        ' gone before any new files are written.
        DelPreBeamSection()
    End Sub
    Private Sub DelPreBeamSection()
        Dim DelFile() As String
        ' The same folder path is built from MySize in AutoData.SetDistURL.
        Dim sPath As String = BeamMain.GetForceInputPath(MySize.UserID, MySize.BeamDir, MySize.BeamID, MySize.RailWay)

        ' Every file whose name starts with the NodeXStart prefix is removed. Directory.GetFiles
        ' returns an empty array when nothing matches, so UBound is -1 and the loop does not run.
        DelFile = Directory.GetFiles(sPath, FileDefine.NodeXStart & "*.*")
        If DelFile IsNot Nothing Then
            For i As Integer = 0 To UBound(DelFile)
                File.Delete(DelFile(i))
            Next
        End If
        DelFile = Directory.GetFiles(sPath, FileDefine.XBeamStart & "*.*")
        If DelFile IsNot Nothing Then
            For i As Integer = 0 To UBound(DelFile)
                File.Delete(DelFile(i))
            Next
        End If


    End Sub

    '全联续梁与变截面连续梁
    Public Sub GetBeamSection(ByVal Node As DataNodes, ByVal Ele As DataElement, ByVal GetBar As Boolean)
        Dim i, iE, jE As Integer
        Dim iX, jX, k As Integer
        Dim XDose() As Double

        ' One x coordinate per node. Each x can become its own section, and GetJSec merges the
        ' equal ones.
        XDose = Node.GetDodeXi()
        If XDose Is Nothing Then Exit Sub

        Dim IDfiNode() As Integer = Nothing

        ' IDfiNode comes back filled, one slot per XDose entry, holding the index into AllSec of
        ' the section used at that x. For example, IDfiNode(3) = 1 means the node at XDose(3) uses
        ' AllSec(1).
        Dim AllSec() As DataSec = GetJSec(XDose, IDfiNode, AutoSec)


        Dim pt1() As Double
        Dim pt2() As Double
        pt1 = Nothing
        pt2 = Nothing

        For i = 0 To Ele.Eles.Count - 1
            iE = Ele.Eles(i).NI
            jE = Ele.Eles(i).NJ
            ' Finds the XDose slot whose x lies within 0.001 of the element's I-node x. That slot
            ' then picks the section through IDfiNode.
            For k = 0 To UBound(XDose)
                pt1 = Node.GetNodePt(iE)
                If Math.Abs(pt1(0) - XDose(k)) < 0.001 Then
                    iX = k
                    Exit For
                End If
            Next k
            For k = 0 To UBound(XDose)
                pt2 = Node.GetNodePt(jE)
                If Math.Abs(pt2(0) - XDose(k)) < 0.001 Then
                    jX = k
                    Exit For
                End If
            Next k

            Ele.Eles(i).SecI = AllSec(IDfiNode(iX)).DataID
            Ele.Eles(i).SecJ = AllSec(IDfiNode(jX)).DataID

            ' Cloned so that each element keeps its own copy of the end point. GetElementSecXBar
            ' and DeckWidth read PtI(0) and PtJ(0) afterwards, so these must be set first.
            Ele.Eles(i).PtI = pt1.Clone
            Ele.Eles(i).PtJ = pt2.Clone
        Next


        ' Runs after SecI, SecJ, PtI and PtJ are set on every element, because both the bar step
        ' and the width step read them.
        GetElementSecXBar(Ele)

        DeckWidth(Ele, AutoSec)

    End Sub

    Shared Sub GetElementSecXBar(ByVal Ele As DataElement)
        Dim secID As Integer
        Dim SecBar As DataSecXBar
        ' The bar layout is read once with Input and shared by all elements.
        Dim MyBar As New xBar(Ele.Size)
        MyBar.Input()
        For secID = 0 To Ele.Eles.Count - 1
            ' Only deck elements get reinforcement files. Each end gets its own file, named from
            ' the element ID plus "_I" or "_J" and sampled at that end's x.
            If Ele.Eles(secID).Type = ElementType.桥面单元 Then
                SecBar = New DataSecXBar(Ele.Size)
                SecBar.DataID = Ele.Eles(secID).ID & "_I"
                SecBar.BarData = SecBar.GetBaemSecBar(MyBar, Ele.Eles(secID).PtI(0))
                ' A file is written only when bars exist at that x, so some element ends have no
                ' bar file.
                If SecBar.BarData IsNot Nothing AndAlso SecBar.BarData.Count > 0 Then
                    SecBar.BarCount = SecBar.BarData.Count
                    SecBar.Write()
                End If

                SecBar = New DataSecXBar(Ele.Size)
                SecBar.DataID = Ele.Eles(secID).ID & "_J"
                SecBar.BarData = SecBar.GetBaemSecBar(MyBar, Ele.Eles(secID).PtJ(0))
                If SecBar.BarData IsNot Nothing AndAlso SecBar.BarData.Count > 0 Then
                    SecBar.BarCount = SecBar.BarData.Count
                    SecBar.Write()
                End If
            End If

        Next
    End Sub
    '输出截面的顶板宽度。
    '先获取单元节点处的宽度标示，然后对这些标识进行排序，排除重复的，给每个唯一的截面宽度进行编号
    Private Sub DeckWidth(ByVal n As DataElement, ByVal o As Boolean)
        Dim i As Integer
        Dim AllWIDs() As DataWidth
        Dim WIDth1(n.Eles.Count - 1), WIDth2(n.Eles.Count - 1) As DataWidth
        Dim AX As Double

        For i = 0 To n.Eles.Count - 1
            AX = n.Eles(i).PtI(0)
            ' The width at each end comes from the section file named by SecI or SecJ, which
            ' GetJSec has already written.
            WIDth1(i) = GetValidWid(AX, n.Eles(i).SecI, o)
            AX = n.Eles(i).PtJ(0)
            WIDth2(i) = GetValidWid(AX, n.Eles(i).SecJ, o)
        Next
        ' After this call, each WIDth1(i).ID and WIDth2(i).ID holds the 0-based index of its equal
        ' entry in AllWIDs.
        AllWIDs = GetUniqueWidths(WIDth1, WIDth2)

        For i = 0 To UBound(AllWIDs)
            ' The & operator binds looser than +, so the name is DeckWidth & (i + 1). Index 0 is
            ' written as DeckWidth followed by "1".
            AllWIDs(i).DataID = FileDefine.DeckWidth & i + 1
            AllWIDs(i).UserID = UserID
            AllWIDs(i).BeamDir = BeamDir
            AllWIDs(i).BeamID = BeamID
            AllWIDs(i).Write()
        Next

        For i = 0 To n.Eles.Count - 1
            ' Uses the same +1 numbering as the width files. An ID of 2 refers to the file ending
            ' in "3".
            n.Eles(i).WidethI = FileDefine.DeckWidth & WIDth1(i).ID + 1
            n.Eles(i).WidethJ = FileDefine.DeckWidth & WIDth2(i).ID + 1
        Next

        ' Writes the element data, now holding the section and width names.
        n.Write()
    End Sub
    '给出指定X坐标的有效顶板宽度
    Private Function GetValidWid(ByVal X As Double, ByVal SecID As String, ByVal Auto As Boolean) As DataWidth
        ' Loads the section file by its ID so that ValidSection can measure the top-slab width at
        ' X.
        Dim MySec As New DataSec(MySize)
        MySec.DataID = SecID
        MySec.Input()

        Dim Sec As New ValidSection(MySec, MySize)
        GetValidWid = Sec.GetValidWidth(X)
    End Function

    ''' <summary>
    ''' Both lists are handled as one array: ListWID1 takes slots 0 to n1-1 and ListWID2 takes slots
    ''' n1 onward. On return, each input entry's ID holds the index of its equal entry in the
    ''' returned array.
    ''' </summary>
    Shared Function GetUniqueWidths(ByRef ListWID1() As DataWidth, ByRef ListWID2() As DataWidth) As DataWidth()
        Dim i, j As Integer
        Dim WIdthID(UBound(ListWID1) + UBound(ListWID2) + 1) As Integer
        Dim CapData(UBound(ListWID1) + UBound(ListWID2) + 1) As DataWidth
        For i = 0 To UBound(ListWID1)
            WIdthID(i) = i
            ListWID1(i).ID = i
            CapData(i) = ListWID1(i).Copy
            CapData(i).ID = i
        Next

        For i = 0 To UBound(ListWID2)
            WIdthID(UBound(ListWID1) + 1 + i) = UBound(ListWID1) + 1 + i
            CapData(UBound(ListWID1) + 1 + i) = ListWID2(i).Copy
            CapData(UBound(ListWID1) + 1 + i).ID = UBound(ListWID1) + 1 + i

            ListWID2(i).ID = UBound(ListWID1) + 1 + i
        Next

        ' Every later slot equal to slot i takes slot i's label. Three equal widths at slots 0, 1
        ' and 2 all end with label 0, because slot 1 already carries 0 when it relabels slot 2.
        For i = 0 To UBound(CapData) - 1
            For j = i + 1 To UBound(CapData)
                If DataWidth.TheSame(CapData(i), CapData(j)) Then
                    WIdthID(j) = WIdthID(i)
                End If
            Next
        Next

        Dim AllID() As Integer
        AllID = Maths.Array.RejectSame(WIdthID)

        Dim DefData(UBound(AllID)) As DataWidth

        ' The first slot carrying each label supplies the copy kept in the result.
        For i = 0 To UBound(AllID)
            For j = 0 To UBound(WIdthID)
                If WIdthID(j) = AllID(i) Then
                    DefData(i) = CapData(j).Copy
                    Exit For
                End If
            Next
        Next
        ' Labels are renumbered to their position in AllID. With labels {0,1,1,3} and distinct
        ' labels 0, 1, 3, the slots become {0,1,1,2}.
        For i = 0 To UBound(AllID)
            For j = 0 To UBound(WIdthID)
                If WIdthID(j) = AllID(i) Then WIdthID(j) = i
            Next
        Next
        For i = 0 To UBound(ListWID1)
            ListWID1(i).ID = WIdthID(i)
        Next
        For i = 0 To UBound(ListWID2)

            ' The ListWID2 entries read their labels from the slots after the ListWID1 slots.
            ListWID2(i).ID = WIdthID(UBound(ListWID1) + 1 + i)

        Next

        GetUniqueWidths = DefData

    End Function

    '一跨连续箱梁，提取连续梁截面数据
    '用每个节点处的梁高，去获取精确的断面数据（X独立，截面高可知，因此，可以提取出精确的截面）
    '变截面桥梁只有腹板变化，因此一个节点精确数据就是一个新断面
    Private Function GetJSec(ByVal XDose() As Double, ByRef Secss() As Integer, ByVal AutoWeb As Boolean) As DataSec()
        Dim MyWFHs() As Double
        Dim i, j As Integer

        If XDose Is Nothing Then Return Nothing
        ReDim MyWFHs(UBound(XDose))
        ReDim Secss(UBound(XDose))
        Dim WebSecs() As Curve
        Dim DataOutSecs(UBound(XDose)) As DataOutSec
        Dim AllWebs(UBound(XDose)) As List(Of WebSec)

        Dim TopDecks(UBound(XDose)) As DeckSecData
        Dim LowDecks(UBound(XDose)) As DeckSecData

        ' Samples every shape part at each node x. The lower arc radii are set to zero before the
        ' outlines are compared or drawn.
        For i = 0 To UBound(XDose)
            MyWFHs(i) = MySide.Datas.vSection.GetBeamHeight(XDose(i))
            DataOutSecs(i) = OutSec.GetMidOutSecData(XDose(i), MySide)
            DataOutSecs(i).LeftLowArcRadius = 0
            DataOutSecs(i).RightLowArcRadius = 0
            AllWebs(i) = Web.GetMidWeb(MySide, XDose(i))
            TopDecks(i) = MySide.Datas.TopDeck.GetMidDeck(XDose(i))
            LowDecks(i) = CType(MySide.Datas.LowDeck, TopDeck).GetMidDeck(XDose(i))
            Secss(i) = i
        Next
        For i = 0 To UBound(MyWFHs) - 1
            For j = i + 1 To UBound(MyWFHs)
                ' Heights of 0.001 or less are never merged, so each such node keeps its own
                ' section.
                If MyWFHs(i) > 0.001 And MyWFHs(j) > 0.001 Then
                    ' Two nodes share a section only when their height, top and lower decks, webs
                    ' and outline all match. Secss(j) then takes the label of the earlier node.
                    If (Math.Abs(MyWFHs(i) - MyWFHs(j)) < 0.001 _
                        And MySide.Datas.TopDeck.TheSame(TopDecks(i), TopDecks(j)) _
                        And CType(MySide.Datas.LowDeck, TopDeck).TheSame(LowDecks(i), LowDecks(j)) _
                        And Web.TheSame(AllWebs(i), AllWebs(j)) _
                        And OutSec.TheSame(DataOutSecs(i), DataOutSecs(j))) Then
                        Secss(j) = Secss(i)
                    End If
                End If
            Next
        Next


        Dim AllSecID() As Integer = Maths.Array.RejectSame(Secss)
        Dim DefinedSecH As Double
        Dim DefinedOutSec As DataOutSec = Nothing
        Dim DefinedDeckSec As DeckSecData
        Dim DefinedLowDeckSec As DeckSecData
        Dim DefinedWebSec As List(Of WebSec) = Nothing

        Dim InLin As InLine
        Dim OutLin As OutLine
        Dim CornerPt As Curve
        Dim DafSec(UBound(AllSecID)) As DataSec
        Dim CaponID As String

        For i = 0 To UBound(AllSecID)
            For j = 0 To UBound(Secss)
                If Secss(j) = AllSecID(i) Then
                    DefinedSecH = MyWFHs(j)

                    DefinedOutSec = DataOutSecs(j)
                    DefinedWebSec = AllWebs(j)
                    DefinedDeckSec = TopDecks(j)
                    DefinedLowDeckSec = LowDecks(j)
                    Exit For
                End If
            Next

            ' The outline is built and GetOutPLine is called before the corner curve is taken. The
            ' InLine is then built from the same outline.
            OutLin = New OutLine(DefinedOutSec, DefinedSecH)
            OutLin.GetOutPLine()
            CornerPt = OutLin.GetCornerPt()
            InLin = New InLine(OutLin, DefinedDeckSec, DefinedLowDeckSec, DefinedWebSec)
            WebSecs = InLin.GetInCornerPts

            ' The number is padded to two digits: i = 0 gives SecDataHead & "01", and i = 9 gives
            ' SecDataHead & "10".
            If i >= 9 Then
                CaponID = FileDefine.SecDataHead & i + 1
            Else
                CaponID = FileDefine.SecDataHead & "0" & i + 1
            End If
            DafSec(i) = New DataSec(MySize)
            DafSec(i).DataID = CaponID
            DafSec(i).BeamH = DefinedSecH

            ' Slot 0 holds the solid outer outline. Each inner curve from GetInCornerPts adds one
            ' hollow slot after it.
            DafSec(i).SecCount = 1 + UBound(WebSecs) + 1
            ReDim DafSec(i).SecData(DafSec(i).SecCount - 1)

            DafSec(i).Description = "外边线截面 " & FormatNumber(DefinedSecH, 3)

            DafSec(i).SecData(0).MatType = MatTypeID.Concrete
            DafSec(i).SecData(0).MatID = MySize.Concrete.ToString
            DafSec(i).SecData(0).MainSec = True
            DafSec(i).SecData(0).HollowSec = False
            DafSec(i).SecData(0).RowCount = CornerPt.Corner.Count
            DafSec(i).SecData(0).Array = DataSec.GetDataArray(CornerPt)

            For j = 0 To UBound(WebSecs)
                DafSec(i).SecData(j + 1).MatType = MatTypeID.Concrete
                DafSec(i).SecData(j + 1).MatID = MySize.Concrete.ToString
                DafSec(i).SecData(j + 1).MainSec = True
                DafSec(i).SecData(j + 1).HollowSec = True
                DafSec(i).SecData(j + 1).RowCount = WebSecs(j).Corner.Count
                DafSec(i).SecData(j + 1).Array = DataSec.GetDataArray(WebSecs(j))
            Next

            DafSec(i).Write()
        Next

        ' Labels are turned into indices into DafSec. GetBeamSection relies on this when it reads
        ' AllSec(IDfiNode(...)).
        For i = 0 To UBound(AllSecID)
            For j = 0 To UBound(Secss)
                If Secss(j) = AllSecID(i) Then Secss(j) = i
            Next
        Next
        GetJSec = DafSec

    End Function
End Class
