Imports Entity
''' <summary>
''' Keeps the ground profile as parallel arrays: chainage text Ki, heights Hi, and positions Xi that
''' RouteMain.GetMileX derives from Ki. Input fills all three from the binary file, while Write
''' saves only Ki and Hi. GetArray and GetData exchange Ki and Hi with an editing table, GetH
''' interpolates heights over Xi and Hi, and GroundPLine turns the profile into a polyline.
''' </summary>
Public Class DataGround
    Public PointNum As Integer

    Public Ki() As String
    Public Xi() As Double
    Public Hi() As Double
    
    Public RouteMain As RouteMain

    Sub New(ByVal RouteMain As RouteMain)
        Me.RouteMain = RouteMain
    End Sub
    Public ReadOnly Property FileName() As String
        Get
            Return RouteMain.GetDataPath + "\地面线数据.dat"
        End Get
    End Property
    Public ReadOnly Property GroundPLine() As Pline
        Get
            Return _GroundPLine()
        End Get
    End Property

    ''' <summary>
    ''' Calls Input first, so the polyline always reflects the saved file, and any unsaved edits in
    ''' memory are replaced by it; each vertex is (Xi, Hi).
    ''' </summary>
    Private Function _GroundPLine() As Pline
        Dim I As Integer, P As Pline, Pt As Point
        Call Input()
        If PointNum > 0 AndAlso (Xi Is Nothing OrElse Xi.Length < PointNum) Then Xi = RouteMain.GetMileX(Ki)
        P = New Pline
        For I = 0 To PointNum - 1
            Pt = New Point
            Pt.Pt(0) = Xi(I)
            Pt.Pt(1) = Hi(I)
            P.Pts.Add(Pt)
        Next
        Return P
    End Function
    ''' <summary>
    ''' Row layout is a 1-based row number, Ki, then Hi; GetData skips the number column.
    ''' </summary>
    Sub GetArray(ByRef Array As List(Of String), _
                    ByRef ArrayA() As List(Of String), _
                    Optional ByRef ArrayB() As List(Of String) = Nothing)
        Array = Nothing
        ArrayA = Nothing
        ArrayB = Nothing

        Dim i As Integer

        If PointNum <= 0 Then Exit Sub

        ReDim ArrayA(PointNum - 1)

        For i = 0 To PointNum - 1

            ArrayA(i) = New List(Of String)()
            ArrayA(i).Add(i + 1)
            ArrayA(i).Add(Ki(i))
            ArrayA(i).Add(Hi(i))
           
        Next


    End Sub

    ''' <summary>
    ''' Xi is not rebuilt here, so GetH keeps using the positions from the last Input until the data
    ''' is saved and read again.
    ''' </summary>
    Sub GetData(ByVal Array As List(Of String), ByVal ArrayA() As List(Of String), Optional ByVal ArrayB() As List(Of String) = Nothing)
        Dim i As Integer


        If ArrayA Is Nothing OrElse ArrayA.Length <= 0 Then Exit Sub
        PointNum = UBound(ArrayA) + 1
        ReDim Ki(PointNum - 1), Hi(PointNum - 1)

        For i = 0 To PointNum - 1


            Ki(i) = ArrayA(i)(1)
            Hi(i) = ArrayA(i)(2)
        Next



    End Sub

    ''' <summary>
    ''' A missing file leaves the current data as is; Xi is derived for the whole Ki array in one
    ''' GetMileX call after the file is closed.
    ''' </summary>
    Public Sub Input()
        If Not System.IO.File.Exists(FileName) Then Exit Sub
        On Error Resume Next
        
        FileOpen(20, FileName, OpenMode.Binary)
        Seek(20, 1)
        FileGetObject(20, PointNum)
        If PointNum > 0 Then
            ReDim Ki(PointNum - 1), Hi(PointNum - 1)
            For I As Integer = 0 To PointNum - 1
                FileGetObject(20, Ki(I))
                FileGetObject(20, Hi(I))
            Next
        End If
        FileClose(20)
        ReDim Xi(PointNum - 1)
        Xi = RouteMain.GetMileX(Ki)
    End Sub
    Public Sub Write()
        Dim I As Integer, PointNum As Integer

        PointNum = Me.PointNum
        FileOpen(31, FileName, OpenMode.Binary)
        FilePutObject(31, PointNum)
        If PointNum > 0 Then
            With Me
                For I = 0 To PointNum - 1
                    FilePutObject(31, .Ki(I))
                    FilePutObject(31, .Hi(I))
                Next
            End With
        End If
        FileClose(31)
    End Sub

    Public Function GetH(ByVal TrueKi As Double) As Double
        Return Maths.Geometry.MidValue(Xi, Hi, TrueKi)

    End Function
    ''' <summary>
    ''' Returns one height per chainage, in the same order as the input.
    ''' </summary>
    Public Function GetH(ByVal TrueKi() As Double) As Double()
        Dim H(UBound(TrueKi)) As Double
        For I As Integer = 0 To UBound(H)
            H(I) = Maths.Geometry.MidValue(Xi, Hi, TrueKi(I))
        Next
        Return H
    End Function
End Class
