''' <summary>
''' Describes one load case. Point loads P sit at positions XP, and distributed loads Q run from QXi
''' to QXj. Each Get method replaces these arrays with a fixed pattern, unless its flag makes it
''' exit early, in which case the previous arrays are kept. Input and Write persist the same fields
''' in the same order.
''' </summary>
Public Class LoadData

    ''' <summary>
    ''' The multiplier stored with the load. The highway patterns set it to 1.2, and every other
    ''' pattern sets it to 1.
    ''' </summary>
    Public KQp#
    Public NumP As Integer
    Public XP() As Double
    Public P() As Double

    ''' <summary>
    ''' NumQ is a Double, not an Integer, so Input and Write exchange it as a Double. Changing its
    ''' type would change the file layout.
    ''' </summary>
    Public NumQ#
    Public Q() As Double
    Public QXi() As Double
    Public QXj() As Double

    Private mUserID$

    Public Sub New(ByVal UserID As String)
        mUserID = UserID
    End Sub

    Public Sub New()
    End Sub

    Default Public Overridable ReadOnly Property DataIndex(ByVal UserLoadID$) As String
        Get
            ' The path is built from the user's data folder, a fixed prefix, the load ID and a
            ' fixed suffix. An object made with the parameterless constructor has no user ID set.
            Return DataPath(mUserID) & Varibles_Pub(18) & UserLoadID & Varibles_Pub(19)
        End Get
    End Property

    '获取桥梁高度方向的均布车队荷载--1号
    Public Sub GetLoadHeightWayI(ByVal MaxSpan As Double)
        If Not Varibles_Pub(16) Then Exit Sub
        NumQ = 1
        ReDim Q(0), QXi(0), QXj(0)
        ' One distributed load spans -5000 to 5000. XP(0) stays 0 after the ReDim below, so the
        ' point load sits at the origin.
        Q(0) = -10.5 : QXi(0) = -5000.0 : QXj(0) = 5000.0

        NumP = 1
        ReDim XP(0), P(0)
        If MaxSpan <= 5 Then
            P(0) = -180
        ElseIf MaxSpan >= 50 Then
            P(0) = -360
        Else
            ' The point load grows linearly between spans of 5 and 50. For example, MaxSpan 27.5
            ' gives -180 + 22.5 × (-180) / 45 = -270.
            P(0) = -180 + (MaxSpan - 5) * (-180) / 45
        End If
        KQp = 1.2
    End Sub

    '获取桥梁高度方向的均布车队荷载--II号
    Public Sub GetLoadHeightWayII(ByVal MaxSpan As Double)
        If Varibles_Pub(20) Then Exit Sub
        NumQ = 1
        ReDim Q(0), QXi(0), QXj(0)
        ' Both the distributed value and the point-load range are three quarters of the previous
        ' pattern's values. For example, MaxSpan 27.5 gives -135 + 22.5 × (-135) / 45 = -202.5.
        Q(0) = -7.875 : QXi(0) = -5000.0 : QXj(0) = 5000.0

        NumP = 1
        ReDim XP(0), P(0)
        If MaxSpan <= 5 Then
            P(0) = -135
        ElseIf MaxSpan >= 50 Then
            P(0) = -270
        Else
            P(0) = -135 + (MaxSpan - 5) * (-135) / 45
        End If
        KQp = 1.2
    End Sub


    '获取铁路直荷载
    Public Sub GetLoadRailWayZHZ()
        If Varibles_Pub(24) Then Exit Sub
        NumQ = 2
        ReDim Q(1), QXi(1), QXj(1)
        ' The two distributed segments meet at 37.5. Here the point loads are stored as positive
        ' values while the distributed loads are negative.
        Q(0) = -92 : QXi(0) = 7.5 : QXj(0) = 37.5
        Q(1) = -80 : QXi(1) = 37.5 : QXj(1) = 5000.0

        NumP = 5
        ReDim XP(4), P(4)
        ' Five equal point loads are spaced 1.5 apart, from 0 to 6.
        P(0) = 220 : XP(0) = 0
        P(1) = 220 : XP(1) = 1.5
        P(2) = 220 : XP(2) = 3.0
        P(3) = 220 : XP(3) = 4.5
        P(4) = 220 : XP(4) = 6.0
        KQp = 1
    End Sub

    '获取铁路支座直接作用的集中荷载
    Public Sub GetLoadRailWayZHZs()
        ' This pattern has no flag check. The Q arrays are not cleared, but NumQ = 0 makes Write
        ' skip them.
        NumQ = 0
        NumP = 3
        ReDim XP(2), P(2)
        P(0) = 250 : XP(0) = -1.5
        P(1) = 250 : XP(1) = 0
        P(2) = 250 : XP(2) = 1.5
        KQp = 1
    End Sub

    '铁路制动
    Public Sub GetLoadRailWayZK()
        If Varibles_Pub(28) Then Exit Sub
        NumQ = 2
        ReDim Q(1), QXi(1), QXj(1)
        ' The distributed loads leave a gap between -3.2 and 3.2, where the four point loads sit
        ' 1.6 apart.
        Q(0) = -64 : QXi(0) = -5000 : QXj(0) = -3.2
        Q(1) = -64 : QXi(1) = 3.2 : QXj(1) = 5000.0

        NumP = 4
        ReDim XP(3), P(3)
        P(0) = 200 : XP(0) = -2.4
        P(1) = 200 : XP(1) = -0.8
        P(2) = 200 : XP(2) = 0.8
        P(3) = 200 : XP(3) = 2.4
        KQp = 1
    End Sub

    '铁路制动支座直接作用的集中荷载
    Public Sub GetLoadRailWayZKs()
        If Not Varibles_Pub(32) Then Exit Sub
        NumQ = 0
        NumP = 4
        ReDim XP(3), P(3)
        P(0) = 250 : XP(0) = -2.4
        P(1) = 250 : XP(1) = -0.8
        P(2) = 250 : XP(2) = 0.8
        P(3) = 250 : XP(3) = 2.4
        KQp = 1
    End Sub
    '人群荷载
    Public Sub GetCrowdLoad(ByVal Wideth As Double, ByVal Qc As Double)
        ' The P arrays are left as they were, and NumP = 0 keeps Write from saving them.
        NumP = 0
        NumQ = 1
        ReDim Q(0), QXi(0), QXj(0)
        ' The distributed value is the intensity times the width, with its sign flipped. For
        ' example, Qc 3.5 and width 2 give -7.
        Q(0) = -Qc * Wideth : QXi(0) = -5000 : QXj(0) = 5000
        KQp = 1
    End Sub

    '读入荷载信息
    Public Sub Input(ByVal UserLoadID As String)
        If Not Varibles_Pub(36) Then Exit Sub
        Dim DatPath$ = DataIndex(UserLoadID)
        ' A missing file leaves all fields unchanged.
        If Not IO.File.Exists(DatPath) Then Exit Sub
        On Error GoTo ReadFailed
        FileOpen(2, DatPath, OpenMode.Binary)
        Seek(2, 1)
        Dim I%
        ' The read order must match Write exactly: NumP, KQp, then XP/P pairs, then NumQ, then
        ' Q/QXi/QXj triples.
        FileGetObject(2, NumP)
        FileGetObject(2, KQp)
        If NumP > 0 Then
            ReDim XP(NumP - 1), P(NumP - 1)
            For I = 0 To NumP - 1
                FileGetObject(2, XP(I))
                FileGetObject(2, P(I))
            Next I
        End If

        FileGetObject(2, NumQ)
        If NumQ > 0 Then
            ReDim Q(NumQ - 1), QXi(NumQ - 1), QXj(NumQ - 1)
            For I = 0 To NumQ - 1
                FileGetObject(2, Q(I))
                FileGetObject(2, QXi(I))
                FileGetObject(2, QXj(I))
            Next I
        End If
        FileClose(2)
        Exit Sub

ReadFailed:
        Dim ReadError As Exception = Err.GetException()
        FileClose(2)
        Throw ReadError
    End Sub

    Public Sub Write(ByVal UserLoadID As String)
        If Not Varibles_Pub(40) Then Exit Sub
        On Error GoTo WriteFailed
        Dim DATPath$ = DataIndex(UserLoadID)
        FileOpen(3, DATPath, OpenMode.Binary)
        Dim I%
        ' Arrays are written up to NumP and NumQ, so those counts must not exceed the array
        ' lengths.
        FilePutObject(3, NumP)
        FilePutObject(3, KQp)
        If NumP > 0 Then
            For I = 0 To NumP - 1
                FilePutObject(3, XP(I))
                FilePutObject(3, P(I))
            Next I
        End If
        FilePutObject(3, NumQ)
        If NumQ > 0 Then
            For I = 0 To NumQ - 1
                FilePutObject(3, Q(I))
                FilePutObject(3, QXi(I))
                FilePutObject(3, QXj(I))
            Next I
        End If
        FileClose(3)
        Exit Sub

WriteFailed:
        Dim WriteError As Exception = Err.GetException()
        FileClose(3)
        Throw WriteError
    End Sub

End Class
