Option Explicit On
Imports Entity
Imports DataIO
Imports BeamData
Imports SystemData

''' <summary>
''' Lays out the elevation table as one column per pier after a label column, and one row per
''' quantity. Each row's first cell is its label and the rest are per-pier values. AddList is the
''' only public entry point; the other members feed it.
''' </summary>
Public Class DwgTable
    Private mySyscs As SystemData.Datas
    Public Table As Table.Table
    ''' <summary>
    ''' Holds one entry per pier, and entry i fills column i + 1. RowSet reads myAltis(0) directly,
    ''' so the array must hold at least one pier.
    ''' </summary>
    Private myAltis() As PierAltitude

    Public Sub New(ByVal MySys As SystemData.Datas, ByVal Altis() As PierAltitude)
        mySyscs = MySys
        myAltis = Altis
    End Sub

    Private mStructureID As String
    Public Property StructureID() As String
        Get
            Return mStructureID
        End Get
        Set(ByVal value As String)
            mStructureID = value
        End Set
    End Property

    Private mConcreteID As String
    Public Property ConcreteID() As String
        Get
            Return mConcreteID
        End Get
        Set(ByVal value As String)
            mConcreteID = value
        End Set
    End Property

    Private mMainValume As Double
    Public Property MainValume() As Double
        Get
            Return mMainValume
        End Get
        Set(ByVal value As Double)
            mMainValume = value
        End Set
    End Property

    Private mGridValume As Double
    Public Property GridValume() As Double
        Get
            Return mGridValume
        End Get
        Set(ByVal value As Double)
            mGridValume = value
        End Set
    End Property
    ''' <summary>
    ''' Builds a new Table on every call, replacing the previous one. Columns are set first so that
    ''' the column arrays exist, then the rows, then the heights, and only then does GetList emit
    ''' the entities into List.
    ''' </summary>
    Public Sub AddList(ByVal List As Entity.List, ByVal BasePt() As Double)
        Table = New Table.Table(mySyscs)
        Table.Title = "Çűćĺ˝˘˝áąąÉčĽĆąâÄż±í"
        Table.BasePt = BasePt
        ColumnSet()
        Table.Rows = RowSet()
        ' RowCount is one more than the number of data rows RowSet returns. For example, 12 rows
        ' give UBound 11 and RowCount 13.
        Table.RowCount = UBound(Table.Rows) + 2
        ' Sizes the height array to RowCount before GetRowHeight runs, so there is one slot per
        ' row.
        ReDim Table.RowHeight(Table.RowCount - 1)
        Table.RowHeight0 = 10
        Table.RowHeight1 = 8
        Table.GetRowHeight()
        Table.GetList(List)
    End Sub

    Private Sub ColumnSet()
        ' Adds one label column to the pier count. For example, 5 piers give UBound 4 and
        ' ColumnCount 6.
        Table.ColumnCount = UBound(myAltis) + 2
        ReDim Table.ColumnWidth(Table.ColumnCount - 1)
        ReDim Table.ColumnReadOnly(Table.ColumnCount - 1)
        ReDim Table.ColumnAlignment(Table.ColumnCount - 1)
        For i = 0 To Table.ColumnCount - 1
            Table.ColumnWidth(i) = 20
            Table.ColumnReadOnly(i) = False
            Table.ColumnAlignment(i) = Entity.Text.acAlignment.MiddleCenter
        Next
        ' Widens the label column to 30 units, while the pier columns stay at 20.
        Table.ColumnWidth(0) = 30
    End Sub

    ''' <summary>
    ''' Fills a fixed buffer of 101 row lists, with Idx always pointing to the next free row.
    ''' Numeric elevations are added to string lists through implicit conversion. The buffer is
    ''' trimmed to the rows actually used before it is returned.
    ''' </summary>
    Private Function RowSet() As List(Of String)()
        Dim RowText(100) As List(Of String)
        Dim Idx As Integer = 0
        Dim Str As String
        RowText(Idx) = New List(Of String)
        RowText(Idx).Add("ÄŁř˝±ŕşĹ")
        For i = 0 To UBound(myAltis)
            ' A pier whose support type is anything other than Nothing gets a "#!" suffix instead
            ' of "#".
            If myAltis(i).PierSupportType = PierSupportIndex.[Nothing] Then
                Str = myAltis(i).Site.PiernumID & "#"
            Else
                Str = myAltis(i).Site.PiernumID & "#!"
            End If
            RowText(Idx).Add(Str)
        Next
        Idx = Idx + 1

        RowText(Idx) = New List(Of String)
        Str = "ÂăÇĐ±ŕşĹ"
        ' The label is chosen from the first pier's support type only and then applies to every
        ' column.
        If myAltis(0).PierSupportType = PierSupportIndex.[Nothing] Then
            Str = "ËýÇĐ±ŕşĹ"
        End If

        RowText(Idx).Add(Str)
        For i = 0 To UBound(myAltis)
            RowText(Idx).Add(myAltis(i).Site.CenterK)
        Next
        Idx = Idx + 1

        RowText(Idx) = New List(Of String)
        RowText(Idx).Add("ÄŁżí¸ß")
        For i = 0 To UBound(myAltis)
            RowText(Idx).Add(myAltis(i).CenterDesignY)
        Next
        Idx = Idx + 1
        ' The beam-top row appears only when at least one pier's beam-top elevation differs from
        ' its design elevation by more than 0.001.
        If EqualCenter() = False Then
            RowText(Idx) = New List(Of String)
            RowText(Idx).Add("Ŕ­ÉĐĐĹşĹ¸ß")
            For i = 0 To UBound(myAltis)
                RowText(Idx).Add(myAltis(i).PierCenterBeamTopY)
            Next
            Idx = Idx + 1
        End If

        ' Adds one row per distinct pad group collected across all piers. Within a row, each pier
        ' takes the top elevation of its first pad whose Index equals the last element ApartString
        ' returns for the group string. A pier without such a pad adds an empty cell to that row.
        Dim padsStr As String() = PadIndexStr()
        Dim IndexStr() As String
        If padsStr IsNot Nothing Then
            For i = 0 To UBound(padsStr)
                IndexStr = Maths.Array.ApartString(padsStr(i), False)
                RowText(Idx) = New List(Of String)
                RowText(Idx).Add(padsStr(i) + "¸ß")
                For j = 0 To UBound(myAltis)
                    Dim cellCount As Integer = RowText(Idx).Count
                    If myAltis(j).Pad IsNot Nothing AndAlso myAltis(j).Pad.Pads IsNot Nothing AndAlso myAltis(j).Pad.Pads.Count > 0 Then
                        For k = 0 To myAltis(j).Pad.Pads.Count - 1
                            If myAltis(j).Pad.Pads(k).Index = IndexStr(UBound(IndexStr)) Then
                                RowText(Idx).Add(myAltis(j).Pad.Pads(k).PadTopY)
                                Exit For
                            End If
                        Next
                    End If
                    If RowText(Idx).Count = cellCount Then RowText(Idx).Add("")
                Next
                Idx = Idx + 1
            Next
        End If

        ' A single top-point row is used when the first pier has no support type, or when every
        ' pier's left and right tops agree within 0.001. Otherwise separate left and right rows
        ' are written.
        If myAltis(0).PierSupportType = PierSupportIndex.[Nothing] Then
            RowText(Idx) = New List(Of String)
            RowText(Idx).Add("Ăżŕ¬ÎďÎ»ÖĂµă¸ß")
            For i = 0 To UBound(myAltis)
                RowText(Idx).Add(myAltis(i).PierTopCenterY)
            Next
            Idx = Idx + 1
        Else
            If IsEqualUnion() = True Then
                RowText(Idx) = New List(Of String)
                RowText(Idx).Add("Ăżŕ¬ÎďÎ»ÖĂµă¸ß")
                For i = 0 To UBound(myAltis)
                    RowText(Idx).Add(myAltis(i).PierTopCenterY)
                Next
                Idx = Idx + 1
            Else
                RowText(Idx) = New List(Of String)
                RowText(Idx).Add("ąÂăŞµă¸ß")
                For i = 0 To UBound(myAltis)
                    RowText(Idx).Add(myAltis(i).PierTopLeftY)
                Next
                Idx = Idx + 1
                RowText(Idx) = New List(Of String)
                RowText(Idx).Add("ąÂăŇµă¸ß")
                For i = 0 To UBound(myAltis)
                    RowText(Idx).Add(myAltis(i).PierTopRightY)
                Next
                Idx = Idx + 1
            End If
        End If

        RowText(Idx) = New List(Of String)
        RowText(Idx).Add("»ůłÎ¶Ą¸ß")
        For i = 0 To UBound(myAltis)
            RowText(Idx).Add(myAltis(i).BaseTopY)
        Next
        Idx = Idx + 1
        RowText(Idx) = New List(Of String)
        RowText(Idx).Add("»ůłÎµ×¸ß")
        For i = 0 To UBound(myAltis)
            RowText(Idx).Add(myAltis(i).BaseBottomY)
        Next
        Idx = Idx + 1
        RowText(Idx) = New List(Of String)
        Str = "ÎÝĚ¨¸ß¶Č"
        If myAltis(0).PierSupportType = PierSupportIndex.[Nothing] Then
            Str = "ąÂÇĐ¸ß¶Č"
        End If
        RowText(Idx).Add(Str)
        For i = 0 To UBound(myAltis)
            RowText(Idx).Add(myAltis(i).Site.PierHeight)
        Next
        Idx = Idx + 1
        RowText(Idx) = New List(Of String)
        RowText(Idx).Add("ÇŻ×®ł¤¶Č")
        For i = 0 To UBound(myAltis)
            RowText(Idx).Add(myAltis(i).Site.PileLength)
        Next
        Idx = Idx + 1

        RowText(Idx) = New List(Of String)
        RowText(Idx).Add("ÇŻľé¸ß")
        For i = 0 To UBound(myAltis)
            RowText(Idx).Add(myAltis(i).PileBottomY)
        Next
        Idx = Idx + 1
        ' Drops the unused buffer slots, so UBound of the result is the number of rows minus one.
        ReDim Preserve RowText(Idx - 1)
        Return RowText
    End Function

    ''' <summary>
    ''' Returns True only if every pier's design and beam-top elevations agree within 0.001. For
    ''' example, 12.3450 and 12.3455 differ by 0.0005 and count as equal.
    ''' </summary>
    Private Function EqualCenter() As Boolean
        Dim bl As Boolean = True
        For i = 0 To UBound(myAltis)
            If Math.Abs(myAltis(i).CenterDesignY - myAltis(i).PierCenterBeamTopY) > 0.001 Then
                bl = False
                Exit For
            End If
        Next
        Return bl
    End Function

    ''' <summary>
    ''' Uses the same 0.001 test as EqualCenter, applied to the left and right top elevations of
    ''' each pier.
    ''' </summary>
    Private Function IsEqualUnion() As Boolean
        Dim bl As Boolean = True
        For i = 0 To UBound(myAltis)
            If Math.Abs(myAltis(i).PierTopLeftY - myAltis(i).PierTopRightY) > 0.001 Then
                bl = False
                Exit For
            End If
        Next
        Return bl
    End Function
    ''' <summary>
    ''' For each pier that has pads, collects pad indices and top elevations into parallel arrays
    ''' and groups them by elevation. A pier without pads leaves its ListString slot as Nothing. The
    ''' groups from all piers are then merged into one list of distinct strings.
    ''' </summary>
    Private Function PadIndexStr() As String()
        Dim ListString(UBound(myAltis)) As List(Of String)
        For j = 0 To UBound(myAltis)
            If myAltis(j).Pad IsNot Nothing AndAlso myAltis(j).Pad.Pads IsNot Nothing AndAlso myAltis(j).Pad.Pads.Count > 0 Then
                Dim index(myAltis(j).Pad.Pads.Count - 1) As String
                Dim toe(myAltis(j).Pad.Pads.Count - 1) As Double
                For k = 0 To myAltis(j).Pad.Pads.Count - 1
                    index(k) = myAltis(j).Pad.Pads(k).Index
                    toe(k) = myAltis(j).Pad.Pads(k).PadTopY
                Next
                ListString(j) = GroupValues(index, toe)
            End If
        Next
        Dim IndexStr() As String = MergerListString(ListString)
        Return IndexStr
    End Function

    ''' <summary>
    ''' Forms one string per distinct elevation returned by RejectSame with tolerance 0.001, joining
    ''' the indices of every pad whose elevation is nearest to it. For example, indices {A,B,C}
    ''' with elevations {5.0,5.0,4.2} give two groups: A and B joined, then C. All indices in a
    ''' group share one elevation within 0.001, so RowSet can read the value through any single member.
    ''' </summary>
    Private Function GroupValues(ByVal index() As String, ByVal toe() As Double) As List(Of String)
        Dim temp() As Double = Maths.Array.RejectSame(toe, 0.001)
        Dim ValS As String
        Dim ListStr As New List(Of String)
        For i = 0 To UBound(temp)
            ValS = ""
            For j = 0 To UBound(toe)
                If NearestIndex(temp, toe(j)) = i Then
                    If ValS = "" Then
                        ValS = index(j)
                    Else
                        ' The separator string placed between indices in a group.
                        ValS = ValS + "Ł¬" + index(j)
                    End If
                End If
            Next
            ListStr.Add(ValS)
        Next
        Return ListStr
    End Function

    Private Function NearestIndex(ByVal values() As Double, ByVal value As Double) As Integer
        Dim best As Integer = 0
        For i = 1 To UBound(values)
            If Math.Abs(values(i) - value) < Math.Abs(values(best) - value) Then best = i
        Next
        Return best
    End Function
    ''' <summary>
    ''' Errors are suppressed for the whole function while it copies the group strings of every pier
    ''' that has pads into a buffer that starts at 1001 slots and grows when full. The buffer is then trimmed to Idx filled slots and passed through
    ''' RejectSame, so a group shared by several piers yields one table row.
    ''' </summary>
    Private Function MergerListString(ByVal ListList() As List(Of String)) As String()
        On Error Resume Next
        Dim Idx As Integer
        Dim StrL(1000) As String
        For j = 0 To UBound(ListList)
            If ListList(j) IsNot Nothing Then
                For i = 0 To ListList(j).Count - 1
                    If Idx > UBound(StrL) Then ReDim Preserve StrL(2 * StrL.Length - 1)
                    StrL(Idx) = ListList(j)(i)
                    Idx = Idx + 1
                Next
            End If
        Next
        ' If nothing was copied, Idx is 0 and this leaves an empty array.
        ReDim Preserve StrL(Idx - 1)
        StrL = Maths.Array.RejectSame(StrL)
        Return StrL
    End Function
End Class
