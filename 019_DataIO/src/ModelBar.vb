''' <summary>
''' Holds one model's default reinforcement layout. The layout is read from and written to a binary
''' record at FileName, and GetDataBar expands it into the bar tables.
''' </summary>
Public Class ModelBar
    ''' <summary>
    ''' XD1 to XD4 are integer diameters, each paired with the spacing of the same number (XS1 to
    ''' XS4). Each pair fills columns 1 and 3 of a Data1 row. AutoModel sets 16 with 0.12 for pairs
    ''' 1 and 2, and 12 with 0.15 for pairs 3 and 4.
    ''' </summary>
    Public XD1 As Integer
    Public XD2 As Integer
    Public XD3 As Integer
    Public XD4 As Integer
    Public XS1 As Double
    Public XS2 As Double
    Public XS3 As Double
    Public XS4 As Double
    ''' <summary>
    ''' ZD1 to ZD4 pair with ZS1 to ZS4 the same way, but they fill Data2 rows. The ZD4/ZS4 pair
    ''' feeds three of those rows.
    ''' </summary>
    Public ZD1 As Integer
    Public ZD2 As Integer
    Public ZD3 As Integer
    Public ZD4 As Integer
    Public ZS1 As Double
    Public ZS2 As Double
    Public ZS3 As Double
    Public ZS4 As Double
    ''' <summary>
    ''' fD2 is the diameter of the support rows in GetSpanBars, and fD1 the diameter of the side and
    ''' span rows. When the two are equal, column 0 of the fD1 rows is 13; otherwise it is 14.
    ''' </summary>
    Public fD2 As Integer
    Public fD1 As Integer
    ''' <summary>
    ''' Spacing for the fD2 support rows. It is declared without a type, so it holds whatever Input
    ''' reads or AutoModel assigns (0.1 by default).
    ''' </summary>
    Public Space2
    ''' <summary>
    ''' Space1Mid spaces the span rows. Space1Side spaces the side rows, and the side rows are built
    ''' only when it exceeds 0.01.
    ''' </summary>
    Public Space1Mid As Double
    Public Space1Side As Double
    ''' <summary>
    ''' LD0 is the offset used at the two end supports and LD1 at the interior supports. Ls is the
    ''' extra length the side and span rows reach beyond them.
    ''' </summary>
    Public LD0 As Double
    Public LD1 As Double
    Public Ls As Double
    ''' <summary>
    ''' Data4 is built only when wD is above zero. Its rows use wSz in both spacing columns;
    ''' GetDataBar never reads wSx.
    ''' </summary>
    Public wD As Integer
    Public wSx As Double
    Public wSz As Double
    Public NoSupportBar As Boolean

    ''' <summary>
    ''' These three values together select the record file. AutoModel replaces ModelID.
    ''' </summary>
    Public UserID As String
    Public ModelID As String
    Public RailWay As Boolean

    ''' <summary>
    ''' All layout fields stay at zero until Input or AutoModel runs, so call one of them before
    ''' GetDataBar.
    ''' </summary>
    Public Sub New(UserID As String, ModelID As String, RailWay As Boolean)
        Me.UserID = UserID
        Me.ModelID = ModelID
        Me.RailWay = RailWay
    End Sub
    Public ReadOnly Property FileName As String
        Get
            ' Computed afresh on each use, so changing ModelID or RailWay redirects both Input and
            ' Write to another file.
            Return BeamMain.GetModelPath(UserID, RailWay) & GetString(7146) & ModelID & GetString(7152)
        End Get
    End Property

    ''' <summary>
    ''' Reads the fields in exactly the order Write puts them, so any change in order, count or type
    ''' must be made in both methods. A missing file leaves every field unchanged. Under On Error
    ''' Resume Next, a failed step does not stop the later ones.
    ''' </summary>
    Public Sub Input()
        On Error Resume Next
        If Not IO.File.Exists(FileName) Then Exit Sub
        ' Input uses file number 17 and Write uses 6. Binary positions count from 1, so the read
        ' starts at the first byte.
        FileOpen(17, FileName, OpenMode.Binary, OpenAccess.Default, OpenShare.Default, -1)
        Seek(17, 1)
        FileGetObject(17, XD1)
        FileGetObject(17, XD2)
        FileGetObject(17, XD3)
        FileGetObject(17, XD4)
        FileGetObject(17, XS1)
        FileGetObject(17, XS2)
        FileGetObject(17, XS3)
        FileGetObject(17, XS4)
        FileGetObject(17, ZD1)
        FileGetObject(17, ZD2)
        FileGetObject(17, ZD3)
        FileGetObject(17, ZD4)
        FileGetObject(17, ZS1)
        FileGetObject(17, ZS2)
        FileGetObject(17, ZS3)
        FileGetObject(17, ZS4)
        FileGetObject(17, fD2)
        FileGetObject(17, fD1)
        FileGetObject(17, Space2)
        FileGetObject(17, Space1Mid)
        FileGetObject(17, Space1Side)
        FileGetObject(17, LD0)
        FileGetObject(17, LD1)
        FileGetObject(17, Ls)
        FileGetObject(17, wD)
        FileGetObject(17, wSx)
        FileGetObject(17, wSz)
        FileClose(17)
    End Sub

    ''' <summary>
    ''' Fills the standard layout and saves it at once as the record for DataID.
    ''' </summary>
    Public Sub AutoModel(DataID As String) '生成默认配筋
        XD1 = 16
        XS1 = 0.12
        XD2 = 16
        XS2 = 0.12
        XD3 = 12
        XS3 = 0.15
        XD4 = 12
        XS4 = 0.15
        ZD1 = 16
        ZS1 = 0.12
        ZD2 = 16
        ZS2 = 0.12
        ZD3 = 12
        ZS3 = 0.15
        ZD4 = 12
        ZS4 = 0.15

        fD2 = 16
        fD1 = 16
        LD0 = 5
        LD1 = 5
        Space2 = 0.1
        Space1Side = 0.1
        Space1Mid = 0.15
        Ls = 3.0
        wD = 10
        wSx = 0.6
        wSz = 0.6
        ' Must be set before Write, because FileName is built from ModelID.
        ModelID = DataID
        Write()
    End Sub

    ''' <summary>
    ''' Writes the same field sequence Input reads, starting at the beginning of the file.
    ''' </summary>
    Public Sub Write()
        On Error Resume Next
        FileOpen(6, FileName, OpenMode.Binary, OpenAccess.Default, OpenShare.Default, -1)
        FilePutObject(6, XD1)
        FilePutObject(6, XD2)
        FilePutObject(6, XD3)
        FilePutObject(6, XD4)
        FilePutObject(6, XS1)
        FilePutObject(6, XS2)
        FilePutObject(6, XS3)
        FilePutObject(6, XS4)
        FilePutObject(6, ZD1)
        FilePutObject(6, ZD2)
        FilePutObject(6, ZD3)
        FilePutObject(6, ZD4)
        FilePutObject(6, ZS1)
        FilePutObject(6, ZS2)
        FilePutObject(6, ZS3)
        FilePutObject(6, ZS4)
        FilePutObject(6, fD2)
        FilePutObject(6, fD1)
        FilePutObject(6, Space2)
        FilePutObject(6, Space1Mid)
        FilePutObject(6, Space1Side)
        FilePutObject(6, LD0)
        FilePutObject(6, LD1)
        FilePutObject(6, Ls)
        FilePutObject(6, wD)
        FilePutObject(6, wSx)
        FilePutObject(6, wSz)
        FileClose(6)
    End Sub

    ''' <summary>
    ''' Builds the DataBar for a beam with SpanNum spans. Data1 gets six rows from the X fields and
    ''' Data2 seven rows from the Z fields. Data3 comes from GetSpanBars and Data4 from the w
    ''' fields. Every number is stored in its string form, for example XS1 = 0.12 becomes "0.12".
    ''' </summary>
    Public Function GetDataBar(SpanNum As Integer) As DataBar
        Dim v As New DataBar
        With v
            .N1 = 6
            ReDim .Data1(.N1 - 1)
            For i = 0 To .N1 - 1
                .Data1(i) = New List(Of String)
            Next
            ' Each Data1 and Data2 row holds 11 entries: an id, a diameter, 1, a spacing, -1, -1,
            ' 0, 999, a label from GetString, and two empty strings.
            .Data1(0).Add(1)
            .Data1(0).Add(XD1)
            .Data1(0).Add(1)
            .Data1(0).Add(XS1)
            .Data1(0).Add(-1)
            .Data1(0).Add(-1)
            .Data1(0).Add(0)
            .Data1(0).Add(999)
            .Data1(0).Add(GetString(7172))
            .Data1(0).Add("")
            .Data1(0).Add("")
            .Data1(1).Add(2)
            .Data1(1).Add(XD2)
            .Data1(1).Add(1)
            .Data1(1).Add(XS2)
            .Data1(1).Add(-1)
            .Data1(1).Add(-1)
            .Data1(1).Add(0)
            .Data1(1).Add(999)
            .Data1(1).Add(GetString(7182))
            .Data1(1).Add("")
            .Data1(1).Add("")
            .Data1(2).Add(3)
            .Data1(2).Add(XD3)
            .Data1(2).Add(1)
            .Data1(2).Add(XS3)
            .Data1(2).Add(-1)
            .Data1(2).Add(-1)
            .Data1(2).Add(0)
            .Data1(2).Add(999)
            .Data1(2).Add(GetString(7190))
            .Data1(2).Add("")
            .Data1(2).Add("")
            .Data1(4).Add(3)
            .Data1(4).Add(XD4)
            .Data1(4).Add(1)
            .Data1(4).Add(XS4)
            .Data1(4).Add(-1)
            .Data1(4).Add(-1)
            .Data1(4).Add(0)
            .Data1(4).Add(999)
            .Data1(4).Add(GetString(7196))
            .Data1(4).Add("")
            .Data1(4).Add("")
            .Data1(3).Add(4)
            .Data1(3).Add(XD3)
            .Data1(3).Add(1)
            .Data1(3).Add(XS3)
            .Data1(3).Add(-1)
            .Data1(3).Add(-1)
            .Data1(3).Add(0)
            .Data1(3).Add(999)
            .Data1(3).Add(GetString(7202))
            .Data1(3).Add("")
            .Data1(3).Add("")
            .Data1(5).Add(5)
            .Data1(5).Add(XD4)
            .Data1(5).Add(1)
            .Data1(5).Add(XS4)
            .Data1(5).Add(-1)
            .Data1(5).Add(-1)
            .Data1(5).Add(0)
            .Data1(5).Add(999)
            .Data1(5).Add(GetString(7210))
            .Data1(5).Add("")
            .Data1(5).Add("")
            ' Ids 6 to 12 continue the numbering after Data1. ZD1 and ZD2 feed one row each, ZD4
            ' feeds ids 8 to 10, and ZD3 feeds ids 11 and 12.
            .N2 = 7
            ReDim .Data2(.N2 - 1)
            For i = 0 To .N2 - 1
                .Data2(i) = New List(Of String)
            Next
            .Data2(0).Add(6)
            .Data2(0).Add(ZD1)
            .Data2(0).Add(1)
            .Data2(0).Add(ZS1)
            .Data2(0).Add(-1)
            .Data2(0).Add(-1)
            .Data2(0).Add(0)
            .Data2(0).Add(999)
            .Data2(0).Add(GetString(7216))
            .Data2(0).Add("")
            .Data2(0).Add("")
            .Data2(1).Add(7)
            .Data2(1).Add(ZD2)
            .Data2(1).Add(1)
            .Data2(1).Add(ZS2)
            .Data2(1).Add(-1)
            .Data2(1).Add(-1)
            .Data2(1).Add(0)
            .Data2(1).Add(999)
            .Data2(1).Add(GetString(7222))
            .Data2(1).Add("")
            .Data2(1).Add("")
            .Data2(2).Add(8)
            .Data2(2).Add(ZD4)
            .Data2(2).Add(1)
            .Data2(2).Add(ZS4)
            .Data2(2).Add(-1)
            .Data2(2).Add(-1)
            .Data2(2).Add(0)
            .Data2(2).Add(999)
            .Data2(2).Add(GetString(7228))
            .Data2(2).Add("")
            .Data2(2).Add("")
            .Data2(3).Add(9)
            .Data2(3).Add(ZD4)
            .Data2(3).Add(1)
            .Data2(3).Add(ZS4)
            .Data2(3).Add(-1)
            .Data2(3).Add(-1)
            .Data2(3).Add(0)
            .Data2(3).Add(999)
            .Data2(3).Add(GetString(7236))
            .Data2(3).Add("")
            .Data2(3).Add("")
            .Data2(4).Add(10)
            .Data2(4).Add(ZD4)
            .Data2(4).Add(1)
            .Data2(4).Add(ZS4)
            .Data2(4).Add(-1)
            .Data2(4).Add(-1)
            .Data2(4).Add(0)
            .Data2(4).Add(999)
            .Data2(4).Add(GetString(7242))
            .Data2(4).Add("")
            .Data2(4).Add("")
            .Data2(5).Add(11)
            .Data2(5).Add(ZD3)
            .Data2(5).Add(1)
            .Data2(5).Add(ZS3)
            .Data2(5).Add(-1)
            .Data2(5).Add(-1)
            .Data2(5).Add(0)
            .Data2(5).Add(999)
            .Data2(5).Add(GetString(7248))
            .Data2(5).Add("")
            .Data2(5).Add("")
            .Data2(6).Add(12)
            .Data2(6).Add(ZD3)
            .Data2(6).Add(1)
            .Data2(6).Add(ZS3)
            .Data2(6).Add(-1)
            .Data2(6).Add(-1)
            .Data2(6).Add(0)
            .Data2(6).Add(999)
            .Data2(6).Add(GetString(7254))
            .Data2(6).Add("")
            .Data2(6).Add("")
            ' GetSpanBars sets N3 through ByRef to the number of rows it returns.
            .Data3 = GetSpanBars(.N3, SpanNum)
            ' When wD is zero or negative, N4 and Data4 keep their DataBar defaults. Otherwise
            ' each of the three rows holds six entries: id, wD, wSz twice, -1 and a label.
            If wD > 0 Then
                .N4 = 3
                ReDim .Data4(.N4 - 1)
                For i = 0 To .N4 - 1
                    .Data4(i) = New List(Of String)
                Next
                .Data4(0).Add(14)
                .Data4(0).Add(wD)
                .Data4(0).Add(wSz)
                .Data4(0).Add(wSz)
                .Data4(0).Add(-1)
                .Data4(0).Add(GetString(7260))
                .Data4(1).Add(15)
                .Data4(1).Add(wD)
                .Data4(1).Add(wSz)
                .Data4(1).Add(wSz)
                .Data4(1).Add(-1)
                .Data4(1).Add(GetString(7270))
                .Data4(2).Add(16)
                .Data4(2).Add(wD)
                .Data4(2).Add(wSz)
                .Data4(2).Add(wSz)
                .Data4(2).Add(-1)
                .Data4(2).Add(GetString(7276))
            End If
        End With
        Return v
    End Function

    ''' <summary>
    ''' The threshold is 12, so the default diameters 16 and 12 take the first string and wD = 10
    ''' takes the second.
    ''' </summary>
    Public Shared Function GetBarGrade(Diameter As Integer) As String
        If Diameter >= 12 Then
            Return GetString(7282)
        Else
            Return GetString(7288)
        End If
    End Function

    ''' <summary>
    ''' Supports are numbered 0 to o and spans 0 to o-1. Each row holds 9 entries; entries 6 and 7
    ''' give start and end as a support number joined to an offset from it. The row count is (o+1)
    ''' support rows, plus 2o side rows when enabled, plus o span rows. For o = 2 that gives 3 + 4 +
    ''' 2 = 9 rows.
    ''' </summary>
    Private Function GetSpanBars(ByRef n As Integer, o As Integer) As List(Of String)()
        Dim x As List(Of String)()
        ReDim x(1000)
        ' Column 0 of every fD2 support row is always 13.
        Dim dBarDiameter As Double = 13
        Dim C02 As Double
        Dim C03 As Double, C01 As Double
        Dim t As Integer
        If fD1 = fD2 Then
            C02 = 13
        Else
            C02 = 14
        End If
        ' Each support gets one fD2 row. Interior supports run from -LD1 to LD1, the first from 0
        ' to LD0, and the last from -LD0 to 0. With defaults (LD0 = LD1 = 5) that is -5..5, 0..5
        ' and -5..0. When o = 0, the last-support case is checked after the first and wins, giving
        ' -LD0..0.
        For p = 0 To o
            C03 = -LD1
            C01 = LD1
            If p = 0 Then
                C03 = 0
                C01 = LD0
            End If
            If p = o Then
                C03 = -LD0
                C01 = 0
            End If
            x(t) = New List(Of String)
            x(t).Add(dBarDiameter)
            x(t).Add(fD2)
            x(t).Add(2)
            x(t).Add(Space2)
            x(t).Add(0)
            x(t).Add(-1)
            x(t).Add(p & GetString(7294) & C03)
            x(t).Add(p & GetString(7300) & C01)
            x(t).Add(GetString(7306))
            t += 1
        Next
        ' Both conditions must hold for any side rows to exist. With the defaults (Ls = 3,
        ' Space1Side = 0.1) they do.
        If Ls > 0.1 And Space1Side > 0.01 Then
            For p = 0 To o
                ' An interior support gets one row on each side. With defaults they run from -8 to
                ' -5 and from 5 to 8. Continue For skips the single-row block below.
                If p > 0 And p < o Then
                    C03 = -LD1 - Ls
                    C01 = -LD1
                    x(t) = New List(Of String)
                    x(t).Add(C02)
                    x(t).Add(fD1)
                    x(t).Add(1)
                    x(t).Add(Space1Side)
                    x(t).Add(0)
                    x(t).Add(-1)
                    x(t).Add(p & GetString(7312) & C03)
                    x(t).Add(p & GetString(7318) & C01)
                    x(t).Add(GetString(7324))
                    t += 1

                    C03 = LD1
                    C01 = LD1 + Ls
                    x(t) = New List(Of String)
                    x(t).Add(C02)
                    x(t).Add(fD1)
                    x(t).Add(1)
                    x(t).Add(Space1Side)
                    x(t).Add(0)
                    x(t).Add(-1)
                    x(t).Add(p & GetString(7330) & C03)
                    x(t).Add(p & GetString(7336) & C01)
                    x(t).Add(GetString(7342))
                    t += 1
                    Continue For
                ElseIf p = 0 Then
                    C03 = LD0
                    C01 = LD0 + Ls
                ElseIf p = o Then
                    C03 = -LD0 - Ls
                    C01 = -LD0
                End If
                x(t) = New List(Of String)
                x(t).Add(C02)
                x(t).Add(fD1)
                x(t).Add(1)
                x(t).Add(Space1Side)
                x(t).Add(0)
                x(t).Add(-1)
                x(t).Add(p & GetString(7348) & C03)
                x(t).Add(p & GetString(7354) & C01)
                x(t).Add(GetString(7360))
                t += 1
            Next
        End If

        ' One row per span, running from support p at +(LD1+Ls) to support p+1 at -(LD1+Ls). The
        ' first span starts with LD0 and the last ends with LD0. With LD0 = 4, LD1 = 5, Ls = 3 and
        ' o = 2: span 0 runs from 0 at 7 to 1 at -8, and span 1 from 1 at 8 to 2 at -7.
        For p = 0 To o - 1
            C03 = LD1 + Ls
            C01 = LD1 + Ls
            If p = 0 Then C03 = LD0 + Ls
            If p = o - 1 Then C01 = LD0 + Ls
            x(t) = New List(Of String)
            x(t).Add(C02)
            x(t).Add(fD1)
            x(t).Add(1)
            x(t).Add(Space1Mid)
            x(t).Add(0)
            x(t).Add(-1)
            x(t).Add(p & GetString(7366) & C03)
            ' Negated so the end offset is measured back from support p+1.
            x(t).Add((p + 1) & GetString(7372) & -C01)
            x(t).Add(GetString(7378))
            t += 1
        Next
        ' Shrinks the 1001-slot array to the t rows actually filled, and reports that same count
        ' through n.
        ReDim Preserve x(t - 1)
        n = t
        Return x
    End Function
End Class
