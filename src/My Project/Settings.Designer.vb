Namespace My
    ''' <summary>
    ''' The user's saved settings: the serial port and baud rate last used, and the window options.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Private Shared addedHandler As Boolean
        Private Shared addedHandlerLockObject As New Object

        Private Shared Sub AutoSaveSettings(sender As Global.System.Object, e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property LastSerialPortName() As String
            Get
                Return CType(Me("LastSerialPortName"), String)
            End Get
            Set(value As String)
                Me("LastSerialPortName") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("230400")>
        Public Property LastSerialBaudRate() As Integer
            Get
                Return CType(Me("LastSerialBaudRate"), Integer)
            End Get
            Set(value As Integer)
                Me("LastSerialBaudRate") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property DarkMode() As Boolean
            Get
                Return CType(Me("DarkMode"), Boolean)
            End Get
            Set(value As Boolean)
                Me("DarkMode") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property Log_WordWrap() As Boolean
            Get
                Return CType(Me("Log_WordWrap"), Boolean)
            End Get
            Set(value As Boolean)
                Me("Log_WordWrap") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property Log_AutoScroll() As Boolean
            Get
                Return CType(Me("Log_AutoScroll"), Boolean)
            End Get
            Set(value As Boolean)
                Me("Log_AutoScroll") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property Log_DarkMode() As Boolean
            Get
                Return CType(Me("Log_DarkMode"), Boolean)
            End Get
            Set(value As Boolean)
                Me("Log_DarkMode") = value
            End Set
        End Property
        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("https://data.gateway-portal.example/api/gateway/key_set/")>
        Public Property GatewayKeySetUrl() As String
            Get
                Return CType(Me("GatewayKeySetUrl"), String)
            End Get
            Set(value As String)
                Me("GatewayKeySetUrl") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.My.MySettings
            Get
                Return Global.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
