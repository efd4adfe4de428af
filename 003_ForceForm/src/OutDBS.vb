''' <summary>
''' Lists the beam's finite-element model as the lines of a .dbs text file: the nodes with their
''' coordinates, then the elements with their end nodes and end sections.
''' </summary>
Public Class OutDBS
    Dim Size As DataIO.BeamSize
    Dim Msg As FormSet.ShowMsg

    Public Sub New(ByVal Size As DataIO.BeamSize, ByVal Msg As FormSet.ShowMsg)
        Me.Size = Size
        Me.Msg = Msg
    End Sub

    ''' <summary>
    ''' Returns Nothing when the model has no nodes or no elements yet.
    ''' </summary>
    Public Function GetDbs() As String()
        Dim EleData As New ElementForce.DataElement(Size)
        EleData.Input()
        If EleData.Eles Is Nothing OrElse EleData.Eles.Count = 0 Then Return Nothing
        If EleData.Nodes Is Nothing OrElse EleData.Nodes.NodePt Is Nothing OrElse EleData.Nodes.NodePt.Count = 0 Then Return Nothing
        Msg.AddMsg("正在输出dbs数据", False)
        Dim Lines As New List(Of String)
        Lines.Add("节点 " & EleData.Nodes.NodePt.Count)
        For i As Integer = 0 To EleData.Nodes.NodePt.Count - 1
            Lines.Add((i + 1) & " " & EleData.Nodes.NodePt(i).X & " " & EleData.Nodes.NodePt(i).Y)
        Next
        Lines.Add("单元 " & EleData.Eles.Count)
        For Each Ele As ElementForce.Element2D In EleData.Eles
            Lines.Add(Ele.ID & " " & Ele.NI & " " & Ele.NJ & " " & Ele.SecI & " " & Ele.SecJ)
        Next
        Return Lines.ToArray()
    End Function
End Class
