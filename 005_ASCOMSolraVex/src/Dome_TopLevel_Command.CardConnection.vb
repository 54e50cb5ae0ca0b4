' Connects to and watches the dome controller card held in the shared module field card, and
' publishes observatory status over FTP. Connect builds a CardIo if needed, opens it with retries,
' loads the inertia table and starts the background workers; disconnect closes it, stops those
' workers and clears card so the next connect starts fresh. _CheckCardConnection reads the
' detected board's state, logs transitions through local_is_connected_old and reopens the card at
' most every 30 seconds through Reconnect_Time. Other helpers map settings strings to card and
' dome types, test firmware versions, probe internet reachability and provide blocking pauses.
Imports ASCOM.Utilities

Imports System.ComponentModel
Imports System.IO
Imports System.Threading

Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports System.Reflection


Partial Module Dome_TopLevel_Command

    '===================


    Public CCDMaximApp As Object


    ''' <summary>
    ''' Only used to report progress from IsHTTPConnectionAvailable, and only when it has been
    ''' assigned.
    ''' </summary>
    Public WithEvents BackGround_Ftp As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Uploads the MaxIm DL current document only when its DATE-OBS differs from the last one
    ''' recorded in CCD_Document_Date, so repeated calls with the same image do nothing.
    ''' </summary>
    Private Sub FTP_Server_Upload_Last_MaximDL_Image()
        '      used with: Def_Ftp_Server_MaximDL_Photo_FileName

        ' Grab last image from MaximDl and send it to ftp server
        If CCDMaximApp Is Nothing Then
            ' Created lazily by late-bound COM and then kept in the module field, so later calls
            ' reuse the same application object.
            CCDMaximApp = CreateObject("MaxIm.Application")
        End If

        Dim list As Object, document As Object
        list = CCDMaximApp.Documents
        document = CCDMaximApp.CurrentDocument
        Dim image_date As Object
        ' DATE-OBS serves as the identity of the image; two different images with the same
        ' DATE-OBS would be treated as one.
        image_date = document.GetFITSKey("DATE-OBS")

        Dim imageAlredyUploaded As Object
        imageAlredyUploaded = (image_date = CCD_Document_Date)

        If Not imageAlredyUploaded Then
            ' The stored date is updated before saving and uploading, so if the save or upload
            ' throws, the same image is not tried again on the next call.
            CCD_Document_Date = image_date
            Dim photo_file As String
            photo_file = My.Settings.Def_Ftp_Server_MaximDL_Photo_FileName
            ' The image goes first to the local file named in settings, and that same path is then
            ' used to build the remote address and as the upload source.
            document.SaveFile(photo_file, 6, True, 50)

            Dim ftp_server As Uri
            ' The remote URI is derived from the configured server address and the local file
            ' path, so the remote name follows the local one.
            ftp_server = Ftp_Get_Server_Addres(My.Settings.Def_Ftp_Server_Address, photo_file)
            Ftp_Write_JPG_File_OnServer(ftp_server, My.Settings.Def_Ftp_Server_UserName, My.Settings.Def_Ftp_Server_Password, photo_file)

        End If

    End Sub

    ''' <summary>
    ''' Reads the HTML template, fills it through FTP_Server_Convert_Html, writes the result beside
    ''' the template and uploads that copy.
    ''' </summary>
    Private Sub FTP_Server_Write_HTML_Status_Template()
        ' Find template, translate it, write to file and send to server
        Dim path As String
        path = My.Settings.Def_Ftp_Server_HTML_Template_FileName

        Dim LocalTemplateFileContent As String

        ' This read is outside the Try, so a missing template throws to the caller, while any
        ' failure in conversion, writing or upload is swallowed silently.
        LocalTemplateFileContent = My.Computer.FileSystem.ReadAllText(path)
        Try
            LocalTemplateFileContent = FTP_Server_Convert_Html(LocalTemplateFileContent)

            Dim parent_path As String
            parent_path = My.Computer.FileSystem.GetParentPath(path)

            Dim path_to_saveHtml As Object
            ' Prefixes the template's file name, e.g. template C:\web\status.html gives
            ' C:\web\_CurrentStatus_status.html, and a bare status.html gives
            ' _CurrentStatus_status.html in the current directory.
            path_to_saveHtml = (IIf(parent_path = "", "", parent_path & "\")) + "_CurrentStatus_" + My.Computer.FileSystem.GetName(path)

            My.Computer.FileSystem.WriteAllText(path_to_saveHtml, LocalTemplateFileContent, False)


            Dim ftp_server As Uri
            ftp_server = Ftp_Get_Server_Addres(My.Settings.Def_Ftp_Server_Address, path_to_saveHtml)
            Ftp_Write_Txt_File_OnServer(ftp_server, My.Settings.Def_Ftp_Server_UserName, My.Settings.Def_Ftp_Server_Password, path_to_saveHtml)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Tests one URL with an HTTP request first and falls back to a ping only when the request
    ''' throws; Progress is passed by reference so the caller's counter keeps advancing across
    ''' calls.
    ''' </summary>
    Private Function IsHTTPConnectionAvailable(ByVal Url_String As String, ByRef Progress As Long) As Boolean
        S_Label_FTP_Text = "Check http conn. to: " & Url_String & " | "
        ' The label and progress are updated before any network work, so the UI shows which URL is
        ' being checked while the request is still waiting.
        Progress = incraease_progress_mod(Progress, 1000)
        If Not (BackGround_Ftp Is Nothing) Then BackGround_Ftp.ReportProgress(CInt(Progress))

        Try
            Dim loWebRequest As HttpWebRequest
            Dim loWebResponse As HttpWebResponse

            Dim url As New Uri(Url_String)
            ' Default credentials and a 5000 ms timeout; a response that arrives but is not 200 OK
            ' returns False at once without trying the ping.
            loWebRequest = CType(HttpWebRequest.Create(url), HttpWebRequest)
            loWebRequest.Timeout = 5000
            loWebRequest.Credentials = CredentialCache.DefaultNetworkCredentials
            loWebResponse = CType(loWebRequest.GetResponse(), HttpWebResponse)


            Dim lbIsOk As Boolean = (loWebResponse.StatusCode = HttpStatusCode.OK)
            loWebResponse.Close()
            If lbIsOk Then Return True
            Return False
        Catch

        End Try

        'second way

        Try
            Dim Url_String_Ping_Check As String

            Url_String_Ping_Check = Url_String.ToUpper.Replace("HTTP://", "")
            Dim loPingUri As Uri = Nothing
            If Uri.TryCreate(Url_String, UriKind.Absolute, loPingUri) AndAlso loPingUri.Host <> "" Then Url_String_Ping_Check = loPingUri.Host

            Dim MyPing As New Ping
            Dim MyReply As PingReply
            MyReply = MyPing.Send(Url_String_Ping_Check)
            ' A status other than zero (IPStatus.Success) counts as no connection; a thrown
            ' exception, such as an unresolvable host, is logged and counted the same way.
            If MyReply.Status <> 0 Then
                log.AddToLog(112, DomeAzCounter, CStr(DriverError.ErrorNum) & "  Bad Internet Connection to: " & Url_String)
                Return False
            End If
        Catch ex As Exception
            log.AddToLog(112, DomeAzCounter, CStr(DriverError.ErrorNum) & "  Bad Internet Connection to: " & Url_String)
            Return False
        End Try

        Return True
    End Function
    Function IsOneOffHttpConnectionsIsAvailable(ByVal Url_String_List As String, ByRef Progress As Long) As Boolean
        Try
            ' Spaces, semicolons and commas all split entries, and empty pieces are dropped, so an
            ' empty or separator-only list skips the loop and returns False.
            Dim separator() As Char = {" "c, ";"c, ","c}
            Dim url_lists As String()
            url_lists = Url_String_List.Split(separator, StringSplitOptions.RemoveEmptyEntries)


            Dim oneOffConnOK As Boolean
            oneOffConnOK = False

            For Each param As String In url_lists
                ' Once oneOffConnOK is True the function returns right away, so the Or only ever
                ' combines a False with the newest result.
                oneOffConnOK = oneOffConnOK Or IsHTTPConnectionAvailable(param, Progress)

                If oneOffConnOK Then Return True

                log.AddToLog(112, DomeAzCounter, CStr(DriverError.ErrorNum) & "  Bad Internet Connection to: " & param)

            Next
        Catch ex As Exception
            log.AddToLog(112, DomeAzCounter, CStr(DriverError.ErrorNum) & "  Bad Internet Connection to: " & Url_String_List)
            Return False
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Indeterminate, like any other value, falls through the Select and gives "Unknown".
    ''' </summary>
    Public Function Connected_To_String(ByVal connected As CheckState) As Object
        Select Case connected
            Case CheckState.Unchecked
                Return "Disconnected"
            Case CheckState.Checked
                Return "Connected"
        End Select

        Return "Unknown"
    End Function

    ''' <summary>
    ''' Meant to be called repeatedly; it compares the current card state with the module field
    ''' local_is_connected_old to log transitions and starts a reconnect while the card is down.
    ''' </summary>
    Public Sub _CheckCardConnection()

        Dim local_is_connected As CheckState

        local_is_connected = CheckState.Indeterminate
        Dim detected_board_mode As ArduinoLibrary.Arduino.Boards
        detected_board_mode = ArduinoLibrary.Arduino.Boards.unknown

        ' With no card the board mode stays unknown and the state stays Indeterminate, which is
        ' treated below as a lost connection.
        If Not (card Is Nothing) Then
            detected_board_mode = card.arduino.DetectedBoardMode
        End If

        If detected_board_mode = ArduinoLibrary.Arduino.Boards.master Then local_is_connected = card.arduino.Status_Master.isConnected
        If detected_board_mode = ArduinoLibrary.Arduino.Boards.slave Then local_is_connected = card.arduino.Status_Slave.isConnected
        If detected_board_mode = ArduinoLibrary.Arduino.Boards.clamshell Then local_is_connected = card.arduino.Status_Clamshell.isConnected

        ' A change into Unchecked or Indeterminate is logged as lost and updates the old state
        ' here, so the next block does not log it again; in effect that block only reports changes
        ' into Checked.
        If (((local_is_connected = CheckState.Indeterminate) Or (local_is_connected = CheckState.Unchecked)) And (local_is_connected <> local_is_connected_old)) Then
            local_is_connected_old = local_is_connected
            DomeAction_List_Log_Add("Card connection Lost", "", "")
        End If

        ' Runs after the lost-connection block, so for a drop it sees the already updated old
        ' state and stays silent.
        If Not local_is_connected = local_is_connected_old Then
            local_is_connected_old = local_is_connected
            DomeAction_List_Log_Add("Card connection state change to: " & Connected_To_String(local_is_connected), "", "")
        End If

        '=== was connected and we lost connection; try to reconnenct ====
        Dim SecondsSinceReconnect As Long = DateDiff(DateInterval.Second, Reconnect_Time, Now())
        ' Reconnect is throttled: with Reconnect_Time 40 seconds ago and the card down, it runs
        ' and resets the timer; 20 seconds ago, it waits.
        If (local_is_connected = CheckState.Unchecked Or local_is_connected = CheckState.Indeterminate) And SecondsSinceReconnect > 30 Then
            Try

                ' The timer is reset before the attempt, so a reconnect that fails or hangs still
                ' starts the 30 second wait.
                Reconnect_Time = Now
                DomeAction_List_Log_Add("Card reconnect after lost connection", "", "")
                Try
                    ' Each step has its own Try so that a failing close or counter reset, or a
                    ' card field of Nothing, does not stop the later open and worker start from
                    ' being tried.
                    card.CardClose()
                Catch ex As Exception

                End Try

                Try
                    card.CardCounts = 0
                Catch ex As Exception

                End Try

                Try
                    card.CardOpen(Get_Card_Type_From_Settings_Top)
                Catch ex As Exception

                End Try

                Try
                    card.Background_Worker_Start_Card_State()
                Catch ex As Exception

                End Try
            Catch ex As Exception

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Matches the mode text to an enum name ignoring case and returns its position in the GetNames
    ''' list, which equals the enum value only when the values run consecutively from zero.
    ''' </summary>
    Public Function Get_Communication_Mode(mode As String) As ArduinoLibrary.ArduinoDevice.Communication_Mode_Enum
        Dim i As Integer
        i = 0
        Dim s() As String
        s = [Enum].GetNames(GetType(ArduinoLibrary.ArduinoDevice.Communication_Mode_Enum))
        For Each z As String In s
            If z.ToLower = mode.ToLower Then
                ' When no name matches, the function result is never assigned and the default zero
                ' value is returned.
                Get_Communication_Mode = i
                Exit For
            End If
            i = i + 1
        Next
    End Function

    '========================================
    Public Function Get_Card_Type_From_Card_Type_Top(CardTypeName As String) As Class_Card_Types.TCardTypes
        ' A new Class_Card_Types is created for each lookup, and Get_Id turns the name into its
        ' TCardTypes value.
        Dim CT As New Class_Card_Types
        Get_Card_Type_From_Card_Type_Top = CT.Get_Id(CardTypeName)
    End Function

    ''' <summary>
    ''' The card type always comes from the Def_Card_Type setting text, so changing the setting
    ''' changes which card is opened on the next connect or reconnect.
    ''' </summary>
    Public Function Get_Card_Type_From_Settings_Top() As Class_Card_Types.TCardTypes
        Get_Card_Type_From_Settings_Top = Get_Card_Type_From_Card_Type_Top(My.Settings.Def_Card_Type)
    End Function

    ''' <summary>
    ''' Same value as Get_Card_Type_From_Settings_Top, returned boxed as Object.
    ''' </summary>
    Public Function Get_Card_Type_Top() As Object
        Get_Card_Type_Top = Get_Card_Type_From_Settings_Top()
    End Function

    Public Function Get_Dome_Type_From_Dome_Type_Top(DomeType As String) As Class_Dome_Types.TDomeTypes
        Dim DT As New Class_Dome_Types
        Get_Dome_Type_From_Dome_Type_Top = DT.Get_Id(DomeType)
    End Function

    ''' <summary>
    ''' True only for the five listed dome types from the Def_Dome_Type setting; every other type,
    ''' including unknown names, gives False.
    ''' </summary>
    Public Function Dome_Type_is_Dome() As Boolean
        Dim res As Boolean
        res = False

        Dim DomeType As Class_Dome_Types.TDomeTypes
        DomeType = Get_Dome_Type_From_Dome_Type_Top(My.Settings.Def_Dome_Type)

        If (DomeType = Class_Dome_Types.TDomeTypes.Custom_Dome Or
            DomeType = Class_Dome_Types.TDomeTypes.MiveVia_2M Or
            DomeType = Class_Dome_Types.TDomeTypes.MiveVia_3M Or
            DomeType = Class_Dome_Types.TDomeTypes.MiveVia_4M Or
            DomeType = Class_Dome_Types.TDomeTypes.MiveVia_55M
            ) Then
            res = True
        End If

        Return (res)
    End Function

    ''' <summary>
    ''' Maps a logical output role to the role used on the given card; the Dome and Clamshell tables
    ''' are identical, e.g. RotateCCW goes to Power_Reset_Main and Shutter_1_Open also goes to
    ''' Power_Reset_Main.
    ''' </summary>
    Public Function Get_Card_Relay_Local_Id(card_Type As Class_Card_Types.TCardTypes, Relay As CardIo.TOutRole) As CardIo.TOutRole
        Select Case card_Type
            Case Class_Card_Types.TCardTypes.MiveVia_Arduino_Dome_v10_f13
                Select Case Relay
                    Case CardIo.TOutRole.RotateCCW
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.Power_Reset_Main
                    Case CardIo.TOutRole.RotateCW
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.RotateCW

                    Case CardIo.TOutRole.TelescopeOnOff
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.Heater_Main_Motor
                    Case CardIo.TOutRole.CCDOnOff
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.Heater_PWM_2_Main

                    Case CardIo.TOutRole.Power_Reset_Main
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.Heater_PWM_1_Main
                    Case CardIo.TOutRole.Heater_Main_InBox
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.Power_Reset_Shutter
                    Case CardIo.TOutRole.Heater_Main_Motor
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.TelescopeOnOff
                    Case CardIo.TOutRole.Heater_PWM_1_Main
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.CCDOnOff
                    Case CardIo.TOutRole.Heater_PWM_2_Main
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.Heater_Main_InBox

                    Case CardIo.TOutRole.Shutter_1_Open
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.Power_Reset_Main
                    Case CardIo.TOutRole.Shutter_1_Close
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.RotateCW

                    Case CardIo.TOutRole.LightOnOff
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.Heater_Main_Motor
                    Case CardIo.TOutRole.FanOnOff
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.Heater_PWM_2_Main

                    Case CardIo.TOutRole.Power_Reset_Shutter
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.Heater_PWM_1_Main
                    Case CardIo.TOutRole.Heater_Shutter_InBox
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.Power_Reset_Shutter
                    Case CardIo.TOutRole.Heater_Shutter_Motor
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.TelescopeOnOff
                    Case CardIo.TOutRole.Heater_PWM_1_Slave
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.CCDOnOff
                    Case CardIo.TOutRole.Heater_PWM_2_Slave
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.Heater_Main_InBox
                    ' Roles not listed fall back to RotateCCW on this card type.
                    Case Else
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.RotateCCW
                End Select
            ' For any card type other than these two, nothing is assigned and the enum's default
            ' zero value is returned.
            Case Class_Card_Types.TCardTypes.MiveVia_Arduino_Clamshell_v10_f13
                Select Case Relay
                    Case CardIo.TOutRole.RotateCCW
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.Power_Reset_Main
                    Case CardIo.TOutRole.RotateCW
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.RotateCW

                    Case CardIo.TOutRole.TelescopeOnOff
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.Heater_Main_Motor
                    Case CardIo.TOutRole.CCDOnOff
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.Heater_PWM_2_Main

                    Case CardIo.TOutRole.Power_Reset_Main
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.Heater_PWM_1_Main
                    Case CardIo.TOutRole.Heater_Main_InBox
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.Power_Reset_Shutter
                    Case CardIo.TOutRole.Heater_Main_Motor
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.TelescopeOnOff
                    Case CardIo.TOutRole.Heater_PWM_1_Main
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.CCDOnOff
                    Case CardIo.TOutRole.Heater_PWM_2_Main
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.Heater_Main_InBox

                    Case CardIo.TOutRole.Shutter_1_Open
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.Power_Reset_Main
                    Case CardIo.TOutRole.Shutter_1_Close
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.RotateCW

                    Case CardIo.TOutRole.LightOnOff
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.Heater_Main_Motor
                    Case CardIo.TOutRole.FanOnOff
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.Heater_PWM_2_Main

                    Case CardIo.TOutRole.Power_Reset_Shutter
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.Heater_PWM_1_Main
                    Case CardIo.TOutRole.Heater_Shutter_InBox
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.Power_Reset_Shutter
                    Case CardIo.TOutRole.Heater_Shutter_Motor
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.TelescopeOnOff
                    Case CardIo.TOutRole.Heater_PWM_1_Slave
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.CCDOnOff
                    Case CardIo.TOutRole.Heater_PWM_2_Slave
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.Heater_Main_InBox
                    Case Else
                        Get_Card_Relay_Local_Id = CardIo.TOutRole.RotateCCW
                End Select

        End Select
    End Function

    ''' <summary>
    ''' Required main firmware: 5.4 for the three listed card types and 0 for any other, so other
    ''' types pass any main version.
    ''' </summary>
    Public Function Card_Proper_FirmwareVersion_Main_Get(CardType As Class_Card_Types.TCardTypes) As Double
        Dim ver_number As Double
        Dim best_ver As Double


        '========================================================================
        best_ver = 5.4
        '========================================================================

        ver_number = 0
        Select Case CardType
            Case Class_Card_Types.TCardTypes.MiveVia_Arduino_Dome_v10_f13
                ver_number = best_ver
            Case Class_Card_Types.TCardTypes.MiveVia_Arduino_Clamshell_v10_f13
                ver_number = best_ver
            Case Class_Card_Types.TCardTypes.MiveVia_Arduino_RollOffRoof_v10_f13
                ver_number = best_ver
        End Select

        Return ver_number
    End Function
    Public Function Card_Proper_FirmwareVersion_Rotary_Get(CardType As Class_Card_Types.TCardTypes) As Double
        Dim ver_number As Double
        Dim best_ver As Double


        '========================================================================
        best_ver = 5.4
        '========================================================================

        ver_number = 0
        Select Case CardType
            Case Class_Card_Types.TCardTypes.MiveVia_Arduino_Dome_v10_f13
                ver_number = best_ver
            Case Class_Card_Types.TCardTypes.MiveVia_Arduino_Clamshell_v10_f13
                ver_number = best_ver
            Case Class_Card_Types.TCardTypes.MiveVia_Arduino_RollOffRoof_v10_f13
                ver_number = best_ver
        End Select

        Return ver_number
    End Function

    ''' <summary>
    ''' True only when a card exists and both parsed firmware versions meet the requirements;
    ''' DriverError is cleared only on success and is left unchanged otherwise.
    ''' </summary>
    Public Function Card_Proper_FirmwareVersion_Check() As Boolean
        Dim isProperVersion As Boolean
        isProperVersion = False
        If Not (card Is Nothing) Then
            Dim ver_number_main As Double
            ver_number_main = My_CDbl(card.Firmware_Version_Main, temp_DecimalSeparator, temp_GroupSeparator)

            Dim ver_number_rotary As Double
            ' The rotary version text may carry a "SLAVE=" prefix, which is removed before parsing
            ' with the separators held in temp_DecimalSeparator and temp_GroupSeparator.
            ver_number_rotary = My_CDbl(card.Firmware_Version_Rotary.Replace("SLAVE=", ""), temp_DecimalSeparator, temp_GroupSeparator)

            Dim ver_number_main_required As Double
            ver_number_main_required = Card_Proper_FirmwareVersion_Main_Get(card.CardType)

            Dim ver_number_rotary_required As Double
            ver_number_rotary_required = Card_Proper_FirmwareVersion_Rotary_Get(card.CardType)

            ' Example: main 5.4 with rotary "SLAVE=5.3" fails, since 5.3 is below 5.4 and is
            ' neither 0 nor 0.9; main 5.4 with rotary 0 passes.
            If ver_number_main >= ver_number_main_required And (ver_number_rotary >= ver_number_rotary_required Or ver_number_rotary = 0 Or ver_number_rotary = 0.9) Then
                'OK
                isProperVersion = True

                DriverError.ErrorNum = 0
            End If
        End If

        Return isProperVersion
    End Function
    ''' <summary>
    ''' Opens the card, starts the background workers and leaves Mode at Dome_Do_Nothing; the
    ''' inertia table and the thermometer worker are set up even when every open attempt fails.
    ''' </summary>
    Public Sub Dome_Card_Connect_Top(ShowInfo As Boolean, Card_Type As Class_Card_Types.TCardTypes)
        Dim res As Integer
        log.AddToASCOMLog(CStr(Mode), "Start Dome Card Connect Top", "")

        DomeAction_List_Log_Add("Connect to card", "", "")

        ' Reuses an existing CardIo, so a card left over from an earlier connect is reopened
        ' rather than replaced.
        If (card Is Nothing) Then
            card = New CardIo
        End If

        Pause_Soft(100)
        If ShowInfo Then My_Message_Window("Try connect to card: " & Class_Card_Types.Get_Name(Card_Type), 1, "Script Message")
        Mode = Action_Mode.Dome_Connect
        card.Card_Select(Card_Type)
        res = card.CardOpen(Card_Type)

        ' CardOpen returning 0 counts as failure; up to three attempts 500 ms apart are made, and
        ' DriverError is set to 3001 before each retry.
        If (res = 0) Then ' try again after 500 ms
            DriverError.ErrorNum = 3001
            Pause_Soft(500)
            res = card.CardOpen(Card_Type)
        End If

        If (res = 0) Then ' try again after 500 ms
            DriverError.ErrorNum = 3001
            Pause_Soft(500)
            res = card.CardOpen(Card_Type)
        End If

        If (res = 0) Then
            ' This is the same test as ShowInfo being True.
            If Not ShowInfo = False Then My_Message_Window(card.CardName & " is not Connected", 5, "Script Message")
        End If

        If (res > 0) Then
            ' Both branches send the same getCalibratedRotation command to the main board, so the
            ' communication mode setting does not change what happens here.
            If (My.Settings.Def_Arduino_Communication_Mode = "Ethernet") Then
                card.Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.getCalibratedRotation, 0, "", "", "", "", "", "")
            Else
                card.Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.getCalibratedRotation, 0, "", "", "", "", "", "")
            End If
            CardError.ErrorNum = 0
            DriverError.ErrorNum = 0
        End If

        ' Loaded whether or not the card opened, from the file name held by the card.
        card.DomeInertia_Table_Load(card.Dome_Inertia_Table_FileName)

        Mode = Action_Mode.Dome_Do_Nothing

        ' The FTP, telescope, dome state and dome command workers start only when the main form
        ' exists; the thermometer worker below starts in every case.
        If Not MiveViaMainForm Is Nothing Then
            log.AddToASCOMLog(CStr(Mode), "--------------------------", "")
            log.AddToASCOMLog(CStr(Mode), "Start Background Processes", "")
            log.AddToASCOMLog(CStr(Mode), "--------------------------", "")

            log.AddToASCOMLog(CStr(Mode), "Start Background FTP", "")
            Background_Worker_Start_FTP()

            log.AddToASCOMLog(CStr(Mode), "Start Background Telescope", "")
            Background_Worker_Start_Telescope_State()

            log.AddToASCOMLog(CStr(Mode), "Start Background Dome State", "")
            Background_Worker_Start_Dome_State()

            log.AddToASCOMLog(CStr(Mode), "Start Background Dome Dome Command", "")
            Background_Worker_Start_Dome_Command()

            log.AddToASCOMLog(CStr(Mode), "--------------------------", "")
            log.AddToASCOMLog(CStr(Mode), "Background Processes Started", "")
            log.AddToASCOMLog(CStr(Mode), "--------------------------", "")

        End If

        ' The thermometer object is created once and kept for later connects and disconnects.
        If (th Is Nothing) Then
            th = New Class_Thermometers
        End If

        th.Background_Worker_Start_Thermometers_State()

        log.AddToASCOMLog(CStr(Mode), "Finish Dome Card Connect Top", "")

    End Sub
    ''' <summary>
    ''' Closes the card, stops the workers started on connect and clears both error numbers; card is
    ''' set to Nothing even when it was already Nothing.
    ''' </summary>
    Public Sub Dome_Card_Disconnect_Top(ShowInfo As Boolean)

        Mode = Action_Mode.Dome_Disconnect
        If ShowInfo = True Then My_Message_Window("Disconnect from MiveVia Card", 5, "Script Message")

        log.AddToLog(22, DomeAzCounter, "Last Error= " & CardError.ErrorNum)

        DomeAction_List_Log_Add("Disconnect from card", "", "")

        If Not card Is Nothing Then
            ' Workers are stopped only when a card existed, matching the connect path that starts
            ' them after a card is created.
            card.CardClose()

            log.AddToASCOMLog(CStr(Mode), "Stop Background Processes", "")
            Background_Worker_Stop_Dome_Command()
            Background_Worker_Stop_Dome_State()
            Background_Worker_Stop_Telescope_State()
            Background_Worker_Stop_Ftp()
            th.Background_Worker_Stop_Thermometers_State()
        End If


        CardError.ErrorNum = 0
        DriverError.ErrorNum = 0
        ' Clearing the field makes the next Dome_Card_Connect_Top build a new CardIo.
        card = Nothing

        Pause_Soft(1000)

        Mode = Action_Mode.Dome_Do_Nothing

    End Sub
    ''' <summary>
    ''' A full disconnect and connect with a 1000 ms pause after each, using the card type from
    ''' settings rather than the type that was open.
    ''' </summary>
    Public Sub Dome_Card_Reconnect_Top(ShowInfo As Boolean)
        If ShowInfo Then My_Message_Window("Reconnect to Card", 2, "Script Message")
        DomeAction_List_Log_Add("Card ReConnect", "", "")
        Dome_Card_Disconnect_Top(ShowInfo)
        Pause_Soft(1000)
        Dome_Card_Connect_Top(ShowInfo, Get_Card_Type_From_Settings_Top)
        Pause_Soft(1000)
    End Sub
    ''' <summary>
    ''' The card parameter shadows the module field of the same name; False is returned with no
    ''' card, with no main form, or when anything in the Try throws.
    ''' </summary>
    Public Function MiveViaUSB_cardExists_Top(card As Object) As Boolean
        Dim res As Boolean

        If (card Is Nothing) Then Return (False)

        If (MiveViaMainForm Is Nothing) Then Return (False)

        res = False
        Try
            ' The CanSelect value is replaced at once by CardExists, so this read only affects the
            ' result if it throws.
            res = MiveViaMainForm.CanSelect
            res = card.CardExists
        Catch ex As Exception
            res = False
        End Try

        Return (res)
    End Function

    '======================================
    Private Sub Pause_ASCOM(ByVal miliseconds As Integer)
        ' Waits through the ASCOM Util helper instead of sleeping the thread directly.
        Dim u As New Util

        u.WaitForMilliseconds(miliseconds)

        u = Nothing
    End Sub

    ''' <summary>
    ''' Busy-waits on the CPU without yielding; the stopwatch is checked only every 50000 loop
    ''' turns, so the wait can run a little longer than asked.
    ''' </summary>
    Public Sub Pause_SW(ByVal milliseconds As Long)
        If milliseconds <= 0 Then Exit Sub

        Dim sw As New Stopwatch
        sw.Start()
        Dim i As Long
        i = 0
        Do
            ' The stopwatch is paused while it is read and restarted afterwards, so time spent
            ' checking is not counted.
            If (i Mod 50000 = 0) Then
                sw.Stop()
                If sw.ElapsedMilliseconds >= milliseconds Then Exit Do
                sw.Start()
            End If
            i = i + 1
        Loop
    End Sub

    ''' <summary>
    ''' Each turn sleeps the full requested time and then measures total elapsed time from the
    ''' start, looping until it reaches the request.
    ''' </summary>
    Private Sub Pause_VB(ByVal miliseconds As Integer)

        Dim t As Date = Now
        Dim elapsed As Integer = 0

        Do Until elapsed >= miliseconds
            System.Threading.Thread.Sleep(Int(miliseconds / 1))
            elapsed = CInt(DateAndTime.Now.Subtract(t).TotalMilliseconds)
        Loop
    End Sub

    ''' <summary>
    ''' Blocks the calling thread for the given time; the connect, disconnect and reconnect paths
    ''' all wait through this.
    ''' </summary>
    Public Sub Pause_Soft(ByVal miliseconds As Integer)

        System.Threading.Thread.Sleep(miliseconds)
    End Sub

    ''' <summary>
    ''' Blocks for the Def_DomeStopPause setting and always returns 0.
    ''' </summary>
    Public Function Delay_Dome_Stop_Interval() As Integer

        Pause_Soft(My.Settings.Def_DomeStopPause)

        Return 0
    End Function

    ''' <summary>
    ''' Shows a warning when the culture's decimal and group separators are equal, since number
    ''' parsing with My_CDbl receives both separators.
    ''' </summary>
    Public Sub Analize_Number_Format()
        Dim d_sep As String, g_sep As String

        d_sep = My.Application.Culture.NumberFormat.NumberDecimalSeparator
        g_sep = My.Application.Culture.NumberFormat.NumberGroupSeparator

        ' Only the warning is shown; nothing is changed and the separators stay as they are.
        If d_sep = g_sep Then
            Dim s As String
            s = ""
            s = "Number Decimal Separator " & vbNewLine
            s = s & "and Number Group Separator " & vbNewLine
            s = s & "cannot be the same !!!" & vbNewLine & vbNewLine
            s = s & "Your DecimalSeparator is '" & d_sep & "'" & vbNewLine
            s = s & "Your GroupSeparator   is '" & g_sep & "'" & vbNewLine

            My_Msg_Box(s, vbInformation, "Wrong number format i windows settings")
        End If
    End Sub

    ''' <summary>
    ''' Shows the source text and the converted text in a message window with 5 as its second
    ''' argument.
    ''' </summary>
    Private Sub My_Cdbl_Error_Message(value As String, s As String)
        My_Message_Window("My_CDbl - Bad string to double precision number conversion." & vbNewLine & "From string : '" & value & "' to double : '" & s & "'", 5, "Script Message")
    End Sub

End Module
