' Holds the dome driver's shared state and the helpers that read it, convert it and act on it
' through the global CardIo instance in card. The polling routine
' GetDomeMoveDirectionAndDomeAzPosition refreshes the encoder counter, rotate counter, azimuth and
' park flag. The goto, rotate, calibration and shutter-status routines then read those globals, so
' they are only as fresh as the last poll. Movement is requested by setting card.DomeCommand and
' the card's rotate flags, or by queuing actions through
' Dome_TopLevel_Command.DomeAction_List_Add_Command. Angles pass between encoder clicks and
' degrees through Def_DomeAzCounterFor360 and Def_DomeHomePosition, and settings are mirrored to
' and from the ASCOM profile.
Imports ASCOM.Utilities
Imports ASCOM.DeviceInterface
Imports ASCOM.SolraVex.CardIo


Module myDome
    ''' <summary>
    ''' Shared card object; the polling, goto, rotate, calibration and shutter routines below all
    ''' read or command the hardware through it.
    ''' </summary>
    Public card As CardIo
    '  Driver Error page only, for System Error Page plek third party error
    Public CardError As New MyError
    Public DriverError As New MyError

    Public m_Weather As New Weather

    ''' <summary>
    ''' Shutter 1 move-timing state: a start timestamp, two check flags and a start-delay span. The
    ''' span is computed once, when the module initialises, from two Now readings, so it starts at
    ''' about zero.
    ''' </summary>
    Public timeCounter_Shutter_1_Start_Move As Date = Now
    Public Check_Shutter_1_StartTime As Boolean = False
    Public Check_Shutter_1_MoveTime As Boolean = False
    Public DeltaT_Shutter_1_StartDelay As TimeSpan = Now.Subtract(timeCounter_Shutter_1_Start_Move)

    ''' <summary>
    ''' The same timing set for shutter 2, initialised the same way.
    ''' </summary>
    Public timeCounter_Shutter_2_Start_Move As Date = Now
    Public Check_Shutter_2_StartTime As Boolean = False
    Public Check_Shutter_2_MoveTime As Boolean = False
    Public DeltaT_Shutter_2_StartDelay As TimeSpan = Now.Subtract(timeCounter_Shutter_2_Start_Move)

    ''' <summary>
    ''' Error codes stored as UInteger and grouped by range: low values for the USB driver codes,
    ''' 100 upward for card communication, the 1000s for dome, shutter, power, range and session
    ''' faults, 2000 and 3000 for driver conflicts and reconnection, and the 4000s for telescope
    ''' commands. A member with no explicit value takes the previous value plus one, so the card
    ''' communication codes run from 100 to 112.
    ''' </summary>
    Public Enum st_Errors As UInteger
        _NoErrors = 0
        'FTDI usb
        FT_INVALID_HANDLE = 1       '  4176
        FT_DEVICE_NOT_FOUND = 2     '  4177
        FT_DEVICE_NOT_OPENED = 3    '  4178
        FT_IO_ERROR = 4             '  4179
        FT_INSUFFICIENT_RESOURCES = 5 '4180
        FT_INVALID_PARAMETER = 6    ' 4181
        FT_INVALID_BAUD_RATE = 7    ' 4182
        FT_DEVICE_NOT_OPENED_FOR_ERASE = 8 '4183
        FT_DEVICE_NOT_OPENED_FOR_WRITE = 9 ' 4184
        FT_FAILED_TO_WRITE_DEVICE = 10    '  4185
        FT_EEPROM_READ_FAILED = 11        '  4186
        FT_EEPROM_WRITE_FAILED = 12       '  4187
        FT_EEPROM_ERASE_FAILED = 13       '  4188
        FT_EEPROM_NOT_PRESENT = 14        '  4189
        FT_EEPROM_NOT_PROGRAMMED = 15     '  4190
        FT_INVALID_ARGS = 16              '  4191
        FT_NOT_SUPPORTED = 17             '  4192
        FT_OTHER_ERROR = 18               '  4193

        ' Communicaion error
        Card_NO_CONNECTION = 100                    '  Card( Read( Write( card ) )
        Card_READ_TIMEOUT_ERROR                     '  Card( Read( Time( Out ) ) )
        Card_WRITE_TIMEOUT_ERROR                    '  Card( Write( Time( Out ) ) )
        Card_CHECKSUM_ERROR                         '  Card( Check( Sum ) )
        Card_PACKET_LENGTH_ERROR                    '  Card( Packet( Length ) )
        Card_FUNCTION_NOT_SUPPORTED_BY_FIRMWARE     '  Card( Function( not firmware ) )
        Card_PARAM_ERROR                            '  Card( Packet( Length ) )
        Card_BUSY_ERROR                             '  Card( Is( Busy ) ) Really ???
        Card_AUTHORISATION_ERROR
        Card_MONTION_CONFLICT                       '  Card( Motion( Conflict ) )
        Card_FUNCTION_NOT_SUPPORTED
        Card_COMMAND_SYNC_ERROR
        Card_On_StandBy

        ' Dome safety error
        Dome_Rotate_Too_Slow = 1000

        ' Dome Shutter error
        Shutter_1_Not_Start = 1101
        Shutter_1_Move_To_Long = 1102

        Shutter_2_Not_Start = 1110
        Shutter_2_Move_To_Long = 1111

        Shutters_Close_On_Free_Input_Signal = 1106
        Shutters_Close_On_Bad_Weather_Signal = 1114 ' 1106 + 8
        Shutters_To_Small_Link_Value = 1115
        Shutters_Close_On_SafeSwich = 1116
        Shutters_Open_Close_Only_if_Telescope_AtPark = 1117


        Weather_Protect = 1103
        Power_GoTo_Failure = 1200
        Power_Fail_or_Battery_Low = 1201
        Power_No_Main_Power = 1202
        Power_Battery_Too_Low_Shutter = 1203
        Power_Battery_Too_Low_Dome = 1204

        ' Driver Goto error
        Range_GoTo_Az_Not_In_Range = 1107
        Range_GoTo_RotateAngle_Not_In_Range = 1108
        Range_Dome_Out_Of_Limits = 1109

        Driver_Session_Time_To_Long = 1112

        'Security Error
        Driver_Computer_Lost_Internet_Connection = 1113

        Driver_Communication_Conflict = 2000
        Close_Shutter_On_Time = 2001

        Card_Reconnect_Error = 3001

        ' telescope error
        telescopeConnect = 4001
        telescopeDisconnect = 4002
        telescopePark = 4003
        telescopeUnPark = 4004
        telescopeSlewToAltAz = 4005
        telescopeSlewToRaDec = 4006
        telescopeHome = 4007
    End Enum



#Region "Dome Global State and Variables section"
    ''' <summary>
    ''' Last movement direction; CardReadCounter fills it ByRef, and DomeRotateCW and DomeRotateCCW
    ''' set it before their range checks.
    ''' </summary>
    Public Direction As TDomeState

    ''' <summary>
    ''' One queued dome command: the action, two string parameters and script info. Callers pass
    ''' numbers as text, for example an azimuth converted with CStr.
    ''' </summary>
    Public Structure TDomeAction
        Dim dome_action_command As TAction
        Dim param1, param2 As String

        Dim ScriptInfo As String ' ' Dome_TopLevel_Command.st_ScriptFileInfo
    End Structure

    ''' <summary>
    ''' One queued telescope command, with fields for both equatorial and horizontal coordinates.
    ''' </summary>
    Public Structure TTelescopeAction
        Dim telescope_action_command As Telescope_Cmd
        Dim ra As Double
        Dim dec As Double
        Dim alt As Double
        Dim az As Double

        Dim ScriptInfo As String ' ' Dome_TopLevel_Command.st_ScriptFileInfo
    End Structure
    Public Enum Telescope_Cmd
        DoNothing
        Connect
        Disconnect
        Park
        Unpark
        Home
        Wait_For_Home
        GoToAltAz
        GoToRaDec
        Wait_For_Connect
        Wait_For_DisConnect
        Wait_For_Park
        Wait_For_UnPark
        Wait_For_Tarcking_On
        Wait_For_Tarcking_Off
        Wait_For_Start_Slewing
        Wait_For_Stop_Slewing
        Wait_For_Operations_Finish
        GoToCurrentMoonPosition
        GoToCurrentSunPosition
        SetRates

    End Enum

    ''' <summary>
    ''' Thermometer selectors numbered from 1 and stored as Byte. st_Temp_Delta is read as its own
    ''' channel by DomeHeat_SetRelay_On_Delta; it is not computed from two readings.
    ''' </summary>
    Public Enum Thermometers As Byte
        st_Card_Temp_In = 1
        st_Card_Temp_Out = 2
        st_Card_Temp_Hum = 3
        st_Temp_CloudSensor = 4
        st_Temp_Weather_In = 5
        st_Temp_Weather_Out = 6
        st_Temp_Delta = 7
    End Enum


    ''' <summary>
    ''' Queue of pending dome commands; the shown code appends to it through
    ''' Dome_TopLevel_Command.DomeAction_List_Add_Command.
    ''' </summary>
    Public DomeAction_List As New List(Of TDomeAction)

    ''' <summary>
    ''' Action currently in progress. GoToAzPosition refuses to start while it is DomeStop,
    ''' Slewing_ASCOM reports motion while it is Dome_GoToAzPosition, and CalibrateDome resets it to
    ''' DomeDoNothing when it finishes.
    ''' </summary>
    Public DomeAction As TAction = CardIo.TAction.DomeDoNothing
    Public DomeActionOld As TAction = CardIo.TAction.DomeDoNothing
    Public Mode As TAction = CardIo.TAction.DomeDoNothing   ' keep user Mode GoTo, Rotate....


    Public csDriverID As String
    Public csDriverDescription As String
    Public DomeProfile As Utilities.Profile
    Public ConfigForm As Config
    Public Global_Telescope As Class_Telescope
    Public Telescope_Action_List As New List(Of TTelescopeAction)
    Public Telescope_Action_Command As Telescope_Cmd
    Public F_DomeMap As DomeMap

    Public ShutterOpeningTime As Integer = 0

    Public DomeStateCurrent As Long = 0 '  it was enoucht,but let me to be save NOW on every hardware counter 
    Public CardPowerStatus As PowerStatus
    Public DomeAz As Double = 0  '  calculate in DomeGetAzPosition

    Public DomeAzCounter As Long = 0    '  keep in Encoder value 
    Public DomeAzCounterOld As Long = 0 '  keep in Encoder value 
    Public DomeAzOld As Double = 0     ' for calculate only 
    ''' <summary>
    ''' Running total of clicks travelled. The poll adds each delta as an absolute value, so
    ''' clockwise and counter-clockwise motion both increase it.
    ''' </summary>
    Public DomeAzCounter_DomeWay As Long = 0 ' count more AzCounter

    Public DomeGoToAz As Double = 0     '  keep in Angle value 0..260....
    Public DomeGoToAz_Encoder As Double = 0
    Public Shutter_1_GoTo_Angle As Double = 0
    Public Shutter_2_GoTo_Angle As Double = 0
    ''' <summary>
    ''' Tolerance in degrees around the home and park positions. GetDomeAtHome and GetDomeAtpark
    ''' accept a rounded azimuth within plus or minus this value.
    ''' </summary>
    Public HomeSensorAccuracy As Double = 1
    ''' <summary>
    ''' Results of the card's checks on the last rotate target, set by DomeRotateCW and
    ''' DomeRotateCCW.
    ''' </summary>
    Public Dome_GoToAz_Is_In_Range As Boolean = False
    Public Dome_GoToAz_Is_In_DerotateAngle As Boolean = False
    Public Dome_GoToAz_Is_Cross_Limits As Boolean = False
    Public DomeGoToAzOld As Double = 0

    Public DomeAtPark As Boolean = False

    '  this rotate counter avaible from 0..255,
    ' if trying rotate CW while count < 255 then rotate , else stop 
    Public DomeRotateCounter As Long = 0

    Public DomeInOpisitPosition As Boolean = False
    Public DeltaAzCounter As Integer = 0
    ''' <summary>
    ''' Compare tolerance for AngleIsEqual, measured in encoder clicks, not degrees. It is read from
    ''' settings once, at module initialisation, so a later change to Def_Precision has no effect
    ''' here unless the field is reassigned.
    ''' </summary>
    Public DomePositionComparePrecision As Object = CInt(Dome_TopLevel_Command.My_CDbl(CStr(My.Settings.Def_Precision)))
    Public CounterMoveStart As Integer
    Public timeCounterMoveStart As Date
