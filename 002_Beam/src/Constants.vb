''' <summary>
''' Names the part's code reads but nothing defined: the help-text language, the plane-site
''' mirror codes, the ID suffixes of split tendon records and the standard-code switch.
''' </summary>
Public Enum UserLang
    Chinese
    English
End Enum

''' <summary>
''' PlaneSite.Mirror values: 0 keeps the site as placed (as the top sites BeamData builds), 1 mirrors it.
''' </summary>
Public Enum EndMirror
    Start上 = 0
    Start下 = 1
End Enum

Public Module BeamConstants
    ''' <summary>
    ''' Language of the help texts in ShowMsg; the program ships in Chinese.
    ''' </summary>
    Public g_eUserLang As UserLang = UserLang.Chinese
    ''' <summary>
    ''' When True, PreModelA saves no shapes; a program switch, off as shipped.
    ''' </summary>
    Public IsStandardCode As Boolean = False
    ' ID suffixes of the interior-web / end records (LongWeb) and web IDs of the split top-deck
    ' sites (PreModelA). Their text is gone: placeholders made from their names.
    Public Const LWebTail As String = "LWebTail"
    Public Const LeftEndTail As String = "LeftEndTail"
    Public Const RightEndTail As String = "RightEndTail"
    Public Const ID_TopPreLeftDeck_L As String = "ID_TopPreLeftDeck_L"
    Public Const ID_TopPreRightDeck_R As String = "ID_TopPreRightDeck_R"
    ''' <summary>
    ''' Path prefix of the beam handlers (Main posts "Beam/Handler/GetMsg.ashx" directly).
    ''' </summary>
    Public Const WebServer As String = "Beam/Handler/"
    ' Body prefix and reply markers of BeamBarCommand/SysLogs (绘箱梁钢筋图): the user field as the
    ' sibling requests send it, the "err" failure prefix Main checks, and a placeholder.
    Public Const usridURL As String = "keyname="
    Public Const errUstr As String = "err"
    Public Const rightUstr As String = "rightUstr"
End Module
