Imports Shape

''' <summary>
''' Holds seven-entry dimension arrays plus four offsets, stores them in a per-user binary file, and
''' derives outline curves and a section table from them. Every shared builder measures heights
''' downward from Yi(2).
''' </summary>
Public Class ModelAbutment
    Public UserID As String
    Public FileID As String
    ''' <summary>
    ''' Sized 0 to 6 once Input has run; the builders read fixed indices, so a shorter array makes
    ''' them fail.
    ''' </summary>
    Public Xi() As Double
    Public Yi() As Double
    Public Zi() As Double
    ''' <summary>
    ''' Dx and Dxy are the horizontal and vertical legs of the cut corner in GetFrontRightOutLine.
    ''' </summary>
    Public Dx As Double
    Public Dxy As Double
    ''' <summary>
    ''' Dz and Dzy play the same role for the cut corner in GetFrontWallData.
    ''' </summary>
    Public Dz As Double
    Public Dzy As Double
    Private mRailWay As Boolean
    Sub New(ByVal UserID As String, ByVal FileID As String, ByVal RailWay As Boolean)

        Me.UserID = UserID
        mRailWay = RailWay
        Me.FileID = FileID
    End Sub
    ''' <summary>
    ''' Overridable, so a subclass can relocate the file; Input and Write both go through it.
    ''' </summary>
    Public Overridable ReadOnly Property FileName() As String
        Get
            Return BeamMain.GetModelPath(Me.UserID, mRailWay) & "\" & Me.FileID & ".Ptm"
        End Get
    End Property
    Sub Input()
        ' Reallocating first means a missing file or an empty FileID still leaves seven zeroed
        ' entries in each array rather than Nothing.
        ReDim Me.Xi(6)
        ReDim Me.Yi(6)
        ReDim Me.Zi(6)
        ' Any read error, including a short file, is skipped silently, so the values not yet read
        ' stay at zero.
        On Error Resume Next
        If Me.FileID = "" Or System.IO.File.Exists(Me.FileName) = False Then Exit Sub
        FileOpen(17, Me.FileName, OpenMode.Binary)
        ' Position 1 is the first byte, so reading always starts at the head of the file.
        Seek(17, 1)
        ' The read order must mirror Write exactly: Xi, Yi and Zi interleaved per index, then Dx,
        ' Dxy, Dz and Dzy.
        For i As Integer = 0 To 6
            FileGetObject(17, Me.Xi(i))
            FileGetObject(17, Me.Yi(i))
            FileGetObject(17, Me.Zi(i))
        Next
        FileGetObject(17, Me.Dx)
        FileGetObject(17, Me.Dxy)
        FileGetObject(17, Me.Dz)
        FileGetObject(17, Me.Dzy)
        FileClose(17)
    End Sub
    Sub Write()
        ' Requires Xi, Yi and Zi to hold at least seven entries, so call Input or size them before
        ' writing; errors here are not suppressed.
        FileOpen(6, Me.FileName, OpenMode.Binary)
        Try
        For i As Integer = 0 To 6
            FilePutObject(6, Me.Xi(i))
            FilePutObject(6, Me.Yi(i))
            FilePutObject(6, Me.Zi(i))
        Next
        FilePutObject(6, Me.Dx)
        FilePutObject(6, Me.Dxy)
        FilePutObject(6, Me.Dz)
        FilePutObject(6, Me.Dzy)
        Finally
        FileClose(6)
        End Try
    End Sub
    Public Shared Function GetFrontLeftOutLine(ByVal MyModel As ModelAbutment) As Shape.Curve
        Dim Ctr As New Shape.Curve
        ' Ey equals Yi(2), so a point at Ey - Yi(2) always lies on y = 0.
        Dim Ey As Double = MyModel.Yi(2)
        With MyModel
            Dim pt As CornerPt = New CornerPt
            pt.Pt(0) = -.Xi(0) : pt.Pt(1) = Ey : pt.Radius = 0
            Ctr.Corner.Add(pt)
            pt = New CornerPt
            pt.Pt(0) = -.Xi(0) : pt.Pt(1) = Ey - .Yi(0) : pt.Radius = 0
            Ctr.Corner.Add(pt)
            pt = New CornerPt
            ' Example: Xi(0)=5, Xi(3)=1, Yi(0)=2, Yi(1)=3 and Yi(2)=6 give the points (-5,6),
            ' (-5,4) and (-4,1).
            pt.Pt(0) = -(.Xi(0) - .Xi(3)) : pt.Pt(1) = Ey - (.Yi(0) + .Yi(1)) : pt.Radius = 0
            Ctr.Corner.Add(pt)
        End With
        Ctr = Ctr.ClearPt
        Return Ctr
    End Function
    ''' <summary>
    ''' Builds the right outline from the axis at x = 0, down to y = 0, then outward to Xi(1)
    ''' through a cut corner and down to depth Yi(3).
    ''' </summary>
    Public Shared Function GetFrontRightOutLine(ByVal MyModel As ModelAbutment) As Shape.Curve
        Dim Ctr As New Shape.Curve
        Dim Ey As Double = MyModel.Yi(2)
        With MyModel
            Dim pt As CornerPt = New CornerPt
            pt.Pt(0) = 0 : pt.Pt(1) = Ey : pt.Radius = 0
            Ctr.Corner.Add(pt)
            pt = New CornerPt
            pt.Pt(0) = 0 : pt.Pt(1) = Ey - .Yi(2) : pt.Radius = 0
            Ctr.Corner.Add(pt)
            pt = New CornerPt
            ' The corner is cut by stopping Dx short of Xi(1) and rejoining the edge Dxy lower;
            ' zero offsets give two coincident points.
            pt.Pt(0) = .Xi(1) - .Dx : pt.Pt(1) = Ey - .Yi(2) : pt.Radius = 0
            Ctr.Corner.Add(pt)
            pt = New CornerPt
            pt.Pt(0) = .Xi(1) : pt.Pt(1) = Ey - .Yi(2) - .Dxy : pt.Radius = 0
            Ctr.Corner.Add(pt)
            pt = New CornerPt
            pt.Pt(0) = .Xi(1) : pt.Pt(1) = Ey - .Yi(2) - .Yi(3) : pt.Radius = 0
            Ctr.Corner.Add(pt)
            pt = New CornerPt
            pt.Pt(0) = .Xi(1) - .Xi(6) : pt.Pt(1) = Ey - .Yi(2) - .Yi(3) : pt.Radius = 0
            Ctr.Corner.Add(pt)
            pt = New CornerPt
            ' Ends on the bottom level Ey - (Yi(0)+Yi(1)), the same base level the other builders
            ' end on.
            pt.Pt(0) = .Xi(5) : pt.Pt(1) = Ey - .Yi(0) - .Yi(1) : pt.Radius = 0
            Ctr.Corner.Add(pt)
        End With
        Ctr = Ctr.ClearPt
        Return Ctr

    End Function
    ''' <summary>
    ''' Follows the pattern of the left front outline on the negative x side, but uses Zi widths and
    ''' the Yi(5) and Yi(6) depths, then drops vertically to the bottom level.
    ''' </summary>
    Public Shared Function GetSideWallData(ByVal MyModel As ModelAbutment) As Shape.Curve
        Dim Ctr As New Shape.Curve
        Dim Ey As Double = MyModel.Yi(2)
        With MyModel
            Dim pt As CornerPt = New CornerPt
            pt.Pt(0) = -.Zi(0) : pt.Pt(1) = Ey : pt.Radius = 0
            Ctr.Corner.Add(pt)
            pt = New CornerPt
            pt.Pt(0) = -.Zi(0) : pt.Pt(1) = Ey - .Yi(5) : pt.Radius = 0
            Ctr.Corner.Add(pt)
            pt = New CornerPt
            pt.Pt(0) = -(.Zi(0) - .Zi(3)) : pt.Pt(1) = Ey - (.Yi(5) + .Yi(6)) : pt.Radius = 0
            Ctr.Corner.Add(pt)
            pt = New CornerPt
            pt.Pt(0) = -(.Zi(0) - .Zi(3)) : pt.Pt(1) = Ey - (.Yi(0) + .Yi(1)) : pt.Radius = 0
            Ctr.Corner.Add(pt)
        End With
        Ctr = Ctr.ClearPt
        Return Ctr
    End Function
    Public Shared Function GetFrontWallData(ByVal MyModel As ModelAbutment) As Shape.Curve
        Dim Ctr As New Shape.Curve
        Dim Ey As Double = MyModel.Yi(2)
        With MyModel
            Dim pt As CornerPt = New CornerPt
            ' Starts on y = 0, offset by Dz from -Zi(1), and drops Dzy to meet the edge, a cut
            ' corner like the one in GetFrontRightOutLine.
            pt.Pt(0) = -(.Zi(1) - .Dz) : pt.Pt(1) = Ey - .Yi(2) : pt.Radius = 0
            Ctr.Corner.Add(pt)
            pt = New CornerPt
            pt.Pt(0) = -.Zi(1) : pt.Pt(1) = Ey - (.Yi(2) + .Dzy) : pt.Radius = 0
            Ctr.Corner.Add(pt)
            pt = New CornerPt
            pt.Pt(0) = -.Zi(1) : pt.Pt(1) = Ey - (.Yi(2) + .Yi(3)) : pt.Radius = 0
            Ctr.Corner.Add(pt)
            pt = New CornerPt
            pt.Pt(0) = -.Zi(2) : pt.Pt(1) = Ey - (.Yi(2) + .Yi(3)) : pt.Radius = 0
            Ctr.Corner.Add(pt)
            pt = New CornerPt
            pt.Pt(0) = -.Zi(2) : pt.Pt(1) = Ey - (.Yi(0) + .Yi(1)) : pt.Radius = 0
            Ctr.Corner.Add(pt)
        End With
        Ctr = Ctr.ClearPt
        Return Ctr
    End Function
    ''' <summary>
    ''' Produces rows of elevation, middle width and wall width at the top, at depths Yi(5) and
    ''' Yi(5)+Yi(6), optionally at Yi(4), and at the bottom Yi(0)+Yi(1), then sorts them highest
    ''' first.
    ''' </summary>
    Public Shared Function GetAbutmentSec(ByVal MyModel As ModelAbutment) As AbutmentPlane
        Dim ap As New AbutmentPlane(Nothing)
        ap.Datas = New List(Of RegionU)
        Dim pz(3) As Double
        pz(0) = MyModel.Zi(3)
        pz(1) = MyModel.Zi(4)
        pz(2) = MyModel.Zi(5)
        pz(3) = MyModel.Zi(6)
        '上面一条水平线（层所在的平面，绝对高程）
        Dim Ey As Double = MyModel.Yi(2)
        With MyModel
            Dim rgn As RegionU = Nothing
            ' The top row is stored unrounded, unlike the later rows.
            rgn.Zn = Ey
            rgn.MidWidthN = .Xi(2)
            rgn.LeftWallWidthN0 = pz(0) + pz(1)
            rgn.RightWallWidthN0 = rgn.LeftWallWidthN0
            ap.Datas.Add(rgn)

            Dim yz As Double
            yz = .Yi(5)
            Dim xl, xr As Double
            Dim Start, Last As Double
            Dim zl, zr As Double


            ' Yi(4) decides how the middle width varies with depth. Below 0.0001 it tapers from
            ' Xi(2) at the top to Xi(4) at the bottom. Deeper than this row it stays Xi(2).
            ' Otherwise it tapers from Xi(2) at depth Yi(4) to Xi(4) at the bottom.
            If MyModel.Yi(4) < 0.0001 Then
                Start = 0 : Last = .Yi(0) + .Yi(1)
                zl = .Xi(2)
                zr = .Xi(4)
            ElseIf .Yi(4) > yz Then
                Start = 0 : Last = .Yi(4)
                zl = .Xi(2)
                zr = .Xi(2)
            Else
                Start = .Yi(4)
                Last = .Yi(0) + .Yi(1)
                zl = .Xi(2)
                zr = .Xi(4)
            End If

            ' Linear interpolation at depth yz; Last must differ from Start or the result is not
            ' finite. Example: Yi(4)=0, Xi(2)=4, Xi(4)=6, Yi(0)+Yi(1)=10 and yz=2 give 4 + 2/10*2
            ' = 4.4.
            xr = zl + (zr - zl) / (Last - Start) * (yz - Start)
            Start = 0 : Last = .Yi(5) + .Yi(6)
            zl = .Zi(3) + .Zi(4)
            zr = .Zi(3) + .Zi(5)
            ' The wall width tapers from Zi(3)+Zi(4) at the top to Zi(3)+Zi(5) at depth
            ' Yi(5)+Yi(6), and is evaluated here at Yi(5).
            xl = zl + (zr - zl) / (Last - Start) * (yz - Start)
            rgn = New RegionU
            ' FormatNumber rounds to three decimals before the value is stored.
            rgn.Zn = FormatNumber(Ey - yz, 3)
            rgn.MidWidthN = FormatNumber(xr, 3)
            rgn.LeftWallWidthN0 = FormatNumber(xl, 3)
            rgn.RightWallWidthN0 = FormatNumber(xl, 3)
            ap.Datas.Add(rgn)

            ' Repeats the middle-width choice for the deeper row, because the new yz may fall in a
            ' different case.
            yz = MyModel.Yi(5) + MyModel.Yi(6)
            If MyModel.Yi(4) < 0.0001 Then
                Start = 0 : Last = .Yi(0) + .Yi(1)
                zl = .Xi(2)
                zr = .Xi(4)
            ElseIf .Yi(4) > yz Then
                Start = 0 : Last = .Yi(4)
                zl = .Xi(2)
                zr = .Xi(2)
            Else
                Start = .Yi(4)
                Last = .Yi(0) + .Yi(1)
                zl = .Xi(2)
                zr = .Xi(4)
            End If
            xr = zl + (zr - zl) / (Last - Start) * (yz - Start)
            ' At this depth the wall width is taken straight from Zi(5) rather than interpolated.
            xl = .Zi(5)

            rgn = New RegionU
            rgn.Zn = FormatNumber(Ey - yz, 3)
            rgn.MidWidthN = FormatNumber(xr, 3)
            rgn.LeftWallWidthN0 = FormatNumber(xl, 3)
            rgn.RightWallWidthN0 = FormatNumber(xl, 3)
            ap.Datas.Add(rgn)

            ' An extra row at depth Yi(4) is added only when Yi(4) exceeds 0.0001. Its middle
            ' width is fixed at Xi(2), and its wall width is interpolated within whichever depth
            ' band holds Yi(4).
            If .Yi(4) > 0.0001 Then
                yz = .Yi(4)
                If yz <= .Yi(5) Then
                    Start = 0 : Last = .Yi(5) + .Yi(6)
                    zl = .Zi(3) + .Zi(4)
                    zr = .Zi(3) + .Zi(5)


                ElseIf yz > .Yi(5) And yz <= .Yi(5) + .Yi(6) Then
                    Start = .Yi(5) : Last = .Yi(5) + .Yi(6)
                    zl = .Zi(3) + .Zi(4) + (.Zi(5) - .Zi(4)) / (.Yi(5) + .Yi(6)) * (.Yi(5))
                    zr = .Zi(5)

                Else
                    ' Below Yi(5)+Yi(6), the wall width runs from Zi(5) to Zi(6) at the bottom.
                    Start = .Yi(5) + .Yi(6) : Last = .Yi(0) + .Yi(1)
                    zl = .Zi(5)
                    zr = .Zi(6)

                End If
                xr = .Xi(2)

                xl = zl + (zr - zl) / (Last - Start) * (yz - Start)
                rgn = New RegionU
                rgn.Zn = FormatNumber(Ey - yz, 3)
                rgn.MidWidthN = FormatNumber(xr, 3)
                rgn.LeftWallWidthN0 = FormatNumber(xl, 3)
                rgn.RightWallWidthN0 = FormatNumber(xl, 3)
                ap.Datas.Add(rgn)
            End If

            ' The bottom row always uses Xi(4) and Zi(6).
            yz = .Yi(0) + .Yi(1)
            xr = .Xi(4)
            xl = .Zi(6)
            rgn = New RegionU
            rgn.Zn = FormatNumber(Ey - yz, 3)
            rgn.MidWidthN = FormatNumber(xr, 3)
            rgn.LeftWallWidthN0 = FormatNumber(xl, 3)
            rgn.RightWallWidthN0 = FormatNumber(xl, 3)
            ap.Datas.Add(rgn)

        End With
        ' Sorting happens before DataCount is set, and the count includes the optional Yi(4) row,
        ' so it is four or five.
        GetAbutmentSec_Sort(ap.Datas) : ap.DataCount = ap.Datas.Count
        Return ap
    End Function
    ''' <summary>
    ''' Exchange sort that swaps whenever a later row has a higher Zn, leaving the rows in
    ''' descending elevation with the top first.
    ''' </summary>
    Private Shared Sub GetAbutmentSec_Sort(ByRef Datas As List(Of RegionU))
        Dim S As RegionU
        For PSS As Integer = 0 To Datas.Count - 2
            For Psn As Integer = PSS + 1 To Datas.Count - 1
                If Datas(Psn).Zn > Datas(PSS).Zn Then
                    S = Datas(Psn)
                    Datas(Psn) = Datas(PSS)
                    Datas(PSS) = S
                End If
            Next
        Next
    End Sub
End Class
