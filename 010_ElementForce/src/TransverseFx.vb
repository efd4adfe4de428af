Imports BeamData
Imports DataIO
Imports TRIPOD_ELEMENT
Imports TRIPOD_SECTION_BAR
Imports Maths
Imports FormSet
''' <summary>
''' Pairs a transverse force distribution curve, given as Xi/Yi points in Fx, with a beam and a data
''' ID. The ID names the file the curve is read from and written to.
''' </summary>
Public Class TransverseFx

    Public Fx As Fx
    Public DataID As String
    Public Size As DataIO.BeamSize

    Sub New(ByVal Size As BeamSize, ByVal DataID As String)
        Me.Size = Size
        Me.DataID = DataID
    End Sub

    ''' <summary>
    ''' Returns one two-item list per point, X then Y, or Nothing when there are no points.
    ''' </summary>
    Function GetArray() As List(Of String)()

        GetArray = Nothing
        If Fx Is Nothing OrElse Fx.Count <= 0 Then Exit Function
        ReDim GetArray(Fx.Count - 1)
        For I As Integer = 0 To Fx.Count - 1
            GetArray(I) = New List(Of String)
            GetArray(I).Add(Fx.Xi(I))
            GetArray(I).Add(Fx.Yi(I))
        Next

    End Function

    ''' <summary>
    ''' Inverse of GetArray: each row must hold at least two items, X then Y, and Count becomes the
    ''' number of rows.
    ''' </summary>
    Sub GetData(ByVal Arr() As List(Of String))

        If Arr Is Nothing Then Exit Sub
        Fx = New Fx
        Fx.Count = UBound(Arr) + 1
        ReDim Fx.Xi(UBound(Arr)), Fx.Yi(UBound(Arr))
        For i As Integer = 0 To UBound(Arr)
            Fx.Xi(i) = Arr(i)(0)
            Fx.Yi(i) = Arr(i)(1)
        Next

    End Sub

    ''' <summary>
    ''' The path is the beam's force input folder plus DataID plus "TransForce.txt".
    ''' </summary>
    Public Overridable ReadOnly Property FileIndex() As String
        Get
            FileIndex = DataIO.BeamMain.GetForceInputPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) _
                    & "\" & DataID & "TransForce.txt"
        End Get

    End Property

    ''' <summary>
    ''' Reads the layout Write produces: Count, then alternating Xi and Yi. On Error Resume Next
    ''' lets a failed read leave partial data. A curve with fewer than two points is replaced by
    ''' AutoFx.
    ''' </summary>
    Public Sub Input()
        Fx = New Fx

        On Error Resume Next
        If IO.File.Exists(FileIndex) = True Then
            FileOpen(2, FileIndex, OpenMode.Binary)
            Seek(2, 1)
            FileGetObject(2, Fx.Count)
            If Fx.Count > 0 Then
                ReDim Fx.Xi(Fx.Count - 1), Fx.Yi(Fx.Count - 1)
                For I As Integer = 0 To Fx.Count - 1
                    FileGetObject(2, Fx.Xi(I))
                    FileGetObject(2, Fx.Yi(I))
                Next
            End If
            FileClose(2)
        End If
        If Fx.Count < 2 Then Fx = AutoFx()

    End Sub


    ''' <summary>
    ''' Writes Count and then each X,Y pair through file number 3, in the order Input reads them.
    ''' </summary>
    Public Sub Write()

        If Fx Is Nothing Then Exit Sub
        If Fx.Xi Is Nothing Then Exit Sub
        If Fx.Yi Is Nothing Then Exit Sub

        FileOpen(3, FileIndex, OpenMode.Binary)
        FilePutObject(3, Fx.Count)
        If Fx.Count > 0 Then
            For I As Integer = 0 To Fx.Count - 1
                FilePutObject(3, Fx.Xi(I))
                FilePutObject(3, Fx.Yi(I))
            Next
        End If
        FileClose(3)


    End Sub

    ''' <summary>
    ''' Default curve: two points, (0,1) and (9999,1), so the value is 1 across that whole range.
    ''' </summary>
    Shared Function AutoFx() As Fx
        AutoFx = New Fx

        If AutoFx.Count < 2 Then

            AutoFx.Count = 2
            ReDim AutoFx.Xi(AutoFx.Count - 1), AutoFx.Yi(AutoFx.Count - 1)
            AutoFx.Xi(0) = 0
            AutoFx.Xi(1) = 9999
            AutoFx.Yi(0) = 1
            AutoFx.Yi(1) = 1
        End If

    End Function

End Class
