Imports System.IO
Imports Maths.Tools
Imports Maths.Array
Imports DataIO
Imports DataIO.BeamMain
Imports FormSet
Imports SystemData

Public Class ForceElementQ
    Public Structure DataQ
        Dim EleSTR As String
        Dim EleID As Integer
        Dim Qi As Double
        Dim Qj As Double
        Dim Dir As Integer       '0=竖向 1=横向
        Dim ForceID As String
        Dim GroupID As Integer
    End Structure
    ''' <summary>
    ''' Group list text that Input and Write carry through the data file; after Input, GroupID
    ''' holds the integers ApartInteger parses from it.
    ''' </summary>
    Public GroupSTR As String
    Public GroupID As Integer()
    Public ForceI As DataQ()      ' 集中力输入
    ''' <summary>
    ''' 999 marks the dead-load stage and any other value is treated as live load, which changes
    ''' the column order used by GetArray and GetData.
    ''' </summary>
    Public StageID As Integer
    Public Size As BeamSize
    Public Sub New(Size As BeamSize, StageID As Integer)
        Me.Size = Size
        Me.StageID = StageID
    End Sub
    Public ReadOnly Property LoadType As String
        Get
            LoadType = "单元节点集中力"
        End Get
    End Property
    Public ReadOnly Property DataIndex As String
        Get
            ' The file lives in the input folder for the beam given by Size and is named "Q"
            ' plus the stage number, so stage 2 reads and writes Q2.dat there.
            DataIndex = GetForceInputPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & "\Q" & StageID & ".dat"
        End Get
    End Property
    ''' <summary>
    ''' Only the dead-load stage with at least one entry yields an index: the first entry's
    ''' ForceID text converted to a number minus one, so "3" gives 2; every other case gives 0.
    ''' </summary>
    Public Function GetForceTypeID() As Integer
        Dim n As Integer = 0
        If StageID = 999 AndAlso Me.ForceI IsNot Nothing AndAlso Me.ForceI.Length > 0 Then
            n = ForceI(0).ForceID - 1
        End If
        GetForceTypeID = n
    End Function
    ''' <summary>
    ''' Builds one row of text per entry for display; the numeric fields are converted to text
    ''' implicitly, and Nothing is returned when ForceI is empty.
    ''' </summary>
    Public Function GetArray() As List(Of String)()
        'GetArray 重载输出：
        If DEBUGVB Then Exit Function
        GetArray = Nothing
        If Me.ForceI IsNot Nothing AndAlso Me.ForceI.Length > 0 Then
            ReDim GetArray(UBound(ForceI))
            With Me
                For i As Integer = 0 To UBound(.ForceI)
                    GetArray(i) = New List(Of String)
                    ' Dead-load rows put ForceID first and live-load rows put it last; GetData
                    ' reads the same two layouts, so the two methods must change together.
                    If StageID = 999 Then '恒载
                        GetArray(i).Add(.ForceI(i).ForceID)
                        GetArray(i).Add(.ForceI(i).EleSTR)
                    Else '活载
                        GetArray(i).Add(.ForceI(i).EleSTR)
                    End If
                    GetArray(i).Add(.ForceI(i).Qi)
                    GetArray(i).Add(.ForceI(i).Qj)
                    GetArray(i).Add(.ForceI(i).Dir)
                    If StageID <> 999 Then '活载
                        GetArray(i).Add(.ForceI(i).ForceID)
                    End If
                Next
            End With
        End If
    End Function
    ''' <summary>
    ''' Rebuilds ForceI from rows laid out as GetArray produces them. Each row needs at least
    ''' five cells, and Qi, Qj and Dir are converted from text implicitly, so non-numeric cells
    ''' throw. Nothing or an empty array leaves ForceI unchanged.
    ''' </summary>
    Sub GetData(Arr As List(Of String)())
        'GetData 重载输入：
        If DEBUGVB Then Exit Sub
        If Arr IsNot Nothing AndAlso Arr.Length > 0 Then
            ReDim ForceI(UBound(Arr))
            With Me
                For i As Integer = 0 To UBound(Arr)
                    If StageID = 999 Then  '恒载
                        .ForceI(i).ForceID = Arr(i)(0)
                        .ForceI(i).EleSTR = Arr(i)(1)
                        .ForceI(i).Qi = Arr(i)(2)
                        .ForceI(i).Qj = Arr(i)(3)
                        .ForceI(i).Dir = Arr(i)(4)
                    Else '活载
                        .ForceI(i).EleSTR = Arr(i)(0)
                        .ForceI(i).Qi = Arr(i)(1)
                        .ForceI(i).Qj = Arr(i)(2)
                        .ForceI(i).Dir = Arr(i)(3)
                        .ForceI(i).ForceID = Arr(i)(4)
                    End If
                Next
            End With
        End If
    End Sub
    ''' <summary>
    ''' Reads what Write stores: a count, then EleSTR, Qi, Qj, Dir and ForceID for each entry,
    ''' then the group text. A missing file leaves the current data in place.
    ''' </summary>
    Sub Input()
        If DEBUGVB Then Exit Sub
        If Not System.IO.File.Exists(Me.DataIndex) Then Exit Sub
        Dim n As Integer
        ' With Resume Next, a failed read skips to the next statement, so later fields keep
        ' whatever they held and FileClose is still reached.
        On Error Resume Next
        FileOpen(2, Me.DataIndex, OpenMode.Binary)
        Seek(2, 1) '将流定位到指定位置
        FileGetObject(2, n)
        With Me
            If n > 0 Then
                ' A stored count of zero leaves ForceI and GroupSTR as they were, matching
                ' Write, which stores only the count in that case.
                ReDim .ForceI(n - 1)
                For i As Integer = 0 To n - 1
                    With .ForceI(i)
                        FileGetObject(2, .EleSTR)
                        FileGetObject(2, .Qi)
                        FileGetObject(2, .Qj)
                        FileGetObject(2, .Dir)
                        FileGetObject(2, .ForceID)
                    End With
                Next
                FileGetObject(2, .GroupSTR) : .GroupID = ApartInteger(.GroupSTR, True)
            End If
        End With
        FileClose(2)
    End Sub
    Sub Write()
        If DEBUGVB Then Exit Sub
        Dim n As Integer = 0
        ' UBound plus one equals the entry count, e.g. entries 0 to 3 give 4.
        If Me.ForceI IsNot Nothing AndAlso Me.ForceI.Length > 0 Then n = UBound(Me.ForceI) + 1
        ' The field order written here must stay identical to the read order in Input, since
        ' the binary file carries no field names.
        FileOpen(3, Me.DataIndex, OpenMode.Binary)
        FilePutObject(3, n)
        With Me
            If n > 0 Then
                For i As Integer = 0 To n - 1
                    With .ForceI(i)
                        FilePutObject(3, .EleSTR)
                        FilePutObject(3, .Qi)
                        FilePutObject(3, .Qj)
                        FilePutObject(3, .Dir)
                        FilePutObject(3, .ForceID)
                    End With
                Next
                FilePutObject(3, .GroupSTR)
            End If
        End With
        FileClose(3)
    End Sub
    ''' <summary>
    ''' Turns the per-element loads from GetForce into nodal force records, one per load whose
    ''' EleID matches an element ID in Eles. Loads with no matching element add nothing, and
    ''' Nothing is returned when there are no loads.
    ''' </summary>
    Function GetElemenQForce(Eles As List(Of Element2D)) As List(Of Force)
        If DEBUGVB Then Exit Function
        Dim IQ As List(Of DataQ) = GetForce()
        If IQ Is Nothing OrElse IQ.Count = 0 Then Exit Function
        GetElemenQForce = New List(Of Force)
        Dim Qy(), Qx(), QyI, QyJ, QxI, QxJ As Double
        For i As Integer = 0 To IQ.Count - 1
            With IQ(i)
                ' Dir 0 fills the vertical pair and any other value the horizontal pair; the
                ' pair not filled is set to zero for this load.
                If .Dir = 0 Then
                    QyI = IQ(i).Qi : QyJ = IQ(i).Qj : QxI = 0.0 : QxJ = 0.0
                Else : QxI = IQ(i).Qi : QxJ = IQ(i).Qj : QyI = 0.0 : QyJ = 0.0
                End If
            End With
            Dim MX, MY, L As Double, FSF As Force
            For j As Integer = 0 To Eles.Count - 1
                If Eles(j).ID = IQ(i).EleID Then
                    L = Eles(j).Length : MX = 0.0 : MY = 0.0
                    If Eles(j).Type = ElementType.桥面单元 Then
                        MX = MX * L / Math.Abs((Eles(j).PtJ(0) - Eles(j).PtI(0)))
                        MY = MY * L / Math.Abs((Eles(j).PtJ(0) - Eles(j).PtI(0)))
                    End If
                    Qy = EquivalentForce.GetQYForce2D(QyI, QyJ, MX, MY, L)
                    Qx = EquivalentForce.GetQXForce2D(QxI, QxJ, MX, MY, L)
                    ' The element passed on is taken by position EleID - 1, so this relies on
                    ' element IDs running from 1 in the same order as Eles.
                    FSF = ForceElementP.GetElementNodeForce(Eles(IQ(i).EleID - 1), Qx, Qy, Nothing)
                    ' Exit For stops at the first element carrying this ID, so duplicate IDs
                    ' in Eles still give one force per load.
                    GetElemenQForce.Add(FSF) : Exit For
                End If
            Next
        Next
    End Function
    ''' <summary>
    ''' Expands each entry into one DataQ per element ID that ApartInteger parses from EleSTR,
    ''' copying Qi, Qj, Dir and ForceID; an EleSTR parsed to {4, 5} gives two items with EleID 4
    ''' and 5. Entries whose text parses to nothing are dropped.
    ''' </summary>
    Function GetForce() As List(Of DataQ)
        'GetForce 
        'Dir 竖向力大小 横向力大小 作用方向
        If DEBUGVB Then Exit Function
        GetForce = Nothing
        If Me.ForceI IsNot Nothing AndAlso Me.ForceI.Length > 0 Then
            GetForce = New List(Of DataQ)
            With Me
                For i As Integer = 0 To UBound(.ForceI)
                    Dim n As Integer() = ApartInteger(.ForceI(i).EleSTR, True)
                    If n IsNot Nothing AndAlso n.Length > 0 Then
                        For j As Integer = 0 To UBound(n)
                            Dim FNP As New DataQ
                            With FNP
                                .EleID = n(j)
                                ' Each copy's EleSTR becomes its single ID as text, so it no
                                ' longer lists several elements.
                                .EleSTR = .EleID
                            End With
                            With .ForceI(i)
                                FNP.Qi = .Qi : FNP.Qj = .Qj : FNP.Dir = .Dir : FNP.ForceID = .ForceID
                            End With
                            GetForce.Add(FNP)
                        Next
                    End If
                Next
            End With
        End If
    End Function
End Class
''' <summary>
''' Holds one live-load case's results: raw element force envelopes, node displacements and
''' support reactions, plus envelopes scaled by the impact factor.
''' </summary>
Public Class ForceLive
    Public Force0 As List(Of LiveEleForce)
    Public ForceU As List(Of LiveEleForce)
    Public Force1_U As List(Of LiveEleForce)
    Public NodeDIS0 As List(Of NodeDis)
    Public NodeDISU As List(Of NodeDis)
    Public SupportR0 As List(Of SupportR)
    Public SupportRU As List(Of SupportR)
    Public GroupID As Integer()
    Public Property ForceID As Integer
    Public Property LoadType As String
    ''' <summary>
    ''' Looks up this case's factor on the passed object by ForceID; fK_ does the same through
    ''' YQ_.
    ''' </summary>
    Public ReadOnly Property FK(HeightID As LoadIDHeightWay) As Double
        Get
            FK = HeightID.YQ(ForceID)
        End Get
    End Property
    Public ReadOnly Property fK_(HeightID As LoadIDHeightWay) As Double
        Get
            fK_ = HeightID.YQ_(ForceID)
        End Get
    End Property
    Public Property ImpactK As Double
    Public Property FAIc As Double
    ''' <summary>
    ''' ImpactK must be set before this call, because GetForceU reads it at once to build the
    ''' scaled lists.
    ''' </summary>
    Public Sub GetForce(LiveF As List(Of LiveEleForce))
        Force0 = LiveF : GetForceU(LiveF)
    End Sub
    Public Sub GetDis(NodeDIS0 As List(Of NodeDis))
        Me.NodeDIS0 = NodeDIS0
    End Sub
    Public Sub GetSupportR(SupportR0 As List(Of SupportR))
        Me.SupportR0 = SupportR0
    End Sub
    ''' <summary>
    ''' For each element, ForceU holds ImpactK times every envelope value and Force1_U holds (1
    ''' + ImpactK) times it; ImpactK 0.25 with MaxMF 100 gives 25 and 125. An ImpactK below 1e-5
    ''' leaves ForceU Nothing and makes Force1_U the same list as the input.
    ''' </summary>
    Private Sub GetForceU(Fv As List(Of LiveEleForce))
        If DEBUGVB Then Exit Sub
        ForceU = New List(Of LiveEleForce) : Force1_U = New List(Of LiveEleForce) : Dim FP, FPU As LiveEleForce, n As Integer, Ku As Double = ImpactK
        If Ku < 1.0E-5 Then
            ForceU = Nothing : Force1_U = Fv : Exit Sub
        End If
        For i As Integer = 0 To Fv.Count - 1
            FPU = New LiveEleForce
            ' Each array has six slots, index 0 to 5, and the loop below reads six components
            ' from every source envelope array.
            ReDim FPU.MaxNF(5), FPU.MinNF(5), FPU.MaxQF(5), FPU.MinQF(5), FPU.MaxMF(5), FPU.MinMF(5)
            With FPU
                .EleID = Fv(i).EleID : .NI = Fv(i).NI : .NJ = Fv(i).NJ
            End With
            FP = New LiveEleForce
            ReDim FP.MaxNF(5), FP.MinNF(5), FP.MaxQF(5), FP.MinQF(5), FP.MaxMF(5), FP.MinMF(5)
            With FP
                .EleID = Fv(i).EleID : .NI = Fv(i).NI : .NJ = Fv(i).NJ
            End With
            For n = 0 To 5
                With FPU
                    .MaxNF(n) = Ku * Fv(i).MaxNF(n) : .MaxQF(n) = Ku * Fv(i).MaxQF(n) : .MaxMF(n) = Ku * Fv(i).MaxMF(n)
                    .MinNF(n) = Ku * Fv(i).MinNF(n) : .MinQF(n) = Ku * Fv(i).MinQF(n) : .MinMF(n) = Ku * Fv(i).MinMF(n)
                End With
                With FP
                    .MaxNF(n) = (1.0 + Ku) * Fv(i).MaxNF(n) : .MaxQF(n) = (1.0 + Ku) * Fv(i).MaxQF(n) : .MaxMF(n) = (1.0 + Ku) * Fv(i).MaxMF(n)
                    .MinNF(n) = (1.0 + Ku) * Fv(i).MinNF(n) : .MinQF(n) = (1.0 + Ku) * Fv(i).MinQF(n) : .MinMF(n) = (1.0 + Ku) * Fv(i).MinMF(n)
                End With
            Next
            ForceU.Add(FPU) : Force1_U.Add(FP)
        Next
    End Sub
End Class
