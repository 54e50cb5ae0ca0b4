Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.8.1.0"),  _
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
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Def_DomeParkPosition() As Double
            Get
                Return CType(Me("Def_DomeParkPosition"),Double)
            End Get
            Set
                Me("Def_DomeParkPosition") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2000")>  _
        Public Property Def_DomeStopPause() As Integer
            Get
                Return CType(Me("Def_DomeStopPause"),Integer)
            End Get
            Set
                Me("Def_DomeStopPause") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Def_Scope_X0() As Integer
            Get
                Return CType(Me("Def_Scope_X0"),Integer)
            End Get
            Set
                Me("Def_Scope_X0") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Def_Scope_Y0() As Integer
            Get
                Return CType(Me("Def_Scope_Y0"),Integer)
            End Get
            Set
                Me("Def_Scope_Y0") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Def_Scope_Z0() As Integer
            Get
                Return CType(Me("Def_Scope_Z0"),Integer)
            End Get
            Set
                Me("Def_Scope_Z0") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1500")>  _
        Public Property Def_DomeRadius() As Integer
            Get
                Return CType(Me("Def_DomeRadius"),Integer)
            End Get
            Set
                Me("Def_DomeRadius") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Def_Gem_Axis() As Integer
            Get
                Return CType(Me("Def_Gem_Axis"),Integer)
            End Get
            Set
                Me("Def_Gem_Axis") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property Def_TelescopePositionScanInterval() As Integer
            Get
                Return CType(Me("Def_TelescopePositionScanInterval"),Integer)
            End Get
            Set
                Me("Def_TelescopePositionScanInterval") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property Def_FormSizeState() As Integer
            Get
                Return CType(Me("Def_FormSizeState"),Integer)
            End Get
            Set
                Me("Def_FormSizeState") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_FormTopMostState() As Boolean
            Get
                Return CType(Me("Def_FormTopMostState"),Boolean)
            End Get
            Set
                Me("Def_FormTopMostState") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property Def_Precision() As Integer
            Get
                Return CType(Me("Def_Precision"),Integer)
            End Get
            Set
                Me("Def_Precision") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("N")>  _
        Public Property Def_Site_Latitude_Direction() As String
            Get
                Return CType(Me("Def_Site_Latitude_Direction"),String)
            End Get
            Set
                Me("Def_Site_Latitude_Direction") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("54")>  _
        Public Property Def_Site_Latitude_Degrees() As Double
            Get
                Return CType(Me("Def_Site_Latitude_Degrees"),Double)
            End Get
            Set
                Me("Def_Site_Latitude_Degrees") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("26")>  _
        Public Property Def_Site_Latitude_Minutes() As Double
            Get
                Return CType(Me("Def_Site_Latitude_Minutes"),Double)
            End Get
            Set
                Me("Def_Site_Latitude_Minutes") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("56")>  _
        Public Property Def_Site_Latitude_Seconds() As Double
            Get
                Return CType(Me("Def_Site_Latitude_Seconds"),Double)
            End Get
            Set
                Me("Def_Site_Latitude_Seconds") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("E")>  _
        Public Property Def_Site_Longitude_Direction() As String
            Get
                Return CType(Me("Def_Site_Longitude_Direction"),String)
            End Get
            Set
                Me("Def_Site_Longitude_Direction") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("17")>  _
        Public Property Def_Site_Longitude_Degrees() As Double
            Get
                Return CType(Me("Def_Site_Longitude_Degrees"),Double)
            End Get
            Set
                Me("Def_Site_Longitude_Degrees") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property Def_Site_Longitude_Minutes() As Double
            Get
                Return CType(Me("Def_Site_Longitude_Minutes"),Double)
            End Get
            Set
                Me("Def_Site_Longitude_Minutes") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Def_Site_Longitude_Seconds() As Double
            Get
                Return CType(Me("Def_Site_Longitude_Seconds"),Double)
            End Get
            Set
                Me("Def_Site_Longitude_Seconds") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("MiveVia Arduino Dome v10 f13")>  _
        Public Property Def_Card_Type() As String
            Get
                Return CType(Me("Def_Card_Type"),String)
            End Get
            Set
                Me("Def_Card_Type") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Def_TelescopeAtPark_Alt() As Double
            Get
                Return CType(Me("Def_TelescopeAtPark_Alt"),Double)
            End Get
            Set
                Me("Def_TelescopeAtPark_Alt") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Def_TelescopeAtPark_Az() As Double
            Get
                Return CType(Me("Def_TelescopeAtPark_Az"),Double)
            End Get
            Set
                Me("Def_TelescopeAtPark_Az") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property Def_TelescopeWakeUpPause() As Integer
            Get
                Return CType(Me("Def_TelescopeWakeUpPause"),Integer)
            End Get
            Set
                Me("Def_TelescopeWakeUpPause") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("ASCOM POTH")>  _
        Public Property Def_Telescope_Type() As String
            Get
                Return CType(Me("Def_Telescope_Type"),String)
            End Get
            Set
                Me("Def_Telescope_Type") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Telescope_Sync_Slave() As Boolean
            Get
                Return CType(Me("Def_Telescope_Sync_Slave"),Boolean)
            End Get
            Set
                Me("Def_Telescope_Sync_Slave") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("15000")>  _
        Public Property Def_DomeAzCounter_Max() As Long
            Get
                Return CType(Me("Def_DomeAzCounter_Max"),Long)
            End Get
            Set
                Me("Def_DomeAzCounter_Max") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Def_Dome_Counter_Rotate() As Long
            Get
                Return CType(Me("Def_Dome_Counter_Rotate"),Long)
            End Get
            Set
                Me("Def_Dome_Counter_Rotate") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("50")>  _
        Public Property Def_Shutter_1_MaxOpeningTime() As Integer
            Get
                Return CType(Me("Def_Shutter_1_MaxOpeningTime"),Integer)
            End Get
            Set
                Me("Def_Shutter_1_MaxOpeningTime") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property Def_RotateMinDelta() As Integer
            Get
                Return CType(Me("Def_RotateMinDelta"),Integer)
            End Get
            Set
                Me("Def_RotateMinDelta") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("5")>  _
        Public Property Def_Rotate_TimeCheck() As Integer
            Get
                Return CType(Me("Def_Rotate_TimeCheck"),Integer)
            End Get
            Set
                Me("Def_Rotate_TimeCheck") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property Def_Log_Enable() As Boolean
            Get
                Return CType(Me("Def_Log_Enable"),Boolean)
            End Get
            Set
                Me("Def_Log_Enable") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Def_Weather_AllSky_Camera_Ip_Address() As String
            Get
                Return CType(Me("Def_Weather_AllSky_Camera_Ip_Address"),String)
            End Get
            Set
                Me("Def_Weather_AllSky_Camera_Ip_Address") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Def_Weather_Current_Sky_Condition_Log_Filename() As String
            Get
                Return CType(Me("Def_Weather_Current_Sky_Condition_Log_Filename"),String)
            End Get
            Set
                Me("Def_Weather_Current_Sky_Condition_Log_Filename") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Def_Weather_CurrentData_FileName() As String
            Get
                Return CType(Me("Def_Weather_CurrentData_FileName"),String)
            End Get
            Set
                Me("Def_Weather_CurrentData_FileName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("None")>  _
        Public Property Def_Weather_StationType() As String
            Get
                Return CType(Me("Def_Weather_StationType"),String)
            End Get
            Set
                Me("Def_Weather_StationType") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Def_Weather_Boltwood_CloudSensor_Log_Directory() As String
            Get
                Return CType(Me("Def_Weather_Boltwood_CloudSensor_Log_Directory"),String)
            End Get
            Set
                Me("Def_Weather_Boltwood_CloudSensor_Log_Directory") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Def_Weather_CloudSensor_Type() As String
            Get
                Return CType(Me("Def_Weather_CloudSensor_Type"),String)
            End Get
            Set
                Me("Def_Weather_CloudSensor_Type") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("60")>  _
        Public Property Def_WeatherScanInterval() As Integer
            Get
                Return CType(Me("Def_WeatherScanInterval"),Integer)
            End Get
            Set
                Me("Def_WeatherScanInterval") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("40")>  _
        Public Property Def_WeatherHiWindSpeed() As Integer
            Get
                Return CType(Me("Def_WeatherHiWindSpeed"),Integer)
            End Get
            Set
                Me("Def_WeatherHiWindSpeed") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("5")>  _
        Public Property Def_WeatherMidWindSpeed() As Integer
            Get
                Return CType(Me("Def_WeatherMidWindSpeed"),Integer)
            End Get
            Set
                Me("Def_WeatherMidWindSpeed") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1024")>  _
        Public Property Def_Log_Max_File_Size() As Integer
            Get
                Return CType(Me("Def_Log_Max_File_Size"),Integer)
            End Get
            Set
                Me("Def_Log_Max_File_Size") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("30")>  _
        Public Property Def_MapPoint_Radius() As Double
            Get
                Return CType(Me("Def_MapPoint_Radius"),Double)
            End Get
            Set
                Me("Def_MapPoint_Radius") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property Def_MapPoint_Accuracy() As Double
            Get
                Return CType(Me("Def_MapPoint_Accuracy"),Double)
            End Get
            Set
                Me("Def_MapPoint_Accuracy") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_MapPoint_UseMapPoint() As Boolean
            Get
                Return CType(Me("Def_MapPoint_UseMapPoint"),Boolean)
            End Get
            Set
                Me("Def_MapPoint_UseMapPoint") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Def_Rotate_Range_To() As Double
            Get
                Return CType(Me("Def_Rotate_Range_To"),Double)
            End Get
            Set
                Me("Def_Rotate_Range_To") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Def_Rotate_Range_From() As Double
            Get
                Return CType(Me("Def_Rotate_Range_From"),Double)
            End Get
            Set
                Me("Def_Rotate_Range_From") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("360")>  _
        Public Property Def_Rotate_Range_Max_Angle() As Double
            Get
                Return CType(Me("Def_Rotate_Range_Max_Angle"),Double)
            End Get
            Set
                Me("Def_Rotate_Range_Max_Angle") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Def_DomeAzCounter_DomeWay() As Long
            Get
                Return CType(Me("Def_DomeAzCounter_DomeWay"),Long)
            End Get
            Set
                Me("Def_DomeAzCounter_DomeWay") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Def_DomeHomePosition() As Double
            Get
                Return CType(Me("Def_DomeHomePosition"),Double)
            End Get
            Set
                Me("Def_DomeHomePosition") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property Def_DebounceTime_Counter() As Integer
            Get
                Return CType(Me("Def_DebounceTime_Counter"),Integer)
            End Get
            Set
                Me("Def_DebounceTime_Counter") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3681")>  _
        Public Property Def_DomeAzCounterFor360() As Integer
            Get
                Return CType(Me("Def_DomeAzCounterFor360"),Integer)
            End Get
            Set
                Me("Def_DomeAzCounterFor360") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Telescope Driver AtPark Solution")>  _
        Public Property Def_TelescopeParkSensorType() As String
            Get
                Return CType(Me("Def_TelescopeParkSensorType"),String)
            End Get
            Set
                Me("Def_TelescopeParkSensorType") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3000")>  _
        Public Property Def_Shutter_1_SensorDelay() As Integer
            Get
                Return CType(Me("Def_Shutter_1_SensorDelay"),Integer)
            End Get
            Set
                Me("Def_Shutter_1_SensorDelay") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property Def_DebounceTime_Sensors() As Integer
            Get
                Return CType(Me("Def_DebounceTime_Sensors"),Integer)
            End Get
            Set
                Me("Def_DebounceTime_Sensors") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-15000")>  _
        Public Property Def_DomeAzCounter_Min() As Long
            Get
                Return CType(Me("Def_DomeAzCounter_Min"),Long)
            End Get
            Set
                Me("Def_DomeAzCounter_Min") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_CloseShutter_Automatically_Card_Rain_Sensor_Enable() As Boolean
            Get
                Return CType(Me("Def_CloseShutter_Automatically_Card_Rain_Sensor_Enable"),Boolean)
            End Get
            Set
                Me("Def_CloseShutter_Automatically_Card_Rain_Sensor_Enable") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_CloseShutter_Automatically_Card_Cloud_Sensor_Enable() As Boolean
            Get
                Return CType(Me("Def_CloseShutter_Automatically_Card_Cloud_Sensor_Enable"),Boolean)
            End Get
            Set
                Me("Def_CloseShutter_Automatically_Card_Cloud_Sensor_Enable") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Enable() As Boolean
            Get
                Return CType(Me("Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Enable"),Boolean)
            End Get
            Set
                Me("Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Enable") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_CloseShutter_Automatically_Low_Battery_Treshold_Enable() As Boolean
            Get
                Return CType(Me("Def_CloseShutter_Automatically_Low_Battery_Treshold_Enable"),Boolean)
            End Get
            Set
                Me("Def_CloseShutter_Automatically_Low_Battery_Treshold_Enable") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_CloseShutter_Automatically_Bad_Weather_Enable() As Boolean
            Get
                Return CType(Me("Def_CloseShutter_Automatically_Bad_Weather_Enable"),Boolean)
            End Get
            Set
                Me("Def_CloseShutter_Automatically_Bad_Weather_Enable") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10000")>  _
        Public Property Def_Max_Graph_List_Count() As Integer
            Get
                Return CType(Me("Def_Max_Graph_List_Count"),Integer)
            End Get
            Set
                Me("Def_Max_Graph_List_Count") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property Def_Shutter_Powered_By_Cable() As Boolean
            Get
                Return CType(Me("Def_Shutter_Powered_By_Cable"),Boolean)
            End Get
            Set
                Me("Def_Shutter_Powered_By_Cable") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("C:\MiveVia\Scripts")>  _
        Public Property Def_Script_Directory() As String
            Get
                Return CType(Me("Def_Script_Directory"),String)
            End Get
            Set
                Me("Def_Script_Directory") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("99")>  _
        Public Property Def_Shutter_1_Counter_MaxValue() As Long
            Get
                Return CType(Me("Def_Shutter_1_Counter_MaxValue"),Long)
            End Get
            Set
                Me("Def_Shutter_1_Counter_MaxValue") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Shutter_1_Have_Encoder() As Boolean
            Get
                Return CType(Me("Def_Shutter_1_Have_Encoder"),Boolean)
            End Get
            Set
                Me("Def_Shutter_1_Have_Encoder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("180")>  _
        Public Property Def_Shutter_1_MaxOpening_Degree() As Double
            Get
                Return CType(Me("Def_Shutter_1_MaxOpening_Degree"),Double)
            End Get
            Set
                Me("Def_Shutter_1_MaxOpening_Degree") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Def_Shutter_1_Counter() As Long
            Get
                Return CType(Me("Def_Shutter_1_Counter"),Long)
            End Get
            Set
                Me("Def_Shutter_1_Counter") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property Def_SideOfPier_Use() As Boolean
            Get
                Return CType(Me("Def_SideOfPier_Use"),Boolean)
            End Get
            Set
                Me("Def_SideOfPier_Use") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_SideOfPier_Calculate() As Boolean
            Get
                Return CType(Me("Def_SideOfPier_Calculate"),Boolean)
            End Get
            Set
                Me("Def_SideOfPier_Calculate") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("00:00:00")>  _
        Public Property Def_CloseShutter_Automatically_Time_In_Hours_HH() As String
            Get
                Return CType(Me("Def_CloseShutter_Automatically_Time_In_Hours_HH"),String)
            End Get
            Set
                Me("Def_CloseShutter_Automatically_Time_In_Hours_HH") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Enable() As Boolean
            Get
                Return CType(Me("Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Enable"),Boolean)
            End Get
            Set
                Me("Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Enable") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Site_ToCheck() As String
            Get
                Return CType(Me("Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Site_ToCheck"),String)
            End Get
            Set
                Me("Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Site_ToCheck") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_SideOfPier_Invers() As Boolean
            Get
                Return CType(Me("Def_SideOfPier_Invers"),Boolean)
            End Get
            Set
                Me("Def_SideOfPier_Invers") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Def_Weather_SQM_Status_FileName() As String
            Get
                Return CType(Me("Def_Weather_SQM_Status_FileName"),String)
            End Get
            Set
                Me("Def_Weather_SQM_Status_FileName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_SideOfPier_From_Diagram() As Boolean
            Get
                Return CType(Me("Def_SideOfPier_From_Diagram"),Boolean)
            End Get
            Set
                Me("Def_SideOfPier_From_Diagram") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("E")>  _
        Public Property Def_SideOfPier_Diagram_Part_A() As String
            Get
                Return CType(Me("Def_SideOfPier_Diagram_Part_A"),String)
            End Get
            Set
                Me("Def_SideOfPier_Diagram_Part_A") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("W")>  _
        Public Property Def_SideOfPier_Diagram_Part_B() As String
            Get
                Return CType(Me("Def_SideOfPier_Diagram_Part_B"),String)
            End Get
            Set
                Me("Def_SideOfPier_Diagram_Part_B") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("E")>  _
        Public Property Def_SideOfPier_Diagram_Part_C() As String
            Get
                Return CType(Me("Def_SideOfPier_Diagram_Part_C"),String)
            End Get
            Set
                Me("Def_SideOfPier_Diagram_Part_C") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("W")>  _
        Public Property Def_SideOfPier_Diagram_Part_D() As String
            Get
                Return CType(Me("Def_SideOfPier_Diagram_Part_D"),String)
            End Get
            Set
                Me("Def_SideOfPier_Diagram_Part_D") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("C:\MiveVia\MiveVia_Config.ini")>  _
        Public Property Def_Load_Save_Config_ToFile() As String
            Get
                Return CType(Me("Def_Load_Save_Config_ToFile"),String)
            End Get
            Set
                Me("Def_Load_Save_Config_ToFile") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("C:\MiveVia\CurrentTelescopeStatus.txt")>  _
        Public Property Def_TelescopeStatusFileName() As String
            Get
                Return CType(Me("Def_TelescopeStatusFileName"),String)
            End Get
            Set
                Me("Def_TelescopeStatusFileName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("ftp://ftp.FtpServerAddress.com/Directory/")>  _
        Public Property Def_Ftp_Server_Address() As String
            Get
                Return CType(Me("Def_Ftp_Server_Address"),String)
            End Get
            Set
                Me("Def_Ftp_Server_Address") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Username")>  _
        Public Property Def_Ftp_Server_UserName() As String
            Get
                Return CType(Me("Def_Ftp_Server_UserName"),String)
            End Get
            Set
                Me("Def_Ftp_Server_UserName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Password")>  _
        Public Property Def_Ftp_Server_Password() As String
            Get
                Return CType(Me("Def_Ftp_Server_Password"),String)
            End Get
            Set
                Me("Def_Ftp_Server_Password") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("120")>  _
        Public Property Def_Ftp_Server_Update_Interval() As Integer
            Get
                Return CType(Me("Def_Ftp_Server_Update_Interval"),Integer)
            End Get
            Set
                Me("Def_Ftp_Server_Update_Interval") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Def_GoTo_Encoder_Value() As Long
            Get
                Return CType(Me("Def_GoTo_Encoder_Value"),Long)
            End Get
            Set
                Me("Def_GoTo_Encoder_Value") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Telescope_Init_After_Power_It_On() As Boolean
            Get
                Return CType(Me("Def_Telescope_Init_After_Power_It_On"),Boolean)
            End Get
            Set
                Me("Def_Telescope_Init_After_Power_It_On") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property Def_Shutter_Link_Minimal_Value() As Integer
            Get
                Return CType(Me("Def_Shutter_Link_Minimal_Value"),Integer)
            End Get
            Set
                Me("Def_Shutter_Link_Minimal_Value") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_CloseShutter_Automatically_Card_NoPower_Sensor_Enable() As Boolean
            Get
                Return CType(Me("Def_CloseShutter_Automatically_Card_NoPower_Sensor_Enable"),Boolean)
            End Get
            Set
                Me("Def_CloseShutter_Automatically_Card_NoPower_Sensor_Enable") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Def_Window_Pos_X() As Long
            Get
                Return CType(Me("Def_Window_Pos_X"),Long)
            End Get
            Set
                Me("Def_Window_Pos_X") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Def_Window_Pos_Y() As Long
            Get
                Return CType(Me("Def_Window_Pos_Y"),Long)
            End Get
            Set
                Me("Def_Window_Pos_Y") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Card_Disable_Calibration_Request() As Boolean
            Get
                Return CType(Me("Def_Card_Disable_Calibration_Request"),Boolean)
            End Get
            Set
                Me("Def_Card_Disable_Calibration_Request") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property Def_ASCOM_Disable_SlewTo_ALt() As Boolean
            Get
                Return CType(Me("Def_ASCOM_Disable_SlewTo_ALt"),Boolean)
            End Get
            Set
                Me("Def_ASCOM_Disable_SlewTo_ALt") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_ASCOM_Use_Async_SlewToAzimuth() As Boolean
            Get
                Return CType(Me("Def_ASCOM_Use_Async_SlewToAzimuth"),Boolean)
            End Get
            Set
                Me("Def_ASCOM_Use_Async_SlewToAzimuth") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_ASCOM_Disable_SlewTo_Azimuth() As Boolean
            Get
                Return CType(Me("Def_ASCOM_Disable_SlewTo_Azimuth"),Boolean)
            End Get
            Set
                Me("Def_ASCOM_Disable_SlewTo_Azimuth") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Shutter_Open_Only_If_Telescope_is_Parked_ASCOM() As Boolean
            Get
                Return CType(Me("Def_Shutter_Open_Only_If_Telescope_is_Parked_ASCOM"),Boolean)
            End Get
            Set
                Me("Def_Shutter_Open_Only_If_Telescope_is_Parked_ASCOM") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Def_Site_Elevation() As Double
            Get
                Return CType(Me("Def_Site_Elevation"),Double)
            End Get
            Set
                Me("Def_Site_Elevation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_ASCOM_Use_Async_ScopeSync() As Boolean
            Get
                Return CType(Me("Def_ASCOM_Use_Async_ScopeSync"),Boolean)
            End Get
            Set
                Me("Def_ASCOM_Use_Async_ScopeSync") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3292")>  _
        Public Property Def_Telescope_IP_Port_For_CdC() As String
            Get
                Return CType(Me("Def_Telescope_IP_Port_For_CdC"),String)
            End Get
            Set
                Me("Def_Telescope_IP_Port_For_CdC") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Telescope Driver AtPark Solution")>  _
        Public Property Def_TelescopeParkMethod() As String
            Get
                Return CType(Me("Def_TelescopeParkMethod"),String)
            End Get
            Set
                Me("Def_TelescopeParkMethod") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("00:00:00")>  _
        Public Property Def_CloseShutter_Automatically_On_Time_HH_MM() As String
            Get
                Return CType(Me("Def_CloseShutter_Automatically_On_Time_HH_MM"),String)
            End Get
            Set
                Me("Def_CloseShutter_Automatically_On_Time_HH_MM") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_CloseShutter_Automatically_On_Time_Enable() As Boolean
            Get
                Return CType(Me("Def_CloseShutter_Automatically_On_Time_Enable"),Boolean)
            End Get
            Set
                Me("Def_CloseShutter_Automatically_On_Time_Enable") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("C:\MiveVia\DomeState\WWW_Command_Log.txt")>  _
        Public Property Def_Ftp_Server_Command_FileName() As String
            Get
                Return CType(Me("Def_Ftp_Server_Command_FileName"),String)
            End Get
            Set
                Me("Def_Ftp_Server_Command_FileName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("None")>  _
        Public Property Def_Weather_SQM_Type() As String
            Get
                Return CType(Me("Def_Weather_SQM_Type"),String)
            End Get
            Set
                Me("Def_Weather_SQM_Type") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("300")>  _
        Public Property Def_Window_Pos_X_Config() As Long
            Get
                Return CType(Me("Def_Window_Pos_X_Config"),Long)
            End Get
            Set
                Me("Def_Window_Pos_X_Config") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Def_Window_Pos_Y_Config() As Long
            Get
                Return CType(Me("Def_Window_Pos_Y_Config"),Long)
            End Get
            Set
                Me("Def_Window_Pos_Y_Config") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Telescope_Calculate_Alt_Az_On_Ra_Dec() As Boolean
            Get
                Return CType(Me("Def_Telescope_Calculate_Alt_Az_On_Ra_Dec"),Boolean)
            End Get
            Set
                Me("Def_Telescope_Calculate_Alt_Az_On_Ra_Dec") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Telescope_Calculate_Sleving() As Boolean
            Get
                Return CType(Me("Def_Telescope_Calculate_Sleving"),Boolean)
            End Get
            Set
                Me("Def_Telescope_Calculate_Sleving") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("C:\MiveVia\DomeState\Template_Observatory_Page.html")>  _
        Public Property Def_Ftp_Server_HTML_Template_FileName() As String
            Get
                Return CType(Me("Def_Ftp_Server_HTML_Template_FileName"),String)
            End Get
            Set
                Me("Def_Ftp_Server_HTML_Template_FileName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("C:\MiveVia\DomeState\CurrentDomeStatus.txt")>  _
        Public Property Def_Ftp_Server_Current_Dome_Status_FileName() As String
            Get
                Return CType(Me("Def_Ftp_Server_Current_Dome_Status_FileName"),String)
            End Get
            Set
                Me("Def_Ftp_Server_Current_Dome_Status_FileName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Ftp_Server_Enable_Current_Dome_Status() As Boolean
            Get
                Return CType(Me("Def_Ftp_Server_Enable_Current_Dome_Status"),Boolean)
            End Get
            Set
                Me("Def_Ftp_Server_Enable_Current_Dome_Status") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Ftp_Server_Enable_Command_Proccesor() As Boolean
            Get
                Return CType(Me("Def_Ftp_Server_Enable_Command_Proccesor"),Boolean)
            End Get
            Set
                Me("Def_Ftp_Server_Enable_Command_Proccesor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Ftp_Server_Enable_Html_Export() As Boolean
            Get
                Return CType(Me("Def_Ftp_Server_Enable_Html_Export"),Boolean)
            End Get
            Set
                Me("Def_Ftp_Server_Enable_Html_Export") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("20")>  _
        Public Property Def_Ftp_Server_Loop_Current_Dome_Status() As Integer
            Get
                Return CType(Me("Def_Ftp_Server_Loop_Current_Dome_Status"),Integer)
            End Get
            Set
                Me("Def_Ftp_Server_Loop_Current_Dome_Status") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("20")>  _
        Public Property Def_Ftp_Server_Loop_Command_Proccesor() As Integer
            Get
                Return CType(Me("Def_Ftp_Server_Loop_Command_Proccesor"),Integer)
            End Get
            Set
                Me("Def_Ftp_Server_Loop_Command_Proccesor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("20")>  _
        Public Property Def_Ftp_Server_Loop_Html_Export() As Integer
            Get
                Return CType(Me("Def_Ftp_Server_Loop_Html_Export"),Integer)
            End Get
            Set
                Me("Def_Ftp_Server_Loop_Html_Export") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Ftp_Server_HTML_Export_Dome_State() As Boolean
            Get
                Return CType(Me("Def_Ftp_Server_HTML_Export_Dome_State"),Boolean)
            End Get
            Set
                Me("Def_Ftp_Server_HTML_Export_Dome_State") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Ftp_Server_HTML_Export_Telescope_State() As Boolean
            Get
                Return CType(Me("Def_Ftp_Server_HTML_Export_Telescope_State"),Boolean)
            End Get
            Set
                Me("Def_Ftp_Server_HTML_Export_Telescope_State") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Ftp_Server_HTML_Export_MaximDL_Camera_State() As Boolean
            Get
                Return CType(Me("Def_Ftp_Server_HTML_Export_MaximDL_Camera_State"),Boolean)
            End Get
            Set
                Me("Def_Ftp_Server_HTML_Export_MaximDL_Camera_State") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("C:\MiveVia\DomeState\LastMaximDlPhoto.jpg")>  _
        Public Property Def_Ftp_Server_MaximDL_Photo_FileName() As String
            Get
                Return CType(Me("Def_Ftp_Server_MaximDL_Photo_FileName"),String)
            End Get
            Set
                Me("Def_Ftp_Server_MaximDL_Photo_FileName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Ftp_Server_Enable_MaximDL_Photo_Export() As Boolean
            Get
                Return CType(Me("Def_Ftp_Server_Enable_MaximDL_Photo_Export"),Boolean)
            End Get
            Set
                Me("Def_Ftp_Server_Enable_MaximDL_Photo_Export") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("20")>  _
        Public Property Def_Ftp_Server_Loop_MaximDL_Photo_Export() As Integer
            Get
                Return CType(Me("Def_Ftp_Server_Loop_MaximDL_Photo_Export"),Integer)
            End Get
            Set
                Me("Def_Ftp_Server_Loop_MaximDL_Photo_Export") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("60")>  _
        Public Property Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Period() As Integer
            Get
                Return CType(Me("Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Period"),Integer)
            End Get
            Set
                Me("Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Period") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Ftp_Server_HTML_Export_InternalSensors() As Boolean
            Get
                Return CType(Me("Def_Ftp_Server_HTML_Export_InternalSensors"),Boolean)
            End Get
            Set
                Me("Def_Ftp_Server_HTML_Export_InternalSensors") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Ftp_Server_HTML_Export_WeatherData() As Boolean
            Get
                Return CType(Me("Def_Ftp_Server_HTML_Export_WeatherData"),Boolean)
            End Get
            Set
                Me("Def_Ftp_Server_HTML_Export_WeatherData") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Ftp_Server_HTML_Export_CloudSensorData() As Boolean
            Get
                Return CType(Me("Def_Ftp_Server_HTML_Export_CloudSensorData"),Boolean)
            End Get
            Set
                Me("Def_Ftp_Server_HTML_Export_CloudSensorData") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Ftp_Server_HTML_Export_DomeState_JPG() As Boolean
            Get
                Return CType(Me("Def_Ftp_Server_HTML_Export_DomeState_JPG"),Boolean)
            End Get
            Set
                Me("Def_Ftp_Server_HTML_Export_DomeState_JPG") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Ftp_Server_HTML_Export_DomeRadar_JPG() As Boolean
            Get
                Return CType(Me("Def_Ftp_Server_HTML_Export_DomeRadar_JPG"),Boolean)
            End Get
            Set
                Me("Def_Ftp_Server_HTML_Export_DomeRadar_JPG") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Ftp_Server_HTML_Export_SkyCondition_JPG() As Boolean
            Get
                Return CType(Me("Def_Ftp_Server_HTML_Export_SkyCondition_JPG"),Boolean)
            End Get
            Set
                Me("Def_Ftp_Server_HTML_Export_SkyCondition_JPG") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Daily_Start_On_Time() As Boolean
            Get
                Return CType(Me("Def_Daily_Start_On_Time"),Boolean)
            End Get
            Set
                Me("Def_Daily_Start_On_Time") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("00:00")>  _
        Public Property Def_Daily_Start_On_Time_Offset() As String
            Get
                Return CType(Me("Def_Daily_Start_On_Time_Offset"),String)
            End Get
            Set
                Me("Def_Daily_Start_On_Time_Offset") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Daily_Start_On_Object_Rise() As Boolean
            Get
                Return CType(Me("Def_Daily_Start_On_Object_Rise"),Boolean)
            End Get
            Set
                Me("Def_Daily_Start_On_Object_Rise") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("00:00")>  _
        Public Property Def_Daily_Start_On_Object_Rise_Offset() As String
            Get
                Return CType(Me("Def_Daily_Start_On_Object_Rise_Offset"),String)
            End Get
            Set
                Me("Def_Daily_Start_On_Object_Rise_Offset") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Daily_Finish_On_Time() As Boolean
            Get
                Return CType(Me("Def_Daily_Finish_On_Time"),Boolean)
            End Get
            Set
                Me("Def_Daily_Finish_On_Time") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("00:00")>  _
        Public Property Def_Daily_Finish_On_Time_Offset() As String
            Get
                Return CType(Me("Def_Daily_Finish_On_Time_Offset"),String)
            End Get
            Set
                Me("Def_Daily_Finish_On_Time_Offset") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Daily_Finish_On_Object_Set() As Boolean
            Get
                Return CType(Me("Def_Daily_Finish_On_Object_Set"),Boolean)
            End Get
            Set
                Me("Def_Daily_Finish_On_Object_Set") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("00:00")>  _
        Public Property Def_Daily_Finish_On_Object_Set_Offset() As String
            Get
                Return CType(Me("Def_Daily_Finish_On_Object_Set_Offset"),String)
            End Get
            Set
                Me("Def_Daily_Finish_On_Object_Set_Offset") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Sun")>  _
        Public Property Def_Daily_Object_Selector() As String
            Get
                Return CType(Me("Def_Daily_Object_Selector"),String)
            End Get
            Set
                Me("Def_Daily_Object_Selector") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Daily_Start_Script_Was_Rised() As Boolean
            Get
                Return CType(Me("Def_Daily_Start_Script_Was_Rised"),Boolean)
            End Get
            Set
                Me("Def_Daily_Start_Script_Was_Rised") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Daily_Finish_Script_Was_Rised() As Boolean
            Get
                Return CType(Me("Def_Daily_Finish_Script_Was_Rised"),Boolean)
            End Get
            Set
                Me("Def_Daily_Finish_Script_Was_Rised") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Daily_Activate_Daily_Scripts() As Boolean
            Get
                Return CType(Me("Def_Daily_Activate_Daily_Scripts"),Boolean)
            End Get
            Set
                Me("Def_Daily_Activate_Daily_Scripts") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property Def_Daily_Day_Monday() As Boolean
            Get
                Return CType(Me("Def_Daily_Day_Monday"),Boolean)
            End Get
            Set
                Me("Def_Daily_Day_Monday") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property Def_Daily_Day_Tuesday() As Boolean
            Get
                Return CType(Me("Def_Daily_Day_Tuesday"),Boolean)
            End Get
            Set
                Me("Def_Daily_Day_Tuesday") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property Def_Daily_Day_Wednesday() As Boolean
            Get
                Return CType(Me("Def_Daily_Day_Wednesday"),Boolean)
            End Get
            Set
                Me("Def_Daily_Day_Wednesday") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property Def_Daily_Day_Thursday() As Boolean
            Get
                Return CType(Me("Def_Daily_Day_Thursday"),Boolean)
            End Get
            Set
                Me("Def_Daily_Day_Thursday") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property Def_Daily_Day_Friday() As Boolean
            Get
                Return CType(Me("Def_Daily_Day_Friday"),Boolean)
            End Get
            Set
                Me("Def_Daily_Day_Friday") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property Def_Daily_Day_Saturday() As Boolean
            Get
                Return CType(Me("Def_Daily_Day_Saturday"),Boolean)
            End Get
            Set
                Me("Def_Daily_Day_Saturday") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property Def_Daily_Day_Sunday() As Boolean
            Get
                Return CType(Me("Def_Daily_Day_Sunday"),Boolean)
            End Get
            Set
                Me("Def_Daily_Day_Sunday") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Daily_Telescope_Slew_To_Object() As Boolean
            Get
                Return CType(Me("Def_Daily_Telescope_Slew_To_Object"),Boolean)
            End Get
            Set
                Me("Def_Daily_Telescope_Slew_To_Object") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("120")>  _
        Public Property Def_Dome_Inertia_Calibration_Steps() As Integer
            Get
                Return CType(Me("Def_Dome_Inertia_Calibration_Steps"),Integer)
            End Get
            Set
                Me("Def_Dome_Inertia_Calibration_Steps") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-1")>  _
        Public Property Def_Daily_Start_Script_OldDayNumber() As Integer
            Get
                Return CType(Me("Def_Daily_Start_Script_OldDayNumber"),Integer)
            End Get
            Set
                Me("Def_Daily_Start_Script_OldDayNumber") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property Def_Dome_Inertia_Disable_Derotate() As Boolean
            Get
                Return CType(Me("Def_Dome_Inertia_Disable_Derotate"),Boolean)
            End Get
            Set
                Me("Def_Dome_Inertia_Disable_Derotate") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Daily_HH_MM_Script_Was_Rised() As Boolean
            Get
                Return CType(Me("Def_Daily_HH_MM_Script_Was_Rised"),Boolean)
            End Get
            Set
                Me("Def_Daily_HH_MM_Script_Was_Rised") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("250")>  _
        Public Property Def_Card_Read_Loop_Time_in_Miliseconds() As Integer
            Get
                Return CType(Me("Def_Card_Read_Loop_Time_in_Miliseconds"),Integer)
            End Get
            Set
                Me("Def_Card_Read_Loop_Time_in_Miliseconds") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Driver_First_Run() As Boolean
            Get
                Return CType(Me("Def_Driver_First_Run"),Boolean)
            End Get
            Set
                Me("Def_Driver_First_Run") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property Def_DomeInertia() As String
            Get
                Return CType(Me("Def_DomeInertia"),String)
            End Get
            Set
                Me("Def_DomeInertia") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Def_Shutter_Link_Minimal_Value_Card_Restart_In_Seconds() As Integer
            Get
                Return CType(Me("Def_Shutter_Link_Minimal_Value_Card_Restart_In_Seconds"),Integer)
            End Get
            Set
                Me("Def_Shutter_Link_Minimal_Value_Card_Restart_In_Seconds") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_CloseShutter_Automatically_Time_In_Hours_Enable() As Boolean
            Get
                Return CType(Me("Def_CloseShutter_Automatically_Time_In_Hours_Enable"),Boolean)
            End Get
            Set
                Me("Def_CloseShutter_Automatically_Time_In_Hours_Enable") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("5")>  _
        Public Property Def_CloseShutter_Automatically_Bad_Weather_Period() As Integer
            Get
                Return CType(Me("Def_CloseShutter_Automatically_Bad_Weather_Period"),Integer)
            End Get
            Set
                Me("Def_CloseShutter_Automatically_Bad_Weather_Period") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property Def_CloseShutter_Automatically_Bad_Weather_CMax() As Integer
            Get
                Return CType(Me("Def_CloseShutter_Automatically_Bad_Weather_CMax"),Integer)
            End Get
            Set
                Me("Def_CloseShutter_Automatically_Bad_Weather_CMax") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property Def_CloseShutter_Automatically_On_Lost_Internet_Connection_CMax() As Integer
            Get
                Return CType(Me("Def_CloseShutter_Automatically_On_Lost_Internet_Connection_CMax"),Integer)
            End Get
            Set
                Me("Def_CloseShutter_Automatically_On_Lost_Internet_Connection_CMax") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("5")>  _
        Public Property Def_CloseShutter_Automatically_Low_Battery_Treshold_Period() As Integer
            Get
                Return CType(Me("Def_CloseShutter_Automatically_Low_Battery_Treshold_Period"),Integer)
            End Get
            Set
                Me("Def_CloseShutter_Automatically_Low_Battery_Treshold_Period") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property Def_CloseShutter_Automatically_Low_Battery_Treshold_CMax() As Integer
            Get
                Return CType(Me("Def_CloseShutter_Automatically_Low_Battery_Treshold_CMax"),Integer)
            End Get
            Set
                Me("Def_CloseShutter_Automatically_Low_Battery_Treshold_CMax") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("5")>  _
        Public Property Def_CloseShutter_Automatically_Card_Rain_Sensor_Period() As Integer
            Get
                Return CType(Me("Def_CloseShutter_Automatically_Card_Rain_Sensor_Period"),Integer)
            End Get
            Set
                Me("Def_CloseShutter_Automatically_Card_Rain_Sensor_Period") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property Def_CloseShutter_Automatically_Card_Rain_Sensor_CMax() As Integer
            Get
                Return CType(Me("Def_CloseShutter_Automatically_Card_Rain_Sensor_CMax"),Integer)
            End Get
            Set
                Me("Def_CloseShutter_Automatically_Card_Rain_Sensor_CMax") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("5")>  _
        Public Property Def_CloseShutter_Automatically_Card_NoPower_Sensor_Period() As Integer
            Get
                Return CType(Me("Def_CloseShutter_Automatically_Card_NoPower_Sensor_Period"),Integer)
            End Get
            Set
                Me("Def_CloseShutter_Automatically_Card_NoPower_Sensor_Period") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property Def_CloseShutter_Automatically_Card_NoPower_Sensor_CMax() As Integer
            Get
                Return CType(Me("Def_CloseShutter_Automatically_Card_NoPower_Sensor_CMax"),Integer)
            End Get
            Set
                Me("Def_CloseShutter_Automatically_Card_NoPower_Sensor_CMax") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("5")>  _
        Public Property Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Period() As Integer
            Get
                Return CType(Me("Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Period"),Integer)
            End Get
            Set
                Me("Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Period") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property Def_CloseShutter_Automatically_Card_Cloudy_Sensor_CMax() As Integer
            Get
                Return CType(Me("Def_CloseShutter_Automatically_Card_Cloudy_Sensor_CMax"),Integer)
            End Get
            Set
                Me("Def_CloseShutter_Automatically_Card_Cloudy_Sensor_CMax") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("5")>  _
        Public Property Def_CloseShutter_Automatically_Card_Cloud_Sensor_Period() As Integer
            Get
                Return CType(Me("Def_CloseShutter_Automatically_Card_Cloud_Sensor_Period"),Integer)
            End Get
            Set
                Me("Def_CloseShutter_Automatically_Card_Cloud_Sensor_Period") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property Def_CloseShutter_Automatically_Card_Cloud_Sensor_CMax() As Integer
            Get
                Return CType(Me("Def_CloseShutter_Automatically_Card_Cloud_Sensor_CMax"),Integer)
            End Get
            Set
                Me("Def_CloseShutter_Automatically_Card_Cloud_Sensor_CMax") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Shutter_Open_Only_If_No_Rain_Sensor() As Boolean
            Get
                Return CType(Me("Def_Shutter_Open_Only_If_No_Rain_Sensor"),Boolean)
            End Get
            Set
                Me("Def_Shutter_Open_Only_If_No_Rain_Sensor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Shutter_Open_Only_If_No_Cloud_Sensor() As Boolean
            Get
                Return CType(Me("Def_Shutter_Open_Only_If_No_Cloud_Sensor"),Boolean)
            End Get
            Set
                Me("Def_Shutter_Open_Only_If_No_Cloud_Sensor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Shutter_Open_Only_If_No_Bad_Weather() As Boolean
            Get
                Return CType(Me("Def_Shutter_Open_Only_If_No_Bad_Weather"),Boolean)
            End Get
            Set
                Me("Def_Shutter_Open_Only_If_No_Bad_Weather") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property Def_Weather_Use_Unsafe_From_Logs() As Boolean
            Get
                Return CType(Me("Def_Weather_Use_Unsafe_From_Logs"),Boolean)
            End Get
            Set
                Me("Def_Weather_Use_Unsafe_From_Logs") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("DomeSimulator")>  _
        Public Property Def_Arduino_Communication_Mode() As String
            Get
                Return CType(Me("Def_Arduino_Communication_Mode"),String)
            End Get
            Set
                Me("Def_Arduino_Communication_Mode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("192.168.001.120")>  _
        Public Property Def_Arduino_IP_Address() As String
            Get
                Return CType(Me("Def_Arduino_IP_Address"),String)
            End Get
            Set
                Me("Def_Arduino_IP_Address") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("COM11")>  _
        Public Property Def_Arduino_COM_Port_Number() As String
            Get
                Return CType(Me("Def_Arduino_COM_Port_Number"),String)
            End Get
            Set
                Me("Def_Arduino_COM_Port_Number") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("default")>  _
        Public Property Def_Arduino_Password() As String
            Get
                Return CType(Me("Def_Arduino_Password"),String)
            End Get
            Set
                Me("Def_Arduino_Password") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("MiveVia 3M")>  _
        Public Property Def_Dome_Type() As String
            Get
                Return CType(Me("Def_Dome_Type"),String)
            End Get
            Set
                Me("Def_Dome_Type") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Shutter_Open_Only_If_Telescope_is_Parked_Card() As Boolean
            Get
                Return CType(Me("Def_Shutter_Open_Only_If_Telescope_is_Parked_Card"),Boolean)
            End Get
            Set
                Me("Def_Shutter_Open_Only_If_Telescope_is_Parked_Card") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("none")>  _
        Public Property Def_th_Thermometer_Id() As String
            Get
                Return CType(Me("Def_th_Thermometer_Id"),String)
            End Get
            Set
                Me("Def_th_Thermometer_Id") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("20")>  _
        Public Property Def_Heater_Preset_Temperature() As Double
            Get
                Return CType(Me("Def_Heater_Preset_Temperature"),Double)
            End Get
            Set
                Me("Def_Heater_Preset_Temperature") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Ftp_Enable() As Boolean
            Get
                Return CType(Me("Def_Ftp_Enable"),Boolean)
            End Get
            Set
                Me("Def_Ftp_Enable") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-10")>  _
        Public Property Def_Cloud_Sensor_Index() As Double
            Get
                Return CType(Me("Def_Cloud_Sensor_Index"),Double)
            End Get
            Set
                Me("Def_Cloud_Sensor_Index") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property Def_Quick_Help_On_Off() As Boolean
            Get
                Return CType(Me("Def_Quick_Help_On_Off"),Boolean)
            End Get
            Set
                Me("Def_Quick_Help_On_Off") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("11")>  _
        Public Property Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc() As Double
            Get
                Return CType(Me("Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc"),Double)
            End Get
            Set
                Me("Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Watchdog_Enable() As Boolean
            Get
                Return CType(Me("Def_Watchdog_Enable"),Boolean)
            End Get
            Set
                Me("Def_Watchdog_Enable") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Def_Shutter_2_Counter() As Long
            Get
                Return CType(Me("Def_Shutter_2_Counter"),Long)
            End Get
            Set
                Me("Def_Shutter_2_Counter") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Def_Shutter_2_Counter_MaxValue() As Long
            Get
                Return CType(Me("Def_Shutter_2_Counter_MaxValue"),Long)
            End Get
            Set
                Me("Def_Shutter_2_Counter_MaxValue") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Shutter_2_Have_Encoder() As Boolean
            Get
                Return CType(Me("Def_Shutter_2_Have_Encoder"),Boolean)
            End Get
            Set
                Me("Def_Shutter_2_Have_Encoder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("60")>  _
        Public Property Def_Shutter_2_MaxOpening_Degree() As Double
            Get
                Return CType(Me("Def_Shutter_2_MaxOpening_Degree"),Double)
            End Get
            Set
                Me("Def_Shutter_2_MaxOpening_Degree") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("50")>  _
        Public Property Def_Shutter_2_MaxOpeningTime() As Integer
            Get
                Return CType(Me("Def_Shutter_2_MaxOpeningTime"),Integer)
            End Get
            Set
                Me("Def_Shutter_2_MaxOpeningTime") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3000")>  _
        Public Property Def_Shutter_2_SensorDelay() As Integer
            Get
                Return CType(Me("Def_Shutter_2_SensorDelay"),Integer)
            End Get
            Set
                Me("Def_Shutter_2_SensorDelay") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Def_Shutter_3_Counter() As Long
            Get
                Return CType(Me("Def_Shutter_3_Counter"),Long)
            End Get
            Set
                Me("Def_Shutter_3_Counter") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Def_Shutter_3_Counter_MaxValue() As Long
            Get
                Return CType(Me("Def_Shutter_3_Counter_MaxValue"),Long)
            End Get
            Set
                Me("Def_Shutter_3_Counter_MaxValue") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Shutter_3_Have_Encoder() As Boolean
            Get
                Return CType(Me("Def_Shutter_3_Have_Encoder"),Boolean)
            End Get
            Set
                Me("Def_Shutter_3_Have_Encoder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("120")>  _
        Public Property Def_Shutter_3_MaxOpening_Degree() As Double
            Get
                Return CType(Me("Def_Shutter_3_MaxOpening_Degree"),Double)
            End Get
            Set
                Me("Def_Shutter_3_MaxOpening_Degree") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("50")>  _
        Public Property Def_Shutter_3_MaxOpeningTime() As Integer
            Get
                Return CType(Me("Def_Shutter_3_MaxOpeningTime"),Integer)
            End Get
            Set
                Me("Def_Shutter_3_MaxOpeningTime") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3000")>  _
        Public Property Def_Shutter_3_SensorDelay() As Integer
            Get
                Return CType(Me("Def_Shutter_3_SensorDelay"),Integer)
            End Get
            Set
                Me("Def_Shutter_3_SensorDelay") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property Def_Shutter_1_Active() As Boolean
            Get
                Return CType(Me("Def_Shutter_1_Active"),Boolean)
            End Get
            Set
                Me("Def_Shutter_1_Active") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Shutter_2_Active() As Boolean
            Get
                Return CType(Me("Def_Shutter_2_Active"),Boolean)
            End Get
            Set
                Me("Def_Shutter_2_Active") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Shutter_3_Active() As Boolean
            Get
                Return CType(Me("Def_Shutter_3_Active"),Boolean)
            End Get
            Set
                Me("Def_Shutter_3_Active") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property def_Shutter_Force_Open_Close_Order() As Boolean
            Get
                Return CType(Me("def_Shutter_Force_Open_Close_Order"),Boolean)
            End Get
            Set
                Me("def_Shutter_Force_Open_Close_Order") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Home_Sensor_Negative() As Boolean
            Get
                Return CType(Me("Def_Home_Sensor_Negative"),Boolean)
            End Get
            Set
                Me("Def_Home_Sensor_Negative") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("20")>  _
        Public Property Def_Heater_Mirror_1_Set_Temperature() As Integer
            Get
                Return CType(Me("Def_Heater_Mirror_1_Set_Temperature"),Integer)
            End Get
            Set
                Me("Def_Heater_Mirror_1_Set_Temperature") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("20")>  _
        Public Property Def_Heater_Mirror_2_Set_Temperature() As Integer
            Get
                Return CType(Me("Def_Heater_Mirror_2_Set_Temperature"),Integer)
            End Get
            Set
                Me("Def_Heater_Mirror_2_Set_Temperature") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Heater_Mirror_1_Relative_To_Outside() As Boolean
            Get
                Return CType(Me("Def_Heater_Mirror_1_Relative_To_Outside"),Boolean)
            End Get
            Set
                Me("Def_Heater_Mirror_1_Relative_To_Outside") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Heater_Mirror_2_Relative_To_Outside() As Boolean
            Get
                Return CType(Me("Def_Heater_Mirror_2_Relative_To_Outside"),Boolean)
            End Get
            Set
                Me("Def_Heater_Mirror_2_Relative_To_Outside") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Weather_AllSky_Archive() As Boolean
            Get
                Return CType(Me("Def_Weather_AllSky_Archive"),Boolean)
            End Get
            Set
                Me("Def_Weather_AllSky_Archive") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Def_Ascom_Choser_Telescope_Type() As String
            Get
                Return CType(Me("Def_Ascom_Choser_Telescope_Type"),String)
            End Get
            Set
                Me("Def_Ascom_Choser_Telescope_Type") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc_Shutter() As Double
            Get
                Return CType(Me("Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc_Shutter"),Double)
            End Get
            Set
                Me("Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc_Shutter") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute(".")>  _
        Public Property Def_Weather_Log_Sep_Decimal() As String
            Get
                Return CType(Me("Def_Weather_Log_Sep_Decimal"),String)
            End Get
            Set
                Me("Def_Weather_Log_Sep_Decimal") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Def_Weather_Log_Sep_Group() As String
            Get
                Return CType(Me("Def_Weather_Log_Sep_Group"),String)
            End Get
            Set
                Me("Def_Weather_Log_Sep_Group") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute(";")>  _
        Public Property Def_Weather_Log_Sep_List() As String
            Get
                Return CType(Me("Def_Weather_Log_Sep_List"),String)
            End Get
            Set
                Me("Def_Weather_Log_Sep_List") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute(".")>  _
        Public Property Def_CloudSensor_Log_Sep_Decimal() As String
            Get
                Return CType(Me("Def_CloudSensor_Log_Sep_Decimal"),String)
            End Get
            Set
                Me("Def_CloudSensor_Log_Sep_Decimal") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Def_CloudSensor_Log_Sep_Group() As String
            Get
                Return CType(Me("Def_CloudSensor_Log_Sep_Group"),String)
            End Get
            Set
                Me("Def_CloudSensor_Log_Sep_Group") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute(";")>  _
        Public Property Def_CloudSensor_Log_Sep_List() As String
            Get
                Return CType(Me("Def_CloudSensor_Log_Sep_List"),String)
            End Get
            Set
                Me("Def_CloudSensor_Log_Sep_List") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute(".")>  _
        Public Property Def_SQM_Log_Sep_Decimal() As String
            Get
                Return CType(Me("Def_SQM_Log_Sep_Decimal"),String)
            End Get
            Set
                Me("Def_SQM_Log_Sep_Decimal") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Def_SQM_Log_Sep_Group() As String
            Get
                Return CType(Me("Def_SQM_Log_Sep_Group"),String)
            End Get
            Set
                Me("Def_SQM_Log_Sep_Group") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute(";")>  _
        Public Property Def_SQM_Log_Sep_List() As String
            Get
                Return CType(Me("Def_SQM_Log_Sep_List"),String)
            End Get
            Set
                Me("Def_SQM_Log_Sep_List") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Use_Separators_For_Weather() As Boolean
            Get
                Return CType(Me("Def_Use_Separators_For_Weather"),Boolean)
            End Get
            Set
                Me("Def_Use_Separators_For_Weather") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Use_Separators_For_CloudSensor() As Boolean
            Get
                Return CType(Me("Def_Use_Separators_For_CloudSensor"),Boolean)
            End Get
            Set
                Me("Def_Use_Separators_For_CloudSensor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Use_Separators_For_SQM() As Boolean
            Get
                Return CType(Me("Def_Use_Separators_For_SQM"),Boolean)
            End Get
            Set
                Me("Def_Use_Separators_For_SQM") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Telescope_Park_On_Power_On_Off() As Boolean
            Get
                Return CType(Me("Def_Telescope_Park_On_Power_On_Off"),Boolean)
            End Get
            Set
                Me("Def_Telescope_Park_On_Power_On_Off") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Def_Telescope_Home_On_Powerit_On() As Boolean
            Get
                Return CType(Me("Def_Telescope_Home_On_Powerit_On"),Boolean)
            End Get
            Set
                Me("Def_Telescope_Home_On_Powerit_On") = value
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
        Friend ReadOnly Property Settings() As Global.ASCOM.SolraVex.My.MySettings
            Get
                Return Global.ASCOM.SolraVex.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
