Namespace Global.Entity.CAD

    ''' <summary>
    ''' Picks beam geometry in AutoCAD through Entity.PickACAD and relates it to a route (DataIO.Datas):
    ''' a beam end line as route chainage and angle, and a beam side line.
    ''' </summary>
    Friend Class PickCAD

        ''' <summary>
        ''' The user picks two points on the beam end line. MileText receives the route chainage (K
        ''' text) at the first point and Angle the line's angle, in degrees, measured from the route
        ''' direction there. Both keep their values when the pick fails.
        ''' </summary>
        Public Sub GetBeamStartEndLine(ByVal Route As DataIO.Datas, ByRef MileText As String, ByRef Angle As Double)
            Dim Picked As List(Of String) = New Entity.PickACAD().GetStartLine()
            If Picked Is Nothing OrElse Picked.Count < 3 Then Exit Sub
            Dim Pt() As Double = {CDbl(Picked(0)), CDbl(Picked(1)), 0}
            Dim Mile As Double = Route.GetMileageFormPoint(Pt)
            Dim Dir As Entity.Line = Route.GetDirLine(Mile)
            MileText = Route.RouteMain.GetMileK(Mile)
            Angle = CDbl(Picked(2)) - Maths.Geometry.Angle(Dir.Pt1, Dir.Pt2) * 180 / Math.PI
        End Sub

        ''' <summary>
        ''' The user picks the nodes of a side line; the line through them is returned, with each
        ''' node's route chainage. Fewer than two nodes give Nothing.
        ''' </summary>
        Public Function PickSideLine(ByVal Route As DataIO.Datas, ByVal Divide As Double) As Entity.Pline
            Dim Nodes() As List(Of String) = New Entity.PickACAD().GetPlaneNode()
            If Nodes Is Nothing OrElse Nodes.Length < 2 Then Return Nothing
            Dim Side As New Entity.Pline
            For Each Node As List(Of String) In Nodes
                Dim P As New Entity.Point
                P.Pt = New Double() {CDbl(Node(1)), CDbl(Node(2)), 0}
                P.Mile = Route.GetMileageFormPoint(P.Pt)
                Side.Pts.Add(P)
            Next
            Return Side
        End Function
    End Class
End Namespace
