Public Class Support '支承垫石的特性

    Public Data As List(Of SpData)() '数据
    Sub New()
        Data = GetData()
    End Sub
    Private Function GetData() As List(Of SpData)()
        ' Six lists with indices 0 to 5 are filled in order from SupportData4 through
        ' SupportData9, so index i comes from the class numbered i + 4.
        Dim Da(5) As List(Of SpData)
        Da(0) = SupportData4.GetData
        Da(1) = SupportData5.GetData
        Da(2) = SupportData6.GetData
        Da(3) = SupportData7.GetData
        Da(4) = SupportData8.GetData
        Da(5) = SupportData9.GetData
        Return Da
    End Function
End Class
