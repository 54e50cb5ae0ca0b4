' Converts numeric text into a Double whatever decimal and group separators it uses, and drives
' the dome's up to three shutters through the card object. Shutter commands flow from the
' ASCOM-level open and close entry points, which queue actions between pre and post script
' presets. They reach per-shutter routines that check interlocks, set card flags and poll the card
' until a target state, a stop request, an error or a timeout. DomeAction, Mode,
' DriverError.ErrorNum and the st_Ascom_* in-progress flags are shared module state that ties
' these routines together, and GetAllShuttersStatus reads them before the hardware states. The
' Def_Shutter_N_Active settings decide which shutters exist, and multi-shutter moves run in a
' fixed order: opening from the highest number down, closing from 1 up.
Imports System.Math
Imports ASCOM.Utilities
Imports ASCOM.DeviceInterface
Imports System.Threading.Thread

Partial Module Dome_TopLevel_Command

    'Global singleton Card class object

    '*************************************************************************
    '   My_CDbl
    '   My_Cdbl convers a number stored as string with the following criteria:
    '   - considers the period "." and the comma "," as separators. Very important 
    '     when the regional settings chooses the comma as decimal separator.
    '   - disregards blank spaces. Could be user provided, and in some regions they serve as separators
    '     of thousands
    '    
    '*************************************************************************

    Public Function My_CDbl(ByVal value As String, Optional ByVal local_DecimalSeparator As String = temp_DecimalSeparator, Optional ByVal local_GroupSeparator As String = temp_GroupSeparator) As Double
        ' Captures the current culture's decimal and group separators; the text finally handed to
        ' CDbl is rewritten to use them, since CDbl parses with the current culture.
        Dim temp_DoubleInCulture As String = My.Application.Culture.NumberFormat.NumberDecimalSeparator
        Dim temp_GroupSep As String = My.Application.Culture.NumberFormat.NumberGroupSeparator

        Dim printString As String = value
        Dim temp_double As Double = 0

        ' Empty text and placeholder words such as None, Unknown, NotSet and NaN parse as 0
        ' instead of raising. VB compares a Nothing string equal to "", so a Nothing value is also
        ' caught here.
        If printString = "" Then printString = "0"
        If printString = "None" Then printString = "0"
        If printString = "Unknown" Then printString = "0"
        If printString = "NotSet" Then printString = "0"
        If printString = "Not Set" Then printString = "0"
        If printString = "NaN" Then printString = "0"
        If IsNothing(printString) Then printString = "0"
        ' Spaces are dropped before any separator analysis, so "1 234,5" is handled as "1234,5";
        ' text made only of spaces becomes 0 on the next line.
        printString = printString.Replace(" ", "")
        If printString = "" Then printString = "0"
        ' Line breaks and a "degrees" suffix are stripped, so "45 degrees" (already "45degrees"
        ' after space removal) parses as 45.
        printString = printString.Replace(Chr(13) & Chr(10), "")
        printString = printString.Replace("degrees", "")

        ' Explicit path, taken only when the caller passes a separator that differs from the
        ' module defaults. Both separators are mapped onto the default pair, the group one is
        ' deleted and the default decimal one is swapped for the culture's, so the caller's
        ' convention wins over the auto-detection below. A blank separator becomes a space, which
        ' no longer occurs in the text. On a parse failure the user sees a message and 0 is
        ' returned.
        If local_DecimalSeparator <> temp_DecimalSeparator Or local_GroupSeparator <> temp_GroupSeparator Then
            local_DecimalSeparator = local_DecimalSeparator.Trim()
            If local_DecimalSeparator = "" Then local_DecimalSeparator = " "
            local_GroupSeparator = local_GroupSeparator.Trim()
            If local_GroupSeparator = "" Then local_GroupSeparator = " "
            ' Force the Decimal separator from the current Culture info to "." (necessary to convert numbers to string
            If local_DecimalSeparator <> temp_DecimalSeparator Then printString = printString.Replace(local_DecimalSeparator, temp_DecimalSeparator)

            ' Remove the "thousand" separator
            If local_GroupSeparator <> temp_GroupSeparator Then printString = printString.Replace(local_GroupSeparator, temp_GroupSeparator)
            printString = printString.Replace(temp_GroupSeparator, "")
            printString = printString.Replace(temp_DecimalSeparator, temp_DoubleInCulture)
            Try
                My_CDbl = CDbl(printString)
            Catch ex As Exception
                My_Message_Window("Wrong number separators for:" & value & vbCrLf & "local_GroupSeparator:" & local_GroupSeparator & "| local_DecimalSeparator: " & local_DecimalSeparator, 5, "My_Cdbl")
                My_Cdbl_Error_Message(value, printString)
                My_CDbl = 0
            End Try
            Exit Function
        End If

        ' Auto-detection path: counts each separator kind and keeps the index of its last
        ' occurrence; an index stays 0 when that character is absent.
        Dim i As Integer = 0
        Dim periods As Integer = 0
        Dim commas As Integer = 0
        Dim period As Integer = 0
        Dim comma As Integer = 0
        Dim length As Integer = (printString.Length - 1)
        For i = 0 To length
            If printString(i) = "." Then
                periods = periods + 1
                period = i
            End If
            If printString(i) = "," Then
                commas = commas + 1
                comma = i
            End If
        Next
        Try
            ' Both kinds present: only the culture group separator is removed and CDbl decides.
            ' With a culture using "." for decimals and "," for groups, "1,234.5" becomes "1234.5"
            ' and returns 1234.5.
            If periods > 0 And commas > 0 Then
                ' Remove the "thousand" separator
                printString = printString.Replace(temp_GroupSep, "")
                My_CDbl = CDbl(printString)
                Exit Function
            End If
        Catch ex As Exception
            My_Cdbl_Error_Message(value, printString)
            My_CDbl = 0
            Exit Function
        End Try
        Try
            ' No separators at all: plain text such as "42" goes straight to CDbl; non-numeric
            ' text reports the error and returns 0.
            If periods = 0 And commas = 0 Then
                My_CDbl = CDbl(printString)
                Exit Function
            End If
        Catch ex As Exception
            My_Cdbl_Error_Message(value, printString)
            My_CDbl = 0
            Exit Function
        End Try
        Try
            ' Only one kind present, so the later one is the decimal point and the other kind is
            ' discarded. "3.5" gives period 1 > comma 0, is rewritten with the culture decimal
            ' separator and returns 3.5. A conversion failure here is swallowed, and the partly
            ' rewritten text falls through to the next block.
            If period > comma Then
                printString = printString.Replace(",", "")
                printString = printString.Replace(".", temp_DoubleInCulture)
                My_CDbl = CDbl(printString)
                Exit Function
            End If
        Catch ex As Exception
        End Try
        Try
            ' "12,5" gives comma 2 > period 0, so "," becomes the culture decimal separator and
            ' the result is 12.5.
            If comma > period Then
                printString = printString.Replace(".", "")
                printString = printString.Replace(",", temp_DoubleInCulture)
                My_CDbl = CDbl(printString)
                Exit Function
            End If
        Catch ex As Exception
        End Try

        ' Reached when both last indexes are 0, as in ".5" or ",5" with the separator at position
        ' 0; either character is taken as the decimal separator. A failure here shows a message
        ' and returns 0.
        printString = printString.Replace(",", temp_DoubleInCulture)
        printString = printString.Replace(".", temp_DoubleInCulture)

        Try
            temp_double = CDbl(printString)
            My_CDbl = temp_double
        Catch ex As Exception
            My_Message_Window("Wrong number:" & value, 5, "My_Cdbl")
            My_CDbl = 0
        End Try
    End Function


    ''' <summary>
    ''' Runs the Shutter Open pre-script preset, then queues a Shutter_Ascom_Open command tagged
    ''' with the caller's script name, then runs the post-script preset once the queue call returns.
    ''' </summary>
    Public Sub Shutter_ASCOM_Open_With_Scripts(ByVal m_ScriptName As String)
        'Top level Open 
        ExecuteScript_PreSet("Shutter Open - Pre")
        DomeAction_List_Add_Command(Action_Command.Shutter_Ascom_Open, "", "", m_ScriptName)
        ExecuteScript_PreSet("Shutter Open - Post")
    End Sub

    ''' <summary>
    ''' Close counterpart of the routine above, with the same pre, queue, post order.
    ''' </summary>
    Public Sub Shutter_Ascom_Close_With_Scripts(ByVal m_ScriptName As String)
        'Top level Close with Scripts
        ExecuteScript_PreSet("Shutter Close - Pre")
        DomeAction_List_Add_Command(Action_Command.Shutter_Ascom_Close, "", "", m_ScriptName)
        ExecuteScript_PreSet("Shutter Close - Post")
    End Sub
    ''' <summary>
    ''' Counts shutters only as a contiguous run starting at shutter 1. Active sets {1}, {1,2} and
    ''' {1,2,3} give 1, 2 and 3; any other combination, such as 1 and 3 active with 2 inactive, or
    ''' shutter 1 inactive, gives 0. RiseError is False, so this query never sets DriverError or
    ''' resets DomeAction and Mode.
    ''' </summary>
    Public Function Number_Of_Shutters() As Byte
        Number_Of_Shutters = 0
        If Shutter_is_Active(1, False) And Shutter_is_Active(2, False) And Shutter_is_Active(3, False) Then Number_Of_Shutters = 3
        If Shutter_is_Active(1, False) And Shutter_is_Active(2, False) And Not Shutter_is_Active(3, False) Then Number_Of_Shutters = 2
        If Shutter_is_Active(1, False) And Not Shutter_is_Active(2, False) And Not Shutter_is_Active(3, False) Then Number_Of_Shutters = 1

    End Function
    ''' <summary>
    ''' Combines the active shutters into one reported state, returning ShutterUnknown when there is
    ''' no card or no valid shutter set.
    ''' </summary>
    Public Function GetAllShuttersStatus() As CardIo.TShutterState
        If card Is Nothing Then
            Return CardIo.TShutterState.ShutterUnknown
        End If
        Dim No_Of_Shutters As Byte = Number_Of_Shutters()

        Dim temp_AllShutters_Open As CardIo.TShutterState
        Dim temp_AllShutters_Close As CardIo.TShutterState
        Dim temp_AllShutters_Opening As CardIo.TShutterState
        Dim temp_AllShutters_Closing As CardIo.TShutterState
        Dim temp_AllShutters_Stop As CardIo.TShutterState

        If No_Of_Shutters = 0 Then
            Return CardIo.TShutterState.ShutterUnknown
        End If
        temp_AllShutters_Open = CardIo.TShutterState.ShutterUnknown
        temp_AllShutters_Close = CardIo.TShutterState.ShutterUnknown
        temp_AllShutters_Opening = CardIo.TShutterState.ShutterUnknown
        temp_AllShutters_Closing = CardIo.TShutterState.ShutterUnknown
        temp_AllShutters_Stop = CardIo.TShutterState.ShutterUnknown

        ' Open, Close and Stop need every active shutter in that state, while Opening and Closing
        ' need just one. For example, shutter 1 open and shutter 2 closing yields Closing. Shutter
        ' 1 open and shutter 2 closed matches nothing and yields ShutterUnknown.
        If No_Of_Shutters = 3 Then
            ' if All Shutters are active
            temp_AllShutters_Open = (card.Shutter_State(1) = CardIo.TShutterState.ShutterIsOpen And card.Shutter_State(2) = CardIo.TShutterState.ShutterIsOpen And card.Shutter_State(3) = CardIo.TShutterState.ShutterIsOpen)
            temp_AllShutters_Close = (card.Shutter_State(1) = CardIo.TShutterState.ShutterIsClose And card.Shutter_State(2) = CardIo.TShutterState.ShutterIsClose And card.Shutter_State(3) = CardIo.TShutterState.ShutterIsClose)
            temp_AllShutters_Opening = (card.Shutter_State(1) = CardIo.TShutterState.ShutterIsOpening Or card.Shutter_State(2) = CardIo.TShutterState.ShutterIsOpening Or card.Shutter_State(3) = CardIo.TShutterState.ShutterIsOpening)
            temp_AllShutters_Closing = (card.Shutter_State(1) = CardIo.TShutterState.ShutterIsClosing Or card.Shutter_State(2) = CardIo.TShutterState.ShutterIsClosing Or card.Shutter_State(3) = CardIo.TShutterState.ShutterIsClosing)
            temp_AllShutters_Stop = (card.Shutter_State(1) = CardIo.TShutterState.ShutterStop And card.Shutter_State(2) = CardIo.TShutterState.ShutterStop And card.Shutter_State(3) = CardIo.TShutterState.ShutterStop)
        End If
        If No_Of_Shutters = 2 Then
            temp_AllShutters_Open = (card.Shutter_State(1) = CardIo.TShutterState.ShutterIsOpen And card.Shutter_State(2) = CardIo.TShutterState.ShutterIsOpen)
            temp_AllShutters_Close = (card.Shutter_State(1) = CardIo.TShutterState.ShutterIsClose And card.Shutter_State(2) = CardIo.TShutterState.ShutterIsClose)
            temp_AllShutters_Opening = (card.Shutter_State(1) = CardIo.TShutterState.ShutterIsOpening Or card.Shutter_State(2) = CardIo.TShutterState.ShutterIsOpening)
            temp_AllShutters_Closing = (card.Shutter_State(1) = CardIo.TShutterState.ShutterIsClosing Or card.Shutter_State(2) = CardIo.TShutterState.ShutterIsClosing)
            temp_AllShutters_Stop = (card.Shutter_State(1) = CardIo.TShutterState.ShutterStop And card.Shutter_State(2) = CardIo.TShutterState.ShutterStop)
        End If
        If No_Of_Shutters = 1 Then
            temp_AllShutters_Open = (card.Shutter_State(1) = CardIo.TShutterState.ShutterIsOpen)
            temp_AllShutters_Close = (card.Shutter_State(1) = CardIo.TShutterState.ShutterIsClose)
            temp_AllShutters_Opening = (card.Shutter_State(1) = CardIo.TShutterState.ShutterIsOpening)
            temp_AllShutters_Closing = (card.Shutter_State(1) = CardIo.TShutterState.ShutterIsClosing)
            temp_AllShutters_Stop = (card.Shutter_State(1) = CardIo.TShutterState.ShutterStop)
        End If

        ' Command state outranks hardware: the in-progress flags, in this order, then the current
        ' Mode, decide the answer before any card reading, so a sequence between steps still
        ' reports Opening or Closing. Checking the plural flags first keeps a multi-shutter close
        ' reporting Closing after myDomeShutter_Close_Top clears the singular flag at the end of
        ' each shutter.
        If st_Ascom_Shutters_Close_InProgress Then
            GetAllShuttersStatus = CardIo.TShutterState.ShutterIsClosing
        ElseIf (st_Ascom_Shutters_Open_InProgress) Then
            GetAllShuttersStatus = CardIo.TShutterState.ShutterIsOpening
        ElseIf (st_Ascom_Shutter_Close_InProgress) Then
            GetAllShuttersStatus = CardIo.TShutterState.ShutterIsClosing
        ElseIf (st_Ascom_Shutter_Open_InProgress) Then
            GetAllShuttersStatus = CardIo.TShutterState.ShutterIsOpening
        ElseIf (st_Ascom_Shutter_SlewToAlt_InProgress) Then
            GetAllShuttersStatus = CardIo.TShutterState.ShutterIsOpening
        ElseIf (st_Ascom_Shutter_Stop_InProgress) Then
            GetAllShuttersStatus = CardIo.TShutterState.ShutterStop
        ElseIf (Mode = Action_Mode.Shutters_Open) Then
            GetAllShuttersStatus = CardIo.TShutterState.ShutterIsOpening
        ElseIf (Mode = Action_Mode.Shutters_Close) Then
            GetAllShuttersStatus = CardIo.TShutterState.ShutterIsClosing

        ElseIf (temp_AllShutters_Opening) Then
            GetAllShuttersStatus = CardIo.TShutterState.ShutterIsOpening
        ElseIf (temp_AllShutters_Closing) Then
            GetAllShuttersStatus = CardIo.TShutterState.ShutterIsClosing
        ElseIf (temp_AllShutters_Open) Then
            GetAllShuttersStatus = CardIo.TShutterState.ShutterIsOpen
        ElseIf (temp_AllShutters_Close) Then
            GetAllShuttersStatus = CardIo.TShutterState.ShutterIsClose
        ElseIf (temp_AllShutters_Stop) Then
            GetAllShuttersStatus = CardIo.TShutterState.ShutterStop
        Else
            GetAllShuttersStatus = CardIo.TShutterState.ShutterUnknown
        End If
    End Function
    ''' <summary>
    ''' The card supplies the text for a state; without a card the answer is "Unknown".
    ''' </summary>
    Public Function GetShutterStatusTxt(ByVal status As CardIo.TShutterState) As String
        If (card Is Nothing) Then
            Return "Unknown"
        End If
        Return card.Shutter_State_To_Txt(status)
    End Function
    ''' <summary>
    ''' Starts opening one shutter. Shutter_is_Active rejects an inactive or out-of-range selector,
    ''' recording the error and resetting DomeAction and Mode. For 1 to 3 it logs with that
    ''' shutter's own log code, records the matching DomeAction and checks the card's open output
    ''' for that shutter.
    ''' </summary>
    Public Function Shutter_Open(ByVal shutter_selector As Byte) As Integer
        If Shutter_is_Active(shutter_selector) = False Then
            Exit Function
        End If

        Select Case shutter_selector
            Case 1
                log.AddToLog(32, DomeAzCounter, "Shutter " & shutter_selector & " Open")
                DomeAction = Action_Command.Shutter_1_Open
                card.Shutter_Open(1) = CheckState.Checked

            Case 2
                log.AddToLog(36, DomeAzCounter, "Shutter " & shutter_selector & " Open")
                DomeAction = Action_Command.Shutter_2_Open
                card.Shutter_Open(2) = CheckState.Checked

            Case 3
                log.AddToLog(40, DomeAzCounter, "Shutter " & shutter_selector & " Open")
                DomeAction = Action_Command.Shutter_3_Open
                card.Shutter_Open(3) = CheckState.Checked

        End Select
    End Function
    ''' <summary>
    ''' Same pattern as Shutter_Open, but sets the card's close output and uses each shutter's close
    ''' log code and action.
    ''' </summary>
    Public Function Shutter_Close(ByVal shutter_selector As Byte) As Integer
        If Shutter_is_Active(shutter_selector) = False Then
            Exit Function
        End If
        Select Case shutter_selector
            Case 1
                log.AddToLog(33, DomeAzCounter, "Shutter " & shutter_selector & " Close")
                DomeAction = Action_Command.Shutter_1_Close
                card.Shutter_Close(1) = CheckState.Checked

            Case 2
                log.AddToLog(37, DomeAzCounter, "Shutter " & shutter_selector & " Close")
                DomeAction = Action_Command.Shutter_2_Close
                card.Shutter_Close(2) = CheckState.Checked

            Case 3
                log.AddToLog(41, DomeAzCounter, "Shutter " & shutter_selector & " Close")
                DomeAction = Action_Command.Shutter_3_Close
                card.Shutter_Close(3) = CheckState.Checked

        End Select
    End Function
    ''' <summary>
    ''' Stops one shutter after the same activity check. Only selectors 1 to 3 reach the card lines,
    ''' since any other value fails that check. Besides checking the card's stop output, it turns
    ''' off both movement-time checks, so no timing check stays armed for a shutter told to stop.
    ''' </summary>
    Public Function Shutter_Stop(ByVal shutter_selector As Byte) As Integer
        If Shutter_is_Active(shutter_selector) = False Then
            Exit Function
        End If
        Select Case shutter_selector
            Case 1
                log.AddToLog(34, DomeAzCounter, "Shutter " & shutter_selector & " Stop")
                DomeAction = Action_Command.Shutter_1_Stop

            Case 2
                log.AddToLog(38, DomeAzCounter, "Shutter " & shutter_selector & " Stop")
                DomeAction = Action_Command.Shutter_2_Stop

            Case 3
                log.AddToLog(42, DomeAzCounter, "Shutter " & shutter_selector & " Stop")
                DomeAction = Action_Command.Shutter_3_Stop
        End Select
        card.Shutter_Stop(shutter_selector) = CheckState.Checked
        card.Check_Shutter_MoveTime(shutter_selector) = False
        card.Check_Shutter_StartTime(shutter_selector) = False

    End Function
    ''' <summary>
    ''' The dome is first driven to encoder value 0 unless the settings say the shutter is cable
    ''' powered or the card's Dome_At_Home input is already checked. The dome must then stop, the
    ''' power-contacts post-script preset runs, and the routine blocks until Wait_For_Shutter_Link
    ''' returns.
    ''' </summary>
    Public Sub FindHome_And_Wait_For_Shutter_Link(ByVal ScriptName As String)

        If Not (My.Settings.Def_Shutter_Powered_By_Cable) And Not (card(CardIo.TInpRole.Dome_At_Home) = CheckState.Checked) Then
            ' Go to Azimuth = 0, if the shutters opening is blocked with the position

            myDome_GoTo_Encoder_Value_Top(0, ScriptName)

        End If
        Wait_For_Dome_Stop(ScriptName)
        ExecuteScript_PreSet("Shutter Open-Close OnPowerContacts - Post")
        Wait_For_Shutter_Link(ScriptName)

    End Sub
    ''' <summary>
    ''' Reports whether a shutter selector is enabled in the settings. With RiseError True (the
    ''' default), an inactive shutter also sets the matching DriverError number and resets
    ''' DomeAction and Mode to do-nothing, cancelling the current action. Selector 0 or 4, for
    ''' instance, returns False with Shutter_selector_index_too_big. Pass False for a query without
    ''' side effects.
    ''' </summary>
    Public Function Shutter_is_Active(ByVal Shutter_Selector As Integer, Optional ByVal RiseError As Boolean = True) As Boolean
        Dim Shutter_Active_Setup As Boolean = False
        Dim error_number As st_Errors = st_Errors._NoErrors
        Select Case Shutter_Selector
            Case 1
                Shutter_Active_Setup = My.Settings.Def_Shutter_1_Active
                error_number = st_Errors.Shutter_1_is_not_active
            Case 2
                Shutter_Active_Setup = My.Settings.Def_Shutter_2_Active
                error_number = st_Errors.Shutter_2_is_not_active
            Case 3
                Shutter_Active_Setup = My.Settings.Def_Shutter_3_Active
                error_number = st_Errors.Shutter_3_is_not_active
            Case Else
                Shutter_Active_Setup = False
                error_number = st_Errors.Shutter_selector_index_too_big
        End Select
        If Shutter_Active_Setup = False And RiseError Then
            DriverError.ErrorNum = error_number
            DomeAction = Action_Command.Dome_Do_Nothing
            Mode = Action_Mode.Dome_Do_Nothing
        End If
        Shutter_is_Active = Shutter_Active_Setup
    End Function
    ''' <summary>
    ''' Reads one shutter's current state from the card, so card must not be Nothing here.
    ''' </summary>
    Private Function Get_Shutter_State(ByVal Shutter_Selector As Byte) As CardIo.TShutterState
        Get_Shutter_State = CardIo.TShutterState.ShutterUnknown
        Get_Shutter_State = card.Shutter_State(Shutter_Selector)
    End Function
    ''' <summary>
    ''' Waits until the shutter reports any of the three given states; repeating a state lets a
    ''' caller wait for just one or two. The card is polled once a second, each read following a
    ''' one-second pause. The loop gives up after 181 polls, about three minutes, and returns with
    ''' no error. Because the starting value is ShutterUnknown, passing ShutterUnknown as a target
    ''' ends the wait at once.
    ''' </summary>
    Public Sub Wait_For_Shutter_State(ByVal Shutter_Selector As Byte, ByVal ShutterState1 As CardIo.TShutterState, ByVal ShutterState2 As CardIo.TShutterState, ByVal ShutterState3 As CardIo.TShutterState, ByVal ScriptName As String)
        Wait_For_Shutter_Link(ScriptName)
        Dim wait_Shutter_state As CardIo.TShutterState = CardIo.TShutterState.ShutterUnknown
        Dim WTime As Integer = 0
        While Not ((wait_Shutter_state = ShutterState1) Or (wait_Shutter_state = ShutterState2) Or (wait_Shutter_state = ShutterState3) Or (WTime > 180))
            Pause_Soft(1000)
            ' Abort conditions, checked before every read: the card in standby, any of a fixed
            ' list of DriverError numbers, or a DomeAction asking for a stop or do-nothing. Any of
            ' these queues a Dome_Do_Nothing command, clears DomeAction and returns, so the
            ' caller's sequence carries on from there.
            If (card.DomeState = CardIo.TDomeState.DomeOnStanBy) Or (DriverError.ErrorNum = 1102) Or (DriverError.ErrorNum = 1103) Or (DriverError.ErrorNum = 1111) Or (DriverError.ErrorNum = 1112) Or (DriverError.ErrorNum = 1121) Or (DriverError.ErrorNum = 1122) Or (DriverError.ErrorNum = 1101) Or (DriverError.ErrorNum = 1110) Or (DriverError.ErrorNum = 1120) _
                   Or (DomeAction = Action_Command.Dome_Stop) Or (DomeAction = Action_Command.Shutter_Ascom_Stop) Or (DomeAction = Action_Command.Shutter_1_Stop) Or (DomeAction = Action_Command.Shutter_2_Stop) Or (DomeAction = Action_Command.Shutter_3_Stop) Or (DomeAction = Action_Command.Dome_Do_Nothing) Then
                DomeAction_List_Add_Command(Action_Command.Dome_Do_Nothing, "", "", ScriptName)
                DomeAction = Action_Command.Dome_Do_Nothing
                Exit Sub
            End If
            wait_Shutter_state = Get_Shutter_State(Shutter_Selector)
            WTime = WTime + 1
        End While
    End Sub

    ''' <summary>
    ''' Opens all active shutters in sequence, highest number first (3, 2, 1). Each next shutter
    ''' opens only if the previous one reads ShutterIsOpen after a 2 second pause, so a stalled
    ''' shutter halts the chain without an error from this routine. The singular flag guards against
    ''' re-entry, and both flags make GetAllShuttersStatus report Opening throughout. Both are
    ''' cleared at the end whatever the outcome; with zero shutters nothing moves.
    ''' </summary>
    Public Sub Ascom_Shutter_Open_Top(ByVal ScriptName As String)
        If (st_Ascom_Shutter_Open_InProgress) Then Exit Sub
        st_Ascom_Shutter_Open_InProgress = True
        st_Ascom_Shutters_Open_InProgress = True
        Mode = Action_Mode.Shutter_Ascom_Open
        Dim No_Of_Shutters As Byte = Number_Of_Shutters()

        If No_Of_Shutters = 3 Then
            myDomeShutter_Open_Top(3, ScriptName)
            Pause_Soft(2000)
            If (Get_Shutter_State(3) = CardIo.TShutterState.ShutterIsOpen) Then myDomeShutter_Open_Top(2, ScriptName)
            Pause_Soft(2000)
            If (Get_Shutter_State(2) = CardIo.TShutterState.ShutterIsOpen) Then myDomeShutter_Open_Top(1, ScriptName)
            Pause_Soft(2000)
        End If

        If No_Of_Shutters = 2 Then
            myDomeShutter_Open_Top(2, ScriptName)
            Pause_Soft(2000)
            If (Get_Shutter_State(2) = CardIo.TShutterState.ShutterIsOpen) Then myDomeShutter_Open_Top(1, ScriptName)
            Pause_Soft(2000)
        End If
        If No_Of_Shutters = 1 Then
            myDomeShutter_Open_Top(1, ScriptName)
            Pause_Soft(2000)
        End If
        st_Ascom_Shutter_Open_InProgress = False
        st_Ascom_Shutters_Open_InProgress = False
    End Sub

    ''' <summary>
    ''' Closes in the reverse order, 1 first and then 2 and 3, each step gated on the previous
    ''' shutter reading ShutterIsClose after the 2 second pause. The Mode set here is overwritten by
    ''' each myDomeShutter_Close_Top call, which can leave it at do-nothing.
    ''' </summary>
    Public Sub Ascom_Shutter_Close_Top(ByVal ScriptName As String)
        If st_Ascom_Shutter_Close_InProgress Then Exit Sub
        st_Ascom_Shutter_Close_InProgress = True
        st_Ascom_Shutters_Close_InProgress = True
        Mode = Action_Mode.Shutter_Ascom_Close
        Dim No_Of_Shutters As Byte = Number_Of_Shutters()

        If No_Of_Shutters = 3 Then
            myDomeShutter_Close_Top(1, ScriptName)
            Pause_Soft(2000)
            If (Get_Shutter_State(1) = CardIo.TShutterState.ShutterIsClose) Then myDomeShutter_Close_Top(2, ScriptName)
            Pause_Soft(2000)
            If (Get_Shutter_State(2) = CardIo.TShutterState.ShutterIsClose) Then myDomeShutter_Close_Top(3, ScriptName)
            Pause_Soft(2000)
        End If

        If No_Of_Shutters = 2 Then
            myDomeShutter_Close_Top(1, ScriptName)
            Pause_Soft(2000)
            If (Get_Shutter_State(1) = CardIo.TShutterState.ShutterIsClose) Then myDomeShutter_Close_Top(2, ScriptName)
            Pause_Soft(2000)
        End If
        If No_Of_Shutters = 1 Then
            myDomeShutter_Close_Top(1, ScriptName)
            Pause_Soft(2000)
        End If
        st_Ascom_Shutter_Close_InProgress = False
        st_Ascom_Shutters_Close_InProgress = False
    End Sub


    ''' <summary>
    ''' Closes one shutter and blocks until it is closed, stopped, aborted or timed out.
    ''' </summary>
    Public Sub myDomeShutter_Close_Top(ByVal Shutter_Selector As Byte, ByVal ScriptName As String)

        ' An already closed shutter only clears DomeAction and Mode.
        If Get_Shutter_State(Shutter_Selector) = CardIo.TShutterState.ShutterIsClose Then
            DomeAction = Action_Command.Dome_Do_Nothing
            Mode = Action_Mode.Dome_Do_Nothing
            Exit Sub
        End If

        ' Card interlock: when enabled, closing needs the card's telescope-at-home input.
        ' Clamshell and roll-off-roof cards report it in Status_Slave, the dome card in
        ' Status_Main. Any other card type leaves ParkTelescope False, so with this setting on,
        ' those cards always refuse.
        If (My.Settings.Def_Shutter_Open_Only_If_Telescope_is_Parked_Card = True) Then
            Dim ParkTelescope As Boolean = False
            Select Case card.CardType
                Case Class_Card_Types.TCardTypes.MiveVia_Arduino_Clamshell_v10_f13
                    ParkTelescope = (card.Status_Slave.TelescopeAtHome)
                Case Class_Card_Types.TCardTypes.MiveVia_Arduino_Dome_v10_f13
                    ParkTelescope = (card.Status_Main.TelescopeAtHome)
                Case Class_Card_Types.TCardTypes.MiveVia_Arduino_RollOffRoof_v10_f13
                    ParkTelescope = (card.Status_Slave.TelescopeAtHome)
                Case Else
            End Select
            If (ParkTelescope = False) Then
                DriverError.ErrorNum = st_Errors.Shutters_Open_Close_Only_if_Telescope_AtPark_Card_Input
                DomeAction = Action_Command.Dome_Do_Nothing
                Mode = Action_Mode.Dome_Do_Nothing
                Exit Sub
            End If
        End If

        ' ASCOM interlock: needs a Global_Telescope object whose AtPark is True; with no telescope
        ' object the close is refused as well.
        If (My.Settings.Def_Shutter_Open_Only_If_Telescope_is_Parked_ASCOM = True) Then
            Dim TelescopeIsAtPark As Boolean = False
            If (Global_Telescope IsNot Nothing) Then TelescopeIsAtPark = (Global_Telescope.AtPark)
            If (TelescopeIsAtPark = False) Then
                DriverError.ErrorNum = st_Errors.Shutters_Open_Close_Only_if_Telescope_AtPark_ASCOM
                DomeAction = Action_Command.Dome_Do_Nothing
                Mode = Action_Mode.Dome_Do_Nothing
                Exit Sub
            End If
        End If


        ' From here the close is committed: sync modes are disabled, and Mode and the singular
        ' close flag are set so status queries report Closing.
        Disable_Sync_Modes_Top()
        Mode = Action_Mode.Shutters_Close
        st_Ascom_Shutter_Close_InProgress = True
        ' Dome cards need the shutter link first, which may rotate the dome to encoder 0. Mode is
        ' set again after that wait. If the dome could not reach home, the close is abandoned with
        ' the error left in DriverError.
        If (card.CardType = Class_Card_Types.TCardTypes.MiveVia_Arduino_Dome_v10_f13) Then
            FindHome_And_Wait_For_Shutter_Link(ScriptName)
            Mode = Action_Mode.Shutters_Close
            If (DriverError.ErrorNum = st_Errors.Shutter_1_Open_Blocked_No_Dome_At_Home) Then
                st_Ascom_Shutter_Close_InProgress = False
                Mode = Action_Mode.Dome_Do_Nothing
                Exit Sub
            End If
        End If

        ' Arms the card's timing checks: the move start time is recorded. The start-time check is
        ' armed only when the shutter currently reads open; the move-time check is always armed.
        card.timeCounter_Shutter_Start_Move(Shutter_Selector) = Now
        If (Get_Shutter_State(Shutter_Selector) = CardIo.TShutterState.ShutterIsOpen) Then card.Check_Shutter_StartTime(Shutter_Selector) = True
        card.Check_Shutter_MoveTime(Shutter_Selector) = True
        Shutter_Close(Shutter_Selector)

        ' Phase one waits for motion to begin (closing) or an immediate close; the start-time
        ' check is switched off after it.
        Wait_For_Shutter_State(Shutter_Selector, CardIo.TShutterState.ShutterIsClosing, CardIo.TShutterState.ShutterIsClose,
                         CardIo.TShutterState.ShutterIsClose, ScriptName)

        card.Check_Shutter_StartTime(Shutter_Selector) = False
        ' Phase two waits for the end state, closed or stopped; like phase one, it ends early on
        ' an abort condition or after about three minutes.
        Wait_For_Shutter_State(Shutter_Selector, CardIo.TShutterState.ShutterIsClose,
                               CardIo.TShutterState.ShutterStop, CardIo.TShutterState.ShutterStop, ScriptName)

        ' Whatever ended the wait, the move-time check is disarmed and a stop is issued to the
        ' shutter. The close flag, DomeAction and Mode are then reset to idle.
        card.Check_Shutter_MoveTime(Shutter_Selector) = False
        Shutter_Stop(Shutter_Selector)

        st_Ascom_Shutter_Close_InProgress = False
        DomeAction = Action_Command.Dome_Do_Nothing
        Mode = Action_Mode.Dome_Do_Nothing

    End Sub


End Module
