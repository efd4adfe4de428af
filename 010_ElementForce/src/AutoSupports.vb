Public Class AutoSupports
    Private mBeamSize As DataIO.BeamSize
    Public Sub New(ByVal Size As DataIO.BeamSize)
        mBeamSize = Size
    End Sub
    ''' <summary>
    ''' Stages are numbered from 1 when loading data. Each stage's element list is built from the
    ''' previous stage's list plus the stage's incoming and outgoing elements, so stages must run in
    ''' order. A zero count writes nothing.
    ''' </summary>
    Public Sub GetSupports(ByVal ELE As DataElement, ByVal StageCount As Integer)
        If StageCount = 0 Then Exit Sub
        Dim mSupport(StageCount - 1) As DataSupport
        Dim mStage As DataStage
        Dim StageEles(StageCount - 1) As List(Of Element2D)
        Dim mPreEles As List(Of Element2D), m1 As List(Of Element2D), m2 As List(Of Element2D)
        Dim s As List(Of Element2D)()
        Dim i As Integer
        For i = 0 To StageCount - 1
            ' The stage data is loaded with Input before GetData reads it against ELE, and the
            ' EleIn and EleOut lists below are taken from it.
            mStage = New DataStage(mBeamSize, i + 1) : mStage.Input() : mStage.GetData(ELE)
            m1 = DataElement.GetElements(mStage.Data.EleIn, ELE.Eles, i + 1)
            m2 = DataElement.GetElements(mStage.Data.EleOut, ELE.Eles, i + 1)
            ' Stage 1 starts from Nothing. Every later stage builds on the list stored for the
            ' stage before it.
            If i > 0 Then
                mPreEles = StageEles(i - 1)
            Else
                mPreEles = Nothing
            End If
            StageEles(i) = DataElement.GetStageElements(mPreEles, m1, m2, i + 1)
            s = GetSupports(StageEles(i))
            mSupport(i) = New DataSupport(mBeamSize, i + 1)
            mSupport(i).Datas = GetSupports(mBeamSize, s)
        Next
        ' Sorting and writing start only after every stage has been computed, so an exception
        ' inside the first loop leaves no stage written.
        For i = 0 To UBound(mSupport)
            mSupport(i).OrderSupport() : mSupport(i).Write()
        Next
    End Sub

    Private Function GetSupports(ByVal n As DataIO.BeamSize, ByVal o As List(Of Element2D)()) As List(Of SupportData)
        Dim m As Integer, p As List(Of SupportData)
        If o IsNot Nothing Then
            p = New List(Of SupportData)
            Dim j As Integer, i As Integer, v As SupportData, q As Double, Pi As Double, Pj As Double
            For j = 0 To UBound(o)
                ' m counts the matches in this group, and the buffers are trimmed to m entries
                ' afterwards. A node shared by two elements at a support is recorded twice, and
                ' RejectSame removes the repeat from NID only, so Px(0) still belongs to the first
                ' match.
                Dim NID(0 To 1000) As Integer, Px(0 To 1000) As Double
                m = 0
                For i = 0 To o(j).Count - 1
                    Pi = o(j)(i).PtI(0) : Pj = o(j)(i).PtJ(0)
                    For s As Integer = 0 To UBound(n.PierCenterX)
                        If s = 0 Then
                            q = n.LeftSupportToSide
                        ElseIf s = UBound(n.PierCenterX) Then
                            q = n.SumL - n.RightSupportToSide
                        Else
                            q = n.PierCenterX(s)
                        End If
                        If Math.Abs(Pi - q) < 0.001 Then
                            NID(m) = o(j)(i).NI : Px(m) = q : m = m + 1
                        End If
                        If Math.Abs(Pj - q) < 0.001 Then
                            NID(m) = o(j)(i).NJ : Px(m) = q : m = m + 1
                        End If
                    Next
                Next
                If m > 0 Then
                    ReDim Preserve NID(0 To m - 1) : ReDim Preserve Px(0 To m - 1) : NID = Maths.Array.RejectSame(NID)
                Else
                    NID = Nothing
                End If
                If NID IsNot Nothing Then
                    ' With one support node, a group that touches only the left end support gets
                    ' that node plus the group's right end. A group at the right end support gets
                    ' that node plus the group's left end. A group that touches only a pier is
                    ' handled by the pier overload.
                    If UBound(NID) = 0 Then
                        If Math.Abs(Px(0) - n.LeftSupportToSide) < 0.001 Then
                            v = GetSupportData(NID(0)) : v.Ki(0) = "1" : v.Type(1) = "0" : p.Add(v)
                            v = GetRightSupport(o(j)) : v.Type(1) = "1" : p.Add(v)
                        ElseIf Math.Abs(n.SumL - n.RightSupportToSide - Px(0)) < 0.001 Then
                            v = GetSupportData(NID(0)) : v.Ki(0) = "1" : v.Type(1) = "0" : p.Add(v)
                            v = GetLeftSupport(o(j)) : v.Type(1) = "1" : p.Add(v)
                        Else
                            Dim mArray As List(Of SupportData) = GetSupports(o(j), n, NID(0), Px(0))
                            For i = 0 To mArray.Count - 1 : p.Add(mArray(i)) : Next
                        End If
                    Else
                        ' With two or more support nodes, each one gets a default record, and only
                        ' the first has Ki(0) set to "1".
                        For i = 0 To UBound(NID)
                            v = GetSupportData(NID(i))
                            If i = 0 Then v.Ki(0) = "1"
                            p.Add(v)
                        Next
                    End If
                End If
            Next
        End If
        Return p
    End Function
    ''' <summary>
    ''' The default record has Ki = {"0","1","0"} and Type = {"0","0","0"}. Callers then change
    ''' Ki(0) and Type(1).
    ''' </summary>
    Private Function GetSupportData(ByVal NodeID As Integer) As SupportData
        Dim m As SupportData = New SupportData
        With m : .Ki = New String(2) {} : .Type = New String(2) {} : .NodeID = NodeID
            .Ki(0) = "0" : .Ki(1) = "1"
        End With
        m.Ki(2) = "0" : m.Type(0) = "0" : m.Type(1) = "0" : m.Type(2) = "0"
        Return m
    End Function
    ''' <summary>
    ''' Returns the NJ node of the element whose J-end x is largest, with Type(1) set to "1".
    ''' </summary>
    Private Function GetRightSupport(ByVal Eles As List(Of Element2D)) As SupportData
        Dim Max As Double = 0, id As Integer
        For i = 0 To Eles.Count - 1
            If Max < Eles(i).PtJ(0) Then Max = Eles(i).PtJ(0) : id = Eles(i).NJ
        Next
        GetRightSupport = GetSupportData(id) : GetRightSupport.Type(1) = "1"
    End Function
    ''' <summary>
    ''' Mirror of GetRightSupport: returns the NI node of the element whose I-end x is smallest.
    ''' </summary>
    Private Function GetLeftSupport(ByVal Eles As List(Of Element2D)) As SupportData
        Dim Min As Double = 10000, id As Integer
        For i = 0 To Eles.Count - 1
            If Min > Eles(i).PtI(0) Then Min = Eles(i).PtI(0) : id = Eles(i).NI
        Next
        GetLeftSupport = GetSupportData(id) : GetLeftSupport.Type(1) = "1"
    End Function
    ''' <summary>
    ''' Pier-only group. When DataID is nonzero, two supports are placed at the nodes nearest x - A1
    ''' and x + A1; for example, x 30 and A1 1.2 give 28.8 and 31.2, and only the first has Ki(0) =
    ''' "1". When DataID is zero, the pier node is used, with Type(1) "0", together with both ends
    ''' of the group.
    ''' </summary>
    Private Function GetSupports(ByVal Eles As List(Of Element2D), ByVal n As DataIO.BeamSize, ByVal ID As Integer, ByVal x As Double) As List(Of SupportData)
        Dim mData As SupportData, mList As List(Of SupportData) = New List(Of SupportData)
        If n.DataID <> 0 Then
            Dim m As Double
            m = x - n.LowCurve(1).A1 : mData = GetSupportDataFromXIJ(Eles, m) : mData.Ki(0) = "1" : mData.Type(1) = "1" : mList.Add(mData)
            m = x + n.LowCurve(1).A1 : mData = GetSupportDataFromXIJ(Eles, m) : mData.Ki(0) = "0" : mData.Type(1) = "1" : mList.Add(mData)
        Else
            mData = GetSupportData(ID) : mData.Ki(0) = "1" : mData.Type(1) = "0" : mList.Add(mData)
            mData = GetRightSupport(Eles) : mData.Type(1) = "1" : mList.Add(mData)
            mData = GetLeftSupport(Eles) : mData.Type(1) = "1" : mList.Add(mData)
        End If
        Return mList
    End Function

    ''' <summary>
    ''' Checks both ends of every element and keeps the node closest to Px. Because the comparison
    ''' is strict, a tie keeps the earlier node.
    ''' </summary>
    Private Function GetSupportDataFromXIJ(ByVal Eles As List(Of Element2D), ByVal Px As Double) As SupportData
        Dim spx As Double, spx2 As Double, i As Integer, ID As Integer
        Dim iSpx As Double = 1000
        For i = 0 To Eles.Count - 1
            spx = Math.Abs(Eles(i).PtI(0) - Px)
            If iSpx > spx Then iSpx = spx : ID = Eles(i).NI
            spx2 = Math.Abs(Eles(i).PtJ(0) - Px)
            If iSpx > spx2 Then iSpx = spx2 : ID = Eles(i).NJ
        Next
        GetSupportDataFromXIJ = GetSupportData(ID)
        GetSupportDataFromXIJ.Type(1) = "1"
    End Function
    ''' <summary>
    ''' Copies each ElementType.桥面单元 element into a new Element2D with cloned coordinates and
    ''' Enabled = True. This way GetDeck can use the Enabled flag without changing the stage
    ''' elements. Returns the connected groups, or Nothing if there are none.
    ''' </summary>
    Private Function GetSupports(ByVal StageEles As List(Of Element2D)) As List(Of Element2D)()
        Dim mEle As List(Of Element2D) = New List(Of Element2D), m As Element2D
        For j As Integer = 0 To StageEles.Count - 1
            If StageEles(j).Type = ElementType.桥面单元 Then
                m = New Element2D(mBeamSize)
                m.ID = StageEles(j).ID : m.PtI = CType(StageEles(j).PtI.Clone, Double()) : m.PtJ = CType(StageEles(j).PtJ.Clone, Double())
                m.NI = StageEles(j).NI : m.NJ = StageEles(j).NJ : m.Enabled = True : mEle.Add(m)
            End If
        Next
        Dim s(0 To 100) As List(Of Element2D), v As List(Of Element2D), i As Integer
        ' Each call removes one group from mEle. The loop ends once GetDeck finds no enabled
        ' element left.
        Do : v = GetDeck(mEle)
            If v IsNot Nothing Then
                If v.Count > 0 Then
                    s(i) = v : i = i + 1
                End If
            End If
        Loop While v IsNot Nothing AndAlso v.Count <> 0
        If i > 0 Then ReDim Preserve s(0 To i - 1) Else s = Nothing
        Return s
    End Function
    ''' <summary>
    ''' Seeds a group with the first enabled element, then adds every enabled element that shares an
    ''' end x (within 0.0001) with any group member, disabling it as it joins. For example, [0,10],
    ''' [10,20] and [30,40] give the groups {[0,10],[10,20]} and {[30,40]}.
    ''' </summary>
    Private Function GetDeck(ByRef Ele As List(Of Element2D)) As List(Of Element2D)
        Dim d1 As Double, d2 As Double, d3 As Double, d4 As Double
        If Ele Is Nothing OrElse Ele.Count = 0 Then Return Nothing
        Dim mEles As List(Of Element2D) = New List(Of Element2D), m As Element2D = Nothing, i As Integer = -1, Enable As Boolean
        For i = 0 To Ele.Count - 1
            If Ele(i).Enabled = True Then m = Ele(i) : Ele(i).Enabled = False : Exit For
        Next
        If m Is Nothing Then Return Nothing
        mEles.Add(m)
StartQuery: Enable = False
        For j As Integer = 0 To mEles.Count - 1
            For i = 0 To Ele.Count - 1
                ' Connectivity is judged only on the x coordinate, index 0.
                d1 = Math.Abs(mEles(j).PtI(0) - Ele(i).PtI(0))
                d2 = Math.Abs(mEles(j).PtI(0) - Ele(i).PtJ(0))
                d3 = Math.Abs(mEles(j).PtJ(0) - Ele(i).PtI(0))
                d4 = Math.Abs(mEles(j).PtJ(0) - Ele(i).PtJ(0))
                If Ele(i).Enabled = True And (d1 < 0.0001 Or d2 < 0.0001 Or d3 < 0.0001 Or d4 < 0.0001) Then mEles.Add(Ele(i)) : Enable = True : Ele(i).Enabled = False
            Next
        Next
        ' The upper bound of the For loop is fixed on entry, so members added during a pass are
        ' only checked on the next pass. Passes repeat until one adds nothing.
        If Enable = True Then GoTo StartQuery
        Return mEles
    End Function
End Class
