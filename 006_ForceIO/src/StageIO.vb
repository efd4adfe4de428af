Imports Maths
Imports DataIO
Imports System.IO
Imports ElementForce

Public Class StageIO
    Friend _beamSize As BeamSize
    Friend _stageId As String

    Public Sub New(ByVal Size As BeamSize, ByVal StageID As String)
        _beamSize = Size : _stageId = StageID
        _DataID = "Stage"
    End Sub

    Private _DataID As String
    Public Property DataID() As String
        Get
            Return _DataID
        End Get
        Set(ByVal value As String)
            _DataID = value
        End Set
    End Property

    ''' <summary>
    ''' Deletes every .txt file in this stage's folder, which covers all load types plus the PC
    ''' stress file. Directory.GetFiles throws if the folder does not exist. An empty folder gives
    ''' an empty array, so UBound is -1 and the loop does not run.
    ''' </summary>
    Sub ClearPath()
        Dim F() As String
        F = Directory.GetFiles(FilePath, "*.txt")
        If F Is Nothing = False Then
            For i = 0 To UBound(F)
                File.Delete(F(i))
            Next
        End If
    End Sub

    ''' <summary>
    ''' The trailing backslash lets FileName append DataID and Suffix directly, so every file of one
    ''' stage lands in the folder named by _stageId.
    ''' </summary>
    Public ReadOnly Property FilePath() As String
        Get
            Dim s As String
            s = BeamMain.GetForceResultPath(_beamSize.UserID, _beamSize.BeamDir, _beamSize.BeamID, _beamSize.RailWay) & "\" & _stageId & "\"
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Like DataID, this is overwritten by each write and read method, so FileName always reflects
    ''' the most recent call. Callers must set both values before reading FileName.
    ''' </summary>
    Private _Suffix As String
    Public Overridable Property Suffix() As String
        Get
            Return _Suffix
        End Get
        Set(ByVal value As String)
            _Suffix = value
        End Set
    End Property

    ''' <summary>
    ''' For example, with LoadType "Self" and Suffix "EleForce.txt" the result is FilePath followed
    ''' by SelfEleForce.txt.
    ''' </summary>
    Public ReadOnly Property FileName() As String
        Get
            Return FilePath & DataID & Suffix
        End Get
    End Property

    ''' <summary>
    ''' Rows end with a line feed and fields are separated by tabs. The readers depend on this same
    ''' layout.
    ''' </summary>
    Public ReadOnly Property EnterKey() As Char
        Get
            Return vbLf
        End Get
    End Property

    Public ReadOnly Property Space() As Char
        Get
            Return vbTab
        End Get
    End Property

    ''' <summary>
    ''' Each non-Nothing load case produces three files named after its LoadType. File.WriteAllText
    ''' overwrites them, so writing the same LoadType again replaces the earlier results.
    ''' </summary>
    Public Sub WriteDeadLoad(ByVal DeadForce As List(Of ForceDead))
        For i = 0 To DeadForce.Count - 1
            If DeadForce(i) Is Nothing = False Then
                WriteDead_DisForce(DeadForce(i).LoadType, DeadForce(i).NodesDis)
                WriteDead_EleForce(DeadForce(i).LoadType, DeadForce(i).EleF)
                WriteSupportR(DeadForce(i).LoadType, DeadForce(i).SuppR)
            End If
        Next
    End Sub

    Public Sub WriteDeadSumLoad(ByVal SumForce As ForceDead)
        If SumForce Is Nothing = False Then
            WriteDead_DisForce(SumForce.LoadType, SumForce.NodesDis)
            WriteDead_EleForce(SumForce.LoadType, SumForce.EleF)
            WriteSupportR(SumForce.LoadType, SumForce.SuppR)
        End If
    End Sub

    ''' <summary>
    ''' Sorts the caller's list in place by EleID, so the list keeps the new order after the call.
    ''' It then writes one row per element whose Fij is set: ID, "NI-NJ", then six forces to one
    ''' decimal.
    ''' </summary>
    Private Sub WriteDead_EleForce(ByVal LoadType As String, ByVal InF As List(Of Force))
        If InF Is Nothing Then Exit Sub
        Dim F As Force
        For i = 0 To InF.Count - 2
            For j = i + 1 To InF.Count - 1
                If InF(j).EleID < InF(i).EleID Then
                    F = InF(j)
                    InF(j) = InF(i)
                    InF(i) = F
                End If
            Next
        Next
        Dim Str As String
        Dim StrF(7) As String
        Str = ""
        For i = 0 To InF.Count - 1
            If InF(i).Fij Is Nothing = False Then
                StrF(0) = InF(i).EleID
                StrF(1) = InF(i).NI & "-" & InF(i).NJ
                StrF(2) = FormatNumber(InF(i).Fij(0), 1, TriState.True) 'i节点轴力
                StrF(3) = FormatNumber(InF(i).Fij(1), 1, TriState.True) 'i节点剪力
                StrF(4) = FormatNumber(InF(i).Fij(2), 1, TriState.True) 'i节点弯矩
                ' The j-end values are written with their sign flipped. For example, Fij(3) =
                ' 12.34 is stored as "-12.3", and the reader keeps the stored sign.
                StrF(5) = FormatNumber(-InF(i).Fij(3), 1, TriState.True) 'j节点轴力
                StrF(6) = FormatNumber(-InF(i).Fij(4), 1, TriState.True) 'j节点剪力
                StrF(7) = FormatNumber(-InF(i).Fij(5), 1, TriState.True) 'j节点弯矩
                For j = 0 To 7
                    Str = Str & StrF(j) & Space
                Next
                Str = Str & EnterKey
            End If
        Next

        ' DataID and Suffix are set only after the text is built. FileName is resolved at this
        ' point, and the earlier write methods have already changed DataID.
        DataID = LoadType
        Suffix = "EleForce.txt"
        System.IO.File.WriteAllText(FileName, Str)

    End Sub

    ''' <summary>
    ''' Displacements are multiplied by 1000 before formatting. For example, 0.0012345 becomes
    ''' "1.235" with three decimals, and the rotation gets four decimals. The reader does not divide
    ''' them back.
    ''' </summary>
    Private Sub WriteDead_DisForce(ByVal LoadType As String, ByVal Dis As List(Of ElementForce.NodeDis))
        If Dis Is Nothing Then Exit Sub
        Dim Dx As String
        Dim Dy As String
        Dim Th As String
        Dim Str As String
        Dim NodeID As Integer
        Str = ""
        For i = 0 To Dis.Count - 1
            NodeID = Dis(i).NodeID
            Dx = FormatNumber(Dis(i).Dis(0) * 1000, 3, TriState.True)
            Dy = FormatNumber(Dis(i).Dis(1) * 1000, 3, TriState.True)
            Th = FormatNumber(Dis(i).Dis(2) * 1000, 4, TriState.True)
            Str = Str & NodeID & Space
            Str = Str & Dx & Space
            Str = Str & Dy & Space
            Str = Str & Th & EnterKey
        Next
        DataID = LoadType
        Suffix = "Disp.txt"
        System.IO.File.WriteAllText(FileName, Str)
    End Sub

    ''' <summary>
    ''' Each row holds the node ID and the first three reaction components.
    ''' </summary>
    Private Sub WriteSupportR(ByVal LoadType As String, ByVal Sp As List(Of SupportR))
        If Sp Is Nothing Then Exit Sub
        Dim I As Integer
        Dim J As Integer
        Dim K As Integer
        Dim R As Integer
        Dim V As Double
        Dim Str As String
        Str = ""
        For I = 0 To Sp.Count - 1
            R = Sp(I).NodeID
            Str = Str & R & Space
            For J = 0 To 2
                K = J
                ' FormatNumber rounds to three decimals, but the result is stored in a Double and
                ' then written through the default conversion. As a result, trailing zeros are
                ' lost: 2.5 is written as 2.5, not 2.500.
                V = FormatNumber(Sp(I).Force(J), 3, TriState.True)
                Str = Str & V & Space
            Next
            Str = Str & EnterKey
        Next
        DataID = LoadType
        Suffix = "NodeRForce.txt"
        System.IO.File.WriteAllText(FileName, Str)
    End Sub

    ''' <summary>
    ''' These three readers return the whole file as text, or Nothing when the file is absent. As a
    ''' side effect they change DataID and Suffix.
    ''' </summary>
    Public Overridable Function InputForceFile(ByVal LoadType As String) As String
        DataID = LoadType
        Suffix = "EleForce.txt"
        Return GetString(FileName)
    End Function

    Public Overridable Function InputDisplacementFile(ByVal LoadType As String) As String
        DataID = LoadType
        Suffix = "Disp.txt"
        Return GetString(FileName)
    End Function

    Public Overridable Function InputSupportRFile(ByVal LoadType As String) As String
        DataID = LoadType
        Suffix = "NodeRForce.txt"
        Return GetString(FileName)
    End Function

    ''' <summary>
    ''' These three readers return the file split into rows of fields by Maths.Array.GetArray, or
    ''' Nothing when the file is absent.
    ''' </summary>
    Public Overridable Function InputForce(ByVal LoadType As String) As List(Of String)()
        DataID = LoadType
        Suffix = "EleForce.txt"
        Return GetArray(FileName)
    End Function

    Public Overridable Function InputDisplacement(ByVal LoadType As String) As List(Of String)()
        DataID = LoadType
        Suffix = "Disp.txt"
        Return GetArray(FileName)
    End Function

    Public Overridable Function InputSupportR(ByVal LoadType As String) As List(Of String)()
        DataID = LoadType
        Suffix = "NodeRForce.txt"
        Return GetArray(FileName)
    End Function

    '输出string
    Public Shared Function GetString(ByVal FileName As String) As String
        If File.Exists(FileName) = False Then Return Nothing
        Dim Str As String
        Str = My.Computer.FileSystem.ReadAllText(FileName)
        Return Str
    End Function

    '输出string()
    Public Shared Function GetArray(ByVal FileName As String) As List(Of String)()
        If File.Exists(FileName) = False Then Return Nothing
        Dim Str As String
        Str = My.Computer.FileSystem.ReadAllText(FileName)
        Dim StrL() As List(Of String)
        StrL = Maths.Array.GetArray(Str)
        Return StrL
    End Function

    ''' <summary>
    ''' Turns rows written by WriteDead_EleForce back into Force records. Rows with a blank first
    ''' field are skipped. The "NI-NJ" text in column 1 is ignored; node numbers come from Ele.Eles
    ''' at index EleID - 1, so element IDs are taken as 1-based.
    ''' </summary>
    Public Shared Function GetStageEleForce(ByVal Ele As DataElement, ByVal Arr As List(Of String)()) As List(Of Force)
        If Arr Is Nothing Then Return Nothing
        Dim N As Integer
        Dim IF1 As Force
        N = UBound(Arr) + 1
        Dim JF As New List(Of Force)
        For i = 0 To UBound(Arr)
            If Arr(i)(0) = "" Then Continue For
            IF1 = New Force
            ReDim IF1.Fi(2)
            ReDim IF1.Fj(2)
            If Arr(i)(0) = "" Then Continue For
            IF1.EleID = CInt(Arr(i)(0))
            IF1.NI = Ele.Eles(IF1.EleID - 1).NI
            IF1.NJ = Ele.Eles(IF1.EleID - 1).NJ
            ' Columns 2–4 fill the i-end and columns 5–7 the j-end, in the sign as stored.
            IF1.Fi(0) = CDbl(Arr(i)(2))
            IF1.Fi(1) = CDbl(Arr(i)(3))
            IF1.Fi(2) = CDbl(Arr(i)(4))
            IF1.Fj(0) = CDbl(Arr(i)(5))
            IF1.Fj(1) = CDbl(Arr(i)(6))
            IF1.Fj(2) = CDbl(Arr(i)(7))
            JF.Add(IF1)
        Next
        Return JF
    End Function

    ''' <summary>
    ''' Values stay in the ×1000 units that WriteDead_DisForce wrote. Rows with a blank first field
    ''' are skipped.
    ''' </summary>
    Public Shared Function GetNodeDis(ByVal Arr As List(Of String)()) As List(Of NodeDis)
        If Arr Is Nothing Then Return Nothing
        Dim N As Integer
        Dim ND As NodeDis
        N = UBound(Arr) + 1
        Dim JF As New List(Of NodeDis)
        For i = 0 To UBound(Arr)
            If Arr(i)(0) = "" Then Continue For
            ND = New NodeDis
            ReDim ND.Dis(2)
            If Arr(i)(0) = "" Then Continue For
            ND.NodeID = CInt(Arr(i)(0))
            ND.Dis(0) = CDbl(Arr(i)(1))
            ND.Dis(1) = CDbl(Arr(i)(2))
            ND.Dis(2) = CDbl(Arr(i)(3))
            JF.Add(ND)
        Next
        Return JF
    End Function

    ''' <summary>
    ''' Returns "异常" as soon as any value lies outside MinD..MaxD, and "" otherwise; both bounds
    ''' count as inside. For example, {1.2, -0.5, 3.0} with MaxD 3.0 and MinD -0.3 is flagged
    ''' because -0.5 &lt; -0.3. An empty array returns "".
    ''' </summary>
    Friend Function ValidateRange(ByVal Dis() As Double, ByVal MaxD As Double, ByVal MinD As Double) As String
        Dim I As Integer
        Dim Str As String
        Str = ""
        For I = 0 To UBound(Dis)
            If Dis(I) > MaxD Or Dis(I) < MinD Then
                Str = "异常"
                Exit For
            End If
        Next
        Return Str
    End Function

