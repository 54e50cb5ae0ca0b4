Imports System.Reflection
Imports System.Collections.ObjectModel
Imports ArduinoLibrary

' Each job group of the EvvoBex form on the library's in-process dome-card simulator (a master
' board). The card and the ping target are settings pointed at this machine; the timers are
' stopped so that only the code under test switches relays.
Public Class EvvoBexTests

    ''' <summary>
    ''' Settings are written before the form is constructed, so anything the form reads from them
    ''' while it is being built already sees the loopback card and the simulator mode.
    ''' </summary>
    Private Shared Function NewForm(Optional pingIP As String = "127.0.0.1") As Global.EvvoBex.EvvoBex
        ' The settings object is the shared Default property of the form assembly's My.MySettings
        ' type, read by reflection. GetValue(Nothing) is used because the property is shared.
        Dim s = CType(GetType(Global.EvvoBex.EvvoBex).Assembly.GetType("EvvoBex.My.MySettings").GetProperty("Default").GetValue(Nothing), Configuration.ApplicationSettingsBase)
        s("def_IP_Address") = "127.0.0.1"
        s("Def_Ping_IP") = pingIP
        s("def_Communication_Mode") = "DomeSimulator"
        ' A reset time of 2 makes a reset countdown end on the second Timer_Reset_Tick. After the
        ' first tick the button shows "1", as the reset test checks.
        s("def_Reset_Time_In_Seconds") = "2"
        s("def_All_ON_OFF_Pause_In_Seconds") = "0"
        s("def_REL_8_NC") = False
        Dim f As New Global.EvvoBex.EvvoBex()
        ' WithEvents fields are stored in underscore-prefixed private fields, so both timers are
        ' reached by those names and disabled. After that, state is read and countdowns advance
        ' only when a test calls Run.
        For Each t In {"_Timer_Status", "_Timer_Reset"}
            CType(f.GetType().GetField(t, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), Timer).Enabled = False
        Next
        Return f
    End Function

    ''' <summary>
    ''' Invokes a private instance method by name. A wrong name makes GetMethod return Nothing. An
    ''' exception inside the method arrives wrapped in TargetInvocationException.
    ''' </summary>
    Private Shared Function Run(target As Object, name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Function

    ''' <summary>
    ''' Returns the first control with that name anywhere in the form's tree, and throws when there
    ''' is none.
    ''' </summary>
    Private Shared Function Ctl(f As Form, name As String) As Control
        Return f.Controls.Find(name, True)(0)
    End Function

    ' Status as the 1 s refresh shows it.
    Private Shared Function Shown(f As Form, relay As Integer) As String
        ' Makes the same refresh the disabled status timer would make, so the label reflects the
        ' card rather than only the last click.
        Run(f, "Get_Relays_State")
        Return Ctl(f, "REL_" & relay & "_ON").Text
    End Function

    <Fact>
    Public Sub Connect_shows_card_and_disconnect_clears_it()
        Using f = NewForm()
            Run(f, "Connect", False)
            Assert.True(f.arduinoCard.Connected)
            Assert.Equal("Mode: MASTER", Ctl(f, "Label_Mode").Text)
            Assert.Equal("Firmware: 5.6", Ctl(f, "Label_Firmware_Ver").Text)
            Assert.Equal("Bootloader: 1.0", Ctl(f, "Label_Bootloader_Version").Text)
            Run(f, "Disconnect")
            ' Disconnect leaves the form's arduinoCard field as Nothing.
            Assert.Null(f.arduinoCard)
            Assert.Equal("Disconnected", Ctl(f, "GroupBox1").Text)
        End Using
    End Sub

    <Fact>
    Public Sub Toggle_relay_comes_back_in_status_and_is_logged()
        Using f = NewForm()
            Run(f, "Connect", False)
            ' The simulated card lives for the whole process, so relay 4 may still be on from
            ' another test. One click brings it back to Off first.
            If Shown(f, 4) = "On" Then Run(f, "REL_Click", Ctl(f, "REL_4_ON"), EventArgs.Empty) ' one simulated card per process
            Assert.Equal("Off", Shown(f, 4))
            Run(f, "REL_Click", Ctl(f, "REL_4_ON"), EventArgs.Empty)
            ' The label changes at once, and Rel_InBox on the card's master status shows the
            ' toggle reached the card.
            Assert.Equal("On", Ctl(f, "REL_4_ON").Text)
            Assert.Equal(CheckState.Checked, f.arduinoCard.Status_Master.Rel_InBox)
            Run(f, "REL_Click", Ctl(f, "REL_4_ON"), EventArgs.Empty)
            Assert.Equal("Off", Ctl(f, "REL_4_ON").Text)
            ' Only the last line of the log in the startup folder is checked, so the OFF entry
            ' must be the newest write.
            Assert.EndsWith("relay: 4 OFF", IO.File.ReadAllLines(Application.StartupPath & "\PowerIP_Log.txt").Last())
        End Using
    End Sub

    <Fact>
    Public Sub All_on_then_all_off()
        Using f = NewForm()
            Run(f, "Connect", False)
            Run(f, "Button_Set_All_On_Click", Nothing, EventArgs.Empty)
            Assert.Equal({"On", "On", "On", "On", "On", "On"}, {Shown(f, 1), Shown(f, 2), Shown(f, 3), Shown(f, 5), Shown(f, 8), Shown(f, 9)})
            Run(f, "Button_Set_All_Off_Click", Nothing, EventArgs.Empty)
            Assert.Equal({"Off", "Off", "Off", "Off", "Off", "Off"}, {Shown(f, 1), Shown(f, 2), Shown(f, 3), Shown(f, 5), Shown(f, 8), Shown(f, 9)})
        End Using
    End Sub

    <Fact>
    Public Sub Reset_countdown_inverts_the_relay_and_back()
        Using f = NewForm()
            Run(f, "Connect", False)
            Run(f, "Get_Relays_State")
            Dim button = Ctl(f, "REL_3_Reset")
            ' Relay 3 is Off beforehand. During the countdown it reads On, and after the second
            ' tick the button reads "Reset" again and the relay is back Off.
            Run(f, "Reset_Click", button, EventArgs.Empty)
            Run(f, "Timer_Reset_Tick", Nothing, EventArgs.Empty)
            Assert.Equal("1", button.Text)
            Assert.Equal("On", Shown(f, 3))
            Run(f, "Timer_Reset_Tick", Nothing, EventArgs.Empty)
            Assert.Equal("Reset", button.Text)
            Assert.Equal("Off", Shown(f, 3))
        End Using
    End Sub

    <Fact>
    Public Sub On_off_times_card_time_and_clear_reach_the_card()
        Using f = NewForm()
            Run(f, "Connect", False)
            Ctl(f, "REL_5_TimeOn").Text = "07:30"
            ' Called with the time box as sender, so the handler knows which relay's time changed.
            ' last_command_Error_Status then tells whether the card accepted it.
            Run(f, "Time_On_Off_TextChanged", Ctl(f, "REL_5_TimeOn"), EventArgs.Empty)
            Assert.Equal(Arduino.command_error_status.no_Error, f.arduinoCard.last_command_Error_Status)
            ' Sets the card clock to now. Button1_Click reads it back into Label_Card_Time.
            f.arduinoCard.setCardTime(f.arduinoCard, f.arduinoCard.DetectedBoardMode)
            Run(f, "Button1_Click", Nothing, EventArgs.Empty)
            ' Both values are parsed as times of day. Duration makes the difference absolute, so
            ' the card may be up to 5 s ahead or behind.
            Assert.InRange((CDate(Ctl(f, "Label_Card_Time").Text) - CDate(Now.ToString("HH:mm:ss"))).Duration.TotalSeconds, 0, 5)
            Run(f, "Button_Clear_On_Off_Time_Click", Nothing, EventArgs.Empty)
            Assert.Equal("", Ctl(f, "REL_5_TimeOn").Text)
            Assert.Equal(Arduino.command_error_status.no_Error, f.arduinoCard.last_command_Error_Status)
        End Using
    End Sub

    ' 255.255.255.255 fails at once: the socket refuses the broadcast and nothing leaves the machine.
    <Fact>
    Public Sub Failed_ping_power_cycles_the_relay()
        Using f = NewForm("255.255.255.255")
            Run(f, "Connect", False)
            ' The arguments are the relay number and the ping target. A failed ping shows "Ping:
            ' Bad" and leaves relay 4 On.
            Run(f, "Reset_Relay_if_Ping_NotWork", 4, "255.255.255.255")
            Assert.Equal("Ping: Bad", Ctl(f, "Label_Ping_result").Text)
            Assert.Equal("On", Shown(f, 4))
            ' A loopback target answers, so the same call reports OK.
            Run(f, "Reset_Relay_if_Ping_NotWork", 4, "127.0.0.1")
            Assert.Equal("Ping: OK", Ctl(f, "Label_Ping_result").Text)
        End Using
    End Sub

    <Fact>
    Public Sub Command_line_switches_a_relay()
        Using f = NewForm()
            ' Connect is not called first, yet the relay status read right after shows relay 5 On.
            f.CommandLineProcessor(New ReadOnlyCollection(Of String)({"REL_5_ON"}))
            Assert.Equal("On", Shown(f, 5))
        End Using
    End Sub

End Class
