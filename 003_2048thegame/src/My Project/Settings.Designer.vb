Namespace My

    ''' <summary>
    ''' The saved record, kept per user: score, moves, holder's name and highest tile.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property Record() As Integer
            Get
                Return CType(Me("Record"), Integer)
            End Get
            Set(value As Integer)
                Me("Record") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property Mosse_Rec() As Integer
            Get
                Return CType(Me("Mosse_Rec"), Integer)
            End Get
            Set(value As Integer)
                Me("Mosse_Rec") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property Nome() As String
            Get
                Return CType(Me("Nome"), String)
            End Get
            Set(value As String)
                Me("Nome") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property Max_Valore() As Integer
            Get
                Return CType(Me("Max_Valore"), Integer)
            End Get
            Set(value As Integer)
                Me("Max_Valore") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global._2048_the_game.My.MySettings
            Get
                Return Global._2048_the_game.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace
