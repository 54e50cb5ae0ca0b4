Option Explicit On
Imports ASCOM.SolraVex.Dome_TopLevel_Command
Imports System.Math
Imports ASCOM.Utilities
Imports ASCOM.DriverAccess
Imports CardInterop
Imports System.Threading
Imports edtFTPnet

Partial Module Dome_TopLevel_Command

    Public Sub myDome_GoTo_Top(ByVal GoToAz As Double, ByVal ScriptName As String)
        Dim DomeWayAngle As Double
        Dim counter As Integer
        Dim RotAngle As Double
        Dim RotaAz As Double

        ' The two guards keep the target in [0, 360) whatever Mod360 returns at the edges: exactly
        ' 360 becomes 0, and a negative value such as -10 becomes 350.
        GoToAz = Mod360(GoToAz)
        If GoToAz >= 360 Then GoToAz -= 360
        If GoToAz < 0 Then GoToAz = 360 + GoToAz

        ' A move is refused while Slewing() reports true, or when the current azimuth already
        ' matches the target within DomePositionComparePrecision. The dome is stopped and both
        ' DomeAction and Mode drop to Dome_Do_Nothing, but DomeGoToAz keeps its previous value.
        If Slewing() Or AngleIsEqual(DomeAz, GoToAz, DomePositionComparePrecision) Then
            MyDome_Stop_Top(ScriptName)
            DomeAction = Action_Command.Dome_Do_Nothing
            Mode = Action_Mode.Dome_Do_Nothing
            Exit Sub
        End If

        ' DomeAction must differ from Dome_Do_Nothing for the rotate inside the loop to fire. If
        ' it is reset to Dome_Do_Nothing while the loop runs, later passes skip the rotate and
        ' only wait.
        DomeGoToAz = GoToAz
        DomeAction = Action_Command.Dome_GoToAzPosition

        ' Format pads the azimuth to three integer digits and two decimals, so 5.5 is logged as
        ' "005.50".
        log.AddToLog(4, DomeAzCounter, "GoTo Az: " & Format(GoToAz, "000.00"))

        counter = 0

        ' The loop ends when DomeAz matches the target, or after six passes: the counter reaches 6
        ' after the sixth pass. This method never assigns DomeAz itself, so the exit on position
        ' relies on the azimuth being refreshed while it waits.
        Do Until AngleIsEqual(DomeAz, GoToAz, DomePositionComparePrecision) Or (counter > 5)
            ' The card can go away between passes. The method then returns at once and leaves Mode
            ' as it stands.
            If card Is Nothing Then Exit Sub

            'Check if is in rotation range
            If card.DomeAz_OutOff_Limits(DomeAz, DomeRotateCounter) Then
                ' The unwinding step runs only when a positive maximum rotate angle is configured.
                ' With 0 or less, an out-of-limits position is left to the normal rotate below.
                If My.Settings.Def_Rotate_Range_Max_Angle > 0 Then

                    ' Direction follows the sign of DomeRotateCounter. A counter of exactly 0
                    ' leaves Direction as it was.
                    If DomeRotateCounter > 0 Then Direction = CardIo.TDomeState.DomeRotateCW
                    If DomeRotateCounter < 0 Then Direction = CardIo.TDomeState.DomeRotateCCW

                    ' Only the excess past the maximum angle is turned, converted from degrees to
                    ' counts. For example, RotAngle 400 with a maximum of 360 and 36000 counts per
                    ' turn gives 40 / 0.01 = 4000 counts.
                    RotAngle = Abs(GetDomeRotateAngle(CInt(DomeRotateCounter)))
                    RotaAz = (RotAngle - My.Settings.Def_Rotate_Range_Max_Angle) / (360 / My.Settings.Def_DomeAzCounterFor360)

                    SaveStartMovePosition()

                    ' CLng rounds the count half to even, so 2.5 counts become 2.
                    card.DomeRotate(Direction, CLng(RotaAz))

                    Wait_For_Dome_Stop(ScriptName)
                End If
            End If

            counter += 1
            ' DomeWayAngle is zeroed on every pass before it goes to the cross-limits check. Its
            ' value is not read again in this method.
            DomeWayAngle = 0

            card.DomeCommand = CardIo.TDomeState.DomeRotateTo

            ' All three checks use the Direction left by the previous pass or by the unwinding
            ' step. On the first pass that is whatever the caller last set.
            Dome_GoToAz_Is_Cross_Limits = card.GoToAz_Cross_From_To_Limits(DomeAz, DomeGoToAz, Direction, DomeWayAngle, DeltaAzCounter)

            Dome_GoToAz_Is_In_Range = card.GoToAz_In_Range(DomeAz, DomeGoToAz, Direction)
            Dome_GoToAz_Is_In_DerotateAngle = card.Derotate_Angle_In_Range(DomeAz, DomeGoToAz, Direction)

            'Turn around
            If Not Dome_GoToAz_Is_In_DerotateAngle And Dome_GoToAz_Is_In_Range Then
                ' When the target is within the rotation range but not the derotate angle, the
                ' direction is reversed. The derotate check and the count delta are then redone
                ' for the new way round, but the range and cross-limit flags are kept from the old
                ' direction.
                Direction = card.Opisite_Direction(Direction)
                Dome_GoToAz_Is_In_DerotateAngle = card.Derotate_Angle_In_Range(DomeAz, DomeGoToAz, Direction)
                DeltaAzCounter = card.Delta_Az_Counter(DomeAz, DomeGoToAz, Direction)
            End If

            ' The dome moves only when every condition holds. A pass that fails one of them still
            ' counts toward the six passes and still waits for the stop below.
            If Dome_GoToAz_Is_In_Range And Dome_GoToAz_Is_In_DerotateAngle And Not Dome_GoToAz_Is_Cross_Limits And (DomeAction <> Action_Command.Dome_Do_Nothing) Then
                SaveStartMovePosition()
                card.DomeRotate(Direction, DeltaAzCounter)
            End If

            'verify emergency stop pressed
            If Dome_Emergency_Stop_Check() Then
                ' An emergency stop ends the GoTo at once and resets DomeAction and Mode here,
                ' because the exit skips the Mode reset after the loop.
                MyDome_Stop_Top(ScriptName)
                DomeAction = Action_Command.Dome_Do_Nothing
                Mode = Action_Mode.Dome_Do_Nothing
                Exit Sub
            End If

            ' Waiting on every pass lets the next pass read a settled azimuth before it recomputes
            ' direction and delta.
            Wait_For_Dome_Stop(ScriptName)
        Loop
        ' Mode is reset whether the target was reached or the six passes ran out.
        Mode = Action_Mode.Dome_Do_Nothing
    End Sub

    'GoTo for LS lib use apropriate encoder counter, for Ard leagcy and main LS lib use AngleCounter)

    Public Sub myDome_GoTo_Encoder_Value_Top(ByVal EncGoTo As Double, ByVal ScriptName As String)

        ' A GoTo by encoder value needs a card, and a DomeAction other than Dome_Do_Nothing. The
        ' dispatcher sets DomeAction to the command before calling this.
        If Not MiveViaUSB_cardExists_Top(card) Then Exit Sub
        If DomeAction = Action_Command.Dome_Do_Nothing Then Exit Sub

        If Slewing() Then Exit Sub
        Disable_Sync_Modes_Top()
        log.AddToLog(DomeAction, DomeAzCounter, ("GoTo Enc. Val: " & CStr(EncGoTo)))
        ' The precision is parked in an Object and set to 0, so the GoTo loop only accepts an
        ' exact azimuth match. It is written back after the GoTo returns.
        Dim cachPositionCompPrecision As Object = DomePositionComparePrecision
        DomePositionComparePrecision = 0
        ' st_ReadExtCounter is true only for the length of this GoTo.
        st_ReadExtCounter = True 'ver 1.1.10
        ' The raw encoder target is kept in DomeGoToAz_Encoder, apart from the azimuth it is
        ' converted to below.
        DomeGoToAz_Encoder = EncGoTo
        GetDomeMoveDirectionAndDomeAzPosition(Direction)
        ' CInt rounds the encoder value half to even before it is turned into an azimuth, so 100.5
        ' becomes 100.
        Dim EncGoToAz As Double = GetDomeAzPosition(CInt(EncGoTo))
        myDome_GoTo_Top(EncGoToAz, ScriptName)
        DomePositionComparePrecision = cachPositionCompPrecision
        st_ReadExtCounter = False 'ver 1.1.10
    End Sub

    Public Sub myDome_FindHome_Top(ByVal ScriptName As String)

        ' Slewing() is checked both before and after the card check.
        If Slewing() Then Exit Sub 'timeout=60 1.1.16

        If Not MiveViaUSB_cardExists_Top(card) Then Exit Sub

        If Slewing() Then Exit Sub 'timeout=60 1.1.16

        ' With the home sensor already active there is nothing to find, so only Mode is cleared
        ' and no motion starts.
        If card(CardIo.TInpRole.Dome_At_Home) = CheckState.Checked Then
            Mode = Action_Mode.Dome_Do_Nothing
            Exit Sub
        End If

        DomeAction = Action_Command.Dome_FindHome
        SaveStartMovePosition()
        Disable_Sync_Modes_Top()
        log.AddToLog(DomeAction, DomeAzCounter, "Find Home")

        card.FindHome()
        ' The fixed 2000 ms pause comes before the wait, so the wait does not begin in the first
        ' two seconds of the search.
        Pause_Soft(2000)

        Wait_For_Dome_Stop(ScriptName)        'Wait for Leave Dome_At_Home sensor

    End Sub

    ''' <summary>
    ''' The home GoTo is refused without a card, while slewing, or when the home sensor is already
    ''' active.
    ''' </summary>
    Public Sub myDome_GoTo_Home_Top(ByVal ScriptName As String)
        If Not MiveViaUSB_cardExists_Top(card) Then Exit Sub
        If Slewing() Then Exit Sub
        If card(CardIo.TInpRole.Dome_At_Home) = CheckState.Checked Then Exit Sub

        Disable_Sync_Modes_Top()

        Wait_For_Dome_Stop(ScriptName)
        log.AddToLog(DomeAction, DomeAzCounter, "GoTo Home")

        ' Precision 0 makes the home move run until the azimuth matches exactly, up to the GoTo
        ' pass limit. The earlier value is restored at the end.
        Dim cachPositionCompPrecision As Object = DomePositionComparePrecision
        DomePositionComparePrecision = 0

        Wait_For_Dome_Stop(ScriptName)

        myDome_GoTo_Top(My.Settings.Def_DomeHomePosition, ScriptName)

        Wait_For_Dome_Stop(ScriptName)

        DomePositionComparePrecision = cachPositionCompPrecision
    End Sub

    ''' <summary>
    ''' Park reuses the azimuth GoTo with the stored park position and the current precision. No
    ''' wait follows the GoTo.
    ''' </summary>
    Public Sub myDome_Park_Top(ByVal ScriptName As String)
        If Not MiveViaUSB_cardExists_Top(card) Then Exit Sub

        If Slewing() Then Exit Sub
        Disable_Sync_Modes_Top()
        log.AddToLog(DomeAction, DomeAzCounter, "Park")
        myDome_GoTo_Top(My.Settings.Def_DomeParkPosition, ScriptName)
    End Sub

    ''' <summary>
    ''' The weather object is created on first use. Each call reads all three sources in turn.
    ''' </summary>
    Public Sub Weather_GetCondition()
        If m_Weather Is Nothing Then m_Weather = New Weather

        m_Weather.Read_WeatherStationStatus() 'ver 1.1.9 This is weather station
        m_Weather.Read_CloudSensorStatus() 'ver 1.1.7 Thsi is cloud sensor status
        m_Weather.Read_SqmStatus()
    End Sub

    ''' <summary>
    ''' The derotate call is logged and sync modes are disabled even when Slewing() then makes it
    ''' exit.
    ''' </summary>
    Public Sub myDome_Derotate_Top(ByVal ScriptName As String)
        If Not MiveViaUSB_cardExists_Top(card) Then Exit Sub

        Disable_Sync_Modes_Top()
        log.AddToLog(DomeAction, DomeAzCounter, "Derotate")
        If Slewing() Then
            Mode = Action_Mode.Dome_Do_Nothing
            Exit Sub
        End If

        ' The whole accumulated rotation is undone, turning the way the sign says. For example, a
        ' counter of -1200 gives a CCW rotate of 1200 counts. A counter of 0 starts no motion.
        DeltaAzCounter = Abs(DomeRotateCounter)

        If DomeRotateCounter > 0 Then Direction = CardIo.TDomeState.DomeRotateCW
        If DomeRotateCounter < 0 Then Direction = CardIo.TDomeState.DomeRotateCCW

        If DeltaAzCounter > 0 Then
            card.DomeRotate(Direction, DeltaAzCounter)
            Wait_For_Dome_Stop(ScriptName)
        End If

        Mode = Action_Mode.Dome_Do_Nothing
    End Sub


    ''' <summary>
    ''' Calibration moves the dome off home, then runs a full system calibration only for the three
    ''' card types listed. Other card types just make the move and reset the state.
    ''' </summary>
    Public Sub myDome_Calibrate_Top(ByVal ScriptName As String)
        If Not MiveViaUSB_cardExists_Top(card) Then Exit Sub

        Mode = Action_Mode.Calibrate_Encoder 'ver 1.1.15

        ' The current count per turn is kept so it can be put back if the user declines the new
        ' value.
        Dim DomeAzCounterFor360 As Long = card.DomeAzCounterFor360
        Dim cachPositionCompPrecision As Object = DomePositionComparePrecision
        ' A precision of 50 lets the positioning GoTo finish on a loose match. The caller's value
        ' is restored at the end.
        DomePositionComparePrecision = 50

        Disable_Sync_Modes_Top()
        waitForHomeSensor = 0

        SaveStartMovePosition()

        log.AddToLog(DomeAction, DomeAzCounter, "Calibrate")

        'GoTo position 15 degree from home.
        myDome_GoTo_Top(My.Settings.Def_DomeHomePosition + 15, ScriptName)
        Wait_For_Dome_Stop(ScriptName)

        'start calibration
        DomeAction = Action_Command.Dome_Calibrate_Encoder
        Mode = Action_Mode.Calibrate_Encoder

        Select Case card.CardType
            Case Class_Card_Types.TCardTypes.MiveVia_Arduino_Dome_v10_f13, Class_Card_Types.TCardTypes.MiveVia_Arduino_Clamshell_v10_f13, Class_Card_Types.TCardTypes.MiveVia_Arduino_RollOffRoof_v10_f13
                card.FullSystemCal(ScriptName)
                ' A confirmed value is stored only when it is positive. A declined one puts the
                ' old count back on the card, in the settings and in the profile.
                If My_Msg_Box("Do you want to save new DomeAz counter for 360 degree value: " & CStr(card.DomeAzCounterFor360), vbOKCancel, "") = vbOK Then
                    'Save New DomeAzCounterFor360
                    If card.DomeAzCounterFor360 > 0 Then
                        My.Settings.Def_DomeAzCounterFor360 = CInt(card.DomeAzCounterFor360)
                        'ver 1.1.10
                        DomeProfile.WriteValue(csDriverID, "Def_DomeAzCounterFor360", My.Settings.Def_DomeAzCounterFor360)
                        My.Settings.Save()
                        My.Settings.Reload()
                    End If
                Else 'ver 1.1.16
                    card.DomeAzCounterFor360 = DomeAzCounterFor360
                    My.Settings.Def_DomeAzCounterFor360 = CInt(DomeAzCounterFor360)

                    DomeProfile.WriteValue(csDriverID, "Def_DomeAzCounterFor360", DomeAzCounterFor360)

                    My.Settings.Save()
                    My.Settings.Reload()
                End If
            Case Else
                'Do nothing
        End Select

        Wait_For_Dome_Stop(ScriptName)

        ' A Dome_Do_Nothing is queued, and DomeAction and Mode are cleared directly, so the
        ' calibration state does not persist.
        DomeAction_List_Add_Command(Action_Command.Dome_Do_Nothing, "", "", ScriptName)
        DomeAction = Action_Command.Dome_Do_Nothing
        Mode = Action_Mode.Dome_Do_Nothing

        DomePositionComparePrecision = cachPositionCompPrecision
    End Sub

    ''' <summary>
    ''' Returns 0 when there is no telescope, it is not connected, or it reports zero Alt, Az and
    ''' HourAngle. A real dome azimuth of 0 returns the same value.
    ''' </summary>
    Function Calculate_GoTo_Dome_From_Telescope_Position() As Double
        Dim dTelPartOfTheSky As Object
        Dim dTelSidePier As ASCOM.DeviceInterface.PierSide
        Dim CalcDomeGoToAz As Double
        CalcDomeGoToAz = 0
        If Global_Telescope Is Nothing Then
            Exit Function
        End If
        If Not Global_Telescope.Connect Then
            Exit Function
        End If
        ' All-zero Alt, Az and HourAngle are treated as no position, so no dome target is computed
        ' from them.
        If Global_Telescope.Alt = 0 And Global_Telescope.Az = 0 And Global_Telescope.HourAngle = 0 Then 'ver 1.1.15
            Exit Function
        End If

        'ver 1.1.6 start correct rondid error on Pierside
        Dim tTAlt As Double
        Dim tTAzm As Double
        Dim tTHA As Double
        Dim tTDec As Double

        ' The inputs are rounded to 6 decimals before the dome-position calculation, which returns
        ' radians. The result is converted to degrees and rounded to 4 decimals.
        tTAlt = Round(Global_Telescope.Alt, 6)
        tTAzm = Round(Global_Telescope.Az, 6)
        tTHA = Round(Global_Telescope.HourAngle, 6)
        tTDec = Round(Global_Telescope.Dec, 6)

        dTelSidePier = Global_Telescope.SideOfPier
        dTelPartOfTheSky = Global_Telescope.PartOfTheSky

        CalcDomeGoToAz = Round(Astro32.raddeg(TelescopeToDomePosition(tTAlt, _
                                                              tTAzm, _
                                                              tTHA, _
                                                              tTDec, _
                                                              dTelSidePier, _
                                                              dTelPartOfTheSky)), 4)
        'ver 1.1.6 stop correct rondid error on Pierside
        Calculate_GoTo_Dome_From_Telescope_Position = CalcDomeGoToAz
    End Function
    ''' <summary>
    ''' Unchecked turns scope sync off and stops the dome. Checked starts one sync pass, guarded by
    ''' st_ScopeSyncInProgress so calls that overlap return at once.
    ''' </summary>
    Public Sub myDome_Sync_Scope_Top(ByVal state As CheckState, ByVal ScriptName As String)
        If card Is Nothing Then Exit Sub
        If state = CheckState.Unchecked Then
            st_ScopeSyncInProgress = False
            card.ScopeSync = CheckState.Unchecked
            Mode = Action_Mode.Dome_Do_Nothing
            MyDome_Stop_Top(ScriptName)
        Else
            If CBool(st_ScopeSyncInProgress) Then
                'ver 1.1.16
                Exit Sub
            End If
            ' After the 500 ms pause the card and its flag are read again. An early return at this
            ' point leaves the in-progress flag false, since it is set only after these checks.
            card.ScopeSync = state
            Pause_Soft(500)

            If card Is Nothing Then
                Exit Sub
            End If

            If card.ScopeSync = CheckState.Unchecked Then Exit Sub

            If Slewing() Then Exit Sub

            Mode = Action_Mode.Sync_With_Scope 'ver 1.1.10

            st_ScopeSyncInProgress = True

            ' Scope sync clears wind sync and sky tracking, because each of these modes drives the
            ' dome target.
            card.WindSync = CheckState.Unchecked
            card.TrackSky = CheckState.Unchecked

            If Global_Telescope Is Nothing Then
                ' With no telescope object, a connect (10) and a wait for connect (60) are queued.
                ' The checks below still see whatever Global_Telescope is at that moment.
                Telescope_Action_List_Add_Command(Telescope_Cmd.Connect, 0, 0, 0, 0, 10, "myDome_Sync_Scope_Top")
                Telescope_Action_List_Add_Command(Telescope_Cmd.Wait_For_Connect, 0, 0, 0, 0, 60, "myDome_Sync_Scope_Top")
            End If

            If Not Global_Telescope Is Nothing Then
                If Global_Telescope.Connect Then
                    ' The dome follows while the telescope is not slewing. The slave setting lets
                    ' it follow during a slew too.
                    If Global_Telescope.Slewing = False Or My.Settings.Def_Telescope_Sync_Slave Then

                        If Not (Global_Telescope.Alt = 0 And Global_Telescope.Az = 0 And Global_Telescope.HourAngle = 0) Then
                            ' The computed azimuth is kept in DGoToAz_Old as well as passed to the
                            ' GoTo.
                            DGoToAz_Old = Calculate_GoTo_Dome_From_Telescope_Position()
                            myDome_GoTo_Top(DGoToAz_Old, ScriptName)
                        End If
                    End If
                End If
            End If

            ' The final Mode follows the card flag, which may have been cleared while the GoTo
            ' ran.
            If card.ScopeSync = CheckState.Checked Then
                Mode = Action_Mode.Sync_With_Scope
            Else
                Mode = Action_Mode.Dome_Do_Nothing
            End If
            st_ScopeSyncInProgress = False
        End If

    End Sub

    Public Sub myDome_Sync_Sky_Top(ByVal ScriptName As String) 'ver 1.1.15
        'ver 1.1.2
        Mode = Action_Mode.Sync_With_Sky

        If st_SkySyncInProgress Then Exit Sub

        If card.TrackSky = CheckState.Unchecked Then
            Mode = Action_Mode.Dome_Do_Nothing
            DomeAction_List_Add_Command(Action_Command.Dome_Do_Nothing, "", "", ScriptName)
            st_SkySyncInProgress = False
            Exit Sub
        End If

        If Slewing() Then Exit Sub

        st_SkySyncInProgress = True

        card.ScopeSync = CheckState.Unchecked
        card.WindSync = CheckState.Unchecked

        ' Mode was set to Sync_With_Sky on entry, so this branch is taken only if something
        ' changed Mode during the calls in between.
        If Mode = Action_Mode.Dome_Do_Nothing Then
            card.TrackSky = CheckState.Unchecked
            st_SkySyncInProgress = False
            Exit Sub
        End If

        'calculate speed Dome move for tracking sky

        'calculate the step for the every 6 second (as sky pass  360 Degree in 86400 second) Step := 360 / 86400 Degree per second
        'start procedure SyncTrackSky every 6 seconds
        Dim dTime As Integer = 6

        ' One step is 6 × 360 / 86400 = 0.025 degrees, the sky's drift in 6 seconds.
        Dim sTrackAzStep As Double = 0
        Dim iSecSkyCycleTime As Integer = 86400
        'Variable AzStep containes value of the step to move dome rotor for 1 second
        Dim AzStep As Double = 360 / iSecSkyCycleTime

        'calculate for dTime (6 second)
        sTrackAzStep = dTime * AzStep

        'When we move to new position we keep it till next update
        'So here I think it need to check time of the first start moving to sky position and the current time
        'and if difference is more then 6 second we need to update position with new value (TrackSkyStartAz= TrackSkyStartAz+ sTrackAzStep)
        Dim SkySyncNewTime As DateTime = Now()
        ' The target moves by one 0.025 degree step once more than 6 seconds have passed, however
        ' long the gap. After 60 idle seconds it still advances only 0.025 degrees.
        ' TrackSkyStartAz can grow past 360, which the GoTo normalizes.
        If SkySyncNewTime.Subtract(SkySyncOldTime).TotalSeconds > dTime Then
            TrackSkyStartAz = TrackSkyStartAz + sTrackAzStep
            SkySyncOldTime = SkySyncNewTime
            myDome_GoTo_Top(TrackSkyStartAz, ScriptName)
        End If

        ' The wait runs on every call, including the ones where no new target was sent.
        Wait_For_Dome_Stop(ScriptName)
        st_SkySyncInProgress = False

        If card.TrackSky = CheckState.Checked Then
            Mode = Action_Mode.Sync_With_Sky
        Else
            Mode = Action_Mode.Dome_Do_Nothing
        End If

    End Sub

    ''' <summary>
    ''' Wind sync is guarded against overlapping calls by st_WindSyncInProgress. With the card flag
    ''' off it only queues a Dome_Do_Nothing.
    ''' </summary>
    Public Sub myDome_Sync_Wind_Top(ByVal ScriptName As String)
        If st_WindSyncInProgress Then
            Exit Sub
        End If
        If card.WindSync = CheckState.Unchecked Then 'ver 1.1.6
            DomeAction_List_Add_Command(Action_Command.Dome_Do_Nothing, "", "", ScriptName)
            st_WindSyncInProgress = False
            Exit Sub
        End If

        If Slewing() Then Exit Sub

        Mode = Action_Mode.Sync_With_Wind

        st_WindSyncInProgress = True

        ' Wind sync clears scope sync and sky tracking before it moves.
        card.ScopeSync = CheckState.Unchecked
        card.TrackSky = CheckState.Unchecked

        Call SaveStartMovePosition()

        If Not m_Weather Is Nothing Then
            ' A pending Dome_Stop turns wind sync off on the card instead of following the wind.
            If DomeAction = Action_Command.Dome_Stop Then
                card.WindSync = CheckState.Unchecked 'ver 1.1.18
                st_WindSyncInProgress = False 'ver 1.1.18
                Exit Sub 'ver 1.1.18
            End If
            ' The dome target is the wind direction reported by the weather hardware. With no
            ' weather object no move is made, but Mode is still set from the card flag.
            DomeGoToAz = m_Weather.HW_Wind_Direction
            myDome_GoTo_Top(DomeGoToAz, ScriptName)
        End If

        If card.WindSync = CheckState.Checked Then
            Mode = Action_Mode.Sync_With_Wind
        Else
            Mode = Action_Mode.Dome_Do_Nothing
        End If

        st_WindSyncInProgress = False
    End Sub

    Public Sub Form_Location_Point_Save(ByVal Form As Form, ByVal FormNameId As FormNameId)

        Dim Pt As System.Drawing.Point
        Pt = New System.Drawing.Point
        Pt = Form.Location

        ' An off-screen location (negative, or above 32000) stores no position. The settings and
        ' profile are saved as they stand.
        If Pt.X < 0 Or Pt.Y < 0 Or Pt.X > 32000 Or Pt.Y > 32000 Then
            Pt.X = 0
            Pt.Y = 0

            My.Settings.Save()

            Config_Read_Write_to_Registry(DomeProfile, csDriverID, csDriverDescription, TReadWriteSelector.selSave)

            Exit Sub
        End If

        Select Case FormNameId
            Case Dome_TopLevel_Command.FormNameId.MiveViaConfig
                My.Settings.Def_Window_Pos_X_Config = Pt.X
                My.Settings.Def_Window_Pos_Y_Config = Pt.Y
            Case Dome_TopLevel_Command.FormNameId.MiveViaMain
                My.Settings.Def_Window_Pos_X = Pt.X
                My.Settings.Def_Window_Pos_Y = Pt.Y
            ' An unrecognised form resets both stored window positions to 0.
            Case Else
                My.Settings.Def_Window_Pos_X_Config = 0
                My.Settings.Def_Window_Pos_Y_Config = 0

                My.Settings.Def_Window_Pos_X = 0
                My.Settings.Def_Window_Pos_Y = 0
        End Select

        My.Settings.Save()

        Config_Read_Write_to_Registry(DomeProfile, csDriverID, csDriverDescription, TReadWriteSelector.selSave)

    End Sub


    Function Form_Location_Point_Get(ByVal FormNameId As FormNameId) As Drawing.Point

        Form_Location_Point_Get = New Point
        Form_Location_Point_Get.X = 0
        Form_Location_Point_Get.Y = 0

        Select Case FormNameId
            Case Dome_TopLevel_Command.FormNameId.MiveViaConfig
                Form_Location_Point_Get.X = My.Settings.Def_Window_Pos_X_Config
                Form_Location_Point_Get.Y = My.Settings.Def_Window_Pos_Y_Config
            Case Dome_TopLevel_Command.FormNameId.MiveViaMain
                Form_Location_Point_Get.X = My.Settings.Def_Window_Pos_X
                Form_Location_Point_Get.Y = My.Settings.Def_Window_Pos_Y
            Case Dome_TopLevel_Command.FormNameId.QuickSetup
                ' The quick setup window opens 500 pixels to the right of the main window's saved
                ' position.
                Form_Location_Point_Get.X = My.Settings.Def_Window_Pos_X + 500
                Form_Location_Point_Get.Y = My.Settings.Def_Window_Pos_Y
        End Select

        ' Stored positions outside 0–32000, like unknown form ids, give (0, 0).
        If Form_Location_Point_Get.X < 0 Or Form_Location_Point_Get.Y < 0 Or Form_Location_Point_Get.X > 32000 Or Form_Location_Point_Get.Y > 32000 Then
            Form_Location_Point_Get.X = 0
            Form_Location_Point_Get.Y = 0
        End If

    End Function

    ''' <summary>
    ''' Applies the stored, range-checked position to the form.
    ''' </summary>
    Public Sub Form_Location_Point_Set(ByVal Form As Form, ByVal FormNameId As FormNameId)
        Dim Pt As System.Drawing.Point
        Pt = New System.Drawing.Point
        Pt = Form_Location_Point_Get(FormNameId)
        Form.Location = Pt
    End Sub

    ''' <summary>
    ''' Fetches a command file from the FTP server and, if it has text, forwards it to the driver's
    ''' CommandString and appends it with a timestamp to FtpCommands.txt. Any failure is swallowed.
    ''' </summary>
    Private Sub Ftp_Server_Commands_Porcessor()
        Try
            Dim CommandString As String = ""
            Dim FtpFileName As String = My.Settings.Def_Ftp_Server_Command_FileName
            Dim FtpServer_Addres As Uri = Ftp_Get_Server_Addres(My.Settings.Def_Ftp_Server_Address, FtpFileName)
            Dim FtpUser_Name As String = My.Settings.Def_Ftp_Server_UserName
            Dim FtpUser_Password As String = My.Settings.Def_Ftp_Server_Password

            Try
                ' A failed download leaves CommandString empty, so nothing is executed or logged.
                CommandString = Ftp_Get_String_From_File_On_FTP_Server(FtpServer_Addres, FtpUser_Name, FtpUser_Password)
            Catch ex As Exception

            End Try

            If CommandString <> "" Then
                ' GetObject with an empty path and the driver ID returns a driver object by its
                ' COM ID. The call on it is late bound.
                Dim objLS As Object = GetObject("", csDriverID)
                objLS.CommandString(CommandString)

                log.FreeLogAdd(App_Root_Directory & "/FtpCommands.txt", Now() & ";" & CommandString & vbNewLine)
                objLS = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Each enabled image is drawn from its main form picture box, written next to the HTML
    ''' template and uploaded. Each sits in its own Try, so one failure does not stop the others.
    ''' </summary>
    Private Sub FTP_Server_Upload_DomeStatus_Images()
        If MiveViaMainForm Is Nothing Then Exit Sub
        Dim ImagesFolder As String = My.Computer.FileSystem.GetParentPath(My.Settings.Def_Ftp_Server_HTML_Template_FileName)
        ' With no folder in the template path, the current directory is used.
        If ImagesFolder = "" Then ImagesFolder = CurDir()
        ImagesFolder = ImagesFolder & "\"
        Dim DomeStateJpgFile As String = ImagesFolder & "Dome_Status_Img.jpg"
        Dim SkyConditionJpgFile As String = ImagesFolder & "Sky_Condition_Img.jpg"
        Dim DomeRadarJpgFile As String = ImagesFolder & "Dome_Radar_Img.jpg"

        Dim FtpUser_Name As String = My.Settings.Def_Ftp_Server_UserName
        Dim FtpUser_Password As String = My.Settings.Def_Ftp_Server_Password

        'Upload Dome Status Images
        If My.Settings.Def_Ftp_Server_HTML_Export_DomeState_JPG Then
            Try
                Local_Img_Export_InProgress = True
                Local_Dome_Status_Image = MiveViaMainForm.Draw_Dome_State(MiveViaMainForm.PictureBox_DomeImage)
                FTP_Write_Img_To_Local_File(DomeStateJpgFile, Local_Dome_Status_Image)
                Dim FtpServer_Addres As Uri = Ftp_Get_Server_Addres(My.Settings.Def_Ftp_Server_Address, DomeStateJpgFile)

                Ftp_Write_JPG_File_OnServer(FtpServer_Addres, FtpUser_Name, FtpUser_Password, DomeStateJpgFile)
                Local_Img_Export_InProgress = False
            Catch ex As Exception

            End Try
        End If

        If My.Settings.Def_Ftp_Server_HTML_Export_SkyCondition_JPG Then
            Try
                Local_Img_Export_InProgress = True

                Local_Sky_Condition_Image = MiveViaMainForm.Draw_SkyCondition(MiveViaMainForm.PictureBox_SkyCondition)

                FTP_Write_Img_To_Local_File(SkyConditionJpgFile, Local_Sky_Condition_Image)
                Dim FtpServer_Addres As Uri = Ftp_Get_Server_Addres(My.Settings.Def_Ftp_Server_Address, SkyConditionJpgFile)

                Ftp_Write_JPG_File_OnServer(FtpServer_Addres, FtpUser_Name, FtpUser_Password, SkyConditionJpgFile)
                Local_Img_Export_InProgress = False
            Catch ex As Exception

            End Try
        End If

        If My.Settings.Def_Ftp_Server_HTML_Export_DomeRadar_JPG Then
            Try
                Local_Img_Export_InProgress = True
                Local_Dome_Radar_Image = MiveViaMainForm.Draw_Dome_Radar(MiveViaMainForm.PictureBox_Radar)
                FTP_Write_Img_To_Local_File(DomeRadarJpgFile, Local_Dome_Radar_Image)
                Dim FtpServer_Addres As Uri = Ftp_Get_Server_Addres(My.Settings.Def_Ftp_Server_Address, DomeRadarJpgFile)

                Ftp_Write_JPG_File_OnServer(FtpServer_Addres, FtpUser_Name, FtpUser_Password, DomeRadarJpgFile)
                Local_Img_Export_InProgress = False
            Catch ex As Exception

            End Try
        End If

        ' The export flag is cleared once more at the end, because a failure inside a Try skips
        ' the reset that follows the upload.
        Local_Img_Export_InProgress = False
    End Sub


    Private Sub FTP_Server_Upload_Dome_Status_File()
        Try
            ' The status file is rewritten with DomeAction as an integer before it is uploaded, so
            ' the server gets the current state.
            log.CurrentStatus_Write_To_File(CInt(DomeAction))
            Dim FtpServer_Addres As Uri = Ftp_Get_Server_Addres(My.Settings.Def_Ftp_Server_Address, log.GetCurrentStatusLogFileName)
            Dim FtpUser_Name As String = My.Settings.Def_Ftp_Server_UserName
            Dim FtpUser_Password As String = My.Settings.Def_Ftp_Server_Password

            Ftp_Write_Txt_File_OnServer(FtpServer_Addres, FtpUser_Name, FtpUser_Password, log.GetCurrentStatusLogFileName)

        Catch ex As Exception

        End Try

    End Sub

    Private Sub FTP_Server_Upload_AllSky_Photo()
        Try
            ' The status file is rewritten here too, though only the photo is uploaded.
            log.CurrentStatus_Write_To_File(CInt(DomeAction))
            ' The photo is the CurrentSky.jpg the main window fetches into the parent of the current directory.
            Dim AllSkyPhoto As String = IO.Path.Combine(My.Computer.FileSystem.GetParentPath(My.Computer.FileSystem.CurrentDirectory), "CurrentSky.jpg")
            Dim FtpServer_Addres As Uri = Ftp_Get_Server_Addres(My.Settings.Def_Ftp_Server_Address, AllSkyPhoto)
            Dim FtpUser_Name As String = My.Settings.Def_Ftp_Server_UserName
            Dim FtpUser_Password As String = My.Settings.Def_Ftp_Server_Password

            Ftp_Write_JPG_File_OnServer(FtpServer_Addres, FtpUser_Name, FtpUser_Password, AllSkyPhoto)

        Catch ex As Exception

        End Try

    End Sub

End Module
