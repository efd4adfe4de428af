Public Class vPreStress
    Inherits DataMain
    ''' <summary>材料编号、组数、材料、竖向预应力组</summary>
    Public MatID As String
    Public DataNum As Integer
    Public Mat As SystemData.vPreStress
    Public vPREs As List(Of SecPreV)
    Sub New(ByVal Size As DataIO.BeamSize)
        MyBase.New(Size)
    End Sub
#Region "第一部分：定义成员，按弯、剪、抗扭、连续区分并定义应力计算函数"
    ''' <summary>
    ''' Full path of the binary file: the force input folder for this user, direction, beam and
    ''' railway, followed by the prestress file name. Input and Write both use it.
    ''' </summary>
    Public ReadOnly Property DataIndex() As String
        Get
            Return DataIO.BeamMain.GetForceInputPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & DataIO.File_Pre_Stress
        End Get
    End Property

    ''' <summary>
    ''' Flattens the groups into text rows. Array gets only the material ID, and each ArrayA row
    ''' holds xID, Xidi, Xidj, Diameter, Z_Count and X_Space in that order, which GetData reads back
    ''' by index.
    ''' </summary>
    Public Overrides Sub GetArray(ByRef Array As System.Collections.Generic.List(Of String), ByRef ArrayA() As System.Collections.Generic.List(Of String), Optional ByRef ArrayB() As System.Collections.Generic.List(Of String) = Nothing)
        Array = New List(Of String)
        Array.Add(MatID)
        ' With no groups, ArrayA is not reassigned, so the caller keeps whatever it passed in.
        If vPREs Is Nothing OrElse vPREs.Count = 0 Then
        Else
            ReDim ArrayA(vPREs.Count - 1)
            For i As Integer = 0 To vPREs.Count - 1
                ArrayA(i) = New List(Of String)
                Dim newSec As SecPreV = vPREs(i)
                ArrayA(i).Add(newSec.xID)
                ArrayA(i).Add(newSec.Xidi)
                ArrayA(i).Add(newSec.Xidj)
                ArrayA(i).Add(newSec.Diameter)
                ArrayA(i).Add(newSec.Z_Count)
                ArrayA(i).Add(newSec.X_Space)
            Next
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the groups from rows laid out as GetArray writes them, and a Nothing ArrayA leaves
    ''' no groups. Xi, Xj and Mat are not set here; only Input fills them.
    ''' </summary>
    Public Overrides Sub GetData(ByVal Array As System.Collections.Generic.List(Of String), ByVal ArrayA() As System.Collections.Generic.List(Of String), Optional ByVal ArrayB() As System.Collections.Generic.List(Of String) = Nothing)
        MatID = Array(0)
        vPREs = Nothing
        If ArrayA IsNot Nothing Then
            vPREs = New List(Of SecPreV)
            For i As Integer = 0 To UBound(ArrayA)
                Dim newS As SecPreV = New SecPreV
                With ArrayA(i)
                    newS.xID = .Item(0)
                    newS.Xidi = .Item(1)
                    newS.Xidj = .Item(2)
                    newS.Diameter = .Item(3)
                    newS.Z_Count = .Item(4)
                    newS.X_Space = .Item(5)
                End With
                vPREs.Add(newS)
            Next
        End If
    End Sub

    Public Overrides Sub Input()
        ' A failed open or read closes the file, drops any groups and passes the error on to the
        ' caller.
        On Error GoTo ReadFailed
        FileOpen(2, DataIndex, OpenMode.Binary)
        ' Binary file positions start at 1, so this rewinds to the first byte.
        Seek(2, 1)   '重定位文件指针到文件开头处
        Dim i As Integer
        Dim newSecPP As SecPreV
        FileGetObject(2, MatID)
        FileGetObject(2, DataNum)
        ' The material is loaded once from the stored ID and shared by every group read below.
        Mat = New SystemData.vPreStress(UserID, MatID)
        Mat.Input()
        vPREs = Nothing
        If DataNum > 0 Then
            vPREs = New List(Of SecPreV)
            For i = 0 To DataNum - 1
                newSecPP = New SecPreV
                ' The field order must match Write exactly: xID, Diameter, Xidi, Xidj, Z_Count,
                ' X_Space.
                FileGetObject(2, newSecPP.xID)
                FileGetObject(2, newSecPP.Diameter)
                FileGetObject(2, newSecPP.Xidi)
                FileGetObject(2, newSecPP.Xidj)
                FileGetObject(2, newSecPP.Z_Count)
                FileGetObject(2, newSecPP.X_Space)
                ' Absolute positions are not stored in the file; they are rebuilt from the pier
                ' index and the offsets on every load.
                newSecPP.Xi = GetXi(Size, newSecPP.xID, newSecPP.Xidi)
                newSecPP.Xj = GetXi(Size, newSecPP.xID, newSecPP.Xidj)
                newSecPP.Mat = Mat
                vPREs.Add(newSecPP)
            Next
        End If
        FileClose(2)
        Exit Sub
