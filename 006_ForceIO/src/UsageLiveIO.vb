Imports ElementForce

Public Class UsageLiveIO
    Inherits StageIO
    ''' <summary>Live-load results belong to the usage stage, 999.</summary>
    Public Sub New(ByVal Size As DataIO.BeamSize)
        MyBase.New(Size, "999")
    End Sub
    Public Sub WriteLiveLoadForce(ByVal ForceL As List(Of LiveEleForce), ByVal LoadType As String)
        Dim i As Integer
        Dim n As Integer
        Dim s(12) As String
        Dim Prefix As String
        Dim Temp As String = ""
        ' Six per-line labels, indexed by n, so the arrays read below must hold at least six
        ' entries.
        Dim PrefArr() As String = New String(5) {Resources2.ResourceLookup.GetString(4098), Resources2.ResourceLookup.GetString(4108), Resources2.ResourceLookup.GetString(4118), Resources2.ResourceLookup.GetString(4128), Resources2.ResourceLookup.GetString(4138), Resources2.ResourceLookup.GetString(4148)}
        For i = 0 To ForceL.Count - 1
            For n = 0 To 5
                If n <= 2 Then
                    Prefix = Resources2.ResourceLookup.GetString(4158)
                Else
                    Prefix = Resources2.ResourceLookup.GetString(4166)
                End If
                ' The line's leading label joins EleID, NI, a fixed separator, NJ, the prefix
                ' chosen above and the label for n.
                Dim Str() As String = New String() {ForceL(i).EleID, Space, ForceL(i).NI, Resources2.ResourceLookup.GetString(4174), ForceL(i).NJ, Prefix, Space, PrefArr(n)}
                s(0) = String.Concat(Str)
                ' One decimal with a forced leading digit, so 12.34 is written as 12.3 and 0.5 as
                ' 0.5, not .5.
                s(1) = FormatNumber(ForceL(i).MaxNF(n), 1, TriState.True, TriState.UseDefault, TriState.UseDefault)
                s(2) = FormatNumber(ForceL(i).MinNF(n), 1, TriState.True, TriState.UseDefault, TriState.UseDefault)
                s(3) = FormatNumber(ForceL(i).MaxQF(n), 1, TriState.True, TriState.UseDefault, TriState.UseDefault)
                s(4) = FormatNumber(ForceL(i).MinQF(n), 1, TriState.True, TriState.UseDefault, TriState.UseDefault)
                s(5) = FormatNumber(ForceL(i).MaxMF(n), 1, TriState.True, TriState.UseDefault, TriState.UseDefault)
                s(6) = FormatNumber(ForceL(i).MinMF(n), 1, TriState.True, TriState.UseDefault, TriState.UseDefault)
                ' Only s(0)..s(6) are joined, each followed by Space, so every line carries a
                ' trailing Space before EnterKey.
                For j As Integer = 0 To 6
                    Temp = Temp & s(j) & Space
                Next
                Temp = Temp & EnterKey
            Next
        Next
        ' Suffix is assigned after the text is built and just before FileName is read, and it
        ' joins LoadType to a fixed resource. DataID is not set here, unlike the Input methods.
        Suffix = LoadType & Resources2.ResourceLookup.GetString(4182)
        System.IO.File.WriteAllText(FileName, Temp)
    End Sub
    ''' <summary>
    ''' Writes one line per node with the max/min pair for each of components 0, 1 and 2, each
    ''' scaled by 1000.
    ''' </summary>
    Public Sub WriteLiveLoadDisplacement(ByVal LoadType As String, ByVal DisX As List(Of NodeDis))
        Dim i As Integer
        Dim s(6) As String
        Dim Temp As String = ""
        For i = 0 To DisX.Count - 1
            s(0) = DisX(i).NodeID
            ' Components 0 and 1 use three decimals and component 2 uses four, so a value of
            ' 0.00125 is written as 1.250 or 1.2500.
            s(1) = FormatNumber(DisX(i).MaxDis(0) * 1000, 3, TriState.True, TriState.UseDefault, TriState.UseDefault)
            s(2) = FormatNumber(DisX(i).MinDis(0) * 1000, 3, TriState.True, TriState.UseDefault, TriState.UseDefault)
            s(3) = FormatNumber(DisX(i).MaxDis(1) * 1000, 3, TriState.True, TriState.UseDefault, TriState.UseDefault)
            s(4) = FormatNumber(DisX(i).MinDis(1) * 1000, 3, TriState.True, TriState.UseDefault, TriState.UseDefault)
            s(5) = FormatNumber(DisX(i).MaxDis(2) * 1000, 4, TriState.True, TriState.UseDefault, TriState.UseDefault)
            s(6) = FormatNumber(DisX(i).MinDis(2) * 1000, 4, TriState.True, TriState.UseDefault, TriState.UseDefault)
            Dim STTemp As String = ""
            For j As Integer = 0 To 6
                STTemp = STTemp & s(j) & Space
            Next
            Temp = Temp & STTemp & EnterKey
        Next
        Suffix = LoadType & Resources2.ResourceLookup.GetString(4204)
        System.IO.File.WriteAllText(FileName, Temp)
    End Sub
    ''' <summary>
    ''' Same line layout as the displacement writer, but values are not scaled, use two decimals and
    ''' leave the other FormatNumber options at their defaults.
    ''' </summary>
    Public Sub WriteLiveLoadSupportR(ByVal LoadType As String, ByVal DisX As List(Of SupportR))
        Dim i As Integer
        Dim s(14) As String
        Dim Temp As String = ""
        For i = 0 To DisX.Count - 1
            s(0) = DisX(i).NodeID
            s(1) = FormatNumber(DisX(i).MaxForce(0), 2)
            s(2) = FormatNumber(DisX(i).MinForce(0), 2)
            s(3) = FormatNumber(DisX(i).MaxForce(1), 2)
            s(4) = FormatNumber(DisX(i).MinForce(1), 2)
            s(5) = FormatNumber(DisX(i).MaxForce(2), 2)
            s(6) = FormatNumber(DisX(i).MinForce(2), 2)
            Dim STTemp As String = ""
            For j As Integer = 0 To 6
                STTemp = STTemp & s(j) & Space
            Next
            Temp = Temp & STTemp & EnterKey
        Next
        Suffix = LoadType & Resources2.ResourceLookup.GetString(4226)
        System.IO.File.WriteAllText(FileName, Temp)
    End Sub
    ''' <summary>
    ''' The Input methods set DataID to LoadType and Suffix to a fixed resource, then read FileName.
    ''' InputForce, InputDisplacement and InputSupportR return GetArray's split form, and GetString
    ''' returns the whole text.
    ''' </summary>
    Public Overrides Function InputForceFile(ByVal LoadType As String) As String
        DataID = LoadType
        Suffix = Resources2.ResourceLookup.GetString(4248)
        Return GetString(FileName)
    End Function
    Public Overrides Function InputDisplacementFile(ByVal LoadType As String) As String
        DataID = LoadType
        Suffix = Resources2.ResourceLookup.GetString(4270)
        Return GetString(FileName)
    End Function
    Public Overrides Function InputSupportRFile(ByVal LoadType As String) As String
        DataID = LoadType
        Suffix = Resources2.ResourceLookup.GetString(4292)
        Return GetString(FileName)
    End Function
    Public Overrides Function InputForce(ByVal LoadType As String) As List(Of String)()
        DataID = LoadType
        Suffix = Resources2.ResourceLookup.GetString(4314)
        Return GetArray(FileName)
    End Function
    Public Overrides Function InputDisplacement(ByVal LoadType As String) As List(Of String)()
        DataID = LoadType
        Suffix = Resources2.ResourceLookup.GetString(4336)
        Return GetArray(FileName)
    End Function
    Public Overrides Function InputSupportR(ByVal LoadType As String) As List(Of String)()
        DataID = LoadType
        Suffix = Resources2.ResourceLookup.GetString(4358)
        Return GetArray(FileName)
    End Function
    ''' <summary>
    ''' Returns six lists, one per case n. Each list holds one Force per element, with both end
    ''' triples taken from column n + 3 of six consecutive entries. It returns Nothing when
    ''' InputForce does.
    ''' </summary>
    Public Function GetEleForce(ByVal Ele As DataElement, ByVal LoadID As String) As List(Of Force)()
        Dim Temp() As List(Of String)
        Temp = InputForce(LoadID)
        If Temp Is Nothing Then Return Nothing
        Dim nCol As Integer = UBound(Temp) + 1
        Dim OutF(5) As List(Of Force)
        For i As Integer = 0 To 5
            OutF(i) = New List(Of Force)
        Next
        'lap
        Dim nHead As Integer = (nCol - 1) / 3
        ' Entries come in groups of six per element: entries i..i+2 fill Fi and i+3..i+5 fill Fj.
        ' With twelve entries, i takes the values 0 and 6. A trailing group shorter than six would
        ' index past the array.
        For i As Integer = 0 To nCol - 1 Step 6
            ' A group whose first field is empty is skipped as a whole.
            If Temp(i)(0) = "" Then Continue For
            For n As Integer = 0 To 5
                Dim F As New Force
                ReDim F.Fi(2)
                ReDim F.Fj(2)
                'input data
                F.EleID = Temp(i)(0)
                ' EleID is used as a 1-based index into Ele.Eles, so ID 1 maps to Eles(0). NI and
                ' NJ come from the model, not from the file.
                F.NI = Ele.Eles(F.EleID - 1).NI
                F.NJ = Ele.Eles(F.EleID - 1).NJ
                F.Fi(0) = Temp(i + 0)(n + 3)
                F.Fi(1) = Temp(i + 1)(n + 3)
                F.Fi(2) = Temp(i + 2)(n + 3)
                F.Fj(0) = Temp(i + 3)(n + 3)
                F.Fj(1) = Temp(i + 4)(n + 3)
                F.Fj(2) = Temp(i + 5)(n + 3)
                OutF(n).Add(F)
            Next
        Next
        Return OutF
    End Function
    ''' <summary>
    ''' Turns each node entry into three NodeDis objects, one per output list. Each object is filled
    ''' only in its own component k, with MaxDis(k) and MinDis(k) taken from fields 2k+1 and 2k+2.
    ''' Its other slots keep the defaults left by ReDim.
    ''' </summary>
    Public Function GetDis(ByVal LoadID As String) As List(Of NodeDis)()
        Dim Temp() As List(Of String)
        Temp = InputDisplacement(LoadID)
        If Temp Is Nothing Then Return Nothing
        Dim nCol As Integer = UBound(Temp) + 1
        Dim Out(2) As List(Of NodeDis)
        Dim NodeD(2) As NodeDis
        For i As Integer = 0 To 2
            Out(i) = New List(Of NodeDis)
        Next
        'lap
        For i As Integer = 0 To UBound(Temp)
            ' Entries with an empty first field add nothing, so the three lists stay the same
            ' length.
            If Temp(i)(0) = "" Then Continue For
            For n As Integer = 0 To 2
                NodeD(n) = New NodeDis
                ReDim NodeD(n).MaxDis(2)
                ReDim NodeD(n).MinDis(2)
            Next
            'input data
            NodeD(0).NodeID = Temp(i)(0)
            NodeD(1).NodeID = Temp(i)(0)
            NodeD(2).NodeID = Temp(i)(0)
            NodeD(0).MaxDis(0) = Temp(i)(1)
            NodeD(0).MinDis(0) = Temp(i)(2)
            NodeD(1).MaxDis(1) = Temp(i)(3)
            NodeD(1).MinDis(1) = Temp(i)(4)
            NodeD(2).MaxDis(2) = Temp(i)(5)
            NodeD(2).MinDis(2) = Temp(i)(6)
            Out(0).Add(NodeD(0))
            Out(1).Add(NodeD(1))
            Out(2).Add(NodeD(2))
        Next
        Return Out
    End Function
End Class
