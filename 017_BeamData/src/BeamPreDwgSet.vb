Imports DataIO
Imports Entity
Imports Shape


''' <summary>
''' Holds a beam's drawing settings and their storage; the constructor must run first, because
''' FileName and LocationFileName are built from the user, work directory, beam ID and railway flag
''' copied from the BeamSize.
''' </summary>
Public Class BeamPreDwgSet

#Region "字段"
    ''' <summary>
    ''' Input replaces a stored zero with 100 for each of these three scales.
    ''' </summary>
    Public PlaneScaleK As Double
    Public VerticalScaleK As Double
    Public SectionScaleK As Double

    Public VerticalRange As DrawingVerticalRange
    Public DetailRange As DrawingVerticalRange
    Public TopRange As DrawingVerticalRange
    Public BottomRange As DrawingVerticalRange
    Public SecRange As DrawingSecPart

    Public VerticalBounchType As String
    Public TopBounchType As String
    Public BottomBounchType As String
    Public DetailBounchType As String

    Public VerticalBounchDrawing() As Boolean
    Public TopBounchDrawing() As Boolean
    Public BottomBounchDrawing() As Boolean
    Public DetailBounchDrawing() As Boolean

    Public DwgLeftSection As Boolean         '绘制左侧横断
    Public DwgRightSection As Boolean         '绘制右侧横断

    ''' <summary>
    ''' Section positions given relative to piers. They are stored as PierID/LocationX pairs, and
    ''' GetSecX turns them into stations.
    ''' </summary>
    Public SecLocation As List(Of SecSite)

    ''' <summary>
    ''' GetSecX fills SecX and SecIndex together, and SecIndex holds the matching 1-based labels by
    ''' position.
    ''' </summary>
    Public SecX() As Double
    Public SecIndex() As String

    Private UserIDStr As String
    Private WorkDirStr As String
    Private BeamIDStr As String
    Private UpLeftKm As Boolean

    ''' <summary>
    ''' Kept so that Input can build default section positions when the file holds none.
    ''' </summary>
    Private m_BeamSize As BeamSize

    Private m_BeamIndex As String

#End Region


#Region "属性"

    Public Sub New(BeamSize As BeamSize)
        Me.m_BeamSize = BeamSize
        Me.UserIDStr = BeamSize.UserID
        Me.WorkDirStr = BeamSize.BeamDir
        Me.BeamIDStr = BeamSize.BeamID
        Me.UpLeftKm = BeamSize.RailWay
    End Sub

    ''' <summary>
    ''' Lies in the same data folder as FileName; nothing in this class reads or writes it.
    ''' </summary>
    Public ReadOnly Property LocationFileName As String
        Get
            Return BeamMain.GetDataPath(UserIDStr, WorkDirStr, BeamIDStr, UpLeftKm) & "横断面位置数据.bmt"
        End Get
    End Property

    Public ReadOnly Property FileName As String
        Get
            Return BeamMain.GetDataPath(UserIDStr, WorkDirStr, BeamIDStr, UpLeftKm) & "Beam.pds"
        End Get
    End Property

    Public Property BeamIndex As String
        Get
            Return m_BeamIndex
        End Get
        Set(value As String)
            m_BeamIndex = value
        End Set
    End Property

#End Region


#Region "反算横断位置"

    ''' <summary>
    ''' Passes this object's section list and left/right flags to the shared overload, which
    ''' overwrites SecX and SecIndex.
    ''' </summary>
    Public Sub GetSecX(Size As BeamSize)   '得到断面桩号
        GetSecX(Size, Me.SecLocation, Me.DwgLeftSection, Me.DwgRightSection, SecX, SecIndex)
    End Sub

