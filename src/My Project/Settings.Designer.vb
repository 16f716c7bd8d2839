Namespace My
    ' The user settings of Settings.settings, saved between runs.
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ' Mono's settings provider saves a setting that still holds its default as empty, so
        ' each is set to its own value before a save.
        Private Sub MySettings_SettingsSaving(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each p As Global.System.Configuration.SettingsProperty In Me.Properties
                Me(p.Name) = Me(p.Name)
            Next
        End Sub

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property showgs() As Boolean
            Get
                Return CType(Me("showgs"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("showgs") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property connectLaunchC() As Boolean
            Get
                Return CType(Me("connectLaunchC"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("connectLaunchC") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property connectInactiveC() As Boolean
            Get
                Return CType(Me("connectInactiveC"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("connectInactiveC") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property showHints() As Boolean
            Get
                Return CType(Me("showHints"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("showHints") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property doTrace() As Boolean
            Get
                Return CType(Me("doTrace"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("doTrace") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute(".")>
        Public Property binFolder() As String
            Get
                Return CType(Me("binFolder"), String)
            End Get
            Set(ByVal value As String)
                Me("binFolder") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("Auto")>
        Public Property comL() As String
            Get
                Return CType(Me("comL"), String)
            End Get
            Set(ByVal value As String)
                Me("comL") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("Auto")>
        Public Property bufferL() As String
            Get
                Return CType(Me("bufferL"), String)
            End Get
            Set(ByVal value As String)
                Me("bufferL") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("1")>
        Public Property autoL() As String
            Get
                Return CType(Me("autoL"), String)
            End Get
            Set(ByVal value As String)
                Me("autoL") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.WindowsApplication1.My.MySettings
            Get
                Return Global.WindowsApplication1.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
