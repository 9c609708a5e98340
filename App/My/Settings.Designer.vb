Option Strict On
Option Explicit On

Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property ReplayPreviewHeight() As Integer
            Get
                Return CType(Me("ReplayPreviewHeight"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("ReplayPreviewHeight") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property ReplayPreviewEnabled() As Boolean
            Get
                Return CType(Me("ReplayPreviewEnabled"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ReplayPreviewEnabled") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0, 0, 0, 0")> _
        Public Property ReplayPosition() As Global.System.Drawing.Rectangle
            Get
                Return CType(Me("ReplayPosition"), Global.System.Drawing.Rectangle)
            End Get
            Set(ByVal value As Global.System.Drawing.Rectangle)
                Me("ReplayPosition") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property ReplayMaximised() As Boolean
            Get
                Return CType(Me("ReplayMaximised"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ReplayMaximised") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property ReplayUndocked() As Boolean
            Get
                Return CType(Me("ReplayUndocked"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ReplayUndocked") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property NotificationSounds() As Boolean
            Get
                Return CType(Me("NotificationSounds"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("NotificationSounds") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property ShortcutsXML() As String
            Get
                Return CType(Me("ShortcutsXML"), String)
            End Get
            Set(ByVal value As String)
                Me("ShortcutsXML") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>" & vbCrLf & "<ArrayOfString xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"" />")> _
        Public Property Shortcuts() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("Shortcuts"), Global.System.Collections.Specialized.StringCollection)
            End Get
            Set(ByVal value As Global.System.Collections.Specialized.StringCollection)
                Me("Shortcuts") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.My.MySettings
            Get
                Return Global.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