#End Region

    Public Sub Input()
        '输入数据
        On Error Resume Next
        '输入图形比例信息
        Dim i As Integer
        Dim Num As Integer
        Dim tSecData As SecSite
        FileOpen(1, FileName, OpenMode.Binary)
        ' Fields are read in exactly the order Write stores them, so a change to one sequence must
        ' be mirrored in the other or every later value is misread.
        Seek(1, 1)
        FileGetObject(1, Me.VerticalRange)
        FileGetObject(1, Me.TopRange)
        FileGetObject(1, Me.BottomRange)
        FileGetObject(1, Me.DetailRange)
        FileGetObject(1, Me.VerticalBounchType)
        FileGetObject(1, Me.TopBounchType)
        FileGetObject(1, Me.BottomBounchType)
        FileGetObject(1, Me.DetailBounchType)
        FileGetObject(1, Me.VerticalScaleK)
        FileGetObject(1, Me.PlaneScaleK)
        FileGetObject(1, Me.SectionScaleK)
        FileGetObject(1, Me.SecRange)
        FileGetObject(1, Num)
        ' A count of zero or less leaves SecLocation unchanged, so the default below applies if it
        ' is still Nothing.
        If Num > 0 Then
            SecLocation = New List(Of SecSite)
            For i = 0 To Num - 1
                tSecData = New SecSite
                FileGetObject(1, tSecData.PierID)
                FileGetObject(1, tSecData.LocationX)
                SecLocation.Add(tSecData)
            Next i
        End If
        FileClose(1)

        ' A scale stored as zero, or never stored, falls back to 100.
        If Me.VerticalScaleK = 0 Then Me.VerticalScaleK = 100
        If Me.PlaneScaleK = 0 Then Me.PlaneScaleK = 100
        If Me.SectionScaleK = 0 Then Me.SectionScaleK = 100
        ' Default positions come from BeamDwgSet.AutoSecLocation only when no list was loaded or
        ' set earlier.
        If SecLocation Is Nothing Then
            SecLocation = BeamDwgSet.AutoSecLocation(m_BeamSize)
        End If
    End Sub


    Public Sub Write()
        On Error GoTo WriteFailed
        Dim i As Integer
        Dim Num As Integer
        Dim tSecData As SecSite
        '保存截面尺寸信息
        FileOpen(2, FileName, OpenMode.Binary)
        FilePutObject(2, Me.VerticalRange)
        FilePutObject(2, Me.TopRange)
        FilePutObject(2, Me.BottomRange)
        FilePutObject(2, Me.DetailRange)
        FilePutObject(2, Me.VerticalBounchType)
        FilePutObject(2, Me.TopBounchType)
        FilePutObject(2, Me.BottomBounchType)
        FilePutObject(2, Me.DetailBounchType)
        FilePutObject(2, Me.VerticalScaleK)
        FilePutObject(2, Me.PlaneScaleK)
        FilePutObject(2, Me.SectionScaleK)
        FilePutObject(2, Me.SecRange)
        ' Num stays 0 for a null or empty list, so only the count is written and a later Input
        ' uses the default positions.
        If Not (SecLocation Is Nothing OrElse SecLocation.Count <= 0) Then
            Num = Me.SecLocation.Count
        End If
        FilePutObject(2, Num)
        If Num > 0 Then
            For i = 0 To Num - 1
                tSecData = Me.SecLocation.Item(i)
                ' Each position is written as PierID then LocationX, the order Input reads them
                ' back.
                FilePutObject(2, tSecData.PierID)
                FilePutObject(2, tSecData.LocationX)
            Next i
        End If
        FileClose(2)
        Exit Sub
WriteFailed:
        Dim ex As Exception = Err.GetException()
        FileClose(2)
        Throw ex
    End Sub

    ''' <summary>
    ''' SecSite.GetXi expands each position into one or more stations, appended in list order; both
    ''' outputs stay Nothing when SecLocation is Nothing or yields no stations.
    ''' </summary>
    Public Shared Sub GetSecX(Size As BeamSize, SecLocation As List(Of SecSite), LeftDwg As Boolean, RightDwg As Boolean, ByRef SecX() As Double, ByRef SecID() As String)
        SecX = Nothing
        SecID = Nothing
        Dim i As Integer
        Dim CurveX() As Double
        If SecLocation Is Nothing Then Exit Sub
        For i = 0 To SecLocation.Count - 1
            CurveX = SecSite.GetXi(Size, SecLocation(i).PierID, SecLocation(i).LocationX)
            SecX = Maths.Array.AddArray(SecX, CurveX)
        Next i
        If SecX Is Nothing = False Then
            ' Labels are 1-based positions as text; for example, three stations get "1", "2" and
            ' "3".
            ReDim SecID(UBound(SecX))
            For i = 0 To UBound(SecX)
                SecID(i) = CStr(i + 1)
            Next i
        End If
    End Sub

End Class
