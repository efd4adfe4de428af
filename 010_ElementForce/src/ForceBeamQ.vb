''' <summary>
''' Holds one construction stage's distributed deck loads for a beam, stores them in a binary file
''' for that stage, and turns them into element load vectors. Each DataQ record gives a load's start
''' and end positions, its intensity, a direction code and a load ID. Input and Write read and write
''' the records in a fixed field order, while GetArray and GetData pass them to and from rows of
''' strings. GetBeamQForce clips each load to every deck element it overlaps and turns the clipped
''' part into equivalent end forces.
''' </summary>
Public Class ForceBeamQ

    Public GroupSTR As String
    Public GroupID() As Integer

#Region "结构"

    ''' <summary>
    ''' 单点荷载
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure DataQ

        ''' <summary>
        ''' 始端距离左节点距离
        ''' </summary>
        ''' <remarks></remarks>
        Dim Xi As Double

        ''' <summary>
        ''' 末端距离左节点距离
        ''' </summary>
        ''' <remarks></remarks>
        Dim Xj As Double


        ''' <summary>
        ''' 始端集度
        ''' </summary>
        ''' <remarks></remarks>
        Dim Qi As Double

        ''' <summary>
        ''' 荷载方向，用EquivalentForce.GetForceDir2D方法进行转换
        ''' </summary>
        ''' <remarks></remarks>
        Dim Dir As Integer

        ''' <summary>
        ''' 对应的荷载ID
        ''' </summary>
        ''' <remarks></remarks>
        Dim ForceID As String
    End Structure


    Public Forces As List(Of DataQ)
#End Region

    ''' <summary>
    ''' 待上线，2；依次，1， 3，5，4
    ''' </summary>
    ''' <remarks></remarks>
    Public StageID As Integer

    Public ReadOnly Property LoadType As String
        Get
            Return "施工工况" & StageID
        End Get
    End Property


    Public Size As DataIO.BeamSize
    Public Sub New(ByVal Size As DataIO.BeamSize, ByVal StageID As Integer)
        Me.Size = Size
        Me.StageID = StageID
    End Sub

    Public Function GetForceTypeID() As Integer

        GetForceTypeID = 0
        ' A type ID is given only for stage 999: it is one less than the ForceID of the first
        ' record, with the string converted implicitly. Every other case returns 0.
        If StageID = 999 AndAlso Forces IsNot Nothing AndAlso Forces.Count > 0 Then '静活载
            GetForceTypeID = Forces(0).ForceID - 1
        End If
    End Function

    Public ReadOnly Property DataIndex() As String
        Get
            Dim fpath As String = DataIO.BeamMain.GetForceInputPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay)
            ' There is one file per stage, named after StageID, inside the beam's force input
            ' folder.
            Return fpath & "\\Load_Stage_" & StageID & ".dat"
        End Get
    End Property


    Public Function GetArray() As List(Of String)()
        GetArray = Nothing
        If Forces Is Nothing OrElse Forces.Count <= 0 Then Exit Function
        Dim R(Forces.Count - 1) As List(Of String)
        For i As Integer = 0 To Forces.Count - 1
            R(i) = New List(Of String)
            Dim D As DataQ = Forces(i)
            ' Row layout is: 1-based row number, Xi, Xj, Qi, Dir, ForceID, each stored as text.
            ' GetData reads columns 1 to 5 back and ignores column 0.
            R(i).Add(i + 1)
            R(i).Add(D.Xi)
            R(i).Add(D.Xj)

            R(i).Add(D.Qi)

            R(i).Add(D.Dir)
            R(i).Add(D.ForceID)
        Next
        Return R
    End Function


    Public Sub GetData(ByVal Arr As List(Of String)())
        If Arr Is Nothing OrElse Arr.Length <= 0 Then Exit Sub

        Forces = New List(Of DataQ)
        For i As Integer = 0 To UBound(Arr)
            Dim D As New DataQ
            D.Xi = Arr(i)(1)
            D.Xj = Arr(i)(2)
            D.Qi = Arr(i)(3)
            D.Dir = Arr(i)(4)
            D.ForceID = Arr(i)(5)
            Forces.Add(D)
        Next
    End Sub


    ''' <summary>
    ''' 输入数据
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Input()
        Dim f As Integer = 2

        Forces = Nothing
        Dim Nbr As Integer

        Dim D As DataQ

        If System.IO.File.Exists(DataIndex) Then
            ' From here on, read errors are skipped, so a damaged file can leave Forces partly
            ' filled or GroupSTR unread instead of raising an error.
            On Error Resume Next
            FileOpen(f, DataIndex, OpenMode.Binary, OpenAccess.Default)

            Seek(f, 1)
            ' The file layout matches Write: the record count, then Xi, Xj, Qi, Dir and ForceID
            ' for each record, then GroupSTR, which is split into GroupID.
            FileGetObject(f, Nbr)

            If Nbr > 0 Then
                Forces = New List(Of DataQ)
                For i As Integer = 0 To Nbr - 1
                    D = New DataQ
                    FileGetObject(f, D.Xi)
                    FileGetObject(f, D.Xj)
                    FileGetObject(f, D.Qi)
                    FileGetObject(f, D.Dir)
                    FileGetObject(f, D.ForceID)
                    Forces.Add(D)
                Next
            End If
            FileGetObject(f, GroupSTR)
            GroupID = Maths.Array.ApartInteger(GroupSTR, True)
        End If
        ' This line runs whether or not the file exists.
        FileClose(f)
    End Sub

    ''' <summary>
    ''' 输出数据
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Write()
        Dim f As Integer = 3
        Dim Nbr As Integer

        ' With no records, the count written is 0 and only GroupSTR follows it.
        If Forces IsNot Nothing AndAlso Forces.Count > 0 Then
            Nbr = Forces.Count
        End If


        FileOpen(f, DataIndex, OpenMode.Binary, OpenAccess.Default)
        FilePutObject(f, Nbr)

        If Nbr > 0 Then
            Dim d As DataQ
            For IDX As Integer = 0 To Nbr - 1
                d = Forces(IDX)
                FilePutObject(f, d.Xi)
                FilePutObject(f, d.Xj)
                FilePutObject(f, d.Qi)
                FilePutObject(f, d.Dir)
                FilePutObject(f, d.ForceID)
            Next
        End If

        FilePutObject(f, GroupSTR)
        FileClose(f)
    End Sub