End Class

Public Class StagePC_StressIO
    Inherits StageEleSectionIO

    ''' <summary>
    ''' Uses members inherited through StageEleSectionIO. The fixed DataID and Suffix give a single
    ''' file per stage, FilePath followed by "PC StressPCStress.txt".
    ''' </summary>
    Public Sub New(ByVal Size As BeamSize, ByVal StageID As String)
        MyBase.New(Size, StageID)
        DataID = "PC Stress"
        Suffix = "PCStress.txt"
    End Sub

    ''' <summary>
    ''' Writes one row per stress record: EleID, "NI-NJ", top and bottom stress at i, top and bottom
    ''' stress at j, the max and min limits, and the range flag.
    ''' </summary>
    Public Sub WriteStagePCStress(ByVal bStress As List(Of StressStage))
        If bStress Is Nothing Then Exit Sub
        Dim K(3) As Double
        Dim Result As String
        Dim I As Integer
        Dim N As Integer
        Dim Str As String
        Str = ""
        N = bStress.Count
        For I = 0 To N - 1
            ' Each stress is rounded to two decimals and stored back as a Double. This means the
            ' limit check sees the rounded values that are written, not the raw ones.
            K(0) = FormatNumber(bStress(I).TopStressI, 2, TriState.True)
            K(1) = FormatNumber(bStress(I).LowStressI, 2, TriState.True)
            K(2) = FormatNumber(bStress(I).TopStressJ, 2, TriState.True)
            K(3) = FormatNumber(bStress(I).LowStressJ, 2, TriState.True)
            Result = ValidateRange(K, bStress(I).LimitedMax, bStress(I).LimitedMin)
            Str = Str & bStress(I).EleID & Space
            Str &= bStress(I).NI & "-" & bStress(I).NJ & Space
            Str &= CStr(K(0)) & Space
            Str &= CStr(K(1)) & Space
            Str &= CStr(K(2)) & Space
            Str &= CStr(K(3)) & Space
            Str &= CStr(bStress(I).LimitedMax) & Space
            Str &= CStr(bStress(I).LimitedMin) & Space
            Str &= Result & EnterKey
        Next
        ' Uses FileName as set in the constructor. This is correct only if DataID and Suffix have
        ' not been changed since.
        File.WriteAllText(FileName, Str)
    End Sub

    ''' <summary>
    ''' Reads rows in WriteStagePCStress layout. Columns 2–3 become Fi(0..1) and columns 4–5 become
    ''' Fj(0..1). Fi(2) and Fj(2) stay 0, and the limit and flag columns are ignored.
    ''' </summary>
    Public Shared Function GetEleStress(ByVal Ele As DataElement, ByVal Arr As List(Of String)()) As List(Of Force)
        If Arr Is Nothing Then Return Nothing
        Dim N As Integer
        Dim IF1 As Force
        N = UBound(Arr) + 1
        Dim JF As New List(Of Force)
        For i = 0 To UBound(Arr)
            If Arr(i)(0) = "" Then Continue For
            IF1 = New Force
            ReDim IF1.Fi(2)
            ReDim IF1.Fj(2)
            IF1.EleID = CInt(Arr(i)(0))
            ' Node numbers are taken from Ele.Eles at EleID - 1, as in GetStageEleForce.
            IF1.NI = Ele.Eles(IF1.EleID - 1).NI
            IF1.NJ = Ele.Eles(IF1.EleID - 1).NJ
            IF1.Fi(0) = CDbl(Arr(i)(2))
            IF1.Fi(1) = CDbl(Arr(i)(3))
            IF1.Fj(0) = CDbl(Arr(i)(4))
            IF1.Fj(1) = CDbl(Arr(i)(5))
            JF.Add(IF1)
        Next
        Return JF
    End Function
End Class
