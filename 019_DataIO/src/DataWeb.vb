'主腹板
Public Class DataWeb
    Inherits BeamSize

    ''' <summary>
    ''' Holds one entry per section row. It is Nothing after GetData receives no rows.
    ''' </summary>
    Public Datas As List(Of WebData)

    '中腹板个数
    Public MidWebNum As Integer

    Public ReadOnly Property BoxNum() As Integer
        Get
            ' The number of boxes is one more than the middle webs, so 2 middle webs give 3
            ' boxes.
            Return MidWebNum + 1
        End Get
    End Property

    ''' <summary>
    ''' Passes the identifiers to BeamSize; FileName builds the path for this data from them.
    ''' </summary>
    Public Sub New(ByVal UserID As String, ByVal BeamDir As String, ByVal BeamID As String, ByVal Railway As Boolean)
        MyBase.New(UserID, BeamDir, BeamID, Railway)
    End Sub

    Public Sub New()
    End Sub

    Public Overrides ReadOnly Property FileName() As String
        Get
            Return BeamMain.GetDataPath(UserID, BeamDir, BeamID, RailWay) + "DataWeb.cx"
        End Get
    End Property

    Friend Overrides Sub GetArray(ByRef Array0 As List(Of String), ByRef ArrayA As System.Collections.Generic.List(Of String)(), Optional ByRef ArrayB As System.Collections.Generic.List(Of String)() = Nothing)
        ' The header row holds a single cell with the middle web count, and GetWebDataArray
        ' builds the body rows.
        Array0 = New List(Of String)
        Array0.Add(MidWebNum)
        ArrayB = Nothing
        ArrayA = GetWebDataArray(MidWebNum, Datas)
    End Sub

    ''' <summary>
    ''' Shared so that rows can be built from any list. Each row holds Axis, xSTR, a constant 0
    ''' and SideWebH. For a middle web count from 1 to 10 it also gets 30 cells: heights in
    ''' cells 4–13, Zi values in 14–23 and align modes in 24–33. A null or empty list gives
    ''' Nothing.
    ''' </summary>
    Public Shared Function GetWebDataArray(MidWebCount As Integer, Datas As List(Of WebData)) As System.Collections.Generic.List(Of String)()
        Dim Array As List(Of String)()
        Array = Nothing
        If Datas IsNot Nothing AndAlso Datas.Count > 0 Then

            Dim L7(), L11(), L13() As String, I, J As Integer
            ReDim Array(Datas.Count - 1)
            For I = 0 To Datas.Count - 1
                Array(I) = New List(Of String)
                With Datas(I)
                    Array(I).Add(.Axis)
                    Array(I).Add(.xSTR)
                    Array(I).Add(0)
                    Array(I).Add(.SideWebH)
                    L7 = Maths.Array.ApartString(.MidWebH, False)
                    L11 = Maths.Array.ApartString(.MidWebZi, False)
                    L13 = Maths.Array.ApartString(.MidWebAlignMode, False)
                End With
                ' Outside the range 1 to 10, a row keeps only its first four cells.
                If MidWebCount > 0 And MidWebCount <= 10 Then
                    For J = 0 To 29
                        Array(I).Add("")
                    Next
                    ' Fits each split list to exactly MidWebCount entries. With a count of 2
                    ' and heights "5,6,7", cells 4 and 5 get "5" and "6", and the unused cells
                    ' stay "".
                    ReDim Preserve L7(MidWebCount - 1), L11(MidWebCount - 1), L13(MidWebCount - 1)
                    For J = 0 To UBound(L7)
                        Array(I)(4 + J) = L7(J)
                    Next
                    For J = 0 To UBound(L11)
                        Array(I)(14 + J) = L11(J)
                    Next
                    For J = 0 To UBound(L13)
                        Array(I)(24 + J) = L13(J)
                    Next
                End If
            Next
        End If
        Return Array
    End Function

    Friend Overrides Sub GetData(Array0 As List(Of String), ArrayA As System.Collections.Generic.List(Of String)(), Optional ByVal ArrayB As System.Collections.Generic.List(Of String)() = Nothing)
        ' Array0 must hold the count cell. Column 2 of each row is ignored.
        MidWebNum = CInt(Array0(0))
        Datas = Nothing
        If ArrayA IsNot Nothing AndAlso ArrayA.Length > 0 Then
            Datas = New List(Of WebData)
            For I As Integer = 0 To UBound(ArrayA)
                Dim Web As New WebData
                Web.Axis = ArrayA(I)(0)
                Web.xSTR = ArrayA(I)(1)
                Web.SideWebH = CDbl(ArrayA(I)(3))
                Web.MidWebH = ""
                Web.MidWebZi = ""
                Web.MidWebAlignMode = ""
                ' When there are 1 to 10 middle webs, all 34 cells must be present. Each group of 10
                ' cells is joined with a trailing comma, so "5", "6" and eight empty cells
                ' become "5,6,,,,,,,,,". Otherwise the three strings stay empty.
                If MidWebNum > 0 And MidWebNum <= 10 Then
                    For J As Integer = 4 To 13
                        Web.MidWebH += ArrayA(I)(J) + ","
                    Next
                    For J As Integer = 14 To 23
                        Web.MidWebZi += ArrayA(I)(J) + ","
                    Next
                    For J As Integer = 24 To 33
                        Web.MidWebAlignMode += ArrayA(I)(J) + ","
                    Next
                End If
                Datas.Add(Web)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Compiled only in DEBUG builds; otherwise nothing is loaded. A missing file leaves Datas
    ''' as it was.
    ''' </summary>
    Public Overrides Sub Input()
