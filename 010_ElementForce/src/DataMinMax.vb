Imports System.IO
Imports DataIO.BeamMain
Imports DataIO
''' <summary>
''' Holds the supports of one stage (DataID) of a beam. Input reads the support file, sorts it by
''' node, then fills each support's point and diagonal stiffness matrix. GetArray and GetData
''' exchange the raw values with an editor as rows of strings.
''' </summary>
Public Class DataSupport
    Inherits DataMain
    Private mEnabled As Boolean

    Private mPt() As Double
    Public Datas As List(Of SupportData)   '桩柱支承信息

    ''' <summary>
    ''' StageID becomes DataID, which selects the file name in DataIndex.
    ''' </summary>
    Public Sub New(ByVal Size As BeamSize, StageID As Integer)
        MyBase.New(Size)
        DataID = StageID
    End Sub
    Public Property Pt() As Double()
        Get
            Return mPt
        End Get
        Set(ByVal value As Double())
            mPt = value
        End Set
    End Property
    ''' <summary>
    ''' Returns 0 rather than failing when no supports have been loaded or set.
    ''' </summary>
    Public ReadOnly Property Count As Integer
        Get
            Dim mCount As Integer
            Try
                If Datas IsNot Nothing Then
                    mCount = Datas.Count
                Else
                    mCount = 0
                End If
            Catch ex As Exception
                mCount = 0
            End Try
            Return mCount
        End Get
    End Property

    Public Property Enabled() As Boolean
        Get
            Return mEnabled
        End Get
        Set(ByVal Value As Boolean)
            mEnabled = Value
        End Set
    End Property
    ''' <summary>
    ''' Built from the beam's user, direction, ID and railway plus DataID and the pier extension;
    ''' DataSupportsMetrix builds the same path with a different extension, so the two files sit
    ''' side by side.
    ''' </summary>
    Public ReadOnly Property DataIndex() As String
        Get
            Return GetForceInputPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & BACKSLANT & DataID & EXTNAME_PIER
        End Get
    End Property

    ''' <summary>
    ''' Builds fresh SupportData items so that editing the copy never changes this instance's list;
    ''' only NodeID, MetrixID and the three Ki and Type values are carried over.
    ''' </summary>
    Public Function Copy() As DataSupport
        Dim I As Integer
        Dim K As Integer
        Dim item As SupportData
        Dim newData As DataSupport

        newData = New DataSupport(Size, DataID)
        If Datas IsNot Nothing AndAlso Datas.Count > 0 Then
            newData.Datas = New List(Of SupportData)
            For I = 0 To Datas.Count - 1
                item = New SupportData
                item.NodeID = Datas(I).NodeID
                item.MetrixID = Datas(I).MetrixID
                For K = 0 To 2
                    item.Ki(K) = Datas(I).Ki(K)
                    item.Type(K) = Datas(I).Type(K)
                Next K
                newData.Datas.Add(item)
            Next I
        End If

        Copy = newData
    End Function

    ''' <summary>
    ''' Each row has eight columns: node, matrix ID, Ki for directions 0 to 2, then Type for
    ''' directions 0 to 2, and GetData reads them back in the same order. With no supports, ArrayA
    ''' is left as passed in.
    ''' </summary>
    Public Overloads Overrides Sub GetArray(ByRef Array As List(Of String), ByRef ArrayA() As List(Of String), Optional ByRef ArrayB() As List(Of String) = Nothing)
        Dim I As Integer

        Array = Nothing
        If Datas Is Nothing OrElse Datas.Count <= 0 Then Exit Sub
        ReDim ArrayA(Datas.Count - 1)
        For I = 0 To Datas.Count - 1
            ArrayA(I) = New List(Of String)
            With Datas(I)
                ArrayA(I).Add(.NodeID)
                ArrayA(I).Add(.MetrixID)
                ArrayA(I).Add(.Ki(0))
                ArrayA(I).Add(.Ki(1))
                ArrayA(I).Add(.Ki(2))
                ArrayA(I).Add(.Type(0))
                ArrayA(I).Add(.Type(1))
                ArrayA(I).Add(.Type(2))
            End With
        Next I
    End Sub

    ''' <summary>
    ''' Rows must hold at least eight entries in GetArray's column order, and the strings are
    ''' converted to the field types on assignment. An empty or missing ArrayA keeps the current
    ''' list instead of clearing it.
    ''' </summary>
    Public Overloads Overrides Sub GetData(ByVal Array As List(Of String), ByVal ArrayA() As List(Of String), Optional ByvalArrayB() As List(Of String) = Nothing)
        Dim I As Integer
        Dim item As SupportData

        If ArrayA Is Nothing OrElse ArrayA.Length <= 0 Then Exit Sub
        Datas = New List(Of SupportData)
        For I = 0 To UBound(ArrayA)
            item = New SupportData()
            With item
                ReDim .Ki(2)
                ReDim .Type(2)
                .NodeID = ArrayA(I)(0)
                .MetrixID = ArrayA(I)(1)
                .Ki(0) = ArrayA(I)(2)
                .Ki(1) = ArrayA(I)(3)
                .Ki(2) = ArrayA(I)(4)
                .Type(0) = ArrayA(I)(5)
                .Type(1) = ArrayA(I)(6)
                .Type(2) = ArrayA(I)(7)
            End With
            Datas.Add(item)
        Next I
    End Sub

    ''' <summary>
    ''' Errors are ignored, so a missing or short file leaves whatever was read up to that point.
    ''' </summary>
    Public Overloads Overrides Sub Input()
        Dim I As Integer
        Dim nCount As Integer
        Dim data As SupportData
        Dim J As Integer
        On Error Resume Next
        If DataIndex Is Nothing OrElse DataIndex = "" Then Exit Sub
        If File.Exists(DataIndex) = False Then Exit Sub
        FileOpen(2, DataIndex, OpenMode.Binary)
        ' File layout: the support count first, then for each support NodeID, MetrixID and, for
        ' each of the three directions, Ki followed by Type; Write uses the same order.
        Seek(2, 1) : FileGetObject(2, nCount)
        If nCount > 0 Then
            Datas = New List(Of SupportData)
            For I = 0 To nCount - 1
                data = New SupportData
                With data
                    ReDim .Ki(2)
                    ReDim .Type(2)
                    FileGetObject(2, .NodeID)
                    FileGetObject(2, .MetrixID)
                    For J = 0 To 2
                        FileGetObject(2, .Ki(J))
                        FileGetObject(2, .Type(J))
                    Next J
                End With
                Datas.Add(data)
            Next I
        End If
        FileClose(2)
        ' Sorting and the two derived fills run only here, so supports set through GetData get no
        ' Pt or K until the next Input.
        OrderSupport()
        Call getSupportPt()
        Call getMatrixK()
    End Sub

    ''' <summary>
    ''' Loads the beam's node list and looks up each support's point; NodeID is 1-based, so node 1
    ''' reads NodePt(0).
    ''' </summary>
    Private Sub getSupportPt()
        Dim I As Integer
        Dim nodeObj As DataNodes

        If Datas Is Nothing Then Exit Sub
        If Datas.Count = 0 Then Exit Sub

        nodeObj = New DataNodes(Size)
        Call nodeObj.Input()

        For I = 0 To Count - 1
            Datas(I).Pt = nodeObj.NodePt(Datas(I).NodeID - 1).Pt
        Next I
    End Sub

    ''' <summary>
    ''' Builds a 3×3 matrix for each support with Ki on the diagonal and zeros elsewhere.
    ''' </summary>
    Private Sub getMatrixK()
        Dim I As Integer
        Dim nCount As Integer
        Dim Kii As Double

        If Datas Is Nothing Then Exit Sub
        If Datas.Count = 0 Then Exit Sub

        For I = 0 To Datas.Count - 1

            ReDim Datas(I).K(2, 2)

            For nCount = 0 To 2
                Kii = Datas(I).Ki(nCount)
                ' A value whose integer part, after adding 10^-4, is 1 becomes a very large
                ' stiffness, which makes that direction rigid. For example, 0.99995 gives
                ' Int(1.00005) = 1 and becomes 1.0E+20, and 1.5 gives 1 and also becomes rigid,
                ' while 0.5 gives 0 and stays 0.5.
                If Int(Kii + 10 ^ -4) = 1 Then Kii = 1.0E+20
                Datas(I).K(nCount, nCount) = Kii
            Next nCount
        Next I
    End Sub

    ''' <summary>
    ''' Writes the count and then each support in the layout Input expects; with no supports, only
    ''' the count 0 is written.
    ''' </summary>
    Public Overloads Overrides Sub Write()
        Dim I As Integer
        Dim nCount As Integer
        Dim item As SupportData

        FileOpen(3, DataIndex, OpenMode.Binary)
        FilePutObject(3, Count)
        If Count > 0 AndAlso Count > 0 Then
            For I = 0 To Count - 1
                item = Datas(I)
                FilePutObject(3, item.NodeID)
                FilePutObject(3, item.MetrixID)
                For nCount = 0 To 2
                    FilePutObject(3, item.Ki(nCount))
                    FilePutObject(3, item.Type(nCount))
                Next
            Next I
        End If
        FileClose(3)
    End Sub

    ''' <summary>
    ''' Exchange sort into ascending NodeID, in which an entry is moved forward only when its NodeID
    ''' is positive. For example, IDs 5, 0, 3 become 3, 0, 5, because 0 is never pulled ahead of 5
    ''' and 5 is never placed ahead of 0.
    ''' </summary>
    Public Sub OrderSupport()
        Dim I As Integer
        Dim J As Integer
        Dim data As SupportData
        If Datas Is Nothing Then Exit Sub
        If Datas.Count = 0 Then Exit Sub
        For I = 0 To Count - 2
            For J = I + 1 To Count - 1
                If Datas(J).NodeID > 0 And Datas(J).NodeID < Datas(I).NodeID Then
                    data = Datas(I)
                    Datas(I) = Datas(J)
                    Datas(J) = data
                End If
            Next J
        Next I
    End Sub
End Class

''' <summary>
''' Holds one 3×3 support stiffness matrix. It is read from and written to its own file as nine
''' values row by row, and exchanged with the editor as three rows of three strings.
''' </summary>
Public Class DataSupportsMetrix
    Inherits DataMain
    Private Ki(,) As Double

    Public Sub New(ByVal Size As BeamSize)
        MyBase.New(Size)
    End Sub
    Public ReadOnly Property DataIndex() As String
        Get
            Return GetForceInputPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & BACKSLANT & DataID & EXTNAME_BSUP
        End Get
    End Property

    ''' <summary>
    ''' Row J of ArrayA holds Ki(J,0), Ki(J,1) and Ki(J,2); nothing is filled if no matrix is
    ''' loaded.
    ''' </summary>
    Public Overloads Overrides Sub GetArray(ByRef Array As List(Of String), ByRef ArrayA() As List(Of String), Optional ByRef ArrayB() As List(Of String) = Nothing)
        Dim J As Integer

        Array = Nothing
        If Ki Is Nothing Then Exit Sub

        ReDim ArrayA(2)
        For J = 0 To 2
            ArrayA(J) = New List(Of String)
            ArrayA(J).Add(Ki(J, 0))
            ArrayA(J).Add(Ki(J, 1))
            ArrayA(J).Add(Ki(J, 2))
        Next J
    End Sub

    Public Overloads Overrides Sub GetData(ByVal Array As List(Of String), ByVal ArrayA() As List(Of String), Optional ByvalArrayB() As List(Of String) = Nothing)
        Dim I As Integer

        ' The matrix is reset to zeros before the check, so a missing ArrayA clears it; each row
        ' needs at least three entries.
        ReDim Ki(2, 2)
        If ArrayA Is Nothing Then Exit Sub
        For I = 0 To UBound(ArrayA)
            Ki(I, 0) = ArrayA(I)(0)
            Ki(I, 1) = ArrayA(I)(1)
            Ki(I, 2) = ArrayA(I)(2)
        Next I
    End Sub

    Public Overloads Overrides Sub Input()
        Dim I As Integer
        Dim J As Integer

        On Error Resume Next
        If DataIndex Is Nothing OrElse DataIndex = "" Then Exit Sub
        If File.Exists(DataIndex) = False Then Exit Sub
        FileOpen(2, DataIndex, OpenMode.Binary)
        ' Resetting first means that values not read because of an ignored error stay zero.
        ReDim Ki(2, 2)
        For I = 0 To 2
            For J = 0 To 2
                FileGetObject(2, Ki(I, J))
            Next J
        Next I
        FileClose(2)
    End Sub

    Public Overloads Overrides Sub Write()
        Dim I As Integer
        Dim J As Integer

        On Error Resume Next
        FileOpen(3, DataIndex, OpenMode.Binary)
        ' Makes sure a 3×3 array exists, so an unloaded matrix is written as nine zeros and Input
        ' can always read nine values.
        ReDim Preserve Ki(2, 2)
        For I = 0 To 2
            For J = 0 To 2
                FilePutObject(3, Ki(I, J))
            Next J
        Next I
        FileClose(3)
    End Sub
End Class
