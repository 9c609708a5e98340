Option Strict On
Option Explicit On

' The replay session settings: the default frame rate of a new session, the recent session
' folders, and the performance mode the replay decoders are built in. AppConfig names this class.
Namespace My

    Partial Friend NotInheritable Class MySettings

        ''' <summary>
        ''' User scoped, so each Windows user keeps their own value; it reads False until another
        ''' value is saved.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property HighPerformanceMode() As Boolean
            Get
                ' The key must match the property name, because the settings base looks values up
                ' by that name, so renaming one without the other breaks the lookup.
                Return CType(Me("HighPerformanceMode"), Boolean)
            End Get
            Set(value As Boolean)
                Me("HighPerformanceMode") = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to 400000, converted from the attribute's text to Integer on first read.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("400000")>
        Public Property FrameRate() As Integer
            Get
                Return CType(Me("FrameRate"), Integer)
            End Get
            Set(value As Integer)
                Me("FrameRate") = value
            End Set
        End Property

        ''' <summary>
        ''' Stored apart from FrameRate, so the two are saved and read independently.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property FrameRateInterlaced() As Boolean
            Get
                Return CType(Me("FrameRateInterlaced"), Boolean)
            End Get
            Set(value As Boolean)
                Me("FrameRateInterlaced") = value
            End Set
        End Property

        ''' <summary>
        ''' No default is given, so reads return Nothing until a collection is assigned, and callers
        ''' must check before adding.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute()>
        Public Property RecentReplay() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("RecentReplay"), Global.System.Collections.Specialized.StringCollection)
            End Get
            Set(value As Global.System.Collections.Specialized.StringCollection)
                Me("RecentReplay") = value
            End Set
        End Property

    End Class

End Namespace
