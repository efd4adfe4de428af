''' <summary>
''' Input and GetArray take their lists ByRef, so an implementation may hand the caller new
''' lists; Write and GetData take them ByVal, so only list contents can change.
''' </summary>
Public Interface IData
    Property DataID() As String

    ReadOnly Property FileName() As String
    Sub Input()
    Sub Write()

    ''' <summary>
    ''' When the optional third array is omitted, it arrives as Nothing.
    ''' </summary>
    Sub Input(ByRef Array As List(Of String), ByRef ArrayA() As List(Of String), Optional ByRef ArrayB() As List(Of String) = Nothing)  '数据导入，数组
    Sub Write(ByVal Array As List(Of String), ByVal Arrays() As List(Of String), Optional ByVal ByvalArrayB() As List(Of String) = Nothing)
    '数据导出，数组
    Sub GetArray(ByRef Array As List(Of String), ByRef Arrays() As List(Of String), Optional ByRef ArrayB() As List(Of String) = Nothing) '数据赋值，数组
    Sub GetData(ByVal Array As List(Of String), ByVal Arrays() As List(Of String), Optional ByVal ByvalArrayB() As List(Of String) = Nothing)
End Interface
