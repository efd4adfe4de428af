Imports System.IO
Imports Shape

Public Class DataSec : Inherits DataMain
   Private _BeamH As Double
   ''' <summary>截面说明、截面个数、截面数据、主截面与附加截面及其材料</summary>
   Public Description As String
   Public SecCount As Integer
   Public SecData() As SectionData
   Public MainSEC() As SectionData
   Public AddSEC() As SectionData
   Public MainMat As SystemData.Properties
   Public AddMat As SystemData.Properties
   ''' <summary>
   ''' The beam size is handed to DataMain. Size is what SecFileIndex and the material lookups
   ''' read later.
   ''' </summary>
   Public Sub New(ByVal Size As DataIO.BeamSize)
      MyBase.New(Size)
   End Sub
   Public Property X0 As Double
   Public Property BeamH As Double
      Get
         Return _BeamH
      End Get
      Set(value As Double)
         _BeamH = value
      End Set
   End Property
   ''' <summary>
   ''' The .Sec path is the beam's force-input folder, chosen by user, direction, beam and
   ''' railway, joined with DataID, so each DataID gets its own file.
   ''' </summary>
   Public ReadOnly Property SecFileIndex As String
      Get
         Return DataIO.BeamMain.GetForceInputPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & "\" & DataID & ".Sec"
      End Get
   End Property
   ''' <summary>
   ''' Order matters: the main and added sections are split out of SecData first, because the
   ''' material step reads element 0 of each list.
   ''' </summary>
   Public Sub GetSecShape()
      MainSEC = GetSectionData(True)
      AddSEC = GetSectionData(False)
      GetMainAddMaterial()
   End Sub
   ''' <summary>
   ''' Materials come from the first section of each group only; the MatType and MatID of any
   ''' later section are not used here.
   ''' </summary>
   Private Sub GetMainAddMaterial()
      If DataIO.SectionTypeNum = SectionTypeName.BorderSection Then Exit Sub
      If MainSEC Is Nothing Then Exit Sub
      ' A separate DataMain for the same beam is loaded only to supply the RH value given to
      ' the main material.
      Dim MainH As New DataMain(Size)
      MainH.Input()
      'invalid MainSec and AddSec sectionID information
      'ataMain.Input() is calculated Main-MatID and Add-MaterID rhRate and MatID
      'must assigned to MainMat and AddMat object
      MainMat = New SystemData.Properties(MainSEC(0).MatType, MainSEC(0).MatID, Size.RailWay)
      MainMat.RH = MainH.RH

      If Not AddSEC Is Nothing Then
         AddMat = New SystemData.Properties(AddSEC(0).MatType, AddSEC(0).MatID, Size.RailWay)
      Else
         ' Clearing AddMat stops an earlier material from surviving when no added section is
         ' present.
         AddMat = Nothing
      End If
   End Sub
   ''' <summary>
   ''' Reads the layout that Write produces: description, section count, then for each section an
   ''' index, material type and ID, main and hollow flags, row count and four strings per row,
   ''' and finally BeamH. Both methods must keep this order in step.
   ''' </summary>
   Public Overrides Sub Input()
      If DataIO.SectionTypeNum = SectionTypeName.BorderSection Then Exit Sub
      If Not File.Exists(SecFileIndex) Then Exit Sub
      On Error Resume Next
      FileOpen(2, SecFileIndex, OpenMode.Binary)
      ' Position 1 is the start of the file, so reading always begins at the description.
      Seek(2, 1)
      FileGetObject(2, Description)
      FileGetObject(2, SecCount)
      Dim I As Integer, K As Integer, N As Integer, Anum As Integer
      If SecCount > 0 Then
         ReDim SecData(SecCount - 1)
         For I = 0 To SecCount - 1
            '韒蛌钹Ⅰ讒┞Ⅰ棃蛜邁Ⅰ朸
            FileGetObject(2, Anum)
            FileGetObject(2, SecData(I).MatType)
            FileGetObject(2, SecData(I).MatID)
            FileGetObject(2, SecData(I).MainSec)
            FileGetObject(2, SecData(I).HollowSec)
            '韒蛌鍤璁勿蛪邁Ⅰ朸
            FileGetObject(2, SecData(I).RowCount)
            If SecData(I).RowCount > 0 Then
               ReDim SecData(I).Array(SecData(I).RowCount - 1)
               For K = 0 To SecData(I).RowCount - 1
                  SecData(I).Array(K) = New List(Of String)
                  Dim D(3) As String
                  For N = 0 To 3
                     FileGetObject(2, D(N))
                  Next
                  SecData(I).Array(K).Add(D(0))
                  SecData(I).Array(K).Add(D(1))
                  SecData(I).Array(K).Add(D(2))
                  SecData(I).Array(K).Add(D(3))
               Next
               ' The row table is turned straight into a closed curve, so SecPt matches Array
               ' after loading; a section with no rows gets no curve.
               SecData(I).SecPt = GetCornerPt(SecData(I).Array)
            End If
         Next
      End If
      FileGetObject(2, BeamH)
      FileClose(2)
      ' Rebuilds the main and added lists and their materials from the SecData just read.
      GetSecShape()
   End Sub
   Public Overrides Sub Write()
      If DataIO.SectionTypeNum = SectionTypeName.BorderSection Then Exit Sub
      ' SecCount and each RowCount are recomputed from the arrays before writing, so the counts
      ' stored in the file always match the data that follows them.
      If Not SecData Is Nothing Then
         SecCount = UBound(SecData) + 1
      Else
         SecCount = 0
      End If
      On Error Resume Next
      FileOpen(3, SecFileIndex, OpenMode.Binary)
      FilePutObject(3, Description)
      FilePutObject(3, SecCount)
      Dim I As Integer, K As Integer, N As Integer
      If SecCount > 0 Then
         For I = 0 To SecCount - 1
            With SecData(I)
               If Not .Array Is Nothing Then
                  .RowCount = UBound(.Array) + 1
               Else
                  .RowCount = 0
               End If
               ' The loop index is written as the section index, which Input reads back and
               ' discards.
               FilePutObject(3, I)
               FilePutObject(3, .MatType)
               FilePutObject(3, .MatID)
               FilePutObject(3, .MainSec)
               FilePutObject(3, .HollowSec)

               FilePutObject(3, .RowCount)
               If .RowCount > 0 Then
                  If Not .Array Is Nothing Then
                     For K = 0 To .RowCount - 1
                        For N = 0 To 3
                           ' Each row is written as four strings: row number, X, Y and radius.
                           FilePutObject(3, .Array(K)(N))
                        Next
                     Next
                  End If
               End If
            End With
         Next
      End If
      FilePutObject(3, BeamH)
      FileClose(3)
   End Sub
   Public Shared Function GetOutSecPt(Secs() As SectionData) As Shape.Curve()
      Dim OutSecPt() As Shape.Curve = GetSecPt(Secs, False)
      Return OutSecPt
   End Function
   Public Shared Function GetInSecPt(Secs() As SectionData) As Shape.Curve()
      Dim InSecPt() As Shape.Curve = GetSecPt(Secs, True)
      Return InSecPt
   End Function
   ''' <summary>
   ''' Curves are gathered in section order, and a section counts only when it has rows and its
   ''' hollow flag equals HollowSec. The result is Nothing when nothing matches. For example,
   ''' with sections solid, hollow, solid and HollowSec False, the result holds the curves of the
   ''' first and third sections.
   ''' </summary>
   Public Shared Function GetSecPt(Secs() As SectionData, HollowSec As Boolean) As Shape.Curve()
      Dim I As Integer, J As Integer, Cnt As Integer
      Dim Pt() As Shape.Curve, SPt() As Shape.Curve
      If Secs Is Nothing Then Return Nothing
      ReDim SPt(1000)
      For I = 0 To UBound(Secs)
         Pt = GetSecPts(Secs(I))
         If Pt Is Nothing Then Continue For
         If Not Secs(I).HollowSec = HollowSec Then Continue For
         For J = 0 To UBound(Pt)
            SPt(Cnt) = Pt(J)
            Cnt += 1
         Next
      Next
      If Cnt > 0 Then
         ReDim Preserve SPt(Cnt - 1)
      Else
         SPt = Nothing
      End If
      Return SPt
   End Function
   ''' <summary>
   ''' Picks the curve whose bounding-box diagonal is longest; for example, a box from (0,0) to
   ''' (3,4) scores 5. The test is strictly greater and MaxW starts at 0, so ties keep the
   ''' earlier curve, and input holding only Nothing or zero-size curves gives Nothing. The
   ''' result comes from Copy, not the input element itself.
   ''' </summary>
   Public Shared Function GetOutLinePts(OutPts() As Shape.Curve) As Shape.Curve
      Dim I As Integer, D As Double, MaxW As Double, Pt1(2) As Double, Pt2(2) As Double, TempPt As Shape.Curve
      If OutPts Is Nothing Then Return Nothing
      TempPt = Nothing
      For I = 0 To UBound(OutPts)
         If OutPts(I) Is Nothing Then Continue For
         OutPts(I).GetBoundingBox(Pt1, Pt2)
         D = Maths.Geometry.Distance(Pt1, Pt2)
         If D > MaxW Then
            TempPt = OutPts(I).Copy
            MaxW = D
         End If
      Next
      Return TempPt
   End Function
   ''' <summary>
   ''' Returns a one-element array holding the section's stored curve, with Closed set on that
   ''' curve; a section without rows gives Nothing.
   ''' </summary>
   Public Shared Function GetSecPts(Sec As SectionData) As Shape.Curve()
      If Sec.RowCount = 0 Then Return Nothing
      Dim Cnt As Integer
      Dim SecPt() As Shape.Curve
      ReDim SecPt(1000)
      SecPt(Cnt) = Sec.SecPt
      SecPt(Cnt).Closed = True
      Cnt += 1
      If Cnt > 0 Then
         ReDim Preserve SecPt(Cnt - 1)
      Else
         SecPt = Nothing
      End If
      Return SecPt
   End Function
   ''' <summary>
   ''' Filters SecData by the MainSec flag, keeping file order. It returns Nothing when no
   ''' section matches, so callers must check before indexing element 0.
   ''' </summary>
   Private Function GetSectionData(MainSection As Boolean) As SectionData()
      If DataIO.SectionTypeNum = SectionTypeName.BorderSection Then Exit Function
      Dim I As Integer, Cnt As Integer
      Dim TData() As SectionData
      ReDim TData(SecCount - 1)
      For I = 0 To SecCount - 1
         If SecData(I).MainSec = MainSection Then
            TData(Cnt) = SecData(I)
            Cnt += 1
         End If
      Next
      If Cnt > 0 Then
         ReDim Preserve TData(Cnt - 1)
      Else
         TData = Nothing
      End If
      Return TData
   End Function
   '钹⑩蛜蛍箔钹Ⅰ勿抭蜓Ⅰ朸亴
   Public Shared Function GetCornerPt(Array As List(Of String)()) As Shape.Curve
      ' Each row is read as row number, X, Y and radius. Column 0 is ignored, and the other
      ' strings are converted to numbers on assignment.
      Dim I As Integer, C As Shape.CornerPt, CrvPt As Shape.Curve
      If Array Is Nothing Then Return Nothing
      CrvPt = New Shape.Curve
      For I = 0 To UBound(Array)
         C = New Shape.CornerPt
         C.Pt(0) = Array(I)(1)
         C.Pt(1) = Array(I)(2)
         C.Radius = Array(I)(3)
         CrvPt.Corner.Add(C)
      Next
      CrvPt.Closed = True
      Return CrvPt
   End Function
   '抭蜓Ⅰ朸亴钹⑩蛜蛍箔钹Ⅰ勿
   Public Shared Function GetDataArray(SecPt As Shape.Curve) As List(Of String)()
      ' Inverse of GetCornerPt: rows are numbered from 1, and the coordinates and radius are
      ' formatted to three decimals, so a corner at X 12.5 is stored as "12.500". A missing or
      ' empty curve gives Nothing.
      If SecPt Is Nothing OrElse SecPt.Corner.Count = 0 Then Return Nothing
      Dim I As Integer, Array() As List(Of String)
      ReDim Array(SecPt.Corner.Count - 1)
      For I = 0 To SecPt.Corner.Count - 1
         Array(I) = New List(Of String)
         Array(I).Add(I + 1)
         Array(I).Add(FormatNumber(SecPt.Corner(I).Pt(0), 3))
         Array(I).Add(FormatNumber(SecPt.Corner(I).Pt(1), 3))
         Array(I).Add(FormatNumber(SecPt.Corner(I).Radius, 3))
      Next
      Return Array
   End Function
End Class
