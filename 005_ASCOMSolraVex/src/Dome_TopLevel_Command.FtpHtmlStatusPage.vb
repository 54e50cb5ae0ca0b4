' Builds an HTML status page from a template by replacing its "@@" placeholders with current
' readings. The values come from the main form's labels, the relay outputs, the shared telescope
' object, a MaxIm DL camera reached through COM, and sensor values looked up by Class_Thermometers
' id. Nothing is filled until the main form exists. The camera object is created on first use and
' then kept for later calls. After the enabled groups are filled, degree signs are escaped and the
' image file names get a time-based query suffix, so the returned text is ready to publish.
Imports ASCOM.DeviceInterface
Imports ASCOM.Utilities

Imports ASCOM
Imports ASCOM.MiveVia
Imports ASCOM.SolraVex.Dome
Imports ASCOM.HelperDriver
Imports ASCOM.Internal
Imports ASCOM.MiveVia.Dome
Imports Microsoft.VisualBasic.Devices
Imports System.Runtime.InteropServices

Partial Module Dome_TopLevel_Command

    ''' <summary>
    ''' Fills the "@@" placeholders of a status page template with live values and returns the page.
    ''' It returns Nothing when MiveViaMainForm is Nothing, because no Return is reached. Each
    ''' group of placeholders is filled only when its export setting is on. Otherwise those
    ''' placeholders stay in the page as literal text.
    ''' </summary>
    Private Function FTP_Server_Convert_Html(HTML_Page_Text) As Object

        ' Many of the values below are read from controls on MiveViaMainForm, so the whole fill is
        ' skipped while it is Nothing, and the caller then gets Nothing instead of the template.
        If Not (MiveViaMainForm Is Nothing) Then

            ' https://www.w3schools.com/charsets/ref_utf_symbols.asp
            If My.Settings.Def_Ftp_Server_HTML_Export_Dome_State = True Then
                ' The local clock is read at the moment of the call. The Date value has a zero
                ' time part, so VB's implicit conversion to text shows only the date, in the
                ' current culture's format.
                HTML_Page_Text = HTML_Page_Text.Replace("@@Date", Now.Date)
                HTML_Page_Text = HTML_Page_Text.Replace("@@Time", Now.ToLongTimeString)
                ' Azimuth, shutter and mode are copied as the text currently shown on the form, so
                ' the page matches the screen rather than a fresh device read.
                HTML_Page_Text = HTML_Page_Text.Replace("@@Dome_Az", MiveViaMainForm.LabelCurrentDomePosition.Text)
                HTML_Page_Text = HTML_Page_Text.Replace("@@Dome_Shutter", MiveViaMainForm.Label_Shutter_1_State_Txt.Text)
                HTML_Page_Text = HTML_Page_Text.Replace("@@Dome_State", MiveViaMainForm.Label_Mode.Text)
                ' Each relay placeholder becomes "ON" when Relay_Get_State returns True for that
                ' output role and "OFF" otherwise. Rel_1 to Rel_4 map to the reset role and the
                ' three heater roles named in the calls.
                HTML_Page_Text = HTML_Page_Text.Replace("@@Dome_Relay_Scope", IIf(Relay_Get_State(CardIo.TOutRole.TelescopeOnOff), "ON", "OFF"))
                HTML_Page_Text = HTML_Page_Text.Replace("@@Dome_Relay_Ccd", IIf(Relay_Get_State(CardIo.TOutRole.CCDOnOff), "ON", "OFF"))
                HTML_Page_Text = HTML_Page_Text.Replace("@@Dome_Relay_Light", IIf(Relay_Get_State(CardIo.TOutRole.LightOnOff), "ON", "OFF"))
                HTML_Page_Text = HTML_Page_Text.Replace("@@Dome_Relay_Fan", IIf(Relay_Get_State(CardIo.TOutRole.FanOnOff), "ON", "OFF"))
                HTML_Page_Text = HTML_Page_Text.Replace("@@Dome_Relay_Rel_1", IIf(Relay_Get_State(CardIo.TOutRole.Power_Reset_Main), "ON", "OFF"))
                HTML_Page_Text = HTML_Page_Text.Replace("@@Dome_Relay_Rel_2", IIf(Relay_Get_State(CardIo.TOutRole.Heater_Main_InBox), "ON", "OFF"))
                HTML_Page_Text = HTML_Page_Text.Replace("@@Dome_Relay_Rel_3", IIf(Relay_Get_State(CardIo.TOutRole.Heater_Main_Motor), "ON", "OFF"))
                HTML_Page_Text = HTML_Page_Text.Replace("@@Dome_Relay_Rel_4", IIf(Relay_Get_State(CardIo.TOutRole.Heater_PWM_1_Main), "ON", "OFF"))
            End If

            ' The scope group has two branches so that every scope placeholder is replaced once
            ' this setting is on, even when no telescope object exists.
            If My.Settings.Def_Ftp_Server_HTML_Export_Telescope_State = True Then

                If Not (Global_Telescope Is Nothing) Then

                    HTML_Page_Text = HTML_Page_Text.Replace("@@Scope_Object_Name", Global_Telescope.ObjectInfo)
                    HTML_Page_Text = HTML_Page_Text.Replace("@@Scope_Ra", Global_Telescope.Ra_Txt)
                    HTML_Page_Text = HTML_Page_Text.Replace("@@Scope_Dec", Global_Telescope.Dec_Txt)
                    HTML_Page_Text = HTML_Page_Text.Replace("@@Scope_Alt", Global_Telescope.Alt_Txt)
                    HTML_Page_Text = HTML_Page_Text.Replace("@@Scope_Az", Global_Telescope.Az_Txt)
                    ' @@Scope_State is the one field in this group that is not read from
                    ' Global_Telescope. It comes from the form label in both branches.
                    HTML_Page_Text = HTML_Page_Text.Replace("@@Scope_State", MiveViaMainForm.Telescope_Status.Text)

                Else

                    ' Without a telescope object, the position and object fields show "-" instead
                    ' of staying as raw placeholders.
                    HTML_Page_Text = HTML_Page_Text.Replace("@@Scope_Object_Name", "-")
                    HTML_Page_Text = HTML_Page_Text.Replace("@@Scope_Ra", "-")
                    HTML_Page_Text = HTML_Page_Text.Replace("@@Scope_Dec", "-")
                    HTML_Page_Text = HTML_Page_Text.Replace("@@Scope_Alt", "-")
                    HTML_Page_Text = HTML_Page_Text.Replace("@@Scope_Az", "-")
                    HTML_Page_Text = HTML_Page_Text.Replace("@@Scope_State", MiveViaMainForm.Telescope_Status.Text)

                End If

            End If

            ' MaxIm DL is only contacted when this setting is on. With the setting off, the three
            ' camera placeholders remain in the page unchanged.
            If My.Settings.Def_Ftp_Server_HTML_Export_MaximDL_Camera_State = True Then

                ' The camera is created through its COM ProgID only on the first call that needs
                ' it and is stored in CCDCamera. LinkEnabled is therefore set once, and later
                ' calls reuse the same object.
                If CCDCamera Is Nothing Then
                    CCDCamera = CreateObject("MaxIm.CCDCamera")
                    CCDCamera.LinkEnabled = True
                End If

                ' The current filter number is used as an index into the FilterNames array, so the
                ' page shows the name at that position rather than the number.
                Dim CCD_Current_Filter_Number = CCDCamera.Filter   'You can read Filter only, Not write it
                Dim CCD_Filter_Names = CCDCamera.FilterNames
                Dim CCD_Current_Filter_Name = CCD_Filter_Names(CCD_Current_Filter_Number)

                ' A reading of 23.456 gives "23.46", padded to "23.46 ", then "23.46 °C". The "°"
                ' is turned into "&deg;" later, together with every other "°" on the page.
                Dim CCD_Temperature = Format(My_CDbl(CCDCamera.Temperature, temp_DecimalSeparator, temp_GroupSeparator), "##.##").PadRight(6, " ") + "°C"
                'Read Only - coolerpower(double).	Specifies the temperature of the cooler in degrees Celsius (or Kelvin for MaxIm DL 6 and newer).
                'If the camera is not capable of measuring this, the value 999.0 is returned.

                Dim CCD_CameraStatus = CCDCamera.CameraStatus

                ' A code with no Case below, such as 14 or 16, keeps this default text, because
                ' the Select only assigns text for the codes it lists.
                Dim CCD_Camera_Status_Txt As String = "unknown camera starus"
                ' The code is compared as a plain number. For example, a status of 3 yields the
                ' light-exposure text, and 24 to 26 yield the colour-exposure texts.
                Select Case CCD_CameraStatus
                    Case 0
                        CCD_Camera_Status_Txt = "Camera is not connected"
                    Case 1
                        CCD_Camera_Status_Txt = "Camera is reporting an error"
                    Case 2
                        CCD_Camera_Status_Txt = "Camera is connected but inactive"
                    Case 3
                        CCD_Camera_Status_Txt = "Camera is exposing a light image"
                    Case 4
                        CCD_Camera_Status_Txt = "Camera is reading an image from the sensor array"
                    Case 5
                        CCD_Camera_Status_Txt = "Camera is downloading an image to the computer"
                    Case 6
                        CCD_Camera_Status_Txt = "Camera is flushing the sensor array"
                    Case 7
                        CCD_Camera_Status_Txt = "Camera is waiting for a trigger signal"
                    Case 8
                        CCD_Camera_Status_Txt = "Camera Control Window is waiting for MaxIm DL to be ready to accept an image"
                    Case 9
                        CCD_Camera_Status_Txt = "Camera Control is waiting for it to be time to acquire next image"
                    Case 10
                        CCD_Camera_Status_Txt = "Camera is exposing a dark needed by Simple Auto Dark"
                    Case 11
                        CCD_Camera_Status_Txt = "Camera is exposing a Bias frame"
                    Case 12
                        CCD_Camera_Status_Txt = "Camera is exposing a Dark frame"
                    Case 13
                        CCD_Camera_Status_Txt = "Camera is exposing a Flat frame"
                    Case 15
                        CCD_Camera_Status_Txt = "Camera Control window is waiting for filter wheel or focuser"
                    Case 20
                        CCD_Camera_Status_Txt = "Camera Control Window is waiting for operator to cover or uncover the telescope"
                    Case 24
                        CCD_Camera_Status_Txt = "Camera is exposing a red image"
                    Case 25
                        CCD_Camera_Status_Txt = "Camera is exposing a green image"
                    Case 26
                        CCD_Camera_Status_Txt = "Camera is exposing a blue image)"
                    Case 27
                        CCD_Camera_Status_Txt = "Camera is exposing a video clip"
                End Select

                ' Only text is written to the page for the camera. The raw status code and the
                ' filter index are not placed on the page.
                HTML_Page_Text = HTML_Page_Text.Replace("@@CCD_State", CCD_Camera_Status_Txt)
                HTML_Page_Text = HTML_Page_Text.Replace("@@CCD_Filter", CCD_Current_Filter_Name)
                HTML_Page_Text = HTML_Page_Text.Replace("@@CCD_Temperature", CCD_Temperature)

            End If

            ' Shutter and card readings are looked up by Class_Thermometers.Thermometer_Id and
            ' inserted without any formatting here, so their units and decimals are whatever the
            ' looked-up value already carries.
            If My.Settings.Def_Ftp_Server_HTML_Export_InternalSensors = True Then

                HTML_Page_Text = HTML_Page_Text.Replace("@@Sh_Link", th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Link_Value))
                HTML_Page_Text = HTML_Page_Text.Replace("@@Sh_V", th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Internal_Voltage))
                HTML_Page_Text = HTML_Page_Text.Replace("@@Sh_Battery", th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Battery_Voltage))
                HTML_Page_Text = HTML_Page_Text.Replace("@@Card_V", th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Internal_Voltage))
                HTML_Page_Text = HTML_Page_Text.Replace("@@Card_Battery", th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Battery_Voltage))
                HTML_Page_Text = HTML_Page_Text.Replace("@@Card_Temp_Out", th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Temperature_Out))
                HTML_Page_Text = HTML_Page_Text.Replace("@@Card_Temp_Hum", th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Humidity_Sensor_Temperature))
                HTML_Page_Text = HTML_Page_Text.Replace("@@Card_Huminidity", th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Humidity_Sensor_Humidity))
                HTML_Page_Text = HTML_Page_Text.Replace("@@Card_Preassure", th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Preasure_Sensor_Preasure))
                HTML_Page_Text = HTML_Page_Text.Replace("@@Card_Dev_Point", th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Program_DewPoint))

            End If

            ' Weather readings use the same lookup by id, so they are only as current as the
            ' values held behind Thermometer_Value when this runs.
            If My.Settings.Def_Ftp_Server_HTML_Export_WeatherData = True Then

                HTML_Page_Text = HTML_Page_Text.Replace("@@Weather_Dev_Point", th.Thermometer_Value(Class_Thermometers.Thermometer_Id.WeatherStation_DevPoint))
                HTML_Page_Text = HTML_Page_Text.Replace("@@Weather_Wind_Dir", th.Thermometer_Value(Class_Thermometers.Thermometer_Id.WeatherStation_Wind_Direction))
                HTML_Page_Text = HTML_Page_Text.Replace("@@Weather_Wind_Speed", th.Thermometer_Value(Class_Thermometers.Thermometer_Id.WeatherStation_Wind_Speed))
                HTML_Page_Text = HTML_Page_Text.Replace("@@Weather_Temp_In", th.Thermometer_Value(Class_Thermometers.Thermometer_Id.WeatherStation_Temperature_In))
                HTML_Page_Text = HTML_Page_Text.Replace("@@Weather_Temp_Out", th.Thermometer_Value(Class_Thermometers.Thermometer_Id.WeatherStation_Temperature_Out))
                HTML_Page_Text = HTML_Page_Text.Replace("@@Weather_Hum_In", th.Thermometer_Value(Class_Thermometers.Thermometer_Id.WeatherStation_Humidity_InDoor))
                HTML_Page_Text = HTML_Page_Text.Replace("@@Weather_Hum_Out", th.Thermometer_Value(Class_Thermometers.Thermometer_Id.WeatherStation_Humidity_OutDoor))
                ' @@Weather_Dev_Point and @@Weather_Dew_Point both receive the same dew point id,
                ' so a template can use either spelling and get the same value.
                HTML_Page_Text = HTML_Page_Text.Replace("@@Weather_Dew_Point", th.Thermometer_Value(Class_Thermometers.Thermometer_Id.WeatherStation_DevPoint))
                HTML_Page_Text = HTML_Page_Text.Replace("@@Weather_Pressure", th.Thermometer_Value(Class_Thermometers.Thermometer_Id.WeatherStation_Preasure))
                HTML_Page_Text = HTML_Page_Text.Replace("@@Weather_Rain", th.Thermometer_Value(Class_Thermometers.Thermometer_Id.WeatherStation_Rain))
                ' @@Weather_SQM is filled inside the weather group, so it follows the weather
                ' export setting rather than a setting of its own.
                HTML_Page_Text = HTML_Page_Text.Replace("@@Weather_SQM", th.Thermometer_Value(Class_Thermometers.Thermometer_Id.SQM_Meter))

            End If

            If My.Settings.Def_Ftp_Server_HTML_Export_CloudSensorData = True Then

                ' Cloud sensor fields repeat the form's status labels word for word, so the
                ' wording shown on the form is exactly what appears on the page.
                HTML_Page_Text = HTML_Page_Text.Replace("@@CloudSensor_Safe", MiveViaMainForm.Label_SwitchStatus.Text)
                HTML_Page_Text = HTML_Page_Text.Replace("@@CloudSensor_Clouds", MiveViaMainForm.Label_CloudSensorStatus.Text)
                HTML_Page_Text = HTML_Page_Text.Replace("@@CloudSensor_Day_Night", MiveViaMainForm.Label_DayNightSensorStatus.Text)
                HTML_Page_Text = HTML_Page_Text.Replace("@@CloudSensor_Rain", MiveViaMainForm.Label_RainSensorStatus.Text)
                HTML_Page_Text = HTML_Page_Text.Replace("@@CloudSensor_Wind", MiveViaMainForm.Label_WindSensorStatus.Text)

            End If

            ' https://www.w3schools.com/charsets/ref_utf_symbols.asp
            HTML_Page_Text = HTML_Page_Text.Replace("°", "&deg;")
            ' Appending the current date and time as a query string makes each image URL differ
            ' from the one in the previous page, so browsers fetch the new image instead of
            ' reusing a cached copy. Every occurrence of each file name in the page gets the
            ' suffix.
            HTML_Page_Text = HTML_Page_Text.Replace("Dome_Status_Img.jpg", "Dome_Status_Img.jpg?" & Now)
            HTML_Page_Text = HTML_Page_Text.Replace("Dome_Radar_Img.jpg", "Dome_Radar_Img.jpg?" & Now)
            HTML_Page_Text = HTML_Page_Text.Replace("Sky_Condition_Img.jpg", "Sky_Condition_Img.jpg?" & Now)

            ' The template is returned even when every export setting is off. In that case, only
            ' the degree escaping and the image suffixes change it.
            Return HTML_Page_Text

        End If

    End Function

End Module
