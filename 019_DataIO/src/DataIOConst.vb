''' <summary>
''' Constants and switches of the data files, written from their callers: separators and messages
''' as in Maths.Files, file extensions that the readers and the listing/deleting helpers share.
''' </summary>
Friend Module DataIOConst
    Friend Const CAD_NULL As String = "\"
    Friend Const TXT As String = ".dxf"
    Friend Const DeleteBeamMsg As String = "要删除"
    Friend Const DeleteConfirmMsg As String = ""
    Friend Const CautionMsg As String = "要删除"

    '读写开关
    Friend Const DataIOModeIO As Boolean = True
    Friend Const StopProgram As Boolean = False

    '文件扩展名
    Friend Const EXOutSecData As String = "OSEC"
    Friend Const EXPreShapeData As String = "PreShape"
    Friend Const EXPreSiteID As String = "PSI"
    Friend Const EXJaggedBlock As String = "JBK"
    Friend Const EXSideAnchor As String = "SAC"
    Friend Const EXOutSecModel As String = "MOSEC"
    Friend Const EXGridModel As String = "MGRID"
    Friend Const EXTopDeckModel As String = "MDEL14"
    Friend Const EXLowDeckModel As String = "MDEL15"
    Friend Const EXWebModel As String = "del"
    Friend Const EXBarModel As String = "MBAR"
    Friend Const FileEXT As String = "." & EXPreShapeData

    '线路文件路径
    Friend Const FileSp1 As String = "\线路"
    Friend Const FileSp5 As String = "\线路(铁路)"
    Friend Const FileSp7 As String = "\"
    Friend Const FileSp2 As String = "\"
    Friend Const FileSp6 As String = "\RouteMain.dat"
End Module

Friend Class LocationSet
    Friend Const Local_Dxf_FileDir As String = "\DXF"
End Class

''' <summary>
''' Suffixes of the model and data files. ModelGridFileID is an index lookup: a placeholder made
''' from the index alone.
''' </summary>
Friend Class DataFileID
    Friend Const LowDeckFileID As String = "." & EXLowDeckModel
    Friend Const OutSecFileID As String = "." & EXOutSecModel
    Friend Const OtrFileID As String = "Otr.dat"
    Friend Shared Function ModelGridFileID(ByVal Index As Integer) As String
        Return ".G" & Index
    End Function
End Class

''' <summary>
''' Debug switches of the input checks, at their shipped value: data is read and written normally.
''' </summary>
Friend Class SystemConst
    Friend Const InputAllClosePlane As Boolean = False
    Friend Const ReadDefaultValueForCheck As Boolean = False
    Friend Const InputWriteData As Boolean = True
End Class

Public Enum enumAxis
    XAxis
    YAxis
    ZAxis
End Enum

Friend Class DxfLayer
    Friend Const Axis As String = "Axis"
    Friend Const Pile As String = "Pile"
End Class
