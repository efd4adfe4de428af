Namespace My

    ''' <summary>
    ''' The part's user settings (My.Settings is the part's own file).
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ''' <summary>
        ''' Gates the automatic default fill of the constant-height template (GetPreDataA); off as shipped.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property 是否自动按规范配筋() As Boolean
            Get
                Return CType(Me("是否自动按规范配筋"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("是否自动按规范配筋") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.Beam.My.MySettings
            Get
                Return Global.Beam.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
