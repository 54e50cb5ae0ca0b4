Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' The demo parameters of the test window, kept between runs (see Settings.settings).
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Private Shared addedHandler As Boolean

        Private Shared addedHandlerLockObject As New Object

        Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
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

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("2")> _
        Public Property Def_Pause() As Double
            Get
                Return CType(Me("Def_Pause"), Double)
            End Get
            Set
                Me("Def_Pause") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property Def_GoTo_From() As Double
            Get
                Return CType(Me("Def_GoTo_From"), Double)
            End Get
            Set
                Me("Def_GoTo_From") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("360")> _
        Public Property Def_GoTo_To() As Double
            Get
                Return CType(Me("Def_GoTo_To"), Double)
            End Get
            Set
                Me("Def_GoTo_To") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("30")> _
        Public Property Def_LoopTime() As String
            Get
                Return CType(Me("Def_LoopTime"), String)
            End Get
            Set
                Me("Def_LoopTime") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.BraleTro.My.MySettings
            Get
                Return Global.BraleTro.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