ReadFailed:
        Dim readErr As Exception = Err.GetException()
        FileClose(2)
        vPREs = Nothing
        DataNum = 0
        Throw readErr
    End Sub

    Public Overrides Sub Write()
        ' The count is written ahead of the groups so Input knows how many records follow, and no
        ' list gives a count of 0.
        If vPREs Is Nothing Then
            DataNum = 0
        Else
            DataNum = vPREs.Count
        End If
        Dim i As Integer
        Dim newP As SecPreV
        FileOpen(3, DataIndex, OpenMode.Binary)
        FilePutObject(3, MatID)
        FilePutObject(3, DataNum)
        If DataNum > 0 Then
            For i = 0 To DataNum - 1
                newP = vPREs(i)
                FilePutObject(3, newP.xID)
                FilePutObject(3, newP.Diameter)
                FilePutObject(3, newP.Xidi)
                FilePutObject(3, newP.Xidj)
                FilePutObject(3, newP.Z_Count)
                FilePutObject(3, newP.X_Space)
            Next
        End If
        FileClose(3)
    End Sub

    ''' <summary>
    ''' Turns an offset measured from pier pId into a position along the beam. Pier 0 uses the
    ''' offset as it is, pier SpanNum adds it to SumL, and the others add it to PierCenterX(pId).
    ''' For example, pId 0 with Xid 2.5 gives 2.5.
    ''' </summary>
    Public Shared Function GetXi(ByVal Size As DataIO.BeamSize, ByVal pId As Integer, ByVal Xid As Double)
        Dim xi As Double
        If pId = 0 Then
            xi = Xid
        ElseIf pId = Size.SpanNum Then
            xi = Size.SumL + Xid
        Else
            xi = Size.PierCenterX(pId) + Xid
        End If
        Return xi
    End Function
#End Region

#Region "第二部分：按对象返回长度"
    ''' <summary>
    ''' Clips each group to the range Xi..Xj. The overlap length goes to Li, the overlap divided by
    ''' X_Space goes to Ni, and Z sums Ni times Z_Count over all groups. For example, range 0–10
    ''' with a group at 4–20, spacing 0.5 and 2 bars per row gives Li 6, Ni 12 and Z 24. Ni is not
    ''' rounded, and Z is converted to Integer on return.
    ''' </summary>
    Public Function GetRangeCount(ByVal Xi As Double, ByVal Xj As Double, Optional ByRef Li() As Double = Nothing, Optional ByRef Ni() As Double = Nothing) As Integer
        If vPREs Is Nothing OrElse vPREs.Count = 0 Then
            Return 0
        Else
            ReDim Li(100)
            ReDim Ni(100)
            Dim t As Integer
            Dim Z As Double = 0
            Dim xi0, xj0 As Double
            For i As Integer = 0 To vPREs.Count - 1
                xi0 = Math.Max(Xi, vPREs(i).Xi)
                xj0 = Math.Min(Xj, vPREs(i).Xj)
                If xj0 > xi0 Then
                    Li(t) = xj0 - xi0
                    Ni(t) = Li(t) / vPREs(i).X_Space
                    Z += Ni(t) * vPREs(i).Z_Count
                    t += 1
                End If
            Next
            ' Trims Li and Ni to the overlapping groups, or sets them to Nothing when none
            ' overlap.
            If t > 0 Then
                ReDim Preserve Li(t - 1)
                ReDim Preserve Ni(t - 1)
            Else
                Li = Nothing
                Ni = Nothing
            End If
            Return Z
        End If
    End Function
    ''' <summary>
    ''' Returns the first group whose Xi..Xj contains Xk, with both ends included. With no match, or
    ''' no groups at all, a new empty SecPreV comes back.
    ''' </summary>
    Public Function GetSecPreStressV(ByVal Xk As Double) As SecPreV
        Dim ii As Integer
        Dim pXi As Double
        Dim pXj As Double
        Dim newSec As New SecPreV
        If vPREs Is Nothing OrElse vPREs.Count = 0 Then
            Return newSec
        Else
            For ii = 0 To vPREs.Count - 1
                pXi = vPREs(ii).Xi
                pXj = vPREs(ii).Xj
                If Xk >= pXi And Xk <= pXj Then
                    newSec = vPREs(ii)
                    Exit For
                End If
            Next
        End If
        Return newSec
    End Function
#End Region

End Class
