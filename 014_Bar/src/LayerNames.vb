''' <summary>
''' Layer names the drawing code uses. The class that held them is gone, so each name is made
''' from its own member name.
''' </summary>
Friend Class DrawLayer
    Friend Const Debug As String = "Debug"
End Class

Friend Class LayerStrings
    Friend Const BarOutLineLayer As String = "BarOutLine"
End Class

Friend Module LayerNames
    Friend Const LayerBeam0Str As String = "Beam0"
End Module

Namespace Global.SystemBase
    ''' <summary>
    ''' Stirrup marks read from column 8 of the web bar table (whole, side, middle, single), the
    ''' prefix of digit-led indexes, the separator of diameter suffixes and the missing-stirrup
    ''' message. The class that held them is gone, so each is the letter its name gives.
    ''' </summary>
    Friend Class Test
        Friend Const ExchangeZbar As String = "Z"
        Friend Const ExchangeLBar As String = "L"
        Friend Const ExchangeMar As String = "M"
        Friend Const ExchangeSBar As String = "S"
        Friend Const ExchangeHBar As String = "H"
        Friend Const ExchangeQ As String = "Q"
    End Class
End Namespace