#If DEBUG = True Then
        If IO.File.Exists(FileName) = False Then
            Return
        End If
        Datas = New List(Of WebData)
        FileOpen(3, FileName, OpenMode.Binary)
        Try
        Seek(3, 1)
        Dim Num As Integer
        ' The file holds the middle web count, the row count, six fields per row, and the
        ' middle web count again, which overwrites the first value read.
        FileGetObject(3, MidWebNum)
        FileGetObject(3, Num)
        If Num > 0 Then
            For I As Integer = 0 To Num - 1
                Dim D As New WebData
                With D
                    FileGetObject(3, .Axis)
                    FileGetObject(3, .xSTR)
                    FileGetObject(3, .SideWebH)
                    FileGetObject(3, .MidWebH)
                    FileGetObject(3, .MidWebZi)
                    FileGetObject(3, .MidWebAlignMode)
                End With
                Datas.Add(D)
            Next
        End If
        FileGetObject(3, MidWebNum)
        Finally
            FileClose(3)
        End Try
#End If
    End Sub

    ''' <summary>
    ''' Sets X0 from each row's Axis and xSTR. Each element is copied, changed and stored back
    ''' so the change reaches the list even if WebData is a value type. It only runs in DEBUG
    ''' builds.
    ''' </summary>
    Public Sub GetAbsolutX(ByVal MySize As BeamSize)
        If Datas Is Nothing OrElse Datas.Count = 0 Then Return
#If DEBUG = True Then
        For I As Integer = 0 To Datas.Count - 1
            Dim D As WebData = Datas(I)
            D.X0 = MySize.GetAbsoluteX(Datas(I).Axis, Datas(I).xSTR)
            Datas(I) = D
        Next
#End If
    End Sub


    Public Overrides Sub Write()
#If DEBUG = True Then
        ' An empty or missing list writes nothing, so any existing file is kept. The output
        ' order matches Input.
        If Datas Is Nothing OrElse Datas.Count = 0 Then Return
        Dim Num As Integer = Datas.Count
        FileOpen(4, FileName, OpenMode.Binary)
        Try
        FilePutObject(4, MidWebNum)
        FilePutObject(4, Num)
        If Num > 0 Then
            For I As Integer = 0 To Num - 1
                With Datas(I)
                    FilePutObject(4, .Axis)
                    FilePutObject(4, .xSTR)
                    FilePutObject(4, .SideWebH)
                    FilePutObject(4, .MidWebH)
                    FilePutObject(4, .MidWebZi)
                    FilePutObject(4, .MidWebAlignMode)
                End With
            Next
        End If
        FilePutObject(4, MidWebNum)
        Finally
            FileClose(4)
        End Try
#End If
    End Sub

    '最大腹板个数
    Public Shared Function GetMaxBoxNum(ByVal Datas As List(Of DataWeb)) As Integer
        ' Returns the largest BoxNum in the list, or 0 for an empty list. For example,
        ' MidWebNum values {0, 2, 1} give 3.
        If Datas Is Nothing Then Return 0
        Dim I, B As Integer
        For I = 0 To Datas.Count - 1
            If B < Datas(I).BoxNum Then
                B = Datas(I).BoxNum
            End If
        Next
        Return B
    End Function

End Class
