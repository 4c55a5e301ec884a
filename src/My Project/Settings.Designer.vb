Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("mp3")>
        Public Property Audio_Format() As String
            Get
                Return CType(Me("Audio_Format"), String)
            End Get
            Set
                Me("Audio_Format") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("128")>
        Public Property Audio_Quality() As Integer
            Get
                Return CType(Me("Audio_Quality"), Integer)
            End Get
            Set
                Me("Audio_Quality") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property Audio_VideoPreserve() As Boolean
            Get
                Return CType(Me("Audio_VideoPreserve"), Boolean)
            End Get
            Set
                Me("Audio_VideoPreserve") = Value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.ConvYT.My.MySettings
            Get
                Return Global.ConvYT.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
