Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.14.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                
#If _MyType = "WindowsForms" Then
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Relay 1")>  _
        Public Property REL_1_Name() As String
            Get
                Return CType(Me("REL_1_Name"),String)
            End Get
            Set
                Me("REL_1_Name") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Relay 2")>  _
        Public Property REL_2_Name() As String
            Get
                Return CType(Me("REL_2_Name"),String)
            End Get
            Set
                Me("REL_2_Name") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Relay 3")>  _
        Public Property REL_3_Name() As String
            Get
                Return CType(Me("REL_3_Name"),String)
            End Get
            Set
                Me("REL_3_Name") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Relay 4")>  _
        Public Property REL_4_Name() As String
            Get
                Return CType(Me("REL_4_Name"),String)
            End Get
            Set
                Me("REL_4_Name") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Relay 5")>  _
        Public Property REL_5_Name() As String
            Get
                Return CType(Me("REL_5_Name"),String)
            End Get
            Set
                Me("REL_5_Name") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Relay 6")>  _
        Public Property REL_6_Name() As String
            Get
                Return CType(Me("REL_6_Name"),String)
            End Get
            Set
                Me("REL_6_Name") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Relay 7")>  _
        Public Property REL_7_Name() As String
            Get
                Return CType(Me("REL_7_Name"),String)
            End Get
            Set
                Me("REL_7_Name") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Relay 8")>  _
        Public Property REL_8_Name() As String
            Get
                Return CType(Me("REL_8_Name"),String)
            End Get
            Set
                Me("REL_8_Name") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Relay 9")>  _
        Public Property REL_9_Name() As String
            Get
                Return CType(Me("REL_9_Name"),String)
            End Get
            Set
                Me("REL_9_Name") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("192.168.1.123")>  _
        Public Property def_IP_Address() As String
            Get
                Return CType(Me("def_IP_Address"),String)
            End Get
            Set
                Me("def_IP_Address") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("COM4")>  _
        Public Property def_COM_Port() As String
            Get
                Return CType(Me("def_COM_Port"),String)
            End Get
            Set
                Me("def_COM_Port") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("default")>  _
        Public Property def_Password() As String
            Get
                Return CType(Me("def_Password"),String)
            End Get
            Set
                Me("def_Password") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Ethernet")>  _
        Public Property def_Communication_Mode() As String
            Get
                Return CType(Me("def_Communication_Mode"),String)
            End Get
            Set
                Me("def_Communication_Mode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property def_REL_8_NC() As Boolean
            Get
                Return CType(Me("def_REL_8_NC"),Boolean)
            End Get
            Set
                Me("def_REL_8_NC") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10.0")>  _
        Public Property def_Reset_Time_In_Seconds() As String
            Get
                Return CType(Me("def_Reset_Time_In_Seconds"),String)
            End Get
            Set
                Me("def_Reset_Time_In_Seconds") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0.1")>  _
        Public Property def_All_ON_OFF_Pause_In_Seconds() As String
            Get
                Return CType(Me("def_All_ON_OFF_Pause_In_Seconds"),String)
            End Get
            Set
                Me("def_All_ON_OFF_Pause_In_Seconds") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property windows_point() As Global.System.Drawing.Point
            Get
                Return CType(Me("windows_point"),Global.System.Drawing.Point)
            End Get
            Set
                Me("windows_point") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ConnectOnStart() As Boolean
            Get
                Return CType(Me("ConnectOnStart"),Boolean)
            End Get
            Set
                Me("ConnectOnStart") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property REL_1_TimeOn() As String
            Get
                Return CType(Me("REL_1_TimeOn"),String)
            End Get
            Set
                Me("REL_1_TimeOn") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property REL_2_TimeOn() As String
            Get
                Return CType(Me("REL_2_TimeOn"),String)
            End Get
            Set
                Me("REL_2_TimeOn") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property REL_3_TimeOn() As String
            Get
                Return CType(Me("REL_3_TimeOn"),String)
            End Get
            Set
                Me("REL_3_TimeOn") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property REL_4_TimeOn() As String
            Get
                Return CType(Me("REL_4_TimeOn"),String)
            End Get
            Set
                Me("REL_4_TimeOn") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property REL_5_TimeOn() As String
            Get
                Return CType(Me("REL_5_TimeOn"),String)
            End Get
            Set
                Me("REL_5_TimeOn") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property REL_6_TimeOn() As String
            Get
                Return CType(Me("REL_6_TimeOn"),String)
            End Get
            Set
                Me("REL_6_TimeOn") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property REL_7_TimeOn() As String
            Get
                Return CType(Me("REL_7_TimeOn"),String)
            End Get
            Set
                Me("REL_7_TimeOn") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property REL_8_TimeOn() As String
            Get
                Return CType(Me("REL_8_TimeOn"),String)
            End Get
            Set
                Me("REL_8_TimeOn") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property REL_9_TimeOn() As String
            Get
                Return CType(Me("REL_9_TimeOn"),String)
            End Get
            Set
                Me("REL_9_TimeOn") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property REL_1_TimeOff() As String
            Get
                Return CType(Me("REL_1_TimeOff"),String)
            End Get
            Set
                Me("REL_1_TimeOff") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property REL_2_TimeOff() As String
            Get
                Return CType(Me("REL_2_TimeOff"),String)
            End Get
            Set
                Me("REL_2_TimeOff") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property REL_3_TimeOff() As String
            Get
                Return CType(Me("REL_3_TimeOff"),String)
            End Get
            Set
                Me("REL_3_TimeOff") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property REL_4_TimeOff() As String
            Get
                Return CType(Me("REL_4_TimeOff"),String)
            End Get
            Set
                Me("REL_4_TimeOff") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property REL_5_TimeOff() As String
            Get
                Return CType(Me("REL_5_TimeOff"),String)
            End Get
            Set
                Me("REL_5_TimeOff") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property REL_6_TimeOff() As String
            Get
                Return CType(Me("REL_6_TimeOff"),String)
            End Get
            Set
                Me("REL_6_TimeOff") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property REL_7_TimeOff() As String
            Get
                Return CType(Me("REL_7_TimeOff"),String)
            End Get
            Set
                Me("REL_7_TimeOff") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property REL_8_TimeOff() As String
            Get
                Return CType(Me("REL_8_TimeOff"),String)
            End Get
            Set
                Me("REL_8_TimeOff") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property REL_9_TimeOff() As String
            Get
                Return CType(Me("REL_9_TimeOff"),String)
            End Get
            Set
                Me("REL_9_TimeOff") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Def_Device_Name() As String
            Get
                Return CType(Me("Def_Device_Name"),String)
            End Get
            Set
                Me("Def_Device_Name") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ShutDown_PC_Time() As String
            Get
                Return CType(Me("ShutDown_PC_Time"),String)
            End Get
            Set
                Me("ShutDown_PC_Time") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("192.168.1.1")>  _
        Public Property Def_Ping_IP() As String
            Get
                Return CType(Me("Def_Ping_IP"),String)
            End Get
            Set
                Me("Def_Ping_IP") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property Def_Ping_Rel_To_Reset() As String
            Get
                Return CType(Me("Def_Ping_Rel_To_Reset"),String)
            End Get
            Set
                Me("Def_Ping_Rel_To_Reset") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("300")>  _
        Public Property Def_Ping_WakeUp_Time_In_Seconds() As String
            Get
                Return CType(Me("Def_Ping_WakeUp_Time_In_Seconds"),String)
            End Get
            Set
                Me("Def_Ping_WakeUp_Time_In_Seconds") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.EvvoBex.My.MySettings
            Get
                Return Global.EvvoBex.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
