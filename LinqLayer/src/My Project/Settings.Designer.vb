' My.Settings of LinqLayer: which kinds of events the activity list shows (all on by default).
Option Strict On
Option Explicit On

Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property AL_Alerts() As Boolean
            Get
                Return CType(Me("AL_Alerts"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("AL_Alerts") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property AL_Assignments() As Boolean
            Get
                Return CType(Me("AL_Assignments"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("AL_Assignments") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property AL_Calls() As Boolean
            Get
                Return CType(Me("AL_Calls"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("AL_Calls") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property AL_Documents() As Boolean
            Get
                Return CType(Me("AL_Documents"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("AL_Documents") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property AL_Email() As Boolean
            Get
                Return CType(Me("AL_Email"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("AL_Email") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property AL_Projects() As Boolean
            Get
                Return CType(Me("AL_Projects"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("AL_Projects") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property AL_Schedule() As Boolean
            Get
                Return CType(Me("AL_Schedule"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("AL_Schedule") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property AL_ToDos() As Boolean
            Get
                Return CType(Me("AL_ToDos"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("AL_ToDos") = value
            End Set
        End Property

    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.LinqLayer.My.MySettings
            Get
                Return Global.LinqLayer.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
