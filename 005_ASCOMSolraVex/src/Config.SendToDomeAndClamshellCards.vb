' Uploads the card settings for the dome and clamshell variants over a separate ArduinoLibrary
' connection. The dome variant writes to the master and slave boards. The clamshell variant writes
' only to the master. Each method releases the main form's card connection and connects using the
' address, port and mode from My.Settings. It then sends configuration commands built by
' Arduino.Command_ToString, one execute call each, and clears and rebuilds the automatic
' shutter-close rules. Checkboxes on this form decide which rules are sent, while periods and
' counts come from My.Settings. Both exits from each method, the failed connect and the normal
' end, reconnect the main form when it exists.
Imports ArduinoLibrary

Partial Public Class Config
    Inherits System.Windows.Forms.Form

#Region "MiveViaArduino_Dome Variables and Methods/Function"

    ''' <summary>
    ''' Uploads the dome variant. It sends the home, encoder, timing, power and watchdog settings to
    ''' the master, and the cloud sensor index to both boards. It then clears the emergency rules on
    ''' both boards and adds each enabled close-shutter rule to the board that handles it. The clear
    ''' comes before every addEmergency, so each rule is added after the boards were emptied.
    ''' </summary>
    Private Sub Send_Settings_To_Card_MiveViaArduino_Dome_13()
        ' A new Arduino object is created for each upload, so its device list and connection
        ' belong to this call alone.
        Dim objArduino As New ArduinoLibrary.Arduino
        Dim tmp = ""

        ' The main form's card connection is released first so this upload can open its own
        ' connection. It is reopened at the end of the method, or on a failed connect.
        If (MiveViaMainForm IsNot Nothing) Then Dome_Card_Disconnect_Top(False)

        ' The password, IP address and COM port come from the saved settings. The response, name
        ' and MAC are fixed strings, identical in both upload methods.
        objArduino.arduinodevice.responce = "SD_ROLLOFF"

        objArduino.arduinodevice.password = My.Settings.Def_Arduino_Password()
        objArduino.arduinodevice.name = "mivevia"
        objArduino.arduinodevice.ip = My.Settings.Def_Arduino_IP_Address
        objArduino.arduinodevice.mac = "DE-AD-BE-EF-FE-EE"
        objArduino.arduinodevice.com_port_name = My.Settings.Def_Arduino_COM_Port_Number
        ' The saved mode setting is converted by the card class's Communication_Mode_Get, so both
        ' variants map it the same way.
        objArduino.arduinodevice.communication_mode = MiveViaCard_Arduino_Dome_v10_f13.Communication_Mode_Get(My.Settings.Def_Arduino_Communication_Mode)
        ' The device is registered in arduinoDevices before Connect. The same arduinodevice
        ' instance is then passed to Connect, every execute and DisConnect.
        objArduino.arduinoDevices.Add(objArduino.arduinodevice)
        If Not objArduino.Connected Then
            objArduino.Connect(objArduino.arduinodevice, objArduino.last_command_Error_Status)
        End If

        ' Any status other than no_Error ends the method before any setting is sent. The main form
        ' is reconnected first so the early exit does not leave it without a connection.
        If objArduino.last_command_Error_Status <> Arduino.command_error_status.no_Error Then
            My_Msg_Box("Can not connect to the card: " & vbNewLine & objArduino.last_command_Error_Status.ToString, MsgBoxStyle.Information, "")
            If (MiveViaMainForm IsNot Nothing) Then Dome_Card_Connect_Top(False, Get_Card_Type_From_Settings_Top)
            Exit Sub
        End If


        Dim tmp0_2 As Integer = 1
        ' The saved Boolean becomes 1 for a negative home sensor and 0 otherwise. The initial
        ' value of 1 is overwritten on both branches.
        If (My.Settings.Def_Home_Sensor_Negative = False) Then tmp0_2 = 0 Else tmp0_2 = 1
        objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, Arduino.Command_ToString(Arduino.Commands.setHomeSignalLow, tmp0_2))

        objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, Arduino.Command_ToString(Arduino.Commands.setEncoderADebounce, My.Settings.Def_DebounceTime_Counter))

        ' Twice the saved maximum less 200, computed as Long because of the L suffixes; a maximum
        ' of 1000 gives 1800. The clamshell method sends the same expression inline.
        Dim DomeCounterMax1 As Long = My.Settings.Def_DomeAzCounter_Max * 2L - 200L
        objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, Arduino.Command_ToString(Arduino.Commands.setCalibratedRotation, My.Settings.Def_DomeAzCounterFor360))
        ' CInt rounds the saved home position to the nearest whole number, and halves go to the
        ' even neighbour, so 12.5 is sent as 12.
        objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, Arduino.Command_ToString(Arduino.Commands.setHomeAngle, CInt(My.Settings.Def_DomeHomePosition)))
        objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, Arduino.Command_ToString(Arduino.Commands.setEncoderARange, DomeCounterMax1))
        ' The saved time check is multiplied by 1000 before sending, so 30 goes out as 30000.
        objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, Arduino.Command_ToString(Arduino.Commands.setEncoderATimeout, My.Settings.Def_Rotate_TimeCheck * 1000))
        objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, Arduino.Command_ToString(Arduino.Commands.setDomeDelay, My.Settings.Def_DomeStopPause))
        ' Power management
        tmp = My.Settings.Def_Shutter_Open_Only_If_Telescope_is_Parked_Card.ToString.ToLower
        objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, Arduino.Command_ToString(Arduino.Commands.setOpenOnlyOnTelescopeAtHome, tmp))
        ' The flag is negated before formatting. A cable-powered shutter sends "false" and any
        ' other shutter sends "true", lower-cased from CStr of the Boolean.
        tmp = CStr(Not My.Settings.Def_Shutter_Powered_By_Cable).ToLower
        objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, Arduino.Command_ToString(Arduino.Commands.setOpenOnlyOnHome, tmp))
        ' The cloud sensor index is sent to both the master and the slave board. The clamshell
        ' version sends it only to the master.
        objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, Arduino.Command_ToString(Arduino.Commands.setCloudSensorIndex, My.Settings.Def_Cloud_Sensor_Index))
        objArduino.execute(objArduino.arduinodevice, Arduino.Boards.slave, Arduino.Command_ToString(Arduino.Commands.setCloudSensorIndex, My.Settings.Def_Cloud_Sensor_Index))
        ' Watch Dog Monitoring
        tmp = ""
        Dim buff As String
        Dim host As String
        Dim port As String = "80"
        ' The watchdog host is read from this form's text box, not from My.Settings. Only the part
        ' before the first semicolon is used, trimmed. An empty box splits into one empty element,
        ' so arr(0) exists and the host is blank.
        buff = Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Site_ToCheck.Text
        Dim arr As String() = buff.Split(";"c)
        host = arr(0).Trim
        ' There are three cases. Enabled with a host sends the flag, the host, port "80" and 8.
        ' Enabled without a host sends only "true", and disabled sends only "false".
        If (My.Settings.Def_Watchdog_Enable = True) Then
            If (host <> "") Then
                tmp = Arduino.Command_ToString(Arduino.Commands.setEthWatchdog, My.Settings.Def_Watchdog_Enable.ToString.ToLower, host, port, 8) ' touch hostname port and interval function
                objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, tmp)
            Else
                tmp = Arduino.Command_ToString(Arduino.Commands.setEthWatchdog, My.Settings.Def_Watchdog_Enable.ToString.ToLower) ' touch hostname port and interval function
                objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, tmp)
            End If
        Else
            tmp = Arduino.Command_ToString(Arduino.Commands.setEthWatchdog, My.Settings.Def_Watchdog_Enable.ToString.ToLower) ' touch hostname port and interval function
            objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, tmp)
        End If
        ' Every rule below uses addEmergency with the same argument order: type, pin, period,
        ' count, then a sixth value. That value is Sensor_Ci (0) for the digital and cloud rules
        ' and the threshold string for the battery rules.
        Dim Action As Arduino.Commands = Arduino.Commands.addEmergency
        Dim tmp4 As String = ""
        Dim tmp5 As Integer = 0
        Dim sensor_Type As String = "NONE"
        Dim Sensor_Pin_AN As Arduino.pins_Input_Analog = Arduino.pins_Input_Analog.none
        Dim Sensor_Pin_Digital As Arduino.pins_Input_Digital = Arduino.pins_Input_Digital.none
        Dim Sensor_Period As Integer = 0
        Dim Sensor_CMax As Integer = 0
        Dim Sensor_Ci As Integer = 0
        Dim Sensor_Treshold = "0"
        Dim Sensor_Treshold_Shutter = "0"
        ' Delete all
        tmp4 = Arduino.Command_ToString(Arduino.Commands.clearEmergencys)
        ' The clear goes to both boards because this method adds rules to both. The clamshell
        ' method clears only the master.
        objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, tmp4)
        objArduino.execute(objArduino.arduinodevice, Arduino.Boards.slave, tmp4)
        ' Send Shutter Max Open Time
        tmp4 = Arduino.Command_ToString(Arduino.Commands.setEmergencyShutterTimeout, My.Settings.Def_Shutter_1_MaxOpeningTime)
        ' The saved maximum opening time is passed through unchanged, unlike the rule periods
        ' below, which are multiplied by 1000.
        objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, tmp4)
        ' Add conditions to close the shutter automatically
        ' Cards
        If (Def_CloseShutter_Automatically_Card_Cloud_Sensor_Enable.Checked) Then
            ' This rule is sent only when its checkbox on this form is checked. Its period and
            ' count are read from My.Settings, even if the form holds unsaved values.
            tmp5 = 1
            sensor_Type = "DIGITAL"
            Sensor_Pin_Digital = Arduino.pins_Input_Digital.Cloud
            ' The saved period is multiplied by 1000, so a period of 5 is sent as 5000. The rain,
            ' cloudy, power and battery periods are scaled the same way.
            Sensor_Period = My.Settings.Def_CloseShutter_Automatically_Card_Cloud_Sensor_Period * 1000
            Sensor_CMax = My.Settings.Def_CloseShutter_Automatically_Card_Cloud_Sensor_CMax
            Sensor_Ci = 0
            tmp4 = Arduino.Command_ToString(Action, sensor_Type, Sensor_Pin_Digital, Sensor_Period, Sensor_CMax, Sensor_Ci)
            ' In the dome version the cloud and rain digital rules go to the slave board. The
            ' power and battery rules go to the master.
            objArduino.execute(objArduino.arduinodevice, Arduino.Boards.slave, tmp4)
        End If
        If (Def_CloseShutter_Automatically_Card_Rain_Sensor_Enable.Checked) Then
            tmp5 = 1
            sensor_Type = "DIGITAL"
            ' The rain rule reuses the variables set by the cloud rule and overwrites each of
            ' them, so either rule can be enabled on its own.
            Sensor_Pin_Digital = Arduino.pins_Input_Digital.Rain
            Sensor_Period = My.Settings.Def_CloseShutter_Automatically_Card_Rain_Sensor_Period * 1000
            Sensor_CMax = My.Settings.Def_CloseShutter_Automatically_Card_Rain_Sensor_CMax
            Sensor_Ci = 0
            tmp4 = Arduino.Command_ToString(Action, sensor_Type, Sensor_Pin_Digital, Sensor_Period, Sensor_CMax, Sensor_Ci)
            objArduino.execute(objArduino.arduinodevice, Arduino.Boards.slave, tmp4)
        End If
        ' The CLOUD rule still passes a digital pin argument, here none, so the command keeps the
        ' same argument layout as the digital rules.
        If (Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Enable.Checked) Then
            tmp5 = 1
            sensor_Type = "CLOUD"
            ' The pin is reset to none here because the cloud or rain rule may already have set it
            ' to a real pin.
            Sensor_Pin_Digital = Arduino.pins_Input_Digital.none
            Sensor_Period = My.Settings.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Period * 1000
            Sensor_CMax = My.Settings.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_CMax
            Sensor_Ci = 0
            tmp4 = Arduino.Command_ToString(Action, sensor_Type, Sensor_Pin_Digital, Sensor_Period, Sensor_CMax, Sensor_Ci)
            ' Unlike the cloud and rain digital rules, this CLOUD-type rule goes to the master
            ' board.
            objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, tmp4)
        End If
        If (Def_CloseShutter_Automatically_Card_NoPower_Sensor_Enable.Checked) Then
            tmp5 = 1
            sensor_Type = "DIGITAL"
            ' The power-loss rule uses the Detect230 pin with the same digital layout as the cloud
            ' and rain rules.
            Sensor_Pin_Digital = Arduino.pins_Input_Digital.Detect230
            Sensor_Period = My.Settings.Def_CloseShutter_Automatically_Card_NoPower_Sensor_Period * 1000
            Sensor_CMax = My.Settings.Def_CloseShutter_Automatically_Card_NoPower_Sensor_CMax
            Sensor_Ci = 0
            tmp4 = Arduino.Command_ToString(Action, sensor_Type, Sensor_Pin_Digital, Sensor_Period, Sensor_CMax, Sensor_Ci)
            objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, tmp4)
        End If
        If (Def_CloseShutter_Automatically_Low_Battery_Treshold_Enable.Checked) Then
            tmp5 = 1
            sensor_Type = "ANALOG"
            ' Both battery rules share this analog pin, period and count. Only the sign of the pin
            ' and the threshold differ between them.
            Sensor_Pin_AN = Arduino.pins_Input_Analog.inpA_Voltage_0_64
            Sensor_Period = My.Settings.Def_CloseShutter_Automatically_Low_Battery_Treshold_Period * 1000
            Sensor_CMax = My.Settings.Def_CloseShutter_Automatically_Low_Battery_Treshold_CMax
            Dim Vdiv = 237.7952756
            ' The threshold is the negated voltage divided by Vdiv, written with four decimals.
            ' With InvariantCulture the decimal separator is always '.', so 11 V becomes "-0.0463"
            ' on any locale.
            Sensor_Treshold = ((-1 * My_CDbl(Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc.Text, "TempDecimal", "TempGroup")) / Vdiv).ToString("0.0000", System.Globalization.CultureInfo.InvariantCulture)
            Sensor_Treshold_Shutter = ((-1 * My_CDbl(Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc_Shutter.Text, "TempDecimal", "TempGroup")) / Vdiv).ToString("0.0000", System.Globalization.CultureInfo.InvariantCulture)
            ' Dome Battery
            If (My_CDbl(Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc.Text, "TempDecimal", "TempGroup") <> 0) Then
                tmp4 = Arduino.Command_ToString(Action, sensor_Type, Sensor_Pin_AN, Sensor_Period, Sensor_CMax, Sensor_Treshold)
                objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, tmp4)
            End If
            If (My_CDbl(Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc_Shutter.Text, "TempDecimal", "TempGroup") <> 0) Then
                ' Shutter Battery
                Sensor_Pin_AN = -1 * Sensor_Pin_AN ' Shutter battery have inverse comparison
                tmp4 = Arduino.Command_ToString(Action, sensor_Type, Sensor_Pin_AN, Sensor_Period, Sensor_CMax, Sensor_Treshold_Shutter)
                objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, tmp4)
            End If
        End If
        ' The upload's own connection is closed, then the main form is reconnected with the card
        ' type taken from the settings, not with the type used for this upload.
        objArduino.DisConnect(objArduino.arduinodevice, objArduino.last_command_Error_Status)
        ' This runs after DisConnect, so the upload's connection is closed before the main form
        ' connects again.
        If (MiveViaMainForm IsNot Nothing) Then Dome_Card_Connect_Top(False, Get_Card_Type_From_Settings_Top)
    End Sub

    ''' <summary>
    ''' Uploads the clamshell configuration. It writes to the master only, and it sends no home sensor,
    ''' 360 counter or home position. Unlike the dome version, it has no dome battery rule.
    ''' </summary>
    Private Sub Send_Settings_To_Card_MiveViaArduino_Clamshell_13()
        Dim objArduino As New ArduinoLibrary.Arduino
        Dim tmp = ""
        ' The main form is disconnected and reconnected in the same way as in the dome method,
        ' including on a failed connect.
        If (MiveViaMainForm IsNot Nothing) Then Dome_Card_Disconnect_Top(False)
        objArduino.arduinodevice.responce = "SD_ROLLOFF"
        objArduino.arduinodevice.password = My.Settings.Def_Arduino_Password()
        objArduino.arduinodevice.name = "mivevia"
        objArduino.arduinodevice.ip = My.Settings.Def_Arduino_IP_Address
        objArduino.arduinodevice.mac = "DE-AD-BE-EF-FE-EE"
        objArduino.arduinodevice.com_port_name = My.Settings.Def_Arduino_COM_Port_Number
        ' The communication mode is converted by the same card class as in the dome method, so the
        ' clamshell uses the same mode mapping.
        objArduino.arduinodevice.communication_mode = MiveViaCard_Arduino_Dome_v10_f13.Communication_Mode_Get(My.Settings.Def_Arduino_Communication_Mode)
        objArduino.arduinoDevices.Add(objArduino.arduinodevice)
        If Not objArduino.Connected Then
            objArduino.Connect(objArduino.arduinodevice, objArduino.last_command_Error_Status)
        End If
        ' As in the dome method, a failed connect ends the upload before any command is sent.
        If objArduino.last_command_Error_Status <> Arduino.command_error_status.no_Error Then
            My_Msg_Box("Can not connect to the card: " & vbNewLine & objArduino.last_command_Error_Status.ToString, MsgBoxStyle.Information, "")
            If (MiveViaMainForm IsNot Nothing) Then Dome_Card_Connect_Top(False, Get_Card_Type_From_Settings_Top)
            Exit Sub
        End If

        objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, Arduino.Command_ToString(Arduino.Commands.setEncoderADebounce, My.Settings.Def_DebounceTime_Counter))
        ' The range uses the same formula as the dome method, twice the maximum less 200 as Long,
        ' so 1000 gives 1800 here too.
        objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, Arduino.Command_ToString(Arduino.Commands.setEncoderARange, My.Settings.Def_DomeAzCounter_Max * 2L - 200L))
        objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, Arduino.Command_ToString(Arduino.Commands.setEncoderATimeout, My.Settings.Def_Rotate_TimeCheck * 1000))
        objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, Arduino.Command_ToString(Arduino.Commands.setDomeDelay, My.Settings.Def_DomeStopPause))
        ' Power management
        tmp = My.Settings.Def_Shutter_Open_Only_If_Telescope_is_Parked_Card.ToString.ToLower
        objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, Arduino.Command_ToString(Arduino.Commands.setOpenOnlyOnTelescopeAtHome, tmp))
        tmp = CStr(Not My.Settings.Def_Shutter_Powered_By_Cable).ToLower
        objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, Arduino.Command_ToString(Arduino.Commands.setOpenOnlyOnHome, tmp))
        objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, Arduino.Command_ToString(Arduino.Commands.setCloudSensorIndex, My.Settings.Def_Cloud_Sensor_Index))
        ' Watch Dog Monitoring
        tmp = ""
        Dim buff As String
        Dim host As String
        Dim port As String = "80"
        buff = Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Site_ToCheck.Text
        Dim arr As String() = buff.Split(";"c)
        ' The host comes from the form's text box with the same first-entry, trimmed rule as in
        ' the dome method, and the three watchdog cases are the same.
        host = arr(0).Trim
        If (My.Settings.Def_Watchdog_Enable = True) Then
            If (host <> "") Then
                tmp = Arduino.Command_ToString(Arduino.Commands.setEthWatchdog, My.Settings.Def_Watchdog_Enable.ToString.ToLower, host, port, 8) ' touch hostname port and interval function
                objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, tmp)
            Else
                tmp = Arduino.Command_ToString(Arduino.Commands.setEthWatchdog, My.Settings.Def_Watchdog_Enable.ToString.ToLower) ' touch hostname port and interval function
                objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, tmp)
            End If
        Else
            tmp = Arduino.Command_ToString(Arduino.Commands.setEthWatchdog, My.Settings.Def_Watchdog_Enable.ToString.ToLower) ' touch hostname port and interval function
            objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, tmp)
        End If
        Dim Action As Arduino.Commands = Arduino.Commands.addEmergency
        Dim tmp4 As String = ""
        Dim tmp5 As Integer = 0
        Dim sensor_Type As String = "NONE"
        Dim Sensor_Pin_AN As Arduino.pins_Input_Analog = Arduino.pins_Input_Analog.none
        Dim Sensor_Pin_Digital As Arduino.pins_Input_Digital = Arduino.pins_Input_Digital.none
        Dim Sensor_Period As Integer = 0
        Dim Sensor_CMax As Integer = 0
        ' Sensor_Ci is a String here, not an Integer. The assignments of 0 below become "0", and
        ' the battery rule later stores its threshold string in the same variable.
        Dim Sensor_Ci As String = "0"
        ' Delete all
        tmp4 = Arduino.Command_ToString(Arduino.Commands.clearEmergencys)
        ' Only the master is cleared because every clamshell rule is sent to the master.
        objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, tmp4)
        ' Send Shutter Max Open Time
        tmp4 = Arduino.Command_ToString(Arduino.Commands.setEmergencyShutterTimeout, My.Settings.Def_Shutter_1_MaxOpeningTime)
        objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, tmp4)
        ' Add conditions to close the shutter automatically
        ' Cards
        If (Def_CloseShutter_Automatically_Card_Cloud_Sensor_Enable.Checked) Then
            tmp5 = 1
            sensor_Type = "DIGITAL"
            Sensor_Pin_Digital = Arduino.pins_Input_Digital.Cloud
            Sensor_Period = My.Settings.Def_CloseShutter_Automatically_Card_Cloud_Sensor_Period * 1000
            Sensor_CMax = My.Settings.Def_CloseShutter_Automatically_Card_Cloud_Sensor_CMax
            Sensor_Ci = 0
            tmp4 = Arduino.Command_ToString(Action, sensor_Type, Sensor_Pin_Digital, Sensor_Period, Sensor_CMax, Sensor_Ci)
            ' Every clamshell rule, whether digital, cloud or battery, is sent to the master,
            ' including the cloud and rain rules that the dome method sends to the slave.
            objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, tmp4)
        End If
        If (Def_CloseShutter_Automatically_Card_Rain_Sensor_Enable.Checked) Then
            tmp5 = 1
            sensor_Type = "DIGITAL"
            Sensor_Pin_Digital = Arduino.pins_Input_Digital.Rain
            Sensor_Period = My.Settings.Def_CloseShutter_Automatically_Card_Rain_Sensor_Period * 1000
            Sensor_CMax = My.Settings.Def_CloseShutter_Automatically_Card_Rain_Sensor_CMax
            Sensor_Ci = 0
            tmp4 = Arduino.Command_ToString(Action, sensor_Type, Sensor_Pin_Digital, Sensor_Period, Sensor_CMax, Sensor_Ci)
            objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, tmp4)
        End If
        If (Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Enable.Checked) Then
            tmp5 = 1
            sensor_Type = "CLOUD"
            ' The pin is reset to none because an earlier digital rule may have set it, and the
            ' CLOUD command keeps the digital argument layout.
            Sensor_Pin_Digital = Arduino.pins_Input_Digital.none
            Sensor_Period = My.Settings.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Period * 1000
            Sensor_CMax = My.Settings.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_CMax
            Sensor_Ci = 0
            tmp4 = Arduino.Command_ToString(Action, sensor_Type, Sensor_Pin_Digital, Sensor_Period, Sensor_CMax, Sensor_Ci)
            objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, tmp4)
        End If
        If (Def_CloseShutter_Automatically_Card_NoPower_Sensor_Enable.Checked) Then
            tmp5 = 1
            sensor_Type = "DIGITAL"
            ' The power-loss rule goes to the master, as it does in the dome method.
            Sensor_Pin_Digital = Arduino.pins_Input_Digital.Detect230
            Sensor_Period = My.Settings.Def_CloseShutter_Automatically_Card_NoPower_Sensor_Period * 1000
            Sensor_CMax = My.Settings.Def_CloseShutter_Automatically_Card_NoPower_Sensor_CMax
            Sensor_Ci = 0
            tmp4 = Arduino.Command_ToString(Action, sensor_Type, Sensor_Pin_Digital, Sensor_Period, Sensor_CMax, Sensor_Ci)
            objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, tmp4)
        End If
        If (Def_CloseShutter_Automatically_Low_Battery_Treshold_Enable.Checked) Then
            tmp5 = 1
            sensor_Type = "ANALOG"
            ' The pin stays positive here, while the dome method negates it for its shutter rule.
            Sensor_Pin_AN = Arduino.pins_Input_Analog.inpA_Voltage_0_64
            Sensor_Period = My.Settings.Def_CloseShutter_Automatically_Low_Battery_Treshold_Period * 1000
            Sensor_CMax = My.Settings.Def_CloseShutter_Automatically_Low_Battery_Treshold_CMax
            Dim Vdiv = 237.7952756
            ' The clamshell has only the shutter battery rule. It reads the shutter voltage box,
            ' uses the same -V / Vdiv formula (12 V gives -0.0505), and sends inpA_Voltage_0_64 without negating
            ' it, unlike the dome version.
            Sensor_Ci = ((-1 * My_CDbl(Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc_Shutter.Text, "TempDecimal", "TempGroup")) / Vdiv).ToString("0.0000", System.Globalization.CultureInfo.InvariantCulture)
            ' A shutter voltage of 0 sends no battery rule, even when the checkbox is checked,
            ' because the clamshell has no second battery rule.
            If (My_CDbl(Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc_Shutter.Text, "TempDecimal", "TempGroup") <> 0) Then
                tmp4 = Arduino.Command_ToString(Action, sensor_Type, Sensor_Pin_AN, Sensor_Period, Sensor_CMax, Sensor_Ci)
                objArduino.execute(objArduino.arduinodevice, Arduino.Boards.master, tmp4)
            End If
        End If
        ' The upload's connection is closed before the main form is reconnected, so this method
        ' does not hold its own connection while the main form connects.
        objArduino.DisConnect(objArduino.arduinodevice, objArduino.last_command_Error_Status)
        ' The main form is reconnected with the card type from the settings, as at the end of the
        ' dome method.
        If (MiveViaMainForm IsNot Nothing) Then Dome_Card_Connect_Top(False, Get_Card_Type_From_Settings_Top)
    End Sub

#End Region

End Class