#Region "加载入单元"


    ''' <summary>
    ''' 施加恒荷载在主梁上
    ''' </summary>
    ''' <param name="Eles"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetBeamQForce(ByVal Eles As List(Of Element2D)) As List(Of Force)

        If Forces Is Nothing OrElse Forces.Count = 0 Then Return Nothing

        GetBeamQForce = New List(Of Force)

        For iq As Integer = 0 To Forces.Count - 1

            Dim St As DataQ = Forces(iq)

            ' Each load is widened by 0.01 at both ends, so elements that only touch its ends are
            ' still caught.
            Dim Xi As Double = St.Xi - 0.01 '间距的裕量
            Dim Xj As Double = St.Xj + 0.01 '间距的裕量

            For Ie As Integer = 0 To Eles.Count - 1

                Dim PI As Double = Eles(Ie).PtI(0)
                Dim PJ As Double = Eles(Ie).PtJ(0)


                ' Only deck elements whose x-range overlaps the widened load receive a share of
                ' it.
                If Eles(Ie).Type = ElementType.桥面单元 And PI < Xj And PJ > Xi Then

                    Dim TI As Double
                    Dim TJ As Double

                    ' These bounds are the part of the load that falls on this element. For
                    ' example, a load from 0 to 10 on an element from 8 to 12 gives TI = 8 and TJ
                    ' = 10.
                    TI = Math.Max(PI, St.Xi)
                    TJ = Math.Min(PJ, St.Xj)

                    Dim L As Double = Math.Abs(Eles(Ie).PtJ(0) - Eles(Ie).PtI(0))
                    ' Elements with a horizontal length near zero, or that only touch the load's
                    ' end within the margin, are skipped.
                    If L > 0.001 And TJ > TI Then
                        Dim q As Double = St.Qi

                        ' The uniform intensity over TI to TJ is solved on the element length L, with offsets from the left node.
                        Dim Fij() As Double = EquivalentForce.GetQYForce2D(q, TI - PI, TJ - PI, L)
                        Dim PPP As New Force
                        PPP.EleID = Eles(Ie).ID
                        PPP.NI = Eles(Ie).NI
                        PPP.NJ = Eles(Ie).NJ
                        PPP.R = Eles(Ie).R6
                        PPP.RT = Eles(Ie).RT6
                        ' The local result is transformed with the element's R matrix before it is
                        ' stored.
                        PPP.Fij = Maths.Matrix.Multip(PPP.R, Fij)
                        GetBeamQForce.Add(PPP)
                    End If
                End If
            Next
        Next

    End Function

#End Region

End Class
