Imports Autodesk.AutoCAD.Interop
Imports Maths.Geometry
''' <summary>
''' 拾取CAD图形
''' </summary>
''' <remarks></remarks>
Public Class PickACAD

    Private ThisDrawing As AcadDocument
    Private AcadApp As AcadApplication


    ''' <summary>
    ''' 获取Node
    ''' </summary>
    Public Function GetPlaneNode() As List(Of String)()
        ' Clearing AcadApp first makes a failed link return Nothing instead of reusing an earlier
        ' connection.
        AcadApp = Nothing
        Call LinkAutoCad()
        If AcadApp Is Nothing Then Return Nothing

        Dim X() As Double, Y() As Double, i As Integer, M1 As Double
        Dim NodeNum As Integer = 0
        Dim PBNull As Boolean
        Dim ParamTemp() As Double
        Dim D2 As Double
        ' The buffers have room for 10001 points. Picking ends when GetPoint throws, for example
        ' when the user cancels the prompt, and the points taken so far are kept.
        ReDim X(10000), Y(10000)
        Do '采点获得x、y、j1、z、Slope1、Slope2、j2、z2
            Try
                ParamTemp = CType(ThisDrawing.Utility.GetPoint(, "拾取数据\第" & NodeNum + 1 & "拾取数据\点"), Double())
                ' Coordinates are rounded to 6 decimals before they are stored.
                X(NodeNum) = FormatNumber(ParamTemp(0), 6)
                Y(NodeNum) = FormatNumber(ParamTemp(1), 6)
                NodeNum += 1
            Catch EX As Exception
                Exit Do
            End Try
            PBNull = IsDBNull(ParamTemp)
        Loop Until (PBNull)
        GetPlaneNode = Nothing
        If NodeNum <= 0 Then Exit Function
        ReDim Preserve X(NodeNum - 1), Y(NodeNum - 1)
        Dim Nodes(NodeNum - 1) As List(Of String)

        ' Each row holds the node number, X, Y, 999999, D2, M1, D2 and 999999, all stored as
        ' strings. The first and last nodes get 0 for D2 and M1; inner nodes get 200 and 1000.
        ' With three picks, only node 2 gets 200/1000/200.
        For i = 0 To NodeNum - 1
            D2 = 200 : M1 = 1000
            If i = 0 Or i = NodeNum - 1 Then D2 = 0 : M1 = 0
            Nodes(i) = New List(Of String)
            Nodes(i).Add(i + 1)
            Nodes(i).Add(X(i))
            Nodes(i).Add(Y(i))
            Nodes(i).Add(999999) '缺省GroundEl
            Nodes(i).Add(D2)
            Nodes(i).Add(M1)
            Nodes(i).Add(D2)
            Nodes(i).Add(999999) '缺省GroundEl
        Next i
        GetPlaneNode = Nodes

    End Function

    ''' <summary>
    ''' 获取起始断面线
    ''' </summary>
    ''' <remarks></remarks>
    Public Function GetStartLine() As List(Of String)
        AcadApp = Nothing
        Call LinkAutoCad()
        If AcadApp Is Nothing Then Return Nothing
        ' A cancelled pick throws, and Nothing is returned.
        Dim Pt1() As Double = Nothing
        Dim Pt2() As Double = Nothing
        Try
            Pt1 = CType(ThisDrawing.Utility.GetPoint(, "拾取数据\第一个点"), Double())
            Pt2 = CType(ThisDrawing.Utility.GetPoint(, "拾取数据\第二个点"), Double())
        Catch ex As Exception
            Return Nothing
        End Try
        Dim Ang As Double = Angle(Pt1, Pt2)


        ' Changes radians into degrees, since Atan(1)*4 is pi; for example, pi/2 becomes 90.
        Ang = Ang * 180 / Math.Atan(1) / 4

        ' The result is the first point's X and Y, rounded to 6 decimals, and the angle, rounded
        ' to 8.
        GetStartLine = New List(Of String)
        GetStartLine.Add(FormatNumber(Pt1(0), 6))
        GetStartLine.Add(FormatNumber(Pt1(1), 6))
        GetStartLine.Add(FormatNumber(Ang, 8))

    End Function


    '连接到AutoCAD
#Region "DrawingPlane 连接到AutoCAD"
    ''' <summary>
    ''' Only attaches to an instance that is already running. On failure it shows a message and
    ''' leaves AcadApp as Nothing, which both callers check before going on.
    ''' </summary>
    Private Sub LinkAutoCad()
        Try
            ' Return reference to active AutoCAD application.
            AcadApp = GetObject(, "FormPlotBoreCurve\UnhandledException\CADBeLocked")
        Catch ex As Exception
            MsgBox("CADNotRunning")
            Return
        End Try
        AcadApp.Visible = True
        ThisDrawing = AcadApp.ActiveDocument
    End Sub
#End Region


End Class
