Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common


''' <summary>
''' Connects to AutoCAD, lets the user select objects on screen and turns the selected polylines,
''' lines, arcs, circles and single-line texts into the program's own geometry objects; LinkAutoCAD
''' fills AcadApp and ThisDrawing before anything else runs.
''' </summary>
Public Class ReadDrawing
    ''' <summary>
    ''' The calling form is minimised while the user selects in AutoCAD, then restored and kept on
    ''' top afterwards.
    ''' </summary>
    Private My_Form As System.Windows.Forms.Form
    ''' <summary>
    ''' Current AutoCAD document.
    ''' </summary>

    Public ThisDrawing As AcadDocument

    ''' <summary>
    ''' Current AutoCAD application, shared across the members of this class.
    ''' </summary>

    Public AcadApp As AcadApplication

    Public Sub New(ByVal My_Form As System.Windows.Forms.Form)
        Me.My_Form = My_Form
    End Sub

    ''' <summary>
    ''' Returns one List whose PLines, Lines, Circles and Texts collections hold the converted
    ''' objects; any selected object of another type is ignored.
    ''' </summary>
    Public Function ReadingEntities() As List
        Dim objReturnedObject As Object, tobj As Point
        Dim oEnts As AcadEntity
        Dim objArc As AcadArc, objArc2 As ARC
        Dim objCircle As AcadCircle, objCircle2 As Circle
        Dim objLwPline As AcadLWPolyline, objLine As AcadLine
        Dim vertexNum As Integer
        Dim i As Integer, j As Integer
        Dim plineList As Pline, line1 As Line
        Dim myline As List
        myline = New List
        ' Any failing statement from here on is skipped rather than raised, so a failed conversion
        ' leaves that object's data partly filled or missing instead of stopping the whole read.
        On Error Resume Next

        ' Link AutoCAD into the application and show it
        '
        If Not (My_Form Is Nothing) Then
            My_Form.WindowState = Windows.Forms.FormWindowState.Minimized
        End If
        Call LinkAutoCAD()
        FormTopmost.ForceForegroundWindow(AcadApp.HWND)
        ' Discards any error recorded while linking, so later checks of Err start clean.
        Err.Clear()
        With AcadApp
            .Visible = True
            .Documents.Add()
            .WindowState = AcWindowState.acMax
        End With
        AcadApp.Visible = True
        ' Allow user to creat selection set to search for roads
        '
        Dim selILs As AcadSelectionSet

        ' An existing set named FindAll is deleted first so that Add can create a fresh set under
        ' the same name.
        If Not IsDBNull(ThisDrawing.SelectionSets.Item("FindAll")) Then
            selILs = ThisDrawing.SelectionSets.Item("FindAll")
            selILs.Delete()
        End If
        ' The set is created on ThisDrawing, the document that was active when LinkAutoCAD ran.
        selILs = ThisDrawing.SelectionSets.Add("FindAll")
        ThisDrawing.Utility.Prompt(vbLf + "Select All objects to search for roads...")
        ThisDrawing.Utility.Prompt(vbLf + "Press the Enter key to quit...")
        selILs.SelectOnScreen()

        AcadApp.WindowState = AcWindowState.acMin

        Me.My_Form.WindowState = Windows.Forms.FormWindowState.Normal
        Me.My_Form.TopMost = True
        Dim count As Integer = selILs.Count
        ' Three parallel arrays, one slot per text style in the same order: style name, font file
        ' and big font file; convertTextFromAcad matches a text's style by name and reads the
        ' other two at that index.
        Dim styleNames() As String = Nothing, styleNames2() As String = Nothing,
            styleNames3() As String = Nothing
        Dim TextStyleCollection As AcadTextStyles
        TextStyleCollection = Me.ThisDrawing.TextStyles

        If TextStyleCollection IsNot Nothing Then
            ReDim styleNames2(TextStyleCollection.Count - 1)
            ReDim styleNames3(TextStyleCollection.Count - 1)
            ReDim styleNames(TextStyleCollection.Count - 1)
            For i = 0 To (TextStyleCollection.Count - 1)
                styleNames(i) = TextStyleCollection.Item(i).Name
                styleNames2(i) = TextStyleCollection.Item(i). _
                     FontFile
                styleNames3(i) = TextStyleCollection.Item(i). _
                     BigFontFile
            Next
        End If
        For Each oEnts In selILs
            Select Case oEnts.ObjectName
                Case "AcDbLwPolyline"
                    objLwPline = oEnts
                    objReturnedObject = objLwPline.Coordinates
                    ' Lightweight polyline coordinates are flat X,Y pairs, e.g. 3 vertices give 6
                    ' values, UBound 5, so (5+1)/2 = 3 vertices.
                    vertexNum = CInt((UBound(objReturnedObject) + 1) / 2)
                    plineList = New Pline
                    For j = 0 To vertexNum - 1
                        If objReturnedObject(j) = Nothing Then
                            objReturnedObject(j) = 0
                        End If
                        ' Build a point from the X,Y coordinates of the current vertex
                        tobj = New Point
                        tobj.PT(0) = objReturnedObject(2 * j)
                        tobj.PT(1) = objReturnedObject(2 * j + 1)
                        plineList.PTS.Add(tobj)

                    Next
                    plineList.ConstantWidth = objLwPline.ConstantWidth
                    plineList.Layer = objLwPline.Layer
                    plineList.LineType = objLwPline.Linetype
                    plineList.Closed = objLwPline.Closed
                    plineList.LineTypeScale = objLwPline.LinetypeScale
                    myline.PLines.Add(plineList)
                Case "AcDbLine"
                    objLine = oEnts
                    line1 = New Line
                    line1.Pt1(0) = objLine.StartPoint(0)
                    line1.Pt1(1) = objLine.StartPoint(1)
                    line1.Pt2(0) = objLine.EndPoint(0)
                    line1.Pt2(1) = objLine.EndPoint(1)
                    line1.Layer = objLine.Layer
                    line1.LineType = objLine.Linetype
                    line1.LineTypeScale = objLine.LinetypeScale
                    myline.Lines.Add(line1)
                Case "AcDbArc"
                    objArc = oEnts
                    objArc2 = New ARC
                    ' Arcs are stored as polylines produced by GetPLine, so they end up in PLines
                    ' alongside real polylines, with layer and linetype copied onto the result.
                    objArc2.Center = objArc.Center
                    objArc2.Radius = objArc.Radius
                    objArc2.StartAngle = objArc.StartAngle
                    objArc2.EndAngle = objArc.EndAngle
                    plineList = objArc2.GetPLine(0.1)
                    plineList.Layer = objArc.Layer
                    plineList.LineType = objArc.Linetype
                    plineList.LineTypeScale = objArc.LinetypeScale
                    myline.PLines.Add(plineList)
                Case "AcDbCircle"
                    objCircle = oEnts
                    objCircle2 = New Circle
                    ' Only centre and radius are kept for circles; layer and linetype are not
                    ' copied.
                    objCircle2.Center = objCircle.Center
                    objCircle2.Radius = objCircle.Radius
                    myline.Circles.Add(objCircle2)
                Case "AcDbText"
                    Dim txt As AcadText = oEnts, objtxt2 As Text
                    objtxt2 = convertTextFromAcad(txt, styleNames, styleNames2, styleNames3)
                    myline.Texts.Add(objtxt2)
            End Select
        Next
        ' Removes the set from the drawing once all its objects have been converted.
        selILs.Delete()
        Return myline
    End Function

    ''' <summary>
    ''' Builds a Text from the text's bounding box rather than from its insertion point, and looks
    ''' up its font files from the parallel style arrays.
    ''' </summary>
    Private Function convertTextFromAcad(ByVal atx As AcadText, ByVal stylenames() As String, ByVal stylenames2() As String, ByVal stylenames3() As String) As Text
        Dim objRetb() As Double, objReta() As Double
        Dim tempPt() As Double
        Dim objText As Text
        Dim i As Integer
        objText = New Text
        objReta = New Double(2) {}
        objRetb = New Double(2) {}
        tempPt = New Double(2) {}
        atx.GetBoundingBox(objReta, objRetb)
        ' Clones keep the Text's corner arrays separate from the buffers reused below.
        objText.Minpt = objReta.Clone
        objText.MaxPt = objRetb.Clone
        tempPt(0) = (objReta(0) + objRetb(0)) / 2
        tempPt(1) = (objReta(1) + objRetb(1)) / 2
        ' Near-zero rotation is treated as horizontal and anything else as vertical. E.g. box
        ' (0,0)-(10,2), height 2, rotation 0: centre (5,1), InsertPt (0,0), SecondPt (10,0);
        ' rotated, both points share X = centre X + 1 and run from min Y to max Y.
        If (Math.Abs(atx.Rotation) < 0.0001) Then
            objText.InsertPt(0) = objReta(0)
            objText.InsertPt(1) = tempPt(1) - atx.Height / 2
            objText.SecondPt(0) = objRetb(0)
            objText.SecondPt(1) = tempPt(1) - atx.Height / 2
        Else
            objText.InsertPt(0) = tempPt(0) + atx.Height / 2
            objText.InsertPt(1) = objReta(1)
            objText.SecondPt(0) = tempPt(0) + atx.Height / 2
            objText.SecondPt(1) = objRetb(1)
        End If
        objText.CenterPt = tempPt.Clone
        objText.Height = atx.Height
        ' Length is the X extent of the box for horizontal text and the Y extent for rotated text.
        objText.Length = If(Math.Abs(atx.Rotation) < 0.0001, objRetb(0) - objReta(0), objRetb(1) - objReta(1))
        objText.Alignment = Text.acAlignment.Fit
        objText.TextString = atx.TextString
        objText.Width = 0.7
        objText.TextStyle = atx.StyleName

        ' The first style whose name equals the text's style supplies both font files; if none
        ' matches, they stay as the new Text left them.
        If Not stylenames Is Nothing Then
            For i = 0 To UBound(stylenames)
                If objText.TextStyle = stylenames(i) Then
                    objText.FontFile = stylenames2(i)
                    objText.BigFontFile = stylenames3(i)
                    Exit For
                End If

            Next
        End If

        ' An empty font file falls back to the Arial TrueType file in the Windows fonts folder.
        If objText.FontFile = "" Then
            objText.FontFile = "C:\Windows\Fonts\" + "Arial" + ".TTF"
        End If
        Return objText

    End Function


    ''' <summary>
    ''' Attaches to a running AutoCAD instance; if GetObject throws, it calls Drawing.KillACAD and
    ''' then starts a new instance with CreateObject.
    ''' </summary>
    Public Sub LinkAutoCAD()
        Try
            AcadApp = GetObject(, "AutoCAD.Application")
        Catch ex As System.Exception
            Drawing.KillACAD()
            AcadApp = CreateObject("AutoCAD.Application")
        End Try

        ' Make it visible
        '
        AcadApp.Visible = True
        ' ThisDrawing is fixed here to the document that is active at link time.
        ThisDrawing = AcadApp.ActiveDocument
    End Sub
End Class
