Imports System.IO.File
Imports System.Environment

''' <summary>
''' Prestressing tendon settings: cover depths, end extension lengths, tendon number suffix,
''' rectangle size, anchor type and dimension detail. They are saved per user in a binary file.
''' </summary>
Public Class SetPrestress
    Public Enum AnchorTypeID
        OVM系列
    End Enum

    Public Enum DimDetailID
        标注角点 = 0
        标注切点 = 1
    End Enum

    Public CoverTop As Double
    Public CoverBottom As Double
    Public CoverWeb As Double

    '张拉段延长段长度
    Public TenssionEndLength As Double

    '锚固段延长段长度
    Public AnchorEndLength As Double

    '接头段延长段长度
    Public JointEndLength As Double

    '钢束编号后缀字串
    Public IndexSuffix As String

    '矩形大小
    Public RectangleSize As Double

    '锚具类型
    Public AchorType As AnchorTypeID

    '钢束标注细节
    Public DimDetail As DimDetailID

    Private UserID As String

    Sub New(ByVal UserID As String)
        Me.UserID = UserID
    End Sub

    Public ReadOnly Property FileName As String
        Get
            Return DataPath(UserID) & "Params\PrestressParams.txt"
        End Get
    End Property

    ''' <summary>
    ''' Reads the fields in the fixed order Write uses. Errors are skipped, so a missing or short
    ''' file leaves fields as they were, and the checks below fill in defaults.
    ''' </summary>
    Public Sub Input()
        On Error Resume Next
        FileOpen(1, FileName, OpenMode.Binary)
        Seek(1, 1)
        FileGetObject(1, CoverTop)
        FileGetObject(1, CoverBottom)
        FileGetObject(1, CoverWeb)
        FileGetObject(1, TenssionEndLength)
        FileGetObject(1, AnchorEndLength)
        FileGetObject(1, JointEndLength)
        FileGetObject(1, IndexSuffix)
        FileGetObject(1, RectangleSize)
        FileGetObject(1, AchorType)
        FileGetObject(1, DimDetail)
        FileClose(1)
        ' Covers under 0.025 fall back to 0.1, e.g. 0.02 becomes 0.1 while 0.03 is kept.
        If CoverTop < 0.025 Then CoverTop = 0.1
        If CoverBottom < 0.025 Then CoverBottom = 0.1
        If CoverWeb < 0.025 Then CoverWeb = 0.1
        ' Other zero numerics and an empty suffix get defaults. AchorType and DimDetail have no
        ' check, so zero leaves them at their first enum member.
        If TenssionEndLength = 0 Then TenssionEndLength = 0.7
        If AnchorEndLength = 0 Then AnchorEndLength = 0.5
        If JointEndLength = 0 Then JointEndLength = 0.5
        If IndexSuffix = "" Then IndexSuffix = "A"
        If RectangleSize = 0 Then RectangleSize = 2
    End Sub
    ''' <summary>
    ''' Writes the same ten fields in the order Input reads them.
    ''' </summary>
    Public Sub Write()
        FileOpen(2, FileName, OpenMode.Binary)
        On Error Resume Next
        FilePutObject(2, CoverTop)
        FilePutObject(2, CoverBottom)
        FilePutObject(2, CoverWeb)
        FilePutObject(2, TenssionEndLength)
        FilePutObject(2, AnchorEndLength)
        FilePutObject(2, JointEndLength)
        FilePutObject(2, IndexSuffix)
        FilePutObject(2, RectangleSize)
        FilePutObject(2, AchorType)
        FilePutObject(2, DimDetail)
        FileClose(2)
    End Sub
End Class
