' Drives the shared telescope object and the dome relay card from the top-level command module.
' The telescope routines create Global_Telescope on demand, switch its connection and park state,
' start slews, and poll its status until a wanted state appears or a time limit in seconds runs
' out. The relay routines convert between output roles, their enum names and script names. They
' run a PRE script, queue dome action commands and then run a POST script, in that order.
' Switching telescope power also queues shutdown or start-up steps around the relay command. Small
' helpers build FTP file URIs and advance a wrapping progress counter.
Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports System.Diagnostics.CodeAnalysis
Imports ASCOM.DeviceInterface

Partial Module Dome_TopLevel_Command

    ''' <summary>
    ''' Passes the name straight to ExecuteScript. Relay_Set_State calls it with the names built by
    ''' Relay_To_Script_Name.
    ''' </summary>
    Public Sub ExecuteScript_PreSet(ScriptName As String)
        ExecuteScript(ScriptName)
    End Sub
    ''' <summary>
    ''' Copies every argument into a new TTelescopeAction and appends it to Telescope_Action_List,
    ''' with no validation. Global_Telescope_Wait_For_State treats operations as finished only once
    ''' this list is empty.
    ''' </summary>
    Sub Telescope_Action_List_Add_Command(ByVal command As Telescope_Cmd, ByVal ra As Double, ByVal dec As Double, ByVal alt As Double, ByVal az As Double, ByVal waitTime As Double, ByVal ScriptInfo As String)
        Dim a As New TTelescopeAction
        a.telescope_action_command = command
        a.ra = ra
        a.dec = dec
        a.alt = alt
        a.az = az
        a.waitTime = waitTime
        a.ScriptInfo = ScriptInfo

        Telescope_Action_List.Add(a)
    End Sub

    ''' <summary>
    ''' Polls Global_Telescope until the condition chosen by Telescop_State_Selector holds or
    ''' MaxLoopTime whole seconds have passed. The caller gets no result, so a timeout and a success
    ''' look the same. Each pass refreshes the status and pauses 100 ms, so a 30-second limit allows
    ''' roughly 300 checks. Selectors without a case below never become true, so they always wait
    ''' for the full limit.
    ''' </summary>
    Public Sub Global_Telescope_Wait_For_State(ByVal Telescop_State_Selector As Telescope_Cmd, MaxLoopTime As Integer)
        If Global_Telescope Is Nothing Then Exit Sub
        Dim WaitForState As Boolean = False
        Dim TestStart As Date
        TestStart = Now
        Dim loop_time As Integer = 0
        ' Refreshes the status once before the loop so the first test reads current values rather
        ' than stale ones.
        Global_Telescope.Get_Telescope_Status()
        Pause_Soft(100)
        ' The exit test runs before the body. With MaxLoopTime 0 or below, loop_time 0 already
        ' meets the limit, so the sub returns without checking the state even once.
        Do Until WaitForState = True OrElse loop_time >= MaxLoopTime
            ' DateDiff counts whole seconds between the two times, so the elapsed value moves in
            ' steps of one second even though passes are 100 ms apart.
            loop_time = DateDiff(DateInterval.Second, TestStart, Now)
            ' If Global_Telescope becomes Nothing during the wait, a pass only updates the elapsed
            ' time, and the loop continues until the limit is reached.
            If Global_Telescope IsNot Nothing Then
                If Telescop_State_Selector = Telescope_Cmd.Connect Then WaitForState = Global_Telescope.Connect
                If Telescop_State_Selector = Telescope_Cmd.Disconnect Then WaitForState = Not Global_Telescope.Connect
                If Telescop_State_Selector = Telescope_Cmd.Park Then WaitForState = Global_Telescope.AtPark
                If Telescop_State_Selector = Telescope_Cmd.Unpark Then WaitForState = Not Global_Telescope.AtPark
                If Telescop_State_Selector = Telescope_Cmd.Wait_For_Start_Slewing Then WaitForState = Global_Telescope.Slewing
                If Telescop_State_Selector = Telescope_Cmd.Wait_For_Stop_Slewing Then WaitForState = Not Global_Telescope.Slewing
                ' Finished means two things together: no queued telescope actions remain, and the
                ' current command is DoNothing. Both sides are evaluated because And does not
                ' short-circuit.
                If Telescop_State_Selector = Telescope_Cmd.Wait_For_Operations_Finish Then WaitForState = (Telescope_Action_List.Count = 0) And (Telescope_Action_Command = Telescope_Cmd.DoNothing)
                Global_Telescope.Get_Telescope_Status()
                Pause_Soft(100)
            End If
        Loop

    End Sub
    Public Sub Global_Telescope_Wait_For_Connect(maxWaitTime As Integer)
        Global_Telescope_Wait_For_State(Telescope_Cmd.Connect, maxWaitTime)
    End Sub
    Public Sub Global_Telescope_Wait_For_disConnect(maxWaitTime As Integer)
        Global_Telescope_Wait_For_State(Telescope_Cmd.Disconnect, maxWaitTime)
    End Sub
    Public Sub Global_Telescope_Wait_For_Park(maxWaitTime As Integer)
        Global_Telescope_Wait_For_State(Telescope_Cmd.Park, maxWaitTime)
    End Sub
    Public Sub Global_Telescope_Wait_For_UnPark(maxWaitTime As Integer)
        Global_Telescope_Wait_For_State(Telescope_Cmd.Unpark, maxWaitTime)
    End Sub
    Public Sub Global_Telescope_Wait_For_Start_Slewing(maxWaitTime As Integer)
        Global_Telescope_Wait_For_State(Telescope_Cmd.Wait_For_Start_Slewing, maxWaitTime)
    End Sub
    Public Sub Global_Telescope_Wait_For_Stop_Slewing(maxWaitTime As Integer)
        Global_Telescope_Wait_For_State(Telescope_Cmd.Wait_For_Stop_Slewing, maxWaitTime)

    End Sub

    Public Sub Global_Telescope_Wait_For_Operations_Finish(maxWaitTime As Integer)
        ' A zero limit becomes 120 seconds here. Without it the wait would return at once, as
        ' traced in Global_Telescope_Wait_For_State. The other wait wrappers pass zero through
        ' unchanged.
        If maxWaitTime = 0 Then maxWaitTime = 120
        Global_Telescope_Wait_For_State(Telescope_Cmd.Wait_For_Operations_Finish, maxWaitTime)
    End Sub

    ''' <summary>
    ''' Creates the telescope only when none exists, using the configured type. If construction
    ''' throws, Global_Telescope is left Nothing, so callers must test for Nothing afterwards.
    ''' </summary>
    Public Sub Global_Telescope_Init()
        Try
            If Global_Telescope Is Nothing Then Global_Telescope = New Class_Telescope(My.Settings.Def_Telescope_Type)
        Catch ex As Exception
            Global_Telescope = Nothing
        End Try

    End Sub
    ''' <summary>
    ''' Connect is set, and the 30-second wait runs, only for a telescope created in this call. If
    ''' an instance already exists, nothing happens.
    ''' </summary>
    Public Sub Global_Telescope_Connect()
        If Global_Telescope Is Nothing Then
            Global_Telescope_Init()
            If Global_Telescope Is Nothing Then Exit Sub
            Global_Telescope.Connect = True
            Global_Telescope_Wait_For_Connect(30)

        End If
    End Sub
    ''' <summary>
    ''' Clears Connect and waits up to 30 seconds for the disconnect. The instance itself is kept
    ''' for later reconnection.
    ''' </summary>
    Public Sub Global_Telescope_DisConnect()
        If Global_Telescope IsNot Nothing Then
            Global_Telescope.Connect = False
            Global_Telescope_Wait_For_disConnect(30)
        End If
    End Sub

    ''' <summary>
    ''' Only requests parking and does not wait; use Global_Telescope_Wait_For_Park to block until
    ''' AtPark is true.
    ''' </summary>
    Public Sub Global_Telescope_Park_On()
        If Global_Telescope Is Nothing Then Exit Sub
        Global_Telescope.Park = True
    End Sub
    ''' <summary>
    ''' Only requests unparking; Global_Telescope_Wait_For_UnPark blocks until AtPark turns false.
    ''' </summary>
    Public Sub Global_Telescope_Park_Off()
        If Global_Telescope Is Nothing Then Exit Sub
        Global_Telescope.Park = False
    End Sub

    ''' <summary>
    ''' This and the slew and rate wrappers below do nothing when no telescope exists, and report
    ''' nothing to the caller either.
    ''' </summary>
    Public Sub Global_Telescope_Home()
        If Global_Telescope IsNot Nothing Then
            Global_Telescope.FindHome()
        End If

    End Sub
    ''' <summary>
    ''' Forwards the target and the sync flag unchanged to the telescope.
    ''' </summary>
    Public Sub Global_Telescope_GoTo_AltAz(alt As Double, az As Double, sync As Boolean)
        If Global_Telescope IsNot Nothing Then
            Global_Telescope.Slew_To_AltAz(alt, az, sync)
        End If
    End Sub
    Public Sub Global_Telescope_GoTo_RaDec(ra As Double, dec As Double, sync As Boolean)
        If Global_Telescope IsNot Nothing Then
            Global_Telescope.Slew_To_RaDec(ra, dec, sync)
        End If
    End Sub
    Public Sub Global_Telescope_SetRates(ra As Double, dec As Double)
        If Global_Telescope IsNot Nothing Then
            Global_Telescope.SetRates(ra, dec)
        End If
    End Sub
    ''' <summary>
    ''' Enum.GetName returns Nothing for a value that is not defined in TOutRole.
    ''' </summary>
    Public Function Relay_To_Name(ByVal Relay As CardIo.TOutRole) As String

        Return System.Enum.GetName(GetType(CardIo.TOutRole), Relay)
    End Function
    ''' <summary>
    ''' Reverse lookup of Relay_To_Name. It scans every defined value and returns the first whose
    ''' name equals Name. A name with no match gives Unknown_Output.
    ''' </summary>
    Public Function Relay_Name_To_Relay(ByVal Name As String) As CardIo.TOutRole

        Dim n As CardIo.TOutRole = CardIo.TOutRole.Unknown_Output
        Dim arr As Array = System.Enum.GetValues(GetType(CardIo.TOutRole))

        ' Enum values come back as an Array. Each is read as an Integer and converted back to
        ' TOutRole, which Option Strict Off allows without a cast.
        For Each val As Integer In arr
            Dim n1 As CardIo.TOutRole = val
            If Relay_To_Name(n1) = Name Then Return n1
        Next

        Return n
    End Function


    ' alternate of DomeAction
    Function Relays_To_Dome_Action(ByVal Relay As CardIo.TOutRole, ByVal state As CheckState) As Action_Command
        ' Starts as Dome_Do_Nothing, which is also the result for an Indeterminate state or a
        ' relay with no case. For the rotate relays, off maps to Dome_Stop, a dome movement
        ' command. Card_Relay_Set_State instead queues the Relay_DomeRotate commands for the same
        ' relays.
        Dim action As Action_Command = Action_Command.Dome_Do_Nothing
        Select Case Relay

            Case CardIo.TOutRole.CCDOnOff
                If state = CheckState.Checked Then action = Action_Command.Relay_CCD_On
                If state = CheckState.Unchecked Then action = Action_Command.Relay_CCD_Off

            Case CardIo.TOutRole.FanOnOff
                If state = CheckState.Checked Then action = Action_Command.Relay_Fan_On
                If state = CheckState.Unchecked Then action = Action_Command.Relay_Fan_Off

            Case CardIo.TOutRole.LightOnOff
                If state = CheckState.Checked Then action = Action_Command.Relay_Light_On
                If state = CheckState.Unchecked Then action = Action_Command.Relay_Light_Off

            Case CardIo.TOutRole.TelescopeOnOff
                If state = CheckState.Checked Then action = Action_Command.Relay_Telescope_On
                If state = CheckState.Unchecked Then action = Action_Command.Relay_Telescope_Off

            Case CardIo.TOutRole.Power_Reset_Main
                If state = CheckState.Checked Then action = Action_Command.Relay_Power_Reset_Main_On
                If state = CheckState.Unchecked Then action = Action_Command.Relay_Power_Reset_Main_Off

            Case CardIo.TOutRole.Power_Reset_Shutter
                If state = CheckState.Checked Then action = Action_Command.Relay_Power_Reset_Shutter_On
                If state = CheckState.Unchecked Then action = Action_Command.Relay_Power_Reset_Shutter_Off

            Case CardIo.TOutRole.Shutter_1_Close
                If state = CheckState.Checked Then action = Action_Command.Relay_Shutter_1_Close_On
                If state = CheckState.Unchecked Then action = Action_Command.Relay_Shutter_1_Close_Off

            Case CardIo.TOutRole.Shutter_1_Open
                If state = CheckState.Checked Then action = Action_Command.Relay_Shutter_1_Open_On
                If state = CheckState.Unchecked Then action = Action_Command.Relay_Shutter_1_Open_Off

            Case CardIo.TOutRole.RotateCW
                If state = CheckState.Checked Then action = Action_Command.Dome_Rotate_CW
                If state = CheckState.Unchecked Then action = Action_Command.Dome_Stop

            Case CardIo.TOutRole.RotateCCW
                If state = CheckState.Checked Then action = Action_Command.Dome_Rotate_CCW
                If state = CheckState.Unchecked Then action = Action_Command.Dome_Stop

            Case CardIo.TOutRole.Heater_PWM_1_Main
                If state = CheckState.Checked Then action = Action_Command.Relay_Main_PWM1_On
                If state = CheckState.Unchecked Then action = Action_Command.Relay_Main_PWM1_Off
            Case CardIo.TOutRole.Heater_PWM_2_Main
                If state = CheckState.Checked Then action = Action_Command.Relay_Main_PWM2_On
                If state = CheckState.Unchecked Then action = Action_Command.Relay_Main_PWM2_Off

            Case CardIo.TOutRole.Heater_Main_InBox
                If state = CheckState.Checked Then action = Action_Command.Relay_Heater_Main_Box_On
                If state = CheckState.Unchecked Then action = Action_Command.Relay_Heater_Main_Box_Off

            Case CardIo.TOutRole.Heater_Main_Motor
                If state = CheckState.Checked Then action = Action_Command.Relay_Heater_Main_Motor_On
                If state = CheckState.Unchecked Then action = Action_Command.Relay_Heater_Main_Motor_Off

            ' The slave heater roles map to the Shutter PWM commands, matching the mapping in
            ' Card_Relay_Set_State.
            Case CardIo.TOutRole.Heater_PWM_1_Slave
                If state = CheckState.Checked Then action = Action_Command.Relay_Shutter_PWM1_On
                If state = CheckState.Unchecked Then action = Action_Command.Relay_Shutter_PWM1_Off
            Case CardIo.TOutRole.Heater_PWM_2_Slave
                If state = CheckState.Checked Then action = Action_Command.Relay_Shutter_PWM2_On
                If state = CheckState.Unchecked Then action = Action_Command.Relay_Shutter_PWM2_Off

            Case CardIo.TOutRole.Heater_Shutter_InBox
                If state = CheckState.Checked Then action = Action_Command.Relay_Heater_Shutter_Box_On
                If state = CheckState.Unchecked Then action = Action_Command.Relay_Heater_Shutter_Box_Off
            Case CardIo.TOutRole.Heater_Shutter_Motor
                If state = CheckState.Checked Then action = Action_Command.Relay_Heater_Shutter_Motor_On
                If state = CheckState.Unchecked Then action = Action_Command.Relay_Heater_Shutter_Motor_Off

        End Select

        Return action

    End Function
    ''' <summary>
    ''' Builds the name as relay name, then a state suffix, then an optional phase suffix. For
    ''' example, LightOnOff with Checked and "PRE" becomes "LightOnOff_ON_Pre". A Pre_Post value
    ''' other than "", "PRE" or "POST" adds nothing.
    ''' </summary>
    Public Function Relay_To_Script_Name(ByVal Relay As CardIo.TOutRole, State As CheckState, Pre_Post As String) As String
        Dim n As String
        n = Relay_To_Name(Relay)
        Select Case State
            Case CheckState.Checked
                n = n & "_ON"
            Case CheckState.Unchecked
                n = n & "_OFF"
            Case CheckState.Indeterminate
                n = n & "_UNKNOWN"
        End Select
        Select Case Pre_Post
            Case ""
                ' For an empty phase, this turns a Nothing name from an undefined relay into an
                ' empty string.
                n = If(n, "")
            Case "PRE"
                n = n & "_Pre"
            Case "POST"
                n = n & "_Post"
        End Select
        Return n
    End Function
    ''' <summary>
    ''' This routines is not checking for any Grups that could not be switch ON/OFF (DOME etc.)
    ''' If they are in scrip they are switched on/off.
    ''' Anyway we are filtering this from download
    ''' </summary>
    ''' <param name="Relay"></param>
    ''' <param name="State"></param>
    Public Sub Relay_Set_State(ByVal Relay As CardIo.TOutRole, ByVal State As CheckState, Optional ByVal ScriptInfo As String = "")

        ' The current state is compared first, so asking for the state a relay already has runs no
        ' scripts and queues no command. Without a card the current state is Indeterminate, so any
        ' on or off request goes ahead.
        Dim cur_state As CheckState = Relay_Get_State(Relay)
        If cur_state = State Then Exit Sub

        If Relay = CardIo.TOutRole.Unknown_Output Then Exit Sub

        ' The order is fixed: the PRE script, then the queued relay commands, then the POST
        ' script. Each script name includes the target state, so on and off use different scripts.
        ExecuteScript_PreSet(Relay_To_Script_Name(Relay, State, "PRE"))
        Card_Relay_Set_State(Relay, State, ScriptInfo)
        ExecuteScript_PreSet(Relay_To_Script_Name(Relay, State, "POST"))


    End Sub

    ''' <summary>
    ''' Turns a relay role and state into commands on the dome action list instead of switching
    ''' hardware directly. An Indeterminate state, or a role with no case, queues nothing in the
    ''' Select below.
    ''' </summary>
    Public Sub Card_Relay_Set_State(ByVal Relay As CardIo.TOutRole, ByVal state As CheckState, Optional ByVal ScriptInfo As String = "")

        ' Before telescope power is cut, and only if the telescope reports connected, this queues
        ' commands to stop dome sync, optionally park and wait, then disconnect and wait. Queuing
        ' them ahead of Relay_Telescope_Off lets them run before the power goes.
        If Relay = CardIo.TOutRole.TelescopeOnOff Then
            If state = CheckState.Unchecked Then
                Try
                    If Global_Telescope IsNot Nothing Then
                        If Global_Telescope.Connect Then
                            DomeAction_List_Add_Command(Action_Command.Dome_SyncWithScope_Off, "", "", "Telescope Power Off")
                            If My.Settings.Def_Telescope_Park_On_Power_On_Off Then

                                DomeAction_List_Add_Command(Action_Command.Scope_Park, "", "", "Telescope Power Off")
                                DomeAction_List_Add_Command(Action_Command.Scope_Wait_For_AtPark, "", "", "Telescope Power Off")
                                DomeAction_List_Add_Command(Action_Command.Scope_Wait_For_Operation_Finish, "", "", "Telescope Power Off")
                            End If

                            DomeAction_List_Add_Command(Action_Command.Scope_Disconnect, "", "", "Telescope Power Off")
                            DomeAction_List_Add_Command(Action_Command.Scope_Wait_For_DisConnect, "", "", "Telescope Power Off")

                        End If
                    End If
                Catch ex As Exception

                End Try
            End If
        End If


        Select Case Relay

            Case CardIo.TOutRole.TelescopeOnOff
                If state = CheckState.Checked Then DomeAction_List_Add_Command(Action_Command.Relay_Telescope_On, "", "", ScriptInfo)
                If state = CheckState.Unchecked Then DomeAction_List_Add_Command(Action_Command.Relay_Telescope_Off, "", "", ScriptInfo)

            Case CardIo.TOutRole.CCDOnOff
                If state = CheckState.Checked Then DomeAction_List_Add_Command(Action_Command.Relay_CCD_On, "", "", ScriptInfo)
                If state = CheckState.Unchecked Then DomeAction_List_Add_Command(Action_Command.Relay_CCD_Off, "", "", ScriptInfo)

            Case CardIo.TOutRole.LightOnOff
                If state = CheckState.Checked Then DomeAction_List_Add_Command(Action_Command.Relay_Light_On, "", "", ScriptInfo)
                If state = CheckState.Unchecked Then DomeAction_List_Add_Command(Action_Command.Relay_Light_Off, "", "", ScriptInfo)

            Case CardIo.TOutRole.FanOnOff
                If state = CheckState.Checked Then DomeAction_List_Add_Command(Action_Command.Relay_Fan_On, "", "", ScriptInfo)
                If state = CheckState.Unchecked Then DomeAction_List_Add_Command(Action_Command.Relay_Fan_Off, "", "", ScriptInfo)

            Case CardIo.TOutRole.Shutter_1_Open
                If state = CheckState.Checked Then DomeAction_List_Add_Command(Action_Command.Relay_Shutter_1_Open_On, "", "", ScriptInfo)
                If state = CheckState.Unchecked Then DomeAction_List_Add_Command(Action_Command.Relay_Shutter_1_Open_Off, "", "", ScriptInfo)

            Case CardIo.TOutRole.Shutter_1_Close
                If state = CheckState.Checked Then DomeAction_List_Add_Command(Action_Command.Relay_Shutter_1_Close_On, "", "", ScriptInfo)
                If state = CheckState.Unchecked Then DomeAction_List_Add_Command(Action_Command.Relay_Shutter_1_Close_Off, "", "", ScriptInfo)

            Case CardIo.TOutRole.RotateCW
                ' These queue direct relay commands for rotation rather than the Dome_Rotate and
                ' Dome_Stop commands that Relays_To_Dome_Action returns.
                If state = CheckState.Checked Then DomeAction_List_Add_Command(Action_Command.Relay_DomeRotate_CW_On, "", "", ScriptInfo)
                If state = CheckState.Unchecked Then DomeAction_List_Add_Command(Action_Command.Relay_DomeRotate_CW_Off, "", "", ScriptInfo)
            Case CardIo.TOutRole.RotateCCW
                If state = CheckState.Checked Then DomeAction_List_Add_Command(Action_Command.Relay_DomeRotate_CCW_On, "", "", ScriptInfo)
                If state = CheckState.Unchecked Then DomeAction_List_Add_Command(Action_Command.Relay_DomeRotate_CCW_Off, "", "", ScriptInfo)

            Case CardIo.TOutRole.Heater_Main_InBox
                If state = CheckState.Checked Then DomeAction_List_Add_Command(Action_Command.Relay_Heater_Main_Box_On, "", "", ScriptInfo)
                If state = CheckState.Unchecked Then DomeAction_List_Add_Command(Action_Command.Relay_Heater_Main_Box_Off, "", "", ScriptInfo)

            Case CardIo.TOutRole.Heater_Main_Motor
                If state = CheckState.Checked Then DomeAction_List_Add_Command(Action_Command.Relay_Heater_Main_Motor_On, "", "", ScriptInfo)
                If state = CheckState.Unchecked Then DomeAction_List_Add_Command(Action_Command.Relay_Heater_Main_Motor_Off, "", "", ScriptInfo)

            Case CardIo.TOutRole.Heater_PWM_1_Main
                If state = CheckState.Checked Then DomeAction_List_Add_Command(Action_Command.Relay_Main_PWM1_On, "", "", ScriptInfo)
                If state = CheckState.Unchecked Then DomeAction_List_Add_Command(Action_Command.Relay_Main_PWM1_Off, "", "", ScriptInfo)

            Case CardIo.TOutRole.Heater_PWM_2_Main
                If state = CheckState.Checked Then DomeAction_List_Add_Command(Action_Command.Relay_Main_PWM2_On, "", "", ScriptInfo)
                If state = CheckState.Unchecked Then DomeAction_List_Add_Command(Action_Command.Relay_Main_PWM2_Off, "", "", ScriptInfo)

            Case CardIo.TOutRole.Heater_Shutter_InBox
                If state = CheckState.Checked Then DomeAction_List_Add_Command(Action_Command.Relay_Heater_Shutter_Box_On, "", "", ScriptInfo)
                If state = CheckState.Unchecked Then DomeAction_List_Add_Command(Action_Command.Relay_Heater_Shutter_Box_Off, "", "", ScriptInfo)

            Case CardIo.TOutRole.Heater_Shutter_Motor
                If state = CheckState.Checked Then DomeAction_List_Add_Command(Action_Command.Relay_Heater_Shutter_Motor_On, "", "", ScriptInfo)
                If state = CheckState.Unchecked Then DomeAction_List_Add_Command(Action_Command.Relay_Heater_Shutter_Motor_Off, "", "", ScriptInfo)


            Case CardIo.TOutRole.Heater_PWM_1_Slave
                If state = CheckState.Checked Then DomeAction_List_Add_Command(Action_Command.Relay_Shutter_PWM1_On, "", "", ScriptInfo)
                If state = CheckState.Unchecked Then DomeAction_List_Add_Command(Action_Command.Relay_Shutter_PWM1_Off, "", "", ScriptInfo)

            Case CardIo.TOutRole.Heater_PWM_2_Slave
                If state = CheckState.Checked Then DomeAction_List_Add_Command(Action_Command.Relay_Shutter_PWM2_On, "", "", ScriptInfo)
                If state = CheckState.Unchecked Then DomeAction_List_Add_Command(Action_Command.Relay_Shutter_PWM2_Off, "", "", ScriptInfo)

            Case CardIo.TOutRole.Power_Reset_Main
                If state = CheckState.Checked Then DomeAction_List_Add_Command(Action_Command.Relay_Power_Reset_Main_On, "", "", ScriptInfo)
                If state = CheckState.Unchecked Then DomeAction_List_Add_Command(Action_Command.Relay_Power_Reset_Main_Off, "", "", ScriptInfo)

            Case CardIo.TOutRole.Power_Reset_Shutter
                If state = CheckState.Checked Then DomeAction_List_Add_Command(Action_Command.Relay_Power_Reset_Shutter_On, "", "", ScriptInfo)
                If state = CheckState.Unchecked Then DomeAction_List_Add_Command(Action_Command.Relay_Power_Reset_Shutter_Off, "", "", ScriptInfo)

        End Select

        ' After the power-on command, start-up steps are queued in this order: connect, unpark,
        ' home, each with its wait. Three independent settings switch the steps on. Unpark and
        ' home are queued even when the connect step is disabled.
        If Relay = CardIo.TOutRole.TelescopeOnOff Then
            If state = CheckState.Checked Then
                Try
                    If My.Settings.Def_Telescope_Init_After_Power_It_On Then
                        DomeAction_List_Add_Command(Action_Command.Scope_Connect, "", "", "Telescope Power ON - Init")
                        DomeAction_List_Add_Command(Action_Command.Scope_Wait_For_Connect, "", "", "Telescope Power ON - Init")

                    End If
                    ' The same setting controls both parking before power-off and unparking after
                    ' power-on.
                    If My.Settings.Def_Telescope_Park_On_Power_On_Off Then
                        DomeAction_List_Add_Command(Action_Command.Scope_UnPark, "", "", "Telescope Power ON - Init")
                        DomeAction_List_Add_Command(Action_Command.Scope_Wait_For_UnPark, "", "", "Telescope Power ON - Init")

                    End If
                    If My.Settings.Def_Telescope_Home_On_Powerit_On Then
                        DomeAction_List_Add_Command(Action_Command.Scope_Home, "", "", "Telescope Power ON - Init")
                        DomeAction_List_Add_Command(Action_Command.Scope_Wait_For_Operation_Finish, "", "", "Telescope Power ON - Init")
                    End If

                Catch ex As Exception

                End Try

            End If
        End If


    End Sub
    ''' <summary>
    ''' Indeterminate has no opposite here and falls through to the Unchecked default.
    ''' </summary>
    Function ToggleCheckstate(ByVal value As CheckState) As CheckState
        Dim NewValue As CheckState = CheckState.Unchecked
        If value = CheckState.Checked Then NewValue = CheckState.Unchecked
        If value = CheckState.Unchecked Then NewValue = CheckState.Checked

        Return NewValue
    End Function
    ''' <summary>
    ''' With no card the read state is Indeterminate, so a click always asks for Unchecked. That
    ''' differs from Indeterminate, so Relay_Set_State proceeds with it.
    ''' </summary>
    Public Sub Relay_Click(ByVal Relay As CardIo.TOutRole)
        Dim state As CheckState = Relay_Get_State(Relay)
        state = ToggleCheckstate(state)
        Relay_Set_State(Relay, state)
    End Sub

    ''' <summary>
    ''' "ON", "1" and "-1" in any letter case give Checked. Any other text, including unrecognised
    ''' words, gives Unchecked. state must not be Nothing, because ToUpper is called on it.
    ''' </summary>
    Public Sub Relay_On_Off_ForScriptOperations(relay As CardIo.TOutRole, state As String, ScriptInfo As String)
        Dim Newstate = CheckState.Unchecked

        If state.ToUpper = "ON" Then Newstate = CheckState.Checked
        If state.ToUpper = "OFF" Then Newstate = CheckState.Unchecked
        If state.ToUpper = "0" Then Newstate = CheckState.Unchecked
        If state.ToUpper = "1" Then Newstate = CheckState.Checked
        If state.ToUpper = "-1" Then Newstate = CheckState.Checked
        Relay_Set_State(relay, Newstate, ScriptInfo)
    End Sub

    ''' <summary>
    ''' Returns the card's output value for the role. Indeterminate stands for "no card", and the
    ''' other routines treat it as differing from every requested state.
    ''' </summary>
    Public Function Relay_Get_State(ByVal Relay As CardIo.TOutRole) As CheckState

        If card IsNot Nothing Then

            Return card.Out(Relay)
        Else
            Return CheckState.Indeterminate
        End If
    End Function


    ''' <summary>
    ''' Counts 0 to Modulo inclusive and then wraps. For example, with Modulo 3 the sequence runs 0,
    ''' 1, 2, 3, 0, giving Modulo + 1 distinct values.
    ''' </summary>
    Function incraease_progress_mod(ByVal Progress As Long, ByVal Modulo As Long) As Long
        Progress += 1
        If Progress > Modulo Then Progress = 0

        Return Progress
    End Function

    ''' <summary>
    ''' Keeps only the file name from the local path and appends it to the normalised server path.
    ''' For example, server "x\dir" and file "C:\a\b.txt" give "x/dir/b.txt". If the server text is
    ''' empty, the Uri constructor gets a bare file name, which is not an absolute URI, and it
    ''' throws.
    ''' </summary>
    Function Ftp_Get_Server_Addres(ByVal FtpServerUri As String, FileNameWithPath As String) As Uri

        Dim FtpPath = FTP_Add_Slash_On_The_End_Of_Uri(FtpServerUri)

        Dim FileName = My.Computer.FileSystem.GetName(FileNameWithPath)
        Dim UriFile As New Uri(FtpPath & FileName)
        Return UriFile

    End Function
    ''' <summary>
    ''' Converts backslashes to forward slashes and appends "/" only when the text does not already
    ''' end with one. For example, "a\b" becomes "a/b/" and "a/b/" stays as it is. An empty string,
    ''' or Nothing, returns "" with no slash.
    ''' </summary>
    Function FTP_Add_Slash_On_The_End_Of_Uri(ByVal s As String) As String
        If s = "" Then Return ""

        s = s.Replace("\", "/")

        Dim l As Integer = s.Length
        Dim i As Integer = s.LastIndexOf("/")

        If Not i = l - 1 Then s = s & "/"
        Return s

    End Function


End Module