#End Region


#Region "Dome Math and Geometry section"


    Private pi As Double = Math.PI

#End Region

    ''' <summary>
    ''' Counter snapshot for CalibrateDome. While the dome rotates it follows the counter once the
    ''' counter passes 50 clicks, and the value held when home is seen again becomes the proposed
    ''' clicks per turn.
    ''' </summary>
    Private AzCounterOld As Integer = 0

    Public Global_Telescope_GoTo_Alt As Double = 0
    Public Global_Telescope_GoTo_Az As Double = 0
    Public Global_Telescope_GoTo_Ra As Double = 0
    Public Global_Telescope_GoTo_Dec As Double = 0

    Public log As New MyLog
    Public MiveViaMainForm As New MiveViaMain

    '' ' keep new Mode after user push control button
    Public Global_Telescope_Command_OldControll As Telescope_Cmd = Telescope_Cmd.DoNothing

    '  default File if RegFileName is absent

    Public HelpFileName As String = My.Computer.FileSystem.GetParentPath(My.Application.Info.DirectoryPath) & "\Help\MiveViaDomeDriverHelp.chm"

    ''' <summary>
    ''' The log and state paths sit in the parent folder of the application directory, like the help
    ''' file.
    ''' </summary>
    Public DefaultProgramLogFileName As String = My.Computer.FileSystem.GetParentPath(My.Application.Info.DirectoryPath) & "\MiveViaUSBCard_Log.txt"
    Public DefaultProgramLogASCOMFileName As String = My.Computer.FileSystem.GetParentPath(My.Application.Info.DirectoryPath) & "\MiveViaUSBCard_Log_ASCOM.txt"

    Public DefaultProgramLogCurrentStatusFileName As String = My.Computer.FileSystem.GetParentPath(My.Application.Info.DirectoryPath) & "\DomeState\MiveViaUSBCard_Current_Status.txt"
    Public DefaultProgramLogCardError As String = My.Computer.FileSystem.GetParentPath(My.Application.Info.DirectoryPath) & "\MiveViaUSBCard_Card_Error_Log.txt"


#Region "Version check"
    Public mNewFirmvareVersion As String = "1.8"
    Public NewVersionFromWeb As String = ""
    Public http_version_Info As String = "http://updates.example/Install/AutoUpdate/Version.txt"
    Public What_New As String = ""

    Public Function getVersionNumber() As String
        Dim versionText As String = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.MinorRevision
        Return versionText
    End Function

    ''' <summary>
    ''' The first line of the remote file is the version; the rest becomes What_New. Versions are
    ''' compared part by part, and as strings only when the remote line is no version. Any
    ''' network or read error returns False. An empty first line leaves NewVersionFromWeb unchanged
    ''' and also returns False.
    ''' </summary>
    Public Function CheckForNewDriverVersion() As Boolean
        Try
            Dim newVersion As String
            Using client As New System.Net.WebClient, reader As New System.IO.StreamReader(client.OpenRead(http_version_Info))
                newVersion = reader.ReadLine()
                What_New = reader.ReadToEnd()
            End Using

            If newVersion <> "" Then
                NewVersionFromWeb = newVersion
                Dim vOnline As Version = Nothing
                ' If() evaluates only the branch that TryParse selects. With a remote line of
                ' 2.1.0 and a local 2.0.5, the Version comparison runs and the result is True.
                If If(Version.TryParse(newVersion, vOnline), vOnline > Version.Parse(getVersionNumber()), newVersion > getVersionNumber()) Then
                    Return True
                End If
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "ASCOM Profile section"
    ''' <summary>
    ''' True only when a profile object exists, the driver ID is registered under the Dome device
    ''' type, and at least two values are stored for it. A bare registration with fewer values
    ''' counts as not registered. DeviceType is set on the passed profile as a side effect.
    ''' </summary>
    Public Function AscomProfileIsRegistered(ByVal DomeProfile As Utilities.Profile, ByVal csDriverID As String, ByVal csDriverDescription As String) As Boolean
        If DomeProfile IsNot Nothing Then
            DomeProfile.DeviceType = "Dome"
            If DomeProfile.IsRegistered(csDriverID) Then
                If DomeProfile.Values(csDriverID).Count < 2 Then
                    Return False
                Else
                    Return True
                End If
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Moves one named setting between the ASCOM profile and value. Saving writes CStr(value).
    ''' Loading reads the profile string, then converts it to the runtime type of the setting with
    ''' the same name. Each stage reports its own failure in a message box and carries on, so after
    ''' a failed read the conversion still runs on the value held before. Name must be a settings
    ''' property, because both error messages and the conversion look it up in My.Settings.
    ''' </summary>
    Public Sub RWConfigLine(ByVal DomeProfile As Utilities.Profile, ByVal csDriverID As String, ByVal csDriverDescription As String, ByVal ReadWriteSelector As TReadWriteSelector, ByVal Name As String, ByRef value As Object)
        Try
            DomeProfile.DeviceType = "Dome"
            Select Case ReadWriteSelector
                Case TReadWriteSelector.selSave
                    DomeProfile.WriteValue(csDriverID, Name, CStr(value))
                Case TReadWriteSelector.selLoad
                    value = DomeProfile.GetValue(csDriverID, Name)
            End Select
        Catch ex As Exception
            MsgBox("Error Read/Write Config Values from ASCOM Profile: " & Name & " type: " & My.Settings(Name).GetType().FullName & " value: " & CStr(value), MsgBoxStyle.OkOnly)
        End Try

        Try
            If ReadWriteSelector = TReadWriteSelector.selLoad Then
                ' The conversion follows the type of the current setting value, not of the text
                ' read. An Int32 setting read back as "250" becomes 250. A type not listed here
                ' keeps the string from the profile.
                Select Case My.Settings(Name).GetType().FullName
                    Case "System.String"
                        value = CStr(value)
                    Case "System.Integer"
                        value = CInt(value)
                    Case "System.Int32"
                        value = CInt(value)
                    Case "System.Int64"
                        value = CLng(value)
                    Case "System.Long"
                        value = CLng(value)
                    Case "System.Double"
                        value = CDbl(value)
                    Case "System.Date"
                        value = CDate(value)
                    Case "System.Boolean"
                        value = CBool(value)
                    Case "System.Byte"
                        value = CByte(value)
                End Select
            End If
        Catch ex As Exception
            MsgBox("Error - Read Value: " & Name & " type: " & My.Settings(Name).GetType().FullName & " value: " & CStr(value), MsgBoxStyle.OkOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Walks every defined setting. value is ByRef and the argument is the settings item, so Visual
    ''' Basic writes the loaded and converted value back into My.Settings after each call. A load
    ''' therefore updates the in-memory settings directly; nothing here calls Save.
    ''' </summary>
    Public Sub Config_Read_Write_to_Registry(ByVal DomeProfile As Utilities.Profile, ByVal csDriverID As String, ByVal csDriverDescription As String, ByVal ReadWriteSelector As TReadWriteSelector)
        For Each settingProperty As System.Configuration.SettingsProperty In My.Settings.Properties
            RWConfigLine(DomeProfile, csDriverID, csDriverDescription, ReadWriteSelector, settingProperty.Name, My.Settings(settingProperty.Name))
        Next
    End Sub
#End Region

    ''' <summary>
    ''' Matches the name exactly as Process.ProcessName reports it, without an extension. For each
    ''' match it asks the main window to close, kills the process without waiting, and disposes the
    ''' object.
    ''' </summary>
    Public Sub KillProcess(ByVal ProgramName As String)

        Dim proc As System.Diagnostics.Process() = System.Diagnostics.Process.GetProcesses

        For Each clsProcess As System.Diagnostics.Process In proc

            If clsProcess.ProcessName = ProgramName Then
                clsProcess.CloseMainWindow()
                clsProcess.Kill()
                clsProcess.Dispose()
            End If

        Next

    End Sub

    ''' <summary>
    ''' Returns the current dome azimuth, passed through a string round trip.
    ''' </summary>
    Public Function setposition(ByVal PositionName As String) As Double
        Dim position As Double = CDbl(DomeAz.ToString)
        Return position
    End Function

    ''' <summary>
    ''' Stores the current azimuth as the park position and saves it; Reload then reads the saved
    ''' values back into memory.
    ''' </summary>
    Public Sub setPark()
        My.Settings.Def_DomeParkPosition = setposition("Park")
        My.Settings.Save()
        My.Settings.Reload()
    End Sub


    ''' <summary>
    ''' Records the target and queues a GoTo action with the azimuth as text. It always returns
    ''' True, because no range check is made here.
    ''' </summary>
    Public Function slevTo(ByVal az As Double) As Boolean
        DomeGoToAz = az
        Dome_TopLevel_Command.DomeAction_List_Add_Command(TAction.Dome_GoToAzPosition, CStr(az), "0", "")
        Return True
    End Function
    ''' <summary>
    ''' True when any movement flag on the card is checked: rotation either way, shutter 1 opening
    ''' or closing, and shutter 2 only when two shutters are configured. Without a card the function
    ''' reaches its end and returns False, the Boolean default. GoToAzPosition uses it to avoid
    ''' starting a goto while something moves.
    ''' </summary>
    Public Function Slewing() As Boolean
        Dim r As Boolean = False

        ' if rotate = rotateSTOP +1

        If Dome_TopLevel_Command.MiveViaUSB_cardExists_Top(card) Then


            If card.DomeRotateCCW = CheckState.Checked Then
                r = True
            End If

            If card.DomeRotateCW = CheckState.Checked Then
                r = True
            End If

            If card.Shutter_1_Open = CheckState.Checked Then
                r = True
            End If

            If card.Shutter_1_Close = CheckState.Checked Then
                r = True
            End If
            If My.Settings.Def_Use_Two_Shutters Then

                If card.Shutter_2_Open = CheckState.Checked Then
                    r = True
                End If

                If card.Shutter_2_Close = CheckState.Checked Then
                    r = True
                End If

            End If
            Return r
        End If
    End Function

    ''' <summary>
    ''' The same hardware test as Slewing plus two software signals: any ASCOM shutter operation
    ''' still in progress, and a current action of Dome_GoToAzPosition. A goto therefore counts as
    ''' motion from the moment it becomes the current action, even before a rotate relay is checked.
    ''' </summary>
    Public Function Slewing_ASCOM() As Boolean
        Dim r As Boolean = False

        If Dome_TopLevel_Command.MiveViaUSB_cardExists_Top(card) Then

            If card.DomeRotateCCW = CheckState.Checked Then
                r = True
            End If

            If card.DomeRotateCW = CheckState.Checked Then
                r = True
            End If

            If card.Shutter_1_Open = CheckState.Checked Then
                r = True
            End If

            If card.Shutter_1_Close = CheckState.Checked Then
                r = True
            End If

            If Dome_TopLevel_Command.st_Ascom_Shutter_Close_InProgress Or Dome_TopLevel_Command.st_Ascom_Shutter_Open_InProgress Or
               Dome_TopLevel_Command.st_Ascom_Shutter_Stop_InProgress Or Dome_TopLevel_Command.st_Ascom_Shutter_SlewToAlt_InProgress Then
                r = True
            End If

            If My.Settings.Def_Use_Two_Shutters Then

                If card.Shutter_2_Open = CheckState.Checked Then
                    r = True
                End If

                If card.Shutter_2_Close = CheckState.Checked Then
                    r = True
                End If

            End If

            If DomeAction = TAction.Dome_GoToAzPosition Then
                r = True
            End If
            Return r
        End If
    End Function

    ''' <summary>
    ''' Display label for a user mode. Each value not listed maps to "Mode Error", so the initial
    ''' "???" is never returned. Some labels differ from DomeActionToTxt; for example, Dome_FindHome
    ''' reads "Find Home" here.
    ''' </summary>
    Public Function ModeToTxt(ByVal Mode As TAction) As String

        Dim r As String = "???"  ' power failure

        Select Case Mode
            Case TAction.DomeDoNothing
                r = "Waiting for Command"
            Case TAction.DomeStop
                r = "Dome Stop"
            Case TAction.DomeRotateCW
                r = "Rotate CW"
            Case TAction.DomeRotateCCW
                r = "Rotate CCW"
            Case TAction.Dome_GoToAzPosition
                r = "GoTo Az"
            Case TAction.Dome_GoToEncoderValue
                r = "GoTo Enc.Pos."
            Case TAction.Dome_FindHome
                r = "Find Home"
            Case TAction.Dome_GoToHomePosition
                r = "GoTo Home"
            Case TAction.Dome_GoToParkPosition
                r = "GoTo Park Position"
            Case TAction.Dome_Derotate
                r = "Dome Derotate"

            Case TAction.Dome_SyncWithScope_On
                r = "Scope Sync On"
            Case TAction.Dome_SyncWithSky_On
                r = "Sky Sync On"
            Case TAction.Dome_SyncWithWind_On
                r = "Wind Sync On"

            Case TAction.Dome_SyncWithScope_Off
                r = "Scope Sync Off"
            Case TAction.Dome_SyncWithSky_Off
                r = "Sky Sync Off"
            Case TAction.Dome_SyncWithWind_Off
                r = "Wind Sync Off"


            Case TAction.Shutter_1_Open
                r = "Shutter 1 Open "
            Case TAction.Shutter_1_Close
                r = "Shutter 1 Close "
            Case TAction.Shutter_1_Stop
                r = "Shutter 1 Stop "
            Case TAction.Shutter_1_GoToAlt
                r = "Shutter 1 SlewTo Alt."

            Case TAction.Shutter_2_Open
                r = "Shutter 2 Open"
            Case TAction.Shutter_2_Close
                r = "Shutter 2 Close"
            Case TAction.Shutter_2_Stop
                r = "Shutter 2 Stop"
            Case TAction.Shutter_2_GoToAlt
                r = "Shutter 2 SlewTo Alt."


            Case TAction.Shutter_Ascom_Close
                r = "Shutters Close"
            Case TAction.Shutter_Ascom_Open
                r = "Shutters Open"
            Case TAction.Shutter_Ascom_Stop
                r = "Shutters Stop"
            Case TAction.Dome_Ascom_Slaved
                r = "Slaved On"
            Case TAction.Dome_Ascom_SlewTo
                r = "Slew To Azimuth"
            Case TAction.Dome_Ascom_SyncTo
                r = "Sync To Azimuth"
            Case TAction.Dome_Ascom_Abort_Slew
                r = "Abort Slew"
            Case TAction.Dome_OnStandBy_On
                r = "StandBy On"
            Case TAction.Dome_OnStandBy_Off
                r = "StandBy Off"
            Case TAction.Dome_Calibrate
                r = "Calalibrate Encoder"
            Case TAction.Dome_Calibrate_Motor_Inertia
                r = "Calibrate Dome Inertia"
            Case TAction.DomeConnect
                r = "Dome Card Connecting"
            Case TAction.DomeDisconnect
                r = "Dome Card Disconnecting"
            Case TAction.Script_Execution
                r = "Script"

            Case TAction.Wait
                r = "Wait Pause"

            Case TAction.Relay_Telescope_On
                r = "Relay Telescope On"
            Case TAction.Relay_Telescope_Off
                r = "Relay Telescope Off"
            Case TAction.Relay_CCD_On
                r = "Relay CCD On"
            Case TAction.Relay_CCD_Off
                r = "Relay CCD Off"
            Case TAction.Relay_Light_On
                r = "Relay Light On"
            Case TAction.Relay_Light_Off
                r = "Relay Light Off"
            Case TAction.Relay_Fan_On
                r = "Relay FAN On"
            Case TAction.Relay_Fan_Off
                r = "Relay FAN Off"

            Case TAction.Relay_Rel_1_On
                r = "Relay 1 On"
            Case TAction.Relay_Rel_1_Off
                r = "Relay 1 Off"
            Case TAction.Relay_Rel_2_On
                r = "Relay 2 On"
            Case TAction.Relay_Rel_2_Off
                r = "Relay 2 Off"
            Case TAction.Relay_Rel_3_On
                r = "Relay 3 On"
            Case TAction.Relay_Rel_3_Off
                r = "Relay 3 Off"
            Case TAction.Relay_Rel_4_On
                r = "Relay 4 On"
            Case TAction.Relay_Rel_4_Off
                r = "Relay 4 Off"

            Case TAction.Relay_Shutter_1_Close_Off
                r = "Relay Shutter 1 Close Off"
            Case TAction.Relay_Shutter_1_Close_On
                r = "Relay Shutter 1 Close On"

            Case TAction.Relay_Shutter_2_Close_Off
                r = "Relay Shutter 2 Close Off"
            Case TAction.Relay_Shutter_2_Close_On
                r = "Relay Shutter 2 Close On"


            Case TAction.Relay_Shutter_1_Open_Off
                r = "Relay Shutter 1 Open Off"
            Case TAction.Relay_Shutter_1_Open_On
                r = "Relay Shutter 1 Open On"

            Case TAction.Relay_Shutter_2_Open_Off
                r = "Relay Shutter 2 Open Off"
            Case TAction.Relay_Shutter_2_Open_On
                r = "Relay Shutter 2 Open On"

            Case TAction.Relay_DomeRotate_CCW_On
                r = "Relay Rotate CCW On"
            Case TAction.Relay_DomeRotate_CCW_Off
                r = "Relay Rotate CCW Off"

            Case TAction.Relay_DomeRotate_CW_On
                r = "Relay Rotate CW On"
            Case TAction.Relay_DomeRotate_CW_Off
                r = "Relay Rotate CW Off"
            Case Else
                r = "Mode Error"
        End Select

        Return r
    End Function

    ''' <summary>
    ''' Status label for an action, including live values: the goto target, the calibration step and
    ''' the inertia step counter. "???" is returned only for Dome_Calibrate when waitForHomeSensor
    ''' is outside 0 to 2; any other unlisted action gives "DomeAction Error".
    ''' </summary>
    Public Function DomeActionToTxt(ByVal Action As TAction) As String

        Dim _3_CharValue As Boolean = True
        Dim r As String = "???"  ' power failure
        Select Case Action
            Case TAction.DomeDoNothing
                r = "Do Nothing"
            Case TAction.DomeStop
                r = "Dome Stop"
            Case TAction.DomeRotateCW
                r = "Rotate CW"
            Case TAction.DomeRotateCCW
                r = "Rotate CCW"
            Case TAction.Dome_GoToAzPosition
                ' Matches the Boolean st_ReadExtCounter against Not True, which is False, and
                ' against True. False shows the azimuth target in whole degrees (123.6 prints as
                ' "124°"); True shows the encoder target in clicks.
                Select Case Dome_TopLevel_Command.st_ReadExtCounter
                    Case Not _3_CharValue
                        r = "GoTo Az: " & Format(Dome_TopLevel_Command.My_CDbl(DomeGoToAz), "##0°")
                    Case _3_CharValue
                        r = "GoTo Enc: " & Format(Dome_TopLevel_Command.My_CDbl(DomeGoToAz_Encoder), "###0 clk")
                End Select

            Case TAction.Dome_FindHome
                r = "Finde Home"
            Case TAction.Dome_GoToHomePosition
                r = "GoTo Home"
            Case TAction.Dome_GoToParkPosition
                r = "GoTo Park"
            Case TAction.Dome_Derotate
                r = "Dome Derotate"

            Case TAction.Dome_SyncWithScope_On
                r = "Scope Sync On"
            Case TAction.Dome_SyncWithSky_On
                r = "Sky Sync On"
            Case TAction.Dome_SyncWithWind_On
                r = "Wind Sync On"

            Case TAction.Dome_SyncWithScope_Off
                r = "Scope Sync Off"
            Case TAction.Dome_SyncWithSky_Off
                r = "Sky Sync Off"
            Case TAction.Dome_SyncWithWind_Off
                r = "Wind Sync Off"


            Case TAction.Shutter_1_Open
                r = "Open Shutter 1"
            Case TAction.Shutter_1_Close
                r = "Close Shutter 1"
            Case TAction.Shutter_1_Stop
                r = "Stop Shutter 1"
            Case TAction.Shutter_1_GoToAlt
                r = "Shutter 1 GoTo Altitude"

            Case TAction.Shutter_2_Open
                r = "Open Shutter 2"
            Case TAction.Shutter_2_Close
                r = "Close Shutter 2"
            Case TAction.Shutter_2_Stop
                r = "Stop Shutter 2"
            Case TAction.Shutter_2_GoToAlt
                r = "Shutter 2 GoTo Altitude"

            Case TAction.Shutter_Ascom_Close
                r = "Shutters Close"
            Case TAction.Shutter_Ascom_Open
                r = "Shutters Open"
            Case TAction.Shutter_Ascom_Stop
                r = "Shutters Stop"
            Case TAction.Dome_Pause
                r = "Dome Pause"

            Case TAction.Dome_OnStandBy_On
                r = "StandBy On"
            Case TAction.Dome_OnStandBy_Off
                r = "StandBy Off"
            Case TAction.Dome_GoToEncoderValue
                r = "GoTo Enc.Pos."
            Case TAction.Dome_Ascom_Slaved
                r = "Slaved On"
            Case TAction.Dome_Calibrate
                ' Shows the CalibrateDome step held in waitForHomeSensor.
                Select Case waitForHomeSensor
                    Case 0
                        ' wait for home sensor
                        r = "Cal. Wait Home"
                    Case 1
                        ' get 360 degres 
                        r = "Cal. for 360°"
                    Case 2
                        ' save
                        r = "Cal. Done"
                End Select
            Case TAction.DomeConnect
                r = "Dome Card Connecting"
            Case TAction.DomeDisconnect
                r = "Dome Card Disconnecting"
            Case TAction.Dome_Calibrate_Motor_Inertia
                r = "Step " & Dome_TopLevel_Command.Dome_Inertia_Current_Step.ToString & _
                    " of " & Dome_TopLevel_Command.Dome_Inertia_Table_MaxSteps.ToString
            Case TAction.Wait
                r = "Wait"
            Case TAction.Dome_Weather_Protect_On
                r = "Dome Weather Protect ON"

            Case TAction.Dome_Weather_Protect_Off
                r = "Dome Weather Protect OFF"


            Case TAction.Relay_Telescope_Off
                r = "Relay Scope Off"
            Case TAction.Relay_Telescope_On
                r = "Relay Scope On"
            Case TAction.Relay_CCD_Off
                r = "Relay CCD Off"
            Case TAction.Relay_CCD_On
                r = "Relay CCD On"
            Case TAction.Relay_Light_Off
                r = "Relay Light Off"
            Case TAction.Relay_Light_On
                r = "Relay Light On"
            Case TAction.Relay_Fan_Off
                r = "Relay Fan Off"
            Case TAction.Relay_Fan_On
                r = "Relay Fan On"

            Case TAction.Relay_On_Off
                r = "Relays On/Off"

            Case TAction.Relay_Rel_1_Off
                r = "Relay 1 Off"
            Case TAction.Relay_Rel_1_On
                r = "Relay 1 On"
            Case TAction.Relay_Rel_2_Off
                r = "Relay 2 Off"
            Case TAction.Relay_Rel_2_On
                r = "Relay 2 On"
            Case TAction.Relay_Rel_3_Off
                r = "Relay 3 Off"
            Case TAction.Relay_Rel_3_On
                r = "Relay 3 On"
            Case TAction.Relay_Rel_4_Off
                r = "Relay 4 Off"
            Case TAction.Relay_Rel_4_On
                r = "Relay 4 On"


            Case TAction.Relay_Shutter_1_Close_Off
                r = "Relay Shutter 1 Close Off"
            Case TAction.Relay_Shutter_1_Close_On
                r = "Relay Shutter 1 Close On"
            Case TAction.Relay_Shutter_2_Close_Off
                r = "Relay Shutter 2 Close Off"
            Case TAction.Relay_Shutter_2_Close_On
                r = "Relay Shutter 2 Close On"

            Case TAction.Relay_Shutter_1_Open_Off
                r = "Relay Shutter 1 Open Off"
            Case TAction.Relay_Shutter_1_Open_On
                r = "Relay Shutter 1 Open On"
            Case TAction.Relay_Shutter_2_Open_Off
                r = "Relay Shutter 2 Open Off"
            Case TAction.Relay_Shutter_2_Open_On
                r = "Relay Shutter 2 Open On"
            Case TAction.Info_CardType
                r = "Card Type"  ' CardReadVersion

            Case TAction.Info_Dome_Rotate_To_Slow
                r = "Dome Rotate Too Slow"

            Case TAction.Info_Shutter_1_NotStart
                r = "Shutter 1 Not Start"

            Case TAction.Info_Shutter_2_NotStart
                r = "Shutter 2 Not Start"

            Case TAction.Info_Shutter_1_Open_Close_Too_Long
                r = "Shutter 1 Move Too Long"

            Case TAction.Info_Shutter_2_Open_Close_Too_Long
                r = "Shutter 2 Move Too Long"

            Case TAction.Info_Internet_Connection_Check
                r = "Check Internet Connection"
            Case TAction.Info_Session_Too_Long
                r = "Session Too Long"

            Case TAction.Info_ProgramStart
                r = "Program Start"
            Case TAction.Info_ProgramEnd
                r = "Program End"

            Case TAction.Script_Execution

                r = "Script"
            Case TAction.Info_Scope_Park
                r = "Telescope Park"
            Case TAction.Info_Scope_UnPark
                r = "Telescope UnPark"
            Case TAction.Info_Scope_Connect
                r = "Telescope Connect"
            Case TAction.Info_Scope_Disconnect
                r = "Telescope Disconnect"
            Case TAction.Info_Scope_GoToAltAz
                r = "Telescope GoToAltAz"
            Case TAction.Info_Scope_GoToRaDec
                r = "Telescope GoToRaDec"
            Case TAction.Info_Scope_Home
                r = "Telescope Home"
            Case TAction.Info_Scope_Wait_For_Operation_Finish

                r = "Wait for telescope"
            Case TAction.Info_Scope_GoToCurrentMoonPosition

                r = "Telescope GoTo Moon"
            Case TAction.Info_Scope_GoToCurrentSunPosition

                r = "Telescope GoTo Sun"
            Case TAction.Message

                r = "Message"
            Case TAction.CardReconnect

                r = "Card Reconnect"

            Case Else
                r = "DomeAction Error"
        End Select

        Return r
    End Function

#Region "Main Dome control function section"


    ''' <summary>
    ''' Clears the goto target. With a card present, it loads the azimuth counter (the call also
    ''' fills Direction) and copies it to DomeAzCounterOld, so the first poll sees a zero delta. It
    ''' then restores the rotate counter from settings and commands a stop.
    ''' </summary>
    Public Sub DomeInit()
        DomeGoToAz = 0


        If Dome_TopLevel_Command.MiveViaUSB_cardExists_Top(card) Then

            DomeAzCounter = card.CardReadCounter(My.Settings.Def_Sensor_Role_Number_01_Az_Counter, Direction)
            DomeAzCounterOld = DomeAzCounter
            DomeRotateCounter = My.Settings.Def_Dome_Counter_Rotate


            card.DomeCommand = TDomeState.DomeStop
        End If

    End Sub
    ''' <summary>
    ''' Starts a rotation to GoToAz when nothing is moving. It skips if the current action is
    ''' DomeStop, if the dome is already within DomePositionComparePrecision clicks of the target,
    ''' or if the card reports the current position out of limits. GoToAz is ByRef and is normalised
    ''' in place. Every path returns 0, the Integer default, so callers see the outcome only through
    ''' DomeGoToAz and the card command.
    ''' </summary>
    Public Function GoToAzPosition(ByVal Az As Double, ByRef GoToAz As Double) As Integer
        If DomeAction = CardIo.TAction.DomeStop Then
            Exit Function
        End If

        If Slewing() = False Then
            If AngleIsEqual(Az, GoToAz, DomePositionComparePrecision) Then
                Exit Function
            End If

            ' Removes whole turns from a target above 360: 725 becomes 725 − 360 × 2 = 5. A
            ' negative target passes through unchanged.
            If GoToAz > 360 Then
                ' just for save
                GoToAz = GoToAz - 360 * Math.Truncate(GoToAz / 360)
            End If

            ' Exactly 360 is not caught above because that test is strict, so it is stored here as
            ' 0.
            If GoToAz = 360 Then
                GoToAz = 0  ' must be zero
            End If

            ' check if out off limits

            If card.DomeAz_OutOff_Limits(DomeAz, DomeRotateCounter) = True Then
                Exit Function
            End If


            DomeGoToAz = GoToAz
            card.DomeCommand = TDomeState.DomeRotateTo
        End If
    End Function


    ''' <summary>
    ''' Starts open-ended clockwise rotation by aiming a short way ahead. The lead is
    ''' (Def_DomeInertia + 10) clicks converted to degrees. With 1000 clicks per turn and an inertia
    ''' of 20, the lead is 30 × 0.36 = 10.8°, so from 355° the target is 365.8°, which wraps to
    ''' 5.8°. The card then checks the target against limits, range and derotate angle.
    ''' </summary>
    Public Function DomeRotateCW() As Integer

        Const forwardDeltaAngle As Double = 10

        '   add for safety turnning   Def_DomeInertia

        DomeGoToAz = DomeAz + (My.Settings.Def_DomeInertia + forwardDeltaAngle) * (360 / My.Settings.Def_DomeAzCounterFor360)

        ' DomeCommand is set before the checks; if a check fails, it is overwritten with DomeStop
        ' below.
        card.DomeCommand = TDomeState.DomeRotateCW

        If (DomeGoToAz > 360) Then DomeGoToAz -= 360
        Direction = TDomeState.DomeRotateCW

        Dome_GoToAz_Is_Cross_Limits = card.GoToAz_Cross_From_To_Limits(DomeAz, DomeGoToAz, Direction, 0, DeltaAzCounter)

        Dome_GoToAz_Is_In_Range = card.GoToAz_In_Range(DomeAz, DomeGoToAz, Direction)
        Dome_GoToAz_Is_In_DerotateAngle = card.Derotate_Angle_In_Range(DomeAz, DomeGoToAz, Direction)


        ' All three checks pass, so the clockwise flag is switched on.
        If Dome_GoToAz_Is_In_Range And Dome_GoToAz_Is_In_DerotateAngle And Not Dome_GoToAz_Is_Cross_Limits Then
            card.DomeRotateCW = CheckState.Checked
        Else
            ' Otherwise rotation is still allowed while the rotate counter is positive and the
            ' target is in range, even when a limit is crossed or the derotate check fails. If
            ' that also fails, the flag is cleared, the dome is stopped and DoNothing is queued as
            ' the next action.
            If DomeRotateCounter > 0 And Dome_GoToAz_Is_In_Range Then

                card.DomeRotateCW = CheckState.Checked
            Else
                card.DomeRotateCW = CheckState.Unchecked
                card.DomeCommand = TDomeState.DomeStop
                Dome_TopLevel_Command.MyDome_Stop_Top()


                Dome_TopLevel_Command.DomeAction_List_Add_Command(TAction.DomeDoNothing, "0", "0", "")

            End If
        End If
    End Function


    ''' <summary>
    ''' Mirror of DomeRotateCW: the target lies the same lead behind the current azimuth, and a
    ''' negative result wraps by adding 360. From 5° with a 10.8° lead, −5.8° becomes 354.2°.
    ''' </summary>
    Public Function DomeRotateCCW() As Integer

        '     add for safety turnning

        Const backwardDeltaAngle As Double = 10

        DomeGoToAz = DomeAz - (My.Settings.Def_DomeInertia + backwardDeltaAngle) * (360 / My.Settings.Def_DomeAzCounterFor360)

        card.DomeCommand = TDomeState.DomeRotateCCW

        If (DomeGoToAz < 0) Then DomeGoToAz = 360 + DomeGoToAz
        Direction = TDomeState.DomeRotateCCW

        Dome_GoToAz_Is_Cross_Limits = card.GoToAz_Cross_From_To_Limits(DomeAz, DomeGoToAz, Direction, 0, DeltaAzCounter)
        Dome_GoToAz_Is_In_Range = card.GoToAz_In_Range(DomeAz, DomeGoToAz, Direction)
        Dome_GoToAz_Is_In_DerotateAngle = card.Derotate_Angle_In_Range(DomeAz, DomeGoToAz, Direction)

        If Dome_GoToAz_Is_In_Range And Dome_GoToAz_Is_In_DerotateAngle And Not Dome_GoToAz_Is_Cross_Limits Then
            card.DomeRotateCCW = CheckState.Checked
        Else
            ' This fallback needs a negative rotate counter, the opposite sign from the clockwise
            ' case, and it moves the target to one degree behind the current azimuth.
            If DomeRotateCounter < 0 And Dome_GoToAz_Is_In_Range Then
                DomeGoToAz = DomeAz - 1
                card.DomeRotateCCW = CheckState.Checked
            Else
                card.DomeRotateCCW = CheckState.Unchecked
                card.DomeCommand = TDomeState.DomeStop
                Dome_TopLevel_Command.MyDome_Stop_Top()
                Dome_TopLevel_Command.DomeAction_List_Add_Command(TAction.DomeDoNothing, "0", "0", "")
            End If
        End If
    End Function


    ''' <summary>
    ''' Converts degrees to clicks at Def_DomeAzCounterFor360 per turn, rounded to the nearest whole
    ''' click with ties to even, the Math.Round default. With 1000 clicks per turn, 90° gives 250.
    ''' The argument is untyped, so the division is late-bound.
    ''' </summary>
    Public Function Angle_To_Encoder_Clicks(angle) As Long

        Return Math.Round(angle / (360 / My.Settings.Def_DomeAzCounterFor360), 0)
    End Function

    ''' <summary>
    ''' Snaps the position to the nearest multiple of Precision and returns it as text through
    ''' implicit conversion. 47 with precision 5 gives "45" (9.4 rounds to 9), and 42.5 gives "40"
    ''' because a tie goes to the even 8. A precision of 0 or less returns the position unchanged.
    ''' </summary>
    Public Function RoundPosition(ByVal position As Double, ByVal Precision As Integer) As String
        If Precision > 0 Then
            Return Precision * Math.Round(position / Precision, 0)
        Else
            Return position
        End If
    End Function

    ''' <summary>
    ''' Compares two angles in encoder clicks, taking the shorter way round the circle. With 1000
    ''' clicks per turn, 359° and 1° become 997 and 3. The direct gap is 994 and the wrapped gap is
    ''' 1000 − 994 = 6, so they count as equal for a precision of 6 clicks or more.
    ''' </summary>
    Public Function AngleIsEqual(ByVal a1 As Double, ByVal a2 As Double, ByVal precision As Integer) As Boolean
        Dim r As Boolean = False
        a1 = Mod360(a1)
        a2 = Mod360(a2)

        Dim d1 As Long = Angle_To_Encoder_Clicks(a1)
        Dim d2 As Long = Angle_To_Encoder_Clicks(a2)

        If Math.Min(Math.Abs(d1 - d2), Math.Abs(Angle_To_Encoder_Clicks(360) - Math.Abs(d1 - d2))) <= precision Then
            r = True
        Else
            r = False
        End If
        Return r
    End Function


    ''' <summary>
    ''' Poll step that refreshes the shared position state from the card in a fixed order: state
    ''' word, azimuth counter (which also fills direction), rotate counter, then azimuth and park
    ''' flag. The last two are derived from the counter just read, so they must follow it. Nothing
    ''' is read if the card is missing or either background task is pending cancellation.
    ''' </summary>
    Public Function GetDomeMoveDirectionAndDomeAzPosition(ByRef direction As TDomeState) As Integer
        Dim result As Integer
        Dim pauseTime As Integer = 0

        If Dome_TopLevel_Command.MiveViaUSB_cardExists_Top(card) AndAlso
           Not MiveViaMainForm.BackGround_Dome_Command.CancellationPending AndAlso
           Not MiveViaMainForm.BackGround_Dome_State.CancellationPending Then

            result = 0
            ' pauseTime is 0, so each of these pauses between card reads is given a zero delay.
            Dome_TopLevel_Command.Pause_Soft(pauseTime)
            DomeStateCurrent = card.CardState_Current
            Dome_TopLevel_Command.Pause_Soft(pauseTime)
            DomeAzCounter = card.CardReadCounter(My.Settings.Def_Sensor_Role_Number_01_Az_Counter, direction)
            Dome_TopLevel_Command.Pause_Soft(pauseTime)
            DomeRotateCounter = CLng(card.CardRotateCounter_Read)
            Dome_TopLevel_Command.Pause_Soft(pauseTime)
            DomeAz = GetDomeAzPosition(CInt(DomeAzCounter))
            Dome_TopLevel_Command.Pause_Soft(pauseTime)
            DomeAtPark = GetDomeAtpark()

            ' The change since the previous poll, from DAz, is added as an absolute value to the
            ' travelled total; the stored old counter then advances.
            Dim deltaCounter As Integer = DAz(DomeAzCounterOld, DomeAzCounter)
            DomeAzCounter_DomeWay = DomeAzCounter_DomeWay + Math.Abs(deltaCounter)
            DomeAzCounterOld = DomeAzCounter

            If Not (card.Shutter_1_State = TShutterState.ShutterIsClose) And Not (card.Shutter_1_State = TShutterState.ShutterIsOpen) And card.Shutter_1_State <> 0 Then
                Dim shutter1Counter = card.Shutter_1_Counter_Read
            End If

            If Not (card.Shutter_2_State = TShutterState.ShutterIsClose) And Not (card.Shutter_2_State = TShutterState.ShutterIsOpen) And card.Shutter_2_State <> 0 Then
                Dim shutter2Counter = card.Shutter_2_Counter_Read
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' Sets the park target, queues a park action, then also tries a direct goto. The last argument
    ''' is an expression, so Visual Basic passes a temporary to the ByRef parameter, and any
    ''' normalisation there does not reach the settings.
    ''' </summary>
    Public Function GoToParkPosition() As Integer
        DomeGoToAz = CDbl(My.Settings.Def_DomeParkPosition.ToString)
        Dome_TopLevel_Command.DomeAction_List_Add_Command(TAction.Dome_GoToParkPosition, CStr(DomeGoToAz), "0", "")
        GoToAzPosition(DomeAz, CDbl(My.Settings.Def_DomeParkPosition.ToString))
    End Function

    ''' <summary>
    ''' One step of a calibration sequence kept in waitForHomeSensor and called repeatedly. In step
    ''' 0 it starts counter-clockwise rotation; when the home sensor is seen it zeroes the counter
    ''' and moves to 1. In step 1 it records the counter; on reaching home again with at least 100
    ''' clicks recorded, it stops and moves to 2. Step 2 offers to store that count as clicks per
    ''' 360° and moves to 4. Step 4 clears the action, returns to 0 and saves the counters.
    ''' </summary>
    Public Sub CalibrateDome()
        Dome_TopLevel_Command.Pause_Soft(100)

        If waitForHomeSensor = 0 And card.DomeRotateCCW = CheckState.Unchecked Then
            card.DomeRotateCCW = CheckState.Checked
            Dome_TopLevel_Command.Pause_Soft(100)
            Dome_TopLevel_Command.Wait_For_Dome_State(TDomeState.DomeRotateCCW, TDomeState.DomeRotateCCW, TDomeState.DomeRotateCCW)
            Exit Sub
        End If

        ' Starts from the counter value of the last poll; the card is read directly here only
        ' while the dome is still on the sensor.
        Dim AzCounter As Integer = DomeAzCounter
        Dim AtHome As Boolean = card(TInpRole.AtHome) = CheckState.Checked

        If AtHome And waitForHomeSensor = 0 Then
            waitForHomeSensor = 1
            card.CardResetCounter(My.Settings.Def_Sensor_Role_Number_01_Az_Counter)
            DomeAz = My.Settings.Def_DomeHomePosition
            DomeAzCounter = 0
            AzCounterOld = 0
            Exit Sub
        End If

        ' While fewer than 100 clicks are recorded, a home signal is taken as the same pass over
        ' the sensor, not a completed turn.
        If AtHome And waitForHomeSensor = 1 AndAlso AzCounterOld < 100 Then
            AzCounter = card.CardReadCounter(My.Settings.Def_Sensor_Role_Number_01_Az_Counter, Direction)
            AzCounterOld = AzCounter
            Exit Sub
        End If

        ' Home seen with 100 or more clicks recorded, so the turn is complete.
        If AtHome And waitForHomeSensor = 1 Then
            card.DomeStop = CheckState.Checked
            waitForHomeSensor = 2
            Exit Sub
        End If

        If waitForHomeSensor = 2 Then
            ' AzCounterOld holds the last count above 50 before home was seen again. On OK, a stop
            ' is queued and the count becomes Def_DomeAzCounterFor360 in both the settings and the
            ' ASCOM profile; Cancel discards it.
            If MsgBox("Calibration Done" & vbCrLf & "Do you want to save new Az Counter for 360° value=" & AzCounterOld.ToString, MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                Dome_TopLevel_Command.DomeAction_List_Add_Command(TAction.DomeStop, "0", "0", "")
                My.Settings.Def_DomeAzCounterFor360 = AzCounterOld
                DomeProfile.WriteValue(csDriverID, "Def_DomeAzCounterFor360", CStr(My.Settings.Def_DomeAzCounterFor360))
                My.Settings.Save()
                My.Settings.Reload()
            End If
            ' There is no Exit here, so the step 4 cleanup below runs in the same call.
            waitForHomeSensor = 4
        End If

        If waitForHomeSensor = 4 Then
            DomeAction = TAction.DomeDoNothing
            waitForHomeSensor = 0
            MiveViaMainForm.SaveDomeCounters()
            Exit Sub
        End If

        ' Between sensor hits, the remembered count follows the polled counter once it passes 50
        ' clicks.
        If AzCounter > 50 Then
            AzCounterOld = AzCounter
        End If
    End Sub

    ''' <summary>
    ''' Converts the azimuth counter to degrees, with counts running against azimuth: r = home +
    ''' (360/N)(N − counter). With home 0 and N = 1000, a counter of 250 gives 0.36 × 750 = 270°. A
    ''' counter of 0 is exactly the home position.
    ''' </summary>
    Public Function GetDomeAzPosition(DomeAzCounter As Integer) As Double
        Dim r As Double
        If DomeAzCounter = 0 Then
            r = My.Settings.Def_DomeHomePosition
        Else
            r = (My.Settings.Def_DomeHomePosition + 360 / My.Settings.Def_DomeAzCounterFor360 * (My.Settings.Def_DomeAzCounterFor360 - DomeAzCounter))
            ' Trunc is taken before either correction. Above 360: home 90 with counter 100 gives
            ' 414, Trunc 1, result 54. Below 0: counter 1250 gives −90, Trunc 0, result 270; −450
            ' gives Trunc −1 and 360 + 360 − 450 = 270.
            Dim Trunc As Double = Math.Truncate(r / 360)

            If r >= 360 Then
                r -= Trunc * 360
            End If

            If r < 0 Then
                r = 360 - Trunc * 360 - (-1 * r)

            End If
        End If

        Return r
    End Function

    Public Function GetDomeRotateAngle(ByVal RotateCounter As Integer) As Double
        Dim r As Double
        Dim DomeHome_Position As Integer = My.Settings.Def_DomeHomePosition

        ' With an integer home position the two home terms cancel, leaving 360/N * (N -
        ' RotateCounter) - 360. With N = 1000 and a counter of 250 that is -90.
        r = -DomeHome_Position - 360 + My.Settings.Def_DomeHomePosition + 360 / My.Settings.Def_DomeAzCounterFor360 * (My.Settings.Def_DomeAzCounterFor360 - RotateCounter)
        Return r
    End Function


    ''' <summary>
    ''' Wraps into 0 to 360 by subtracting the nearest whole turn, which leaves −180 to 180, then
    ''' adding 360 to a negative result. 270 gives 270 − 360 = −90, then 270. −30 gives 330. 540
    ''' gives 180, because 1.5 rounds to 2.
    ''' </summary>
    Function Mod360(ByVal az) As Double
        Dim r As Double


        r = az - 360 * Math.Round(az / 360, 0)

        If r < 0 Then r = r + 360
        Return r
    End Function




    ''' <summary>
    ''' Inclusive at both ends.
    ''' </summary>
    Function InRange(ByVal s_From, ByVal s_To, ByVal azimuth)
        Return (azimuth >= s_From And azimuth <= s_To)
    End Function

    ''' <summary>
    ''' Arc test on the circle. The bounds and azimuth are wrapped first. If From ≤ To the arc is
    ''' the plain interval; otherwise it wraps past 0, so From 359 and To 1 accept 0.5 and 359.5 but
    ''' not 180. When From equals To both branches run, the second one wins, and every azimuth is
    ''' accepted.
    ''' </summary>
    Function InRange360(ByVal s_From, ByVal s_To, ByVal azimuth)
        Dim r As Object = False

        '  put all values to 0..360 degres
        s_From = Mod360(s_From)
        s_To = Mod360(s_To)
        azimuth = Mod360(azimuth)


        ' Mod360 can give 360 only when floating-point rounding lifts a tiny negative angle; these
        ' lines fold that case to 0.
        If s_From = 360 Then s_From = 0
        If s_To = 360 Then s_To = 0
        If azimuth = 360 Then azimuth = 0


        If s_From <= s_To Then
            r = InRange(s_From, s_To, azimuth)
        End If
        If s_From >= s_To Then
            r = InRange(s_From, 360, azimuth) Or InRange(0, s_To, azimuth)
        End If

        Return r
    End Function


    ''' <summary>
    ''' At home if the sensor input is active, or if the rounded azimuth is within
    ''' HomeSensorAccuracy of the rounded home position. With home 0 and accuracy 1, the arc runs
    ''' from 359 across zero to 1. Returns False without a card.
    ''' </summary>
    Function GetDomeAtHome() As Boolean


        If Dome_TopLevel_Command.MiveViaUSB_cardExists_Top(card) = False Then
            Return False
        End If


        Return card(TInpRole.AtHome) = CheckState.Checked Or _
             InRange360((Math.Round(My.Settings.Def_DomeHomePosition, 0) - HomeSensorAccuracy),
                        (Math.Round(My.Settings.Def_DomeHomePosition, 0) + HomeSensorAccuracy),
                         Math.Round(DomeAz, 0))
    End Function


    ''' <summary>
    ''' The same arc test against the park position, with no sensor input; each poll stores the
    ''' result in DomeAtPark.
    ''' </summary>
    Function GetDomeAtpark() As Boolean


        If Dome_TopLevel_Command.MiveViaUSB_cardExists_Top(card) = False Then
            Return False
        End If

        GetDomeAtpark = False

        GetDomeAtpark = InRange360((Math.Round(My.Settings.Def_DomeParkPosition, 0) - HomeSensorAccuracy),
                        (Math.Round(My.Settings.Def_DomeParkPosition, 0) + HomeSensorAccuracy),
                         Math.Round(DomeAz, 0))

    End Function

    ''' <summary>
    ''' Maps the card's shutter states to the ASCOM ShutterState. With one shutter, the first state
    ''' is returned as it is. With two, the combined state is ranked: either opening, else either
    ''' closing, else either open, else both closed, else error. One open and one closed shutter
    ''' report open; one closed and one in error report error.
    ''' </summary>
    Public Function GetShutterStatus() As ShutterState

        Dim ret, r1, r2 As ShutterState
        ret = ShutterState.shutterError
        r1 = ShutterState.shutterError
        r2 = ShutterState.shutterError

        If card IsNot Nothing Then
            Select Case card.Shutter_1_State

                Case TShutterState.ShutterIsOpening
                    r1 = ShutterState.shutterOpening
                Case TShutterState.ShutterIsClosing
                    r1 = ShutterState.shutterClosing
                Case TShutterState.ShutterIsOpen
                    r1 = ShutterState.shutterOpen
                Case TShutterState.ShutterIsClose
                    r1 = ShutterState.shutterClosed
                Case Else
                    r1 = ShutterState.shutterError
            End Select

            If (Not My.Settings.Def_Use_Two_Shutters) Then
                ' retunr one shutter State

                Return r1
            Else


                If My.Settings.Def_Use_Two_Shutters Then
                    Select Case card.Shutter_2_State
                        Case TShutterState.ShutterIsOpening
                            r2 = ShutterState.shutterOpening
                        Case TShutterState.ShutterIsClosing
                            r2 = ShutterState.shutterClosing
                        Case TShutterState.ShutterIsOpen
                            r2 = ShutterState.shutterOpen
                        Case TShutterState.ShutterIsClose
                            r2 = ShutterState.shutterClosed
                        Case Else
                            r2 = ShutterState.shutterError
                    End Select

                    'if any is opening return opening else 

                    If (r1 = ShutterState.shutterOpening Or r2 = ShutterState.shutterOpening) Then
                        ret = ShutterState.shutterOpening
                    ElseIf (r1 = ShutterState.shutterClosing Or r2 = ShutterState.shutterClosing) Then
                        ret = ShutterState.shutterClosing
                    ElseIf (r1 = ShutterState.shutterOpen Or r2 = ShutterState.shutterOpen) Then
                        ret = ShutterState.shutterOpen
                    ElseIf (r1 = ShutterState.shutterClosed And r2 = ShutterState.shutterClosed) Then
                        ret = ShutterState.shutterClosed
                    ElseIf (r1 = ShutterState.shutterError Or r2 = ShutterState.shutterError) Then
                        ret = ShutterState.shutterError
                    End If
                End If
            End If

            Return ret
        End If
    End Function

    ''' <summary>
    ''' On Error Resume Next means a failure inside ShutterStateTXT leaves r empty instead of
    ''' raising an error. No card also gives an empty string.
    ''' </summary>
    Public Function GetShutterStatusTxt()
        On Error Resume Next

        Dim r = ""

        If card Is Nothing Then Return ""

        r = card.ShutterStateTXT(GetShutterStatus())
        Return r
    End Function


    Public Function Get_Shutter_1_StatusTxt()
        Return card.Shutter_1_StateTxt
    End Function
    Public Function Get_Shutter_2_StatusTxt()
        Return card.Shutter_2_StateTxt
    End Function


#End Region


    ''' <summary>
    ''' Snapshot of the azimuth counter and the time when a move starts; nothing changes without a
    ''' card.
    ''' </summary>
    Public Sub SaveStartMovePosition()
        If Dome_TopLevel_Command.MiveViaUSB_cardExists_Top(card) Then
            CounterMoveStart = card.CounterAz
            timeCounterMoveStart = Now
        End If
    End Sub


#Region "Dome Heat contro; Function"
    ''' <summary>
    ''' Switches a named relay from a temperature difference. The sign of
    ''' Def_Thermometers_Delta_Temp picks the direction. With a threshold of 3, T1 = 10, T2 = 5 and
    ''' a delta reading of 5, the relay turns on. A threshold of −3 needs T1 below T2 and a delta
    ''' below −3. A threshold of 0 always switches the relay off. A name of NONE, in any letter
    ''' case, leaves the relay untouched.
    ''' </summary>
    Public Sub DomeHeat_SetRelay_On_Delta(ByVal RelayName As String)
        If RelayName.ToUpper = "NONE" Then Exit Sub

        Dim Relay_Number As Dome_TopLevel_Command.Relays = Dome_TopLevel_Command.Relay_Name_To_Relay(RelayName)

        Dim Temp_1 As Double = MiveViaMainForm.GetTemperatureFromThrmometerByName(My.Settings.Def_Thermometers_Name_1)
        Dim Temp_2 As Double = MiveViaMainForm.GetTemperatureFromThrmometerByName(My.Settings.Def_Thermometers_Name_2)

        Dim DeltaTemp_3 As Double = MiveViaMainForm.GetTemperatureFromThrmometer(Thermometers.st_Temp_Delta)

        If (My.Settings.Def_Thermometers_Delta_Temp > 0 And Temp_1 > Temp_2 And DeltaTemp_3 > My.Settings.Def_Thermometers_Delta_Temp) Or _
           (My.Settings.Def_Thermometers_Delta_Temp < 0 And Temp_1 < Temp_2 And DeltaTemp_3 < My.Settings.Def_Thermometers_Delta_Temp) Then
            Dome_TopLevel_Command.Relay_Set_State(Relay_Number, CheckState.Checked, "")
        Else
            Dome_TopLevel_Command.Relay_Set_State(Relay_Number, CheckState.Unchecked, "")
        End If
    End Sub


    ''' <summary>
    ''' Applies the delta rule to both configured relays.
    ''' </summary>
    Public Sub DomeHeat_SetRelays_On_Delta()
        DomeHeat_SetRelay_On_Delta(My.Settings.Def_Thermometers_RelayName_1)
        DomeHeat_SetRelay_On_Delta(My.Settings.Def_Thermometers_RelayName_2)
    End Sub


    ''' <summary>
    ''' Threshold switch for one relay. "BIGER" turns it on at or above Treshold and "LOWER" at or
    ''' below it, matched without regard to case, so a reading equal to the threshold turns it on in
    ''' either mode. Any other mode string leaves the relay as it is.
    ''' </summary>
    Public Sub DomeHeat_Set_Relay(ByVal Thermometer As Thermometers, ByVal RelayName As String, ByVal Treshold As Double, ByVal TurnOnIfLowerBigger As String)
        If RelayName.ToUpper = "NONE" Then Exit Sub

        Dim Relay_Number As Dome_TopLevel_Command.Relays = Dome_TopLevel_Command.Relay_Name_To_Relay(RelayName)

        Dim Temp As Double = MiveViaMainForm.GetTemperatureFromThrmometer(Thermometer)

        Select Case TurnOnIfLowerBigger.ToUpper
            Case "BIGER"
                If Temp >= Treshold Then
                    Dome_TopLevel_Command.Relay_Set_State(Relay_Number, CheckState.Checked, "")
                Else
                    Dome_TopLevel_Command.Relay_Set_State(Relay_Number, CheckState.Unchecked, "")
                End If
            Case "LOWER"
                If Temp <= Treshold Then
                    Dome_TopLevel_Command.Relay_Set_State(Relay_Number, CheckState.Checked, "")
                Else

                    Dome_TopLevel_Command.Relay_Set_State(Relay_Number, CheckState.Unchecked, "")
                End If
            Case Else
        End Select
    End Sub


    ''' <summary>
    ''' The same threshold rule applied to two relays from one thermometer.
    ''' </summary>
    Public Sub DomeHeat_SetRelays(ByVal Thermometer As Thermometers, ByVal RelayName1 As String, ByVal RelayName2 As String, ByVal Treshold As Double, ByVal TurnOnIfLowerBigger As String)
        DomeHeat_Set_Relay(Thermometer, RelayName1, Treshold, TurnOnIfLowerBigger)
        DomeHeat_Set_Relay(Thermometer, RelayName2, Treshold, TurnOnIfLowerBigger)

    End Sub


#End Region


#Region "Dome Relay Var Func Section"

    ''' <summary>
    ''' CalibrateDome step: 0 waits for home, 1 measures a turn, 2 confirms, 4 cleans up.
    ''' DomeActionToTxt labels steps 0 to 2.
    ''' </summary>
    Public waitForHomeSensor As Integer = 0
#End Region


    '' This function is just for DEMO Prepose only, 
    '' now we have usage SCOPE approach with counting scope position

    Private Function Get_DomeAzimuthFromScopePozition(ByVal X, ByVal Y, ByVal Z, ByVal R, ByVal GEM, ByVal SiteLatitude, ByVal Az, ByVal Alt, ByVal Ha)

        ' Shifts the scope position by the GEM offset along the hour angle and latitude. It then
        ' solves a quadratic for the distance s at which the optical axis meets a dome sphere of
        ' radius R. Angles are in radians, as Math.Sin and Math.Cos expect.
        Dim Xstar
        Xstar = X + GEM * Math.Sin(Ha)
        Dim Ystar
        Ystar = Y - GEM * Math.Sin(SiteLatitude) * Math.Cos(Ha)
        Dim Zstar
        Zstar = Z + GEM * Math.Cos(SiteLatitude) * Math.Cos(Ha)
        Dim d As Double
        d = Math.Sqrt(Xstar ^ 2 + Ystar ^ 2 + Zstar ^ 2)

        Dim n1
        n1 = Xstar * Math.Cos(Alt) * Math.Sin(Az) - Ystar * Math.Cos(Alt) * Math.Cos(Az) + Zstar * Math.Sin(Alt)

        Dim L
        L = d ^ 2 - R ^ 2

        Dim s
        s = Math.Sqrt(n1 ^ 2 - L) - n1

        Dim n2
        n2 = s * Math.Cos(Alt) * Math.Sin(Az) + Xstar

        Dim n3
        n3 = s + Math.Cos(Alt) * Math.Cos(Az) - Ystar
        Dim n4
        n4 = s * Math.Sin(Alt) + Zstar
        Dim DomeAzimuth
        ' Math.Atan returns a value from −π/2 to π/2 radians, not degrees.
        DomeAzimuth = Math.Atan(n2 / n3)

        Return DomeAzimuth

    End Function







#Region "Check running program"
    ''' <summary>
    ''' Calls GetObject with a path built from the name. The result is True only if that call raised
    ''' no error; otherwise it is the Boolean default, False. Err.Clear keeps the stale error number
    ''' from reaching callers.
    ''' </summary>
    Function AppIsRunning(ByVal AppName As String) As Boolean
        On Error Resume Next
        GetObject("\" & AppName & "\")

        If Err.Number = 0 Then
            AppIsRunning = True
        End If

        Err.Clear()
    End Function
#End Region


#Region "Redefine My Settings to Mine "


#End Region


#Region "Dome Points Calculating Section"

    Public MapPointsIndicator As String = "St."

    Public Points As New Class_DomeMapPoints

#End Region

    ''' <summary>
    ''' Copies relay and input names from the card onto the main form's labels and relay buttons;
    ''' without a card the labels keep their current text.
    ''' </summary>
    Public Sub SetLabelsName()
        If Dome_TopLevel_Command.MiveViaUSB_cardExists_Top(card) Then
            MiveViaMainForm.Label_Relay1.Text = card.OutputName(TOutRole.RotateCW)
            MiveViaMainForm.Label_Relay2.Text = card.OutputName(TOutRole.RotateCCW)
            MiveViaMainForm.Label_Relay3.Text = card.OutputName(TOutRole.Shutter_1_Open)
            MiveViaMainForm.Label_Relay4.Text = card.OutputName(TOutRole.Shutter_1_Close)
            MiveViaMainForm.Label_Relay5.Text = card.OutputName(TOutRole.TelescopeOnOff)
            MiveViaMainForm.Label_Relay6.Text = card.OutputName(TOutRole.CCDOnOff)
            MiveViaMainForm.Label_Relay7.Text = card.OutputName(TOutRole.LightOnOff)
            MiveViaMainForm.Label_Relay8.Text = card.OutputName(TOutRole.FanOnOff)
            MiveViaMainForm.Label_Relay9.Text = card.OutputName(TOutRole.Rel1)
            MiveViaMainForm.Label_Relay10.Text = card.OutputName(TOutRole.Rel2)
            MiveViaMainForm.Label_Relay11.Text = card.OutputName(TOutRole.Rel3)
            MiveViaMainForm.Label_Relay12.Text = card.OutputName(TOutRole.Rel4)
            MiveViaMainForm.Label_Relay13.Text = card.OutputName(TOutRole.Shutter_2_Open)
            MiveViaMainForm.Label_Relay14.Text = card.OutputName(TOutRole.Shutter_2_Close)

            MiveViaMainForm.Sensor1_Label.Text = card.InputName(TInpRole.AzCounter)
            MiveViaMainForm.Sensor3_Label.Text = card.InputName(TInpRole.AtHome)
            MiveViaMainForm.Sensor4_Label.Text = card.InputName(TInpRole.Shutter_1_Open)
            MiveViaMainForm.Sensor5_Label.Text = card.InputName(TInpRole.Shutter_1_Close)
            MiveViaMainForm.Sensor6_Label.Text = card.InputName(TInpRole.Shutter_2_Open)
            MiveViaMainForm.Sensor7_Label.Text = card.InputName(TInpRole.Shutter_2_Close)

            MiveViaMainForm.Button_REL1.Text = card.OutputName(TOutRole.Rel1)
            MiveViaMainForm.Button_REL2.Text = card.OutputName(TOutRole.Rel2)
            MiveViaMainForm.Button_REL3.Text = card.OutputName(TOutRole.Rel3)
            MiveViaMainForm.Button_REL4.Text = card.OutputName(TOutRole.Rel4)
        End If
    End Sub

    ''' <summary>
    ''' Direction for RWConfigLine: save to the profile or load from it.
    ''' </summary>
    Public Enum TReadWriteSelector
        selSave = 1
        selLoad = 2
    End Enum

End Module
