' Drives a USB dome controller card through a DCMlib_2_0 driver object. It turns the card's packed
' digital-state word into cached input and output flags, and it exposes dome, shutter and relay
' commands plus configuration read from and written to My.Settings. CardOpen must run first: it
' finds the device, opens a handle and pushes settings to the card. CardState_Current must then be
' read on each poll, because nearly every state property works from the Inp and Out caches it
' refreshes. Every card call shares myDome.CardError.ErrorNum, and later checks read that field to
' decide on fallbacks, critical errors and whether the card is considered present.
Option Explicit On


Imports System.Windows.Forms
Imports ASCOM
Imports ASCOM.Utilities
Imports System.Text


''' <summary>
''' One instance owns one driver object and one device handle. Its cached flags are filled in only
''' by CardInit (cleared) and by CardState_Current (decoded from the card), and its command
''' properties send writes to the card without updating those caches.
''' </summary>
Public Class MiveViaCard_v20

#Region "Constractor"
    Public Sub New()
    End Sub
#End Region

    ''' <summary>
    ''' Default input labels indexed by input role number. Slot 0 is empty because the role loops
    ''' run from 1 to 13.
    ''' </summary>
    Public DefInputName As String() = _
       {"", _
            "AzCounter", "RotateCCW", "AtHome", "Shutter 1 Open", _
            "Shutter 1 Close", "PowerFailure", "Observatory Safe", _
            "Cloud Sensor", "Rain Sensor", "Scope At Home", "Free Input", _
            "Shutter 2 Open", "Shutter 2 Close"}
    ''' <summary>
    ''' Default output labels indexed by output role number. Slot 0 is empty because the role loops
    ''' run from 1 to 18.
    ''' </summary>
    Public DefOutputName As String() = _
        {"", _
            "Rotate CCW", "Rotate CW", "Shutter Open", _
            "Shutter Close", "Telescope", "CCD", _
            "Light", "FAN", "Relase 1", _
            "Relase 2", "Relase 3", "Relase 4", _
            "Shutter 2 Open", "Shutter 2 Close", "Shift", "Scope Sync", _
            "Wind Sync", "Weather Protect"}

    Public CardType As CardIo.TCardTypes = CardIo.TCardTypes.stMiveViaUSBCard_v20

    ''' <summary>
    ''' Cached input and output states are indexed directly by the numeric role value. Input roles
    ''' must therefore fall in 0..13 and output roles in 0..18, or the array access throws.
    ''' </summary>
    Private mInp(13) As CheckState
    Private mOut(18) As CheckState
    ''' <summary>
    ''' Arrays are reference types, so these fields start as the same array objects as DefInputName
    ''' and DefOutputName. Any write through InputName or OutputName also changes the Def arrays.
    ''' Field initializers run in declaration order, which is why the Def arrays must be declared
    ''' above these.
    ''' </summary>
    Private mInputName As String() = DefInputName
    Private mOutputName As String() = DefOutputName
    ''' <summary>
    ''' Role tables. For inputs, mInpRole picks which decoded card bit a logical input reads. For
    ''' outputs, mOutRole gives the channel number sent to the card when a logical output is set or
    ''' cleared.
    ''' </summary>
    Private mInpRole(13) As CardIo.TInpRole
    Private mOutRole(18) As CardIo.TOutRole

#Region "Roles And Names From Settings"

    ''' <summary>
    ''' Overwrites the output labels from settings. The first fourteen come from configurable names,
    ''' while the last four roles get fixed text that matches their DefOutputName entries.
    ''' </summary>
    Private Sub GetOutputNamesFromDefSettings()
        OutputName(CardIo.TOutRole.RotateCCW) = My.Settings.Def_Relays_Name_01
        OutputName(CardIo.TOutRole.RotateCW) = My.Settings.Def_Relays_Name_02
        OutputName(CardIo.TOutRole.Shutter_1_Open) = My.Settings.Def_Relays_Name_03
        OutputName(CardIo.TOutRole.Shutter_1_Close) = My.Settings.Def_Relays_Name_04
        OutputName(CardIo.TOutRole.TelescopeOnOff) = My.Settings.Def_Relays_Name_05
        OutputName(CardIo.TOutRole.CCDOnOff) = My.Settings.Def_Relays_Name_06
        OutputName(CardIo.TOutRole.LightOnOff) = My.Settings.Def_Relays_Name_07
        OutputName(CardIo.TOutRole.FanOnOff) = My.Settings.Def_Relays_Name_08
        OutputName(CardIo.TOutRole.Rel1) = My.Settings.Def_Relays_Name_09
        OutputName(CardIo.TOutRole.Rel2) = My.Settings.Def_Relays_Name_10
        OutputName(CardIo.TOutRole.Rel3) = My.Settings.Def_Relays_Name_11
        OutputName(CardIo.TOutRole.Rel4) = My.Settings.Def_Relays_Name_12
        OutputName(CardIo.TOutRole.Shutter_2_Open) = My.Settings.Def_Relays_Name_13
        OutputName(CardIo.TOutRole.Shutter_2_Close) = My.Settings.Def_Relays_Name_14
        ' These four labels have no settings entries and are always set to constant strings.
        OutputName(CardIo.TOutRole.Shift) = "Shift"
        OutputName(CardIo.TOutRole.ScopeSync) = "Scope Sync"
        OutputName(CardIo.TOutRole.WindSync) = "Wind Sync"
        OutputName(CardIo.TOutRole.WeatherProtect) = "Weather Protect"
    End Sub

    ''' <summary>
    ''' Only seven input labels are loaded from settings. The other input roles keep whatever text
    ''' is already in the shared name array.
    ''' </summary>
    Private Sub GetInputNamesFromDefSettings()
        InputName(CardIo.TInpRole.AzCounter) = My.Settings.Def_Sensor_Name_01
        InputName(CardIo.TInpRole.RotateCCW) = My.Settings.Def_Sensor_Name_02
        InputName(CardIo.TInpRole.AtHome) = My.Settings.Def_Sensor_Name_03
        InputName(CardIo.TInpRole.Shutter_1_Open) = My.Settings.Def_Sensor_Name_04
        InputName(CardIo.TInpRole.Shutter_1_Close) = My.Settings.Def_Sensor_Name_05
        InputName(CardIo.TInpRole.Shutter_2_Open) = My.Settings.Def_Sensor_Name_06
        InputName(CardIo.TInpRole.Shutter_2_Close) = My.Settings.Def_Sensor_Name_07
    End Sub

    ''' <summary>
    ''' Fills the output channel map. Each logical output gets the channel number stored in
    ''' settings, cast to TOutRole so that OutRoleToOutput can later turn it into a Byte for the
    ''' card.
    ''' </summary>
    Private Sub GetOutRoleFromDefSettings()
        OutRole(CardIo.TOutRole.RotateCCW) = CType(My.Settings.Def_Relays_Role_Number_01_Rotation_CCW, CardIo.TOutRole)
        OutRole(CardIo.TOutRole.RotateCW) = CType(My.Settings.Def_Relays_Role_Number_02_Rotation_CW, CardIo.TOutRole)
        OutRole(CardIo.TOutRole.Shutter_1_Open) = CType(My.Settings.Def_Relays_Role_Number_03_Shutter_1_Open, CardIo.TOutRole)
        OutRole(CardIo.TOutRole.Shutter_1_Close) = CType(My.Settings.Def_Relays_Role_Number_04_Shutter_1_Close, CardIo.TOutRole)
        OutRole(CardIo.TOutRole.TelescopeOnOff) = CType(My.Settings.Def_Relays_Role_Number_05_Scope_On_Off, CardIo.TOutRole)
        OutRole(CardIo.TOutRole.CCDOnOff) = CType(My.Settings.Def_Relays_Role_Number_06_CCD_On_Off, CardIo.TOutRole)
        OutRole(CardIo.TOutRole.LightOnOff) = CType(My.Settings.Def_Relays_Role_Number_07_Light_On_Off, CardIo.TOutRole)
        OutRole(CardIo.TOutRole.FanOnOff) = CType(My.Settings.Def_Relays_Role_Number_08_Fan_On_Off, CardIo.TOutRole)
        OutRole(CardIo.TOutRole.Rel1) = CType(My.Settings.Def_Relays_Role_Number_09_REL1, CardIo.TOutRole)
        OutRole(CardIo.TOutRole.Rel2) = CType(My.Settings.Def_Relays_Role_Number_10_REL2, CardIo.TOutRole)
        OutRole(CardIo.TOutRole.Rel3) = CType(My.Settings.Def_Relays_Role_Number_11_REL3, CardIo.TOutRole)
        OutRole(CardIo.TOutRole.Rel4) = CType(My.Settings.Def_Relays_Role_Number_12_REL4, CardIo.TOutRole)
        OutRole(CardIo.TOutRole.Shutter_2_Open) = CType(My.Settings.Def_Relays_Role_Number_13_Shutter2_Open, CardIo.TOutRole)
        OutRole(CardIo.TOutRole.Shutter_2_Close) = CType(My.Settings.Def_Relays_Role_Number_14_Shutter2_Close, CardIo.TOutRole)
        ' The last four outputs map to fixed channel numbers instead of settings values. Changing
        ' them changes which card channel Shift, ScopeSync, WindSync and WeatherProtect drive.
        OutRole(CardIo.TOutRole.Shift) = CType(29, CardIo.TOutRole)
        OutRole(CardIo.TOutRole.ScopeSync) = CType(30, CardIo.TOutRole)
        OutRole(CardIo.TOutRole.WindSync) = CType(31, CardIo.TOutRole)
        OutRole(CardIo.TOutRole.WeatherProtect) = CType(32, CardIo.TOutRole)
    End Sub

    ''' <summary>
    ''' Fills the input indirection table from settings. GetInput looks up this table before
    ''' choosing a decoded bit, so a settings value can point one logical input at another input's
    ''' bit.
    ''' </summary>
    Private Sub GetInputRoleFromDefSettings()
        InpRole(CardIo.TInpRole.AzCounter) = CType(My.Settings.Def_Sensor_Role_Number_01_Az_Counter, CardIo.TInpRole)
        InpRole(CardIo.TInpRole.RotateCCW) = CType(My.Settings.Def_Sensor_Role_Number_02_Rotate_CCW, CardIo.TInpRole)
        InpRole(CardIo.TInpRole.AtHome) = CType(My.Settings.Def_Sensor_Role_Number_03_Home, CardIo.TInpRole)
        InpRole(CardIo.TInpRole.Shutter_1_Open) = CType(My.Settings.Def_Sensor_Role_Number_04_Shutter_1_Open, CardIo.TInpRole)
        InpRole(CardIo.TInpRole.Shutter_1_Close) = CType(My.Settings.Def_Sensor_Role_Number_05_Shutter_1_Close, CardIo.TInpRole)
        InpRole(CardIo.TInpRole.Shutter_2_Open) = CType(My.Settings.Def_Sensor_Role_Number_06_Shutter_2_Open, CardIo.TInpRole)
        InpRole(CardIo.TInpRole.Shutter_2_Close) = CType(My.Settings.Def_Sensor_Role_Number_07_Shutter_2_Close, CardIo.TInpRole)
        InpRole(CardIo.TInpRole.ScopeAthome) = CType(My.Settings.Def_Sensor_Role_Number_08_Scope_At_Home, CardIo.TInpRole)
        InpRole(CardIo.TInpRole.RainSensor) = CType(My.Settings.Def_Sensor_Role_Number_09_Rain_Sensor, CardIo.TInpRole)
        InpRole(CardIo.TInpRole.CloudSensor) = CType(My.Settings.Def_Sensor_Role_Number_10_Cloud_Sensor, CardIo.TInpRole)
        InpRole(CardIo.TInpRole.ObservatorySafe) = CType(My.Settings.Def_Sensor_Role_Number_11_Observatory_Safe, CardIo.TInpRole)
        InpRole(CardIo.TInpRole.PowerFailure) = CType(My.Settings.Def_Sensor_Role_Number_12_Power_Failure, CardIo.TInpRole)
        InpRole(CardIo.TInpRole.FreeInput) = CType(My.Settings.Def_Sensor_Role_Number_13_Free_Input, CardIo.TInpRole)
    End Sub

#End Region

#Region "Card Inputs And Outputs Bits"

    ''' <summary>
    ''' Resolves an input role in two steps. It first takes InpRole(i) from the configured table,
    ''' then returns the Inp property for that mapped role. For example, if settings map AtHome to
    ''' the RotateCCW role, GetInput(AtHome) returns Inp2, which is always Unchecked. A mapped value
    ''' that matches no case leaves the result at its default, Unchecked.
    ''' </summary>
    Default Private ReadOnly Property GetInput(ByVal i As CardIo.TInpRole) As CheckState
        Get
            ' The Select uses the mapped role, not i itself. This is the only place where input
            ' remapping takes effect.
            Select Case InpRole(i)
                Case CardIo.TInpRole.AzCounter
                    GetInput = Inp1
                Case CardIo.TInpRole.RotateCCW
                    GetInput = Inp2
                Case CardIo.TInpRole.AtHome
                    GetInput = Inp3
                Case CardIo.TInpRole.Shutter_1_Open
                    GetInput = Inp4
                Case CardIo.TInpRole.Shutter_1_Close
                    GetInput = Inp5
                Case CardIo.TInpRole.Shutter_2_Open
                    GetInput = Inp6
                Case CardIo.TInpRole.Shutter_2_Close
                    GetInput = Inp7
                Case CardIo.TInpRole.ScopeAthome
                    GetInput = Inp8
                Case CardIo.TInpRole.RainSensor
                    GetInput = Inp9
                Case CardIo.TInpRole.CloudSensor
                    GetInput = Inp10
                Case CardIo.TInpRole.ObservatorySafe
                    GetInput = Inp11
                Case CardIo.TInpRole.PowerFailure
                    GetInput = Inp12
                Case CardIo.TInpRole.FreeInput
                    GetInput = Inp13
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Maps output roles to decoded bits with a fixed table. Unlike GetInput, it does not consult
    ''' OutRole, so the read mapping stays fixed even when the write channels are remapped in
    ''' settings.
    ''' </summary>
    Private ReadOnly Property GetOutput(ByVal i As CardIo.TOutRole) As CheckState
        Get
            Select Case i
                Case CardIo.TOutRole.RotateCCW
                    GetOutput = Out1
                Case CardIo.TOutRole.RotateCW
                    GetOutput = Out2
                Case CardIo.TOutRole.Shutter_1_Open
                    GetOutput = Out3
                Case CardIo.TOutRole.Shutter_1_Close
                    GetOutput = Out4
                Case CardIo.TOutRole.TelescopeOnOff
                    GetOutput = Out5
                Case CardIo.TOutRole.CCDOnOff
                    GetOutput = Out6
                Case CardIo.TOutRole.LightOnOff
                    GetOutput = Out7
                Case CardIo.TOutRole.FanOnOff
                    GetOutput = Out8
                Case CardIo.TOutRole.Rel1
                    GetOutput = Out9
                Case CardIo.TOutRole.Rel2
                    GetOutput = Out10
                Case CardIo.TOutRole.Rel3
                    GetOutput = Out11
                Case CardIo.TOutRole.Rel4
                    GetOutput = Out12
                Case CardIo.TOutRole.Shutter_2_Open
                    GetOutput = Out13
                Case CardIo.TOutRole.Shutter_2_Close
                    GetOutput = Out14
                Case CardIo.TOutRole.Shift
                    GetOutput = Out15
                Case CardIo.TOutRole.ScopeSync
                    GetOutput = Out16
                Case CardIo.TOutRole.WindSync
                    GetOutput = Out17
                Case CardIo.TOutRole.WeatherProtect
                    GetOutput = Out18
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Each InpN and OutN property extracts one bit of the last CardState word read from the card.
    ''' Inputs sit in bits 12 to 19, 26, 27 and 32. Outputs sit in bits 0 to 7, 20 to 25 and 28 to
    ''' 31.
    ''' </summary>
    Private ReadOnly Property Inp1() As CheckState
        Get
            Return getBit(CLng(CardState), 12)
        End Get
    End Property

    ''' <summary>
    ''' Input 2 is not decoded from the card word and always reports Unchecked.
    ''' </summary>
    Private ReadOnly Property Inp2() As CheckState
        Get
            Return CheckState.Unchecked
        End Get
    End Property

    Private ReadOnly Property Inp3() As CheckState
        Get
            Return getBit(CLng(CardState), 13)
        End Get
    End Property

    Private ReadOnly Property Inp4() As CheckState
        Get
            Return getBit(CLng(CardState), 14)
        End Get
    End Property

    Private ReadOnly Property Inp5() As CheckState
        Get
            Return getBit(CLng(CardState), 15)
        End Get
    End Property

    Private ReadOnly Property Inp6() As CheckState
        Get
            Return getBit(CLng(CardState), 26)
        End Get
    End Property

    Private ReadOnly Property Inp7() As CheckState
        Get
            Return getBit(CLng(CardState), 27)
        End Get
    End Property

    Private ReadOnly Property Inp8() As CheckState
        Get
            Return getBit(CLng(CardState), 17)
        End Get
    End Property

    Private ReadOnly Property Inp9() As CheckState
        Get
            ' Bit 32 lies above the low 32 bits. The word is handled as a 64-bit Long, so getBit
            ' can still reach it.
            Return getBit(CLng(CardState), 32)
        End Get
    End Property

    Private ReadOnly Property Inp10() As CheckState
        Get
            Return getBit(CLng(CardState), 19)
        End Get
    End Property

    Private ReadOnly Property Inp11() As CheckState
        Get
            Return getBit(CLng(CardState), 18)
        End Get
    End Property

    ''' <summary>
    ''' The power-failure input does not come from CardState. It returns m_PowerFailure, which
    ''' changes only when Input_PowerFailure is read, so this value is as fresh as the last read of
    ''' that property.
    ''' </summary>
    Private ReadOnly Property Inp12() As CheckState
        Get
            Return CType(m_PowerFailure, CheckState)
        End Get
    End Property

    Private ReadOnly Property Inp13() As CheckState
        Get
            Return getBit(CLng(CardState), 16)
        End Get
    End Property

    ''' <summary>
    ''' Worked example: a CardState of 5 has bits 0 and 2 set, so Out1 (rotate CCW) and Out3
    ''' (shutter 1 open) report Checked and all other outputs report Unchecked.
    ''' </summary>
    Private ReadOnly Property Out1() As CheckState
        Get
            Return getBit(CLng(CardState), 0)
        End Get
    End Property

    Private ReadOnly Property Out2() As CheckState
        Get
            Return getBit(CLng(CardState), 1)
        End Get
    End Property

    Private ReadOnly Property Out3() As CheckState
        Get
            Return getBit(CLng(CardState), 2)
        End Get
    End Property

    Private ReadOnly Property Out4() As CheckState
        Get
            Return getBit(CLng(CardState), 3)
        End Get
    End Property

    ''' <summary>
    ''' Outputs 5 to 8 take bits 7 down to 4 in reverse order: Out5 is bit 7 and Out8 is bit 4.
    ''' </summary>
    Private ReadOnly Property Out5() As CheckState
        Get
            Return getBit(CLng(CardState), 7)
        End Get
    End Property

    Private ReadOnly Property Out6() As CheckState
        Get
            Return getBit(CLng(CardState), 6)
        End Get
    End Property

    Private ReadOnly Property Out7() As CheckState
        Get
            Return getBit(CLng(CardState), 5)
        End Get
    End Property

    Private ReadOnly Property Out8() As CheckState
        Get
            Return getBit(CLng(CardState), 4)
        End Get
    End Property

    ''' <summary>
    ''' Relay outputs 9 to 14 take consecutive bits 20 to 25. Outputs 15 to 18 skip bits 26 and 27,
    ''' which are shutter 2 inputs, and use bits 28 to 31.
    ''' </summary>
    Private ReadOnly Property Out9() As CheckState
        Get
            Return getBit(CLng(CardState), 20)
        End Get
    End Property

    Private ReadOnly Property Out10() As CheckState
        Get
            Return getBit(CLng(CardState), 21)
        End Get
    End Property

    Private ReadOnly Property Out11() As CheckState
        Get
            Return getBit(CLng(CardState), 22)
        End Get
    End Property

    Private ReadOnly Property Out12() As CheckState
        Get
            Return getBit(CLng(CardState), 23)
        End Get
    End Property

    Private ReadOnly Property Out13() As CheckState
        Get
            Return getBit(CLng(CardState), 24)
        End Get
    End Property

    Private ReadOnly Property Out14() As CheckState
        Get
            Return getBit(CLng(CardState), 25)
        End Get
    End Property

    Private ReadOnly Property Out15() As CheckState
        Get
            Return getBit(CLng(CardState), 28)
        End Get
    End Property

    Private ReadOnly Property Out16() As CheckState
        Get
            Return getBit(CLng(CardState), 29)
        End Get
    End Property

    Private ReadOnly Property Out17() As CheckState
        Get
            Return getBit(CLng(CardState), 30)
        End Get
    End Property

    Private ReadOnly Property Out18() As CheckState
        Get
            Return getBit(CLng(CardState), 31)
        End Get
    End Property

    ''' <summary>
    ''' Builds the name from the first eight bytes of the first discovered device entry, converting
    ''' each byte to a character with Chr. When discovery has found nothing, it returns a fixed text
    ''' instead.
    ''' </summary>
    Public ReadOnly Property FTDIDeviceName() As String
        Get
            If CardCounts > 0 Then
                Dim DeviceName As String = ""
                For i As Integer = 0 To 7
                    ' Only CardList(0) is used. Any further devices found by FindDevices are not
                    ' named here.
                    DeviceName = DeviceName & Chr(CardList(0)(i))
                Next
                Return DeviceName
            Else
                Return "No FTDI Found"
            End If
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Raw access to the cached input flags. The getter does not read the card, so values are only
    ''' as current as the last CardState_Current read.
    ''' </summary>
    Public Property Inp(ByVal i As CardIo.TInpRole) As CheckState
        Get
            Return mInp(i)
        End Get
        Set(ByVal value As CheckState)
            mInp(i) = value
        End Set
    End Property

    Public Property Out(ByVal i As CardIo.TOutRole) As CheckState
        Get
            Return mOut(i)
        End Get
        Set(ByVal value As CheckState)
            mOut(i) = value
        End Set
    End Property

    ''' <summary>
    ''' Label accessors write into the shared array that also backs DefInputName and DefOutputName.
    ''' </summary>
    Public Property InputName(ByVal i As CardIo.TInpRole) As String
        Get
            Return mInputName(i)
        End Get
        Set(ByVal value As String)
            mInputName(i) = value
        End Set
    End Property

    Public Property OutputName(ByVal i As CardIo.TOutRole) As String
        Get
            Return mOutputName(i)
        End Get
        Set(ByVal value As String)
            mOutputName(i) = value
        End Set
    End Property

    ''' <summary>
    ''' InpRole stores which role's bit a logical input reads. OutRole stores the card channel a
    ''' logical output drives. Both are indexed by the numeric role value.
    ''' </summary>
    Public Property InpRole(ByVal i As CardIo.TInpRole) As CardIo.TInpRole
        Get
            Return mInpRole(i)
        End Get
        Set(ByVal value As CardIo.TInpRole)
            mInpRole(i) = value
        End Set
    End Property

    Public Property OutRole(ByVal i As CardIo.TOutRole) As CardIo.TOutRole
        Get
            Return mOutRole(i)
        End Get
        Set(ByVal value As CardIo.TOutRole)
            mOutRole(i) = value
        End Set
    End Property


    Public ReadOnly Property CardName
        Get
            Return "MiveViaUSBCard v2.0"
        End Get
    End Property


#Region "Roles And Names Init"

    ''' <summary>
    ''' Reloads roles first, then names, from settings. It does not clear cached states or touch the
    ''' device, unlike CardInit.
    ''' </summary>
    Public Sub SetInpOutRolesAndNamesFromDefSettings()
        GetInputRoleFromDefSettings()
        GetOutRoleFromDefSettings()
        GetOutputNamesFromDefSettings()
        GetInputNamesFromDefSettings()

    End Sub

#End Region

#Region "Add Card v2.0 Funtions"

    ''' <summary>
    ''' The driver object is created with the instance. All hardware access goes through it together
    ''' with CardHandler.
    ''' </summary>
    Private Card As New DCMlib_2_0.DCMClass_2_0
    ''' <summary>
    ''' CardHandler and CardCounts are declared without a type, so they are Object values.
    ''' CardHandler stays 0 until CardOpen succeeds in opening a device.
    ''' </summary>
    Private CardHandler = 0
    Private CardCounts = 0 ' Find Device Count
    ''' <summary>
    ''' Holds up to 64 device entries filled in by FindDevices. Each entry is a byte array, and
    ''' FTDIDeviceName reads the first eight bytes of entry 0.
    ''' </summary>
    Private CardList(0 To 63)() As Byte

    ''' <summary>
    ''' Resets the caches, loads roles and names from settings, and runs device discovery once.
    ''' Discovery is skipped when devices have already been counted, so calling it again does not
    ''' search the USB bus a second time.
    ''' </summary>
    Private Function CardInit()
        Dim i As Integer
        ' Clearing the caches matters because later command setters compare the requested state
        ' against Out. A stale Checked value would stop the first write from reaching the card.
        For i = 1 To 13
            Inp(CType(i, CardIo.TInpRole)) = CheckState.Unchecked
        Next
        For i = 1 To 18
            Out(CType(i, CardIo.TOutRole)) = CheckState.Unchecked
        Next

        ' Roles must be loaded before any CardState_Current read, because GetInput depends on
        ' InpRole.
        GetInputRoleFromDefSettings()
        GetOutRoleFromDefSettings()
        GetOutputNamesFromDefSettings()
        GetInputNamesFromDefSettings()

        ' Check if the card is attached
        If CardCounts = 0 Then
            ' FindDevices fills CardList and reports its status in the shared error field. The
            ' count it returns decides whether CardOpen goes on to open a device.
            CardCounts = Card.FindDevices(CardList, myDome.CardError.ErrorNum)
            ' The discovery status is cleared right away, so a nonzero code from the search does
            ' not make CardExists report the card as missing afterwards.
            myDome.CardError.ErrorNum = 0
        End If

        Return CardCounts
    End Function

    Public Property DomeAzCounterFor360() As UInteger
        Get
            Return CType(My.Settings.Def_DomeAzCounterFor360, UInteger)
        End Get
        Set(ByVal value As UInteger)
            My.Settings.Def_DomeAzCounterFor360 = CType(value, Integer)
        End Set
    End Property


    ''' <summary>
    ''' Opens the first discovered device and pushes the whole configuration from My.Settings to it.
    ''' The order is: counter limits, stop time, home position, shutter layout, power mode,
    ''' debounce, auto-close, battery thresholds, home-sensor polarity, thermostat readback, then a
    ''' final stop. It returns the device count, and sets error 100 when no device exists.
    ''' </summary>
    Public Function CardOpen()
        ' Discovery runs here if it has not happened yet, so callers can call CardOpen without
        ' calling CardInit first.
        If CardCounts = 0 Then CardInit()

        If CardCounts > 0 Then
            ' Configuration runs only if opening left the shared error field at 0. On failure, the
            ' handle is kept but nothing else is sent.
            CardHandler = Card.OpenDevices(CardList(0), myDome.CardError.ErrorNum)
            If myDome.CardError.ErrorNum = 0 Then

                Card.SetCounterMaxExt(CardHandler, My.Settings.Def_DomeAzCounter_Max, myDome.CardError.ErrorNum)
                Card.SetCounterMinExt(CardHandler, My.Settings.Def_DomeAzCounter_Min, myDome.CardError.ErrorNum)

                DomeAzCounterFor360 = CType(My.Settings.Def_DomeAzCounterFor360, UInteger)

                ' The settings value is divided by 4 and rounded by CInt, which uses banker's
                ' rounding. For example, 1000 gives 250, and 1002 gives 250.5, which rounds to
                ' 250.
                Card.SetStopTime(CardHandler, CInt((My.Settings.Def_DomeStopPause) / 4), myDome.CardError.ErrorNum)
                ' Converts the home angle into counts measured back from a full turn. With 720
                ' counts per turn and home at 90 degrees: 360 / 720 = 0.5 degrees per count, 90 /
                ' 0.5 = 180 counts, 720 - 180 = 540. The result is limited to a Short (up to 32767)
                ' for the conversion below.
                Dim t As UInteger = CType(My.Settings.Def_DomeAzCounterFor360 - (My.Settings.Def_DomeHomePosition / (360 / My.Settings.Def_DomeAzCounterFor360)), UInteger)
                Card.SetHomeSensorPosition(CardHandler, CType(Math.Min(t, CUInt(Short.MaxValue)), Short), myDome.CardError.ErrorNum)
                ' The card receives 1 for two shutters and 0 for one. IIf returns an Object, so
                ' CInt converts it back to an Integer.
                Dim Pom As Integer = CInt(IIf(My.Settings.Def_Use_Two_Shutters = True, 1, 0))
                Card.SetShutterConfig(CardHandler, CType(Pom, UInteger), myDome.CardError.ErrorNum)
                ' The value is inverted: a cable-powered shutter gives 0 and anything else gives
                ' 1. The Shutter_Power_OnlyAtHomePosition setter turns this into the byte sent to
                ' the card.
                Pom = CInt(IIf(My.Settings.Def_Shutter_Powered_By_Cable = True, 0, 1))
                Shutter_Power_OnlyAtHomePosition = Pom
                CardSetDebounceTime_Counter(My.Settings.Def_DebounceTime_Counter)
                CardSetDebounceTime_Sensors(My.Settings.Def_DebounceTime_Sensors)
                ' ---------------------------------------------------------------------------------------------
                Dim t3 As Integer = 5 * My.Settings.Def_GoToPowerFail_Counter_Max
                Card.SetAutoCloseTime(CardHandler, CType(t3, UInteger), myDome.CardError.ErrorNum)
                ' ---------------------------------------------------------------------------------------------
                Low_Battery_Treshold_Dome = CType(My.Settings.Def_Low_Battery_Treshold_Dome, Single)
                ' Assigning the two battery thresholds goes through their property setters. Those
                ' setters write the values straight to the card and do not store them in this
                ' class.
                Low_Battery_Treshold_Shutter = CType(My.Settings.Def_Low_Battery_Treshold_Shutter, Single)
                Dim AutoCloseEvents As Integer = Shutter_AutoClose_Events ' Reading the events updates My.Settings
                ' Home-sensor polarity is sent as 1 when the negation setting is on, otherwise 0.
                If My.Settings.Def_Card_NegHomeSensor = True Then
                    Card.NegHomeSensorActiveState(CardHandler, 1, myDome.CardError.ErrorNum)
                Else
                    Card.NegHomeSensorActiveState(CardHandler, 0, myDome.CardError.ErrorNum)
                End If

                ' Setup Card Connect Settings
                Thermostats_Get_Settings_From_Card()

                ' The card is stopped as the last configuration step, after the thermostat
                ' settings have been copied from the card into My.Settings.
                Card.Stop(CardHandler, myDome.CardError.ErrorNum)
            End If
        Else
            ' No device found: the handle is reset to 0, so CardClose skips the close call.
            CardHandler = 0
        End If

        ' Error 100 is the code that CardCriticalErrors treats as critical when no card has been
        ' found.
        If CardCounts = 0 Then
            myDome.CardError.ErrorNum = 100
        End If

        Return CardCounts


    End Function

    ''' <summary>
    ''' Closes the device only if a handle was opened and the shared error field is not 20. With
    ''' code 20 the close call is skipped.
    ''' </summary>
    Public Sub CardClose()
        If CardHandler > 0 And myDome.CardError.ErrorNum <> 20 Then
            Card.CloseDevice(CardHandler, myDome.CardError.ErrorNum)
        End If
    End Sub

    Public ReadOnly Property CardStateTxt() As String
        Get
            If CardCounts = 0 Then
                Return "MiveViaUSB Card ver. 2.0 not found"
            Else
                Return "MiveViaUSB Card ver. 2.0 connected"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns True only for shared error codes 1, 2, 3 and 100. Any other code, including 0,
    ''' counts as non-critical.
    ''' </summary>
    Public Function CardCriticalErrors() As Boolean
        Dim t As Boolean = False
        If myDome.CardError.ErrorNum = 1 Or myDome.CardError.ErrorNum = 2 Or myDome.CardError.ErrorNum = 3 Or myDome.CardError.ErrorNum = 100 Then t = True
        Return t
    End Function

    ''' <summary>
    ''' The card counts as present when at least one device was found and the shared error field is
    ''' zero, negative or exactly 33. Any other positive code makes CardState_Current skip reading
    ''' the card.
    ''' </summary>
    Public ReadOnly Property CardExists() As Boolean
        Get
            If CardCounts > 0 Then
                CardExists = True
                ' Code 33 is tolerated here, so the card still counts as present while that code
                ' is set.
                If (myDome.CardError.ErrorNum > 0) And (myDome.CardError.ErrorNum <> 33) Then CardExists = False
            Else
                CardExists = False
            End If
            Return CardExists
        End Get
    End Property

    ''' <summary>
    ''' Byte-indexed versions of the label accessors. The index is cast to the role enum, so 1 means
    ''' role value 1.
    ''' </summary>
    Public Property GetInputName(ByVal i As Byte) As String
        Get
            GetInputName = InputName(CType(i, CardIo.TInpRole))
        End Get
        Set(ByVal value As String)
            InputName(CType(i, CardIo.TInpRole)) = value
        End Set
    End Property

    Public Property GetOutputName(ByVal i As Byte) As String
        Get
            Return OutputName(CType(i, CardIo.TOutRole))
        End Get
        Set(ByVal value As String)
            OutputName(CType(i, CardIo.TOutRole)) = value
        End Set
    End Property

    ''' <summary>
    ''' Converts the Long to its eight bytes and wraps them in a BitArray, whose index 0 is the
    ''' least significant bit of the first byte. For example, 4096 gives bit 12 Checked. The
    ''' returned 1 or 0 become CheckState.Checked and CheckState.Unchecked.
    ''' </summary>
    Shared Function getBit(ByVal value As Long, ByVal BitNumber As Integer) As Windows.Forms.CheckState
        Dim bits As New System.Collections.BitArray(System.BitConverter.GetBytes(value))
        ' A Long always yields 64 bits. When the requested bit number exceeds the length, no
        ' branch assigns a value and the function returns the default, Unchecked.
        If bits.Length >= BitNumber Then
            If (bits(BitNumber)) Then
                getBit = 1
            Else
                getBit = 0
            End If
        End If
    End Function

#Region "Card All Input/Output Read And Write Procedures"

    ''' <summary>
    ''' CardState holds the most recent word returned by CardState_Current, and all InpN and OutN
    ''' decoders read it. CardStateOld is set only by callers through CardState_Old and serves as
    ''' the fallback when a read fails.
    ''' </summary>
    Private CardState As ULong = 0, CardStateCurrent As ULong = 0, CardStateOld As ULong = 0
    Private CardActionCurrent As CardIo.TAction, CardActionOld As CardIo.TAction


    ''' <summary>
    ''' Lets the polling caller store the last good word, which CardState_Current falls back to on a
    ''' read error.
    ''' </summary>
    Public Property CardState_Old() As ULong
        Get
            Return CardStateOld
        End Get
        Set(ByVal value As ULong)
            CardStateOld = value
        End Set
    End Property

    ''' <summary>
    ''' Reading this property refreshes the state. It zeroes CardState, reads the card's digital
    ''' word when CardExists is True, then redecodes all 18 outputs and 13 inputs into the caches.
    ''' When the card is missing it returns 0 and leaves the caches untouched. Call it before
    ''' reading any dome, shutter or relay state property.
    ''' </summary>
    Public ReadOnly Property CardState_Current() As ULong
        Get
            ' Zeroing first means a missing card is reported as an all-clear word, not as the
            ' previous reading.
            CardState = 0
            If CardExists = True Then
                CardState = Card.ReadAllDigitalExt(CardHandler, myDome.CardError.ErrorNum)
                ' On a read error, the word the caller last stored in CardState_Old is used
                ' instead, and the code pauses for 100 through Dome_TopLevel_Command.Pause_Soft
                ' before decoding.
                If myDome.CardError.ErrorNum <> 0 Then CardState = CardStateOld : Dome_TopLevel_Command.Pause_Soft(100)


                ' Outputs are decoded by fixed role through GetOutput. Inputs go through GetInput
                ' and so follow the InpRole remapping.
                For i As Integer = 1 To 18
                    Out(CType(i, CardIo.TOutRole)) = GetOutput(CType(i, CardIo.TOutRole))
                Next
                For i As Integer = 1 To 13
                    Inp(CType(i, CardIo.TInpRole)) = GetInput(CType(i, CardIo.TInpRole))
                Next

            End If
            Return CardState
        End Get

    End Property

#End Region


    ''' <summary>
    ''' Dome_State caches the last result of the DomeState getter, which DomeStateTxt reports.
    ''' DomeCommand and DomeCommandOld are plain storage for callers and are never sent to the card.
    ''' </summary>
    Private Dome_State As CardIo.TDomeState = CardIo.TDomeState.DomeStop
    Private Dome_Command As CardIo.TDomeState = CardIo.TDomeState.DomeStop
    Private Dome_Command_Old As CardIo.TDomeState = CardIo.TDomeState.DomeStop
#Region "Dome Commands"
    Public Property DomeCommand() As CardIo.TDomeState
        Get
            Return Dome_Command
        End Get
        Set(ByVal value As CardIo.TDomeState)
            Dome_Command = value
        End Set
    End Property

    Public Property DomeCommandOld() As CardIo.TDomeState
        Get
            Return Dome_Command_Old
        End Get
        Set(ByVal value As CardIo.TDomeState)
            Dome_Command_Old = value
        End Set
    End Property

    ''' <summary>
    ''' Derives the dome state from the cached outputs by checking conditions in order, so later
    ''' matches override earlier ones. The precedence is error 112 (standby), then stop, then CW,
    ''' then CCW, then a RotateTo command, then Unknown. If both rotate outputs are on at once, none
    ''' of the output checks match.
    ''' </summary>
    Public ReadOnly Property DomeState() As CardIo.TDomeState
        Get
            ' Starting from Unknown means the text becomes "Card Error" when no condition matches,
            ' for example when both rotate outputs are set.
            Dome_State = CardIo.TDomeState.DomeUnknown
            If DomeCommand = CardIo.TDomeState.DomeRotateTo Then Dome_State = CardIo.TDomeState.DomeRotateTo
            If DomeRotateCCW = CheckState.Checked Then Dome_State = CardIo.TDomeState.DomeRotateCCW
            If DomeRotateCW = CheckState.Checked Then Dome_State = CardIo.TDomeState.DomeRotateCW
            If DomeStop = CheckState.Checked Then Dome_State = CardIo.TDomeState.DomeStop
            If myDome.CardError.ErrorNum = 112 Then Dome_State = CardIo.TDomeState.DomeOnStanBy

            Return Dome_State
        End Get
    End Property

    ''' <summary>
    ''' Reports the value stored by the last DomeState read, not a fresh one, so DomeState must be
    ''' read first.
    ''' </summary>
    Public ReadOnly Property DomeStateTxt() As String
        Get
            Select Case Dome_State
                Case CardIo.TDomeState.DomeStop
                    Return "Stop"

                Case CardIo.TDomeState.DomeRotateCW
                    Return "Rotate CW"

                Case CardIo.TDomeState.DomeRotateCCW
                    Return "Rotate CCW"

                Case CardIo.TDomeState.DomeRotateTo
                    Return "Rotate To"

                Case CardIo.TDomeState.DomeOnStanBy
                    Return "StandBy"

                Case CardIo.TDomeState.DomeFindHome
                    Return "FindHome"

                Case CardIo.TDomeState.DomeUnknown
                    Return "Card Error"

                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public Sub FindHome()
        Card.FindHome(CardHandler, myDome.CardError.ErrorNum)
    End Sub

    ''' <summary>
    ''' Direction getters report Checked only when exactly that one rotate output is on in the
    ''' cache. The setters forward to setStateOutDigitalChannel, which writes only if the requested
    ''' state differs from the cache.
    ''' </summary>
    Public Property DomeRotateCCW() As CheckState
        Get
            DomeRotateCCW = CheckState.Unchecked
            If (Out(CardIo.TOutRole.RotateCCW) = CheckState.Checked) And (Out(CardIo.TOutRole.RotateCW) = CheckState.Unchecked) Then DomeRotateCCW = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.RotateCCW, value)
        End Set
    End Property

    Public Property DomeRotateCW() As CheckState
        Get
            DomeRotateCW = CheckState.Unchecked
            If (Out(CardIo.TOutRole.RotateCW) = CheckState.Checked) And (Out(CardIo.TOutRole.RotateCCW) = CheckState.Unchecked) Then DomeRotateCW = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.RotateCW, value)
        End Set
    End Property

    ''' <summary>
    ''' Stop is read as both rotate outputs being off in the cache.
    ''' </summary>
    Public Property DomeStop() As CheckState
        Get
            DomeStop = CheckState.Unchecked
            If (Out(CardIo.TOutRole.RotateCCW) = CheckState.Unchecked) And (Out(CardIo.TOutRole.RotateCW) = CheckState.Unchecked) Then DomeStop = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            ' Any assigned value, Checked or not, issues a card stop.
            Card.Stop(CardHandler, myDome.CardError.ErrorNum)

        End Set
    End Property

    ''' <summary>
    ''' Starts a rotation of a given number of counter steps in one direction. The step count is
    ''' clamped to the 16-bit unsigned range the card call accepts. Any direction other than CW or
    ''' CCW sends nothing.
    ''' </summary>
    Public Sub DomeRotate(ByVal direction As CardIo.TDomeState, ByVal DeltaAzCounter As Long)
        ' Clamping comes before conversion, so ToUInt16 cannot overflow. For example, 70000
        ' becomes 65535 and -5 becomes 0.
        If DeltaAzCounter > 65535 Then DeltaAzCounter = 65535
        If DeltaAzCounter < 0 Then DeltaAzCounter = 0
        DeltaAzCounter = CLng(Convert.ToUInt16(DeltaAzCounter))

        Select Case direction
            Case CardIo.TDomeState.DomeRotateCCW
                Card.CCWRotation(CardHandler, CUShort(DeltaAzCounter), myDome.CardError.ErrorNum)
            Case CardIo.TDomeState.DomeRotateCW
                Card.CWRotation(CardHandler, CUShort(DeltaAzCounter), myDome.CardError.ErrorNum)
        End Select

    End Sub

#End Region

#End Region

    ' Shutter Data
    Private m_Shutter_1_State As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_1_Command As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_1_Command_Old As CardIo.TShutterState = CardIo.TShutterState.ShutterStop

#Region "Shutter 1 Commands"
    Public Property Shutter_1_Command() As CardIo.TShutterState
        Get
            Return m_Shutter_1_Command
        End Get
        Set(ByVal value As CardIo.TShutterState)
            m_Shutter_1_Command = value
        End Set
    End Property

    Public Property Shutter_1_CommandOld() As CardIo.TShutterState
        Get
            Return m_Shutter_1_Command_Old
        End Get
        Set(ByVal value As CardIo.TShutterState)
            m_Shutter_1_Command_Old = value
        End Set
    End Property

    ''' <summary>
    ''' Derives shutter 1 state from the cached outputs and end-position inputs, with later checks
    ''' overriding earlier ones. The precedence is opening output, closing output, closed sensor,
    ''' open sensor, both outputs off, then Unknown. While a motor output is on, the state shows
    ''' movement even if an end sensor is also active.
    ''' </summary>
    Public ReadOnly Property Shutter_1_State() As CardIo.TShutterState
        Get
            m_Shutter_1_State = CardIo.TShutterState.ShutterUnknown
            ' Shutter_1_Stop reports Checked when both shutter 1 outputs are off. Any later match
            ' replaces this state.
            If Shutter_1_Stop <> CheckState.Unchecked Then m_Shutter_1_State = CardIo.TShutterState.ShutterStop
            If Inp(CardIo.TInpRole.Shutter_1_Open) <> CheckState.Unchecked Then m_Shutter_1_State = CardIo.TShutterState.ShutterIsOpen
            If Inp(CardIo.TInpRole.Shutter_1_Close) <> CheckState.Unchecked Then m_Shutter_1_State = CardIo.TShutterState.ShutterIsClose
            If Shutter_1_Close <> CheckState.Unchecked Then m_Shutter_1_State = CardIo.TShutterState.ShutterIsClosing
            If Shutter_1_Open <> CheckState.Unchecked Then m_Shutter_1_State = CardIo.TShutterState.ShutterIsOpening
            Return m_Shutter_1_State
        End Get
    End Property

    ''' <summary>
    ''' Like DomeStateTxt, this reads the value cached by the last Shutter_1_State read.
    ''' </summary>
    Public ReadOnly Property Shutter_1_StateTxt() As String
        Get
            Shutter_1_StateTxt = "Shutter Error"
            Select Case m_Shutter_1_State
                Case CardIo.TShutterState.ShutterIsOpen
                    Shutter_1_StateTxt = "Open"
                Case CardIo.TShutterState.ShutterIsClose
                    Shutter_1_StateTxt = "Close"
                Case CardIo.TShutterState.ShutterStop
                    Shutter_1_StateTxt = "Stopped"
                Case CardIo.TShutterState.ShutterIsClosing
                    Shutter_1_StateTxt = "Closing Now"
                Case CardIo.TShutterState.ShutterIsOpening
                    Shutter_1_StateTxt = "Opening Now"
                Case CardIo.TShutterState.ShutterUnknown
                    Shutter_1_StateTxt = "Shutter Error"
            End Select
            Return Shutter_1_StateTxt
        End Get
    End Property

    Public Property Shutter_1_Open() As CheckState
        Get
            Shutter_1_Open = CheckState.Unchecked
            If (Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Checked) And (Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Unchecked) Then Shutter_1_Open = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Open, value)
        End Set
    End Property

    Public Property Shutter_1_Close() As CheckState
        Get
            Shutter_1_Close = CheckState.Unchecked
            If (Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Unchecked) And (Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Checked) Then Shutter_1_Close = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Close, value)
        End Set
    End Property

    ''' <summary>
    ''' The stop setter ignores the value. It clears the close channel and then the open channel
    ''' through the change-only writer, then issues a card stop, which is the same stop call used
    ''' for the dome.
    ''' </summary>
    Public Property Shutter_1_Stop() As CheckState
        Get
            Shutter_1_Stop = CheckState.Unchecked
            If (Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Unchecked) And (Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Unchecked) Then Shutter_1_Stop = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            ' These clears are skipped when the cache already shows the channel off, but the card
            ' stop below is sent either way.
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Close, CheckState.Unchecked)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Open, CheckState.Unchecked)
            Card.Stop(CardHandler, myDome.CardError.ErrorNum)
        End Set
    End Property

#End Region



#Region "Add Card Secondary Shutter 2.0 Funtions"


    ' Shutter Data
    Private m_Shutter_2_State As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_2_Command As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_2_Command_Old As CardIo.TShutterState = CardIo.TShutterState.ShutterStop

#Region "Shutter 2 Commands"
    Public Property Shutter_2_Command() As CardIo.TShutterState
        Get
            Return m_Shutter_2_Command
        End Get
        Set(ByVal value As CardIo.TShutterState)
            m_Shutter_2_Command = value
        End Set
    End Property

    Public Property Shutter_2_CommandOld() As CardIo.TShutterState
        Get
            Return m_Shutter_2_Command_Old
        End Get
        Set(ByVal value As CardIo.TShutterState)
            m_Shutter_2_Command_Old = value
        End Set
    End Property

    Public ReadOnly Property Shutter_2_State() As CardIo.TShutterState
        Get
            m_Shutter_2_State = CardIo.TShutterState.ShutterUnknown
            If Shutter_2_Stop <> CheckState.Unchecked Then m_Shutter_2_State = CardIo.TShutterState.ShutterStop
            If Inp(CardIo.TInpRole.Shutter_2_Open) <> CheckState.Unchecked Then m_Shutter_2_State = CardIo.TShutterState.ShutterIsOpen
            If Inp(CardIo.TInpRole.Shutter_2_Close) <> CheckState.Unchecked Then m_Shutter_2_State = CardIo.TShutterState.ShutterIsClose
            If Shutter_2_Close <> CheckState.Unchecked Then m_Shutter_2_State = CardIo.TShutterState.ShutterIsClosing
            If Shutter_2_Open <> CheckState.Unchecked Then m_Shutter_2_State = CardIo.TShutterState.ShutterIsOpening
            Return m_Shutter_2_State
        End Get
    End Property


    Public ReadOnly Property Shutter_2_StateTxt() As String
        Get
            Shutter_2_StateTxt = "Shutter Error"
            Select Case m_Shutter_2_State
                Case CardIo.TShutterState.ShutterIsOpen
                    Shutter_2_StateTxt = "Open"
                Case CardIo.TShutterState.ShutterIsClose
                    Shutter_2_StateTxt = "Close"
                Case CardIo.TShutterState.ShutterStop
                    Shutter_2_StateTxt = "Stopped"
                Case CardIo.TShutterState.ShutterIsClosing
                    Shutter_2_StateTxt = "Closing Now"
                Case CardIo.TShutterState.ShutterIsOpening
                    Shutter_2_StateTxt = "Opening Now"
                Case CardIo.TShutterState.ShutterUnknown
                    Shutter_2_StateTxt = "Shutter Error"
            End Select
            Return Shutter_2_StateTxt
        End Get
    End Property

    Public Property Shutter_2_Open() As CheckState
        Get
            Shutter_2_Open = CheckState.Unchecked
            If (Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Checked) And (Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked) Then Shutter_2_Open = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_2_Open, value)
        End Set
    End Property

    Public Property Shutter_2_Close() As CheckState
        Get
            Shutter_2_Close = CheckState.Unchecked
            If (Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked) And (Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Checked) Then Shutter_2_Close = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_2_Close, value)
        End Set
    End Property

    ''' <summary>
    ''' The shutter 2 stop setter writes both clears directly, even when the cache already shows
    ''' them off, and it does not issue a card stop.
    ''' </summary>
    Public Property Shutter_2_Stop() As CheckState
        Get
            Shutter_2_Stop = CheckState.Unchecked
            If (Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked) And (Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked) Then Shutter_2_Stop = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            CardClearDigitalChannel(CardIo.TOutRole.Shutter_2_Open)
            CardClearDigitalChannel(CardIo.TOutRole.Shutter_2_Close)
        End Set
    End Property

    ' End Of Shutter 2 Section
#End Region

#End Region

#Region "Addition Card Dig Out"

    ''' <summary>
    ''' Auxiliary outputs read their single cached bit. Writes go to the card channel given by the
    ''' OutRole table.
    ''' </summary>
    Public Property TelescopeOnOff() As CheckState
        Get
            TelescopeOnOff = CheckState.Unchecked
            If Out(CardIo.TOutRole.TelescopeOnOff) = CheckState.Checked Then TelescopeOnOff = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.TelescopeOnOff, value)
        End Set
    End Property

    Public Property CCDOnOff() As CheckState
        Get
            CCDOnOff = CheckState.Unchecked
            If Out(CardIo.TOutRole.CCDOnOff) = CheckState.Checked Then CCDOnOff = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.CCDOnOff, value)
        End Set
    End Property

    Public Property LightOnOff() As CheckState
        Get
            LightOnOff = CheckState.Unchecked
            If Out(CardIo.TOutRole.LightOnOff) = CheckState.Checked Then LightOnOff = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.LightOnOff, value)
        End Set
    End Property

    Public Property FanOnOff() As CheckState
        Get
            FanOnOff = CheckState.Unchecked
            If Out(CardIo.TOutRole.FanOnOff) = CheckState.Checked Then FanOnOff = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.FanOnOff, value)
        End Set
    End Property


    Public Property REL1_OnOff() As CheckState
        Get
            REL1_OnOff = CheckState.Unchecked
            If Out(CardIo.TOutRole.Rel1) = CheckState.Checked Then REL1_OnOff = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Rel1, value)
        End Set
    End Property

    Public Property REL2_OnOff() As CheckState
        Get
            REL2_OnOff = CheckState.Unchecked
            If Out(CardIo.TOutRole.Rel2) = CheckState.Checked Then REL2_OnOff = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Rel2, value)
        End Set
    End Property

    Public Property REL3_OnOff() As CheckState
        Get
            REL3_OnOff = CheckState.Unchecked
            If Out(CardIo.TOutRole.Rel3) = CheckState.Checked Then REL3_OnOff = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Rel3, value)
        End Set
    End Property

    Public Property REL4_OnOff() As CheckState
        Get
            REL4_OnOff = CheckState.Unchecked
            If Out(CardIo.TOutRole.Rel4) = CheckState.Checked Then REL4_OnOff = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Rel4, value)
        End Set
    End Property

    Public Property Shift() As CheckState
        Get
            Shift = CheckState.Unchecked
            If Out(CardIo.TOutRole.Shift) = CheckState.Checked Then Shift = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shift, value)
        End Set
    End Property

    Public Property ScopeSync() As CheckState
        Get
            ScopeSync = CheckState.Unchecked
            If Out(CardIo.TOutRole.ScopeSync) = CheckState.Checked Then ScopeSync = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.ScopeSync, value)
        End Set
    End Property

    Public Property WindSync() As CheckState
        Get
            WindSync = CheckState.Unchecked
            If Out(CardIo.TOutRole.WindSync) = CheckState.Checked Then WindSync = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.WindSync, value)
        End Set
    End Property

    Public Property WeatherProtect() As CheckState
        Get
            WeatherProtect = CheckState.Unchecked
            If Out(CardIo.TOutRole.WeatherProtect) = CheckState.Checked Then WeatherProtect = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.WeatherProtect, value)
        End Set
    End Property


#End Region


#Region "Card Initialize Procedures"

    ''' <summary>
    ''' Debounce times are narrowed to UShort with CUShort, which throws for values outside 0 to
    ''' 65535.
    ''' </summary>
    Public Sub CardSetDebounceTime_Counter(ByVal DebounceTime As Integer)
        Card.SetCounterDebounceTimeExt(CardHandler, CUShort(DebounceTime), myDome.CardError.ErrorNum)
    End Sub

    Public Sub CardSetDebounceTime_Sensors(ByVal DebounceTime As Integer)
        Card.SetDebounceTimeInputs(CardHandler, CUShort(DebounceTime), myDome.CardError.ErrorNum)
    End Sub

    Public Sub CardClearAllDigital()  ' Clear all outputs
        Card.ClearAllDigital(CardHandler, myDome.CardError.ErrorNum)
    End Sub

#End Region

#Region "Card Set, Getand Clear Digital I/O Procedures"
    ''' <summary>
    ''' The logical role is translated through the OutRole table, and that table entry is sent to
    ''' the card as a Byte channel number.
    ''' </summary>
    Public Sub CardSetDigitalChannel(ByVal Channel As CardIo.TOutRole)
        Card.SetDigitalChannel(CardHandler, CType(OutRoleToOutput(Channel), Byte), myDome.CardError.ErrorNum)
    End Sub

    ''' <summary>
    ''' Returns the configured channel for a logical output. For example, with Shift the value is
    ''' the fixed 29 set in GetOutRoleFromDefSettings.
    ''' </summary>
    Private Function OutRoleToOutput(ByVal i As CardIo.TOutRole) As CardIo.TOutRole
        Return OutRole(i)
    End Function

    Public Sub CardClearDigitalChannel(ByVal Channel As CardIo.TOutRole)
        Card.ClearDigitalChannel(CardHandler, CType(OutRoleToOutput(Channel), Byte), myDome.CardError.ErrorNum)
    End Sub

    ' Procedure for access to outputs
    Public Sub setStateOutDigitalChannel(ByVal Channel As CardIo.TOutRole, ByVal state As CheckState)
        ' Sends a write only when the requested state differs from the cached output, so the cache
        ' must come from a recent CardState_Current read. Because the cache is not updated here,
        ' repeated calls before the next read write again. Indeterminate is ignored.
        If Out(Channel) <> state Then
            Select Case state
                Case CheckState.Checked
                    CardSetDigitalChannel(Channel)
                Case CheckState.Unchecked
                    CardClearDigitalChannel(Channel)
            End Select
        End If
    End Sub
#End Region

#Region "Card Counters Read And Reset Procedures"

    ''' <summary>
    ''' Resets the card's counter using only the handle. The counter number argument does not affect
    ''' the call.
    ''' </summary>
    Public Sub CardResetCounter(ByVal CounterNr As Integer)
        Card.ResetCounter(CardHandler, myDome.CardError.ErrorNum)
    End Sub

    ''' <summary>
    ''' Last azimuth count from CardReadCounter. It is also the fallback value when a later read
    ''' fails.
    ''' </summary>
    Private m_CounterAz As Long = 0
    Public ReadOnly Property CounterAz() As Long
        Get
            Return m_CounterAz
        End Get
    End Property

    ''' <summary>
    ''' Reads the azimuth counter and folds negative counts into one turn, then caches the result
    ''' for CounterAz and for error fallback.
    ''' </summary>
    Public Function CardReadCounter(ByVal CounterNr As Integer, ByVal direction As CardIo.TDomeState) As Integer
        CardReadCounter = Card.ReadCounter(CardHandler, myDome.CardError.ErrorNum)
        ' On a read error, the last good count is reused and the code pauses for 100 through
        ' Pause_Soft.
        If myDome.CardError.ErrorNum <> 0 Then CardReadCounter = CInt(m_CounterAz) : Dome_TopLevel_Command.Pause_Soft(100)


        ' Negative counts wrap by adding the counts per full turn. With 720 counts per turn, -10
        ' becomes 710.
        If CardReadCounter < 0 Then CardReadCounter = My.Settings.Def_DomeAzCounterFor360 + CardReadCounter
        m_CounterAz = CardReadCounter


    End Function

#End Region

    ''' <summary>
    ''' A flag that only callers use. Nothing in this class sends it to the card.
    ''' </summary>
    Private mOnOfAllState As CheckState = CheckState.Unchecked
    Public Property OnOffAllState() As CheckState
        Get
            Return mOnOfAllState
        End Get
        Set(ByVal value As CheckState)
            mOnOfAllState = value
        End Set
    End Property

    ''' <summary>
    ''' Each read queries the card again. SavePosition relies on this value when it compares
    ''' firmware versions.
    ''' </summary>
    Public ReadOnly Property CardVersionFirmware() As String
        Get
            Return CType(Card.ReadVersionFirmware(CardHandler, myDome.CardError.ErrorNum), String)
        End Get
    End Property

    Public ReadOnly Property CardVersionFirmwareRotary() As String
        Get
            Return CType(Card.ReadVersionFirmwareRotary(CardHandler, myDome.CardError.ErrorNum), String)
        End Get
    End Property

    Public ReadOnly Property CardVersionDll() As String
        Get
            Return Card.ReadVersionDll()
        End Get
    End Property


    ''' <summary>
    ''' Resets the USB link of the open handle through the driver's FtReset call.
    ''' </summary>
    Public Sub RestartUSBPort()
        Card.FtReset(CardHandler, myDome.CardError.ErrorNum)
    End Sub

    ''' <summary>
    ''' The getter turns bits 0 to 6 of the card's event byte into settings flags. It only sets
    ''' flags, never clears them, and returns the card's byte.
    ''' </summary>
    Public Property Shutter_AutoClose_Events() As Integer
        Get
            ' The bit layout is: 0 rain, 1 cloud, 2 no power, 3 low shutter battery, 4 PC link, 5
            ' free input, 6 low dome battery. CardOpen reads this property only for its side
            ' effect of bringing these settings into line with the card.
            Dim events As Byte = Card.GetAutoCloseEvents(CardHandler, myDome.CardError.ErrorNum)

            'Setup Shutter AtoClose Events
            'ChAutoClosingRainSensor
            If getBit(events, 0) = CheckState.Checked Then My.Settings.Def_Use_Card_Rain_Sensor = True
            'ChAutoClosingCloseSensor
            If getBit(events, 1) = CheckState.Checked Then My.Settings.Def_Use_Card_Cloud_Sensor = True
            'ChAutoClosingNoPower
            If getBit(events, 2) = CheckState.Checked Then My.Settings.Def_Use_Card_NoPower_Sensor = True
            'ChAutoClosingLowBattery
            If getBit(events, 3) = CheckState.Checked Then My.Settings.Def_Use_Low_Shutter_Battery_Treshold = True
            'ChAutoClosingPCLink
            If getBit(events, 4) = CheckState.Checked Then My.Settings.Def_Use_Card_PCLink_Sensor = True
            'ChAutoFreeInput
            If getBit(events, 5) = CheckState.Checked Then My.Settings.Def_Use_Card_FreeInput_Sensor = True
            'ChAutoClosingDomeBatterryLow
            If getBit(events, 6) = CheckState.Checked Then My.Settings.Def_Use_Low_Dome_Battery_Treshold = True
            Return events
        End Get
        Set(ByVal value As Integer)
            ' The setter ignores the assigned value and builds the mask from settings using the
            ' same bit order as the getter. For example, rain plus low shutter battery gives 1 + 8
            ' = 9.
            Dim events As Integer = 0
            'Setup Shutter AtoClose Events
            'ChAutoClosingRainSensor
            If My.Settings.Def_Use_Card_Rain_Sensor = True Then events = events + 1
            'ChAutoClosingCloseSensor
            If My.Settings.Def_Use_Card_Cloud_Sensor = True Then events = events + 2
            'ChAutoClosingNoPower
            If My.Settings.Def_Use_Card_NoPower_Sensor = True Then events = events + 4
            'ChAutoClosingLowBattery
            If My.Settings.Def_Use_Low_Shutter_Battery_Treshold = True Then events = events + 8
            'ChAutoClosingPCLink
            If My.Settings.Def_Use_Card_PCLink_Sensor = True Then events = events + 16
            'ChAutoFreeInput
            If My.Settings.Def_Use_Card_FreeInput_Sensor = True Then events = events + 32
            'ChAutoClosingDomeBatterryLow
            If My.Settings.Def_Use_Low_Dome_Battery_Treshold = True Then events = events + 64
            ' The mask goes to the card as UInteger. Only bits 0 to 6 can be set, so the value
            ' stays at or below 127.
            Card.SetAutoCloseEvents(CardHandler, CUInt(events), myDome.CardError.ErrorNum)
        End Set
    End Property


    ''' <summary>
    ''' Remembers the last power mode sent to the card. The property is untyped, so it accepts the
    ''' Integer passed by CardOpen.
    ''' </summary>
    Private mShutterPowerOnlyAtHome As Integer = 0
    Public Property Shutter_Power_OnlyAtHomePosition()
        Get
            Return mShutterPowerOnlyAtHome
        End Get
        Set(ByVal value)
            ' Any nonzero or True value becomes 1 and zero or False becomes 0. That byte is sent
            ' to the card and also stored for the getter.
            Dim Pom As Integer = CInt(IIf(value, 1, 0))
            Card.PowerOnlyAtHome(CardHandler, CByte(Pom), myDome.CardError.ErrorNum)
            mShutterPowerOnlyAtHome = Pom
        End Set
    End Property

    ''' <summary>
    ''' Starts as True, and the field changes only after a firmware-gated write to the card.
    ''' </summary>
    Private mSavePosition As Boolean = True
    Public Property SavePosition() As Boolean
        Get
            Return mSavePosition
        End Get
        Set(ByVal value As Boolean)
            ' The command is sent only when the card's firmware version compares greater than
            ' myDome.mNewFirmvareVersion. Otherwise the assignment is ignored and the getter keeps
            ' returning the previous flag.
            If CardVersionFirmware > myDome.mNewFirmvareVersion Then
                If value Then
                    Card.EPOSSAVE(CardHandler, myDome.CardError.ErrorNum)
                    mSavePosition = True
                Else
                    Card.DPOSSAVE(CardHandler, myDome.CardError.ErrorNum)
                    mSavePosition = False
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Last good value from ReadCounterExt. CardRotateCounter_Get returns it without touching the
    ''' card.
    ''' </summary>
    Private m_CardRotateCounter As Long = 0

    ''' <summary>
    ''' Reads the extended counter. It updates the cache only when the read succeeds, and otherwise
    ''' returns the cached value after a pause of 100 through Pause_Soft.
    ''' </summary>
    Public ReadOnly Property CardRotateCounter_Read() As Long
        Get
            Dim Pom As Long = Card.ReadCounterExt(CardHandler, myDome.CardError.ErrorNum)

            If myDome.CardError.ErrorNum = 0 Then
                m_CardRotateCounter = Pom
                CardRotateCounter_Read = Pom
            Else
                CardRotateCounter_Read = m_CardRotateCounter
                Dome_TopLevel_Command.Pause_Soft(100)
            End If
        End Get
    End Property

    Public ReadOnly Property CardRotateCounter_Get() As Long
        Get
            Return m_CardRotateCounter
        End Get
    End Property

    Public Sub CardRotateCounter_Reset()
        Card.ResetCounterExt(CardHandler, myDome.CardError.ErrorNum)
    End Sub

    ''' <summary>
    ''' Both error properties come from the driver object's own error members, not from the shared
    ''' field used by the calls.
    ''' </summary>
    Public ReadOnly Property ErrorNumStr() As String
        Get
            ErrorNumStr = Card.ErrorNum
        End Get
    End Property

    Public ReadOnly Property ErrorInfo()
        Get
            Return Card.ErrorInfo
        End Get
    End Property

    ''' <summary>
    ''' Maps the card's power byte: 0 reads as Checked (on) and 1 as Unchecked. Any other value
    ''' falls out of the Select and returns the default, Unchecked.
    ''' </summary>
    Public Property PowerOnOff() As CheckState
        Get
            Dim Pom As Byte = Card.GetPowerState(CardHandler, myDome.CardError.ErrorNum)
            Select Case Pom
                Case 0
                    Return CheckState.Checked
                Case 1
                    Return CheckState.Unchecked
            End Select
        End Get
        Set(ByVal value As CheckState)
            ' Checked leaves standby and Unchecked enters standby. Indeterminate sends nothing.
            Select Case value
                Case CheckState.Checked
                    Card.StandByOff(CardHandler, myDome.CardError.ErrorNum)
                Case CheckState.Unchecked
                    Card.StandByOn(CardHandler, myDome.CardError.ErrorNum)
            End Select
        End Set
    End Property

    Public ReadOnly Property Multimeter_LinkStrength()
        Get
            Return Card.ReadLinkStrength(CardHandler, myDome.CardError.ErrorNum)
        End Get
    End Property

    ''' <summary>
    ''' Temperature readings add a per-sensor offset from settings to the raw card value. Humidity,
    ''' pressure and voltages are returned raw.
    ''' </summary>
    Public ReadOnly Property Multimeter_Temperature_In()
        Get
            Return Card.ReadTempIn(CardHandler, myDome.CardError.ErrorNum) + My.Settings.Def_Temp_Offset_In
        End Get
    End Property

    Public ReadOnly Property Multimeter_Temperature_Out()
        Get
            Return Card.ReadTempOut(CardHandler, myDome.CardError.ErrorNum) + My.Settings.Def_Temp_Offset_Out
        End Get
    End Property

    Public ReadOnly Property Multimeter_Temperature_HumiditySensor()
        Get
            Return Card.READTEMPHUM(CardHandler, myDome.CardError.ErrorNum) + My.Settings.Def_Temp_Offset_Humidity
        End Get
    End Property

    Public ReadOnly Property Multimeter_Humidity()
        Get
            Return Card.READHUM(CardHandler, myDome.CardError.ErrorNum)
        End Get
    End Property

    Public ReadOnly Property Multimeter_Preassure()
        Get
            Return Card.ReadPressure(CardHandler, myDome.CardError.ErrorNum)
        End Get
    End Property

    ''' <summary>
    ''' Internal and battery readings for the main unit use ReadMainAnalog2 and ReadMainAnalog1. The
    ''' shutter unit uses READANALOG2 and READANALOG1.
    ''' </summary>
    Public ReadOnly Property Multimeter_PowerSource12V_Internal_Main()
        Get
            Return Card.ReadMainAnalog2(CardHandler, myDome.CardError.ErrorNum)
        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Internal_Shutter()
        Get
            Return Card.READANALOG2(CardHandler, myDome.CardError.ErrorNum)
        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Battery_Main()
        Get
            Return Card.ReadMainAnalog1(CardHandler, myDome.CardError.ErrorNum)
        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Battery_Shutter()
        Get
            Return Card.READANALOG1(CardHandler, myDome.CardError.ErrorNum)
        End Get
    End Property

#Region "Read Input Is Safe"
    ' Power Failure
    Private m_PowerFailure = CheckState.Unchecked
    ''' <summary>
    ''' Reading this is the only thing that updates m_PowerFailure, and therefore the only thing
    ''' that updates the value Inp12 feeds into the input cache on the next CardState_Current read.
    ''' </summary>
    Public ReadOnly Property Input_PowerFailure() As CheckState
        Get
            ' The card reports True for a power failure, which is stored as Checked.
            Dim Pom As Boolean = Card.READ230(CardHandler, myDome.CardError.ErrorNum)
            If Pom = False Then
                m_PowerFailure = CheckState.Unchecked
            Else
                m_PowerFailure = CheckState.Checked
            End If
            Return m_PowerFailure
        End Get
    End Property

    ' Observatory Safe
    Public ReadOnly Property Input_ObservatorySafe() As CheckState
        Get
            ' These safety inputs return cached flags from the last CardState_Current read. They
            ' go through the InpRole remapping that GetInput applied.
            Dim Pom As CheckState = CheckState.Unchecked
            Pom = Inp(CardIo.TInpRole.ObservatorySafe) : Return Pom
        End Get
    End Property

    ' Rain Sensor
    Public ReadOnly Property Input_RainSensor() As CheckState
        Get
            Dim Pom As CheckState = CheckState.Unchecked
            Pom = Inp(CardIo.TInpRole.RainSensor) : Return Pom
        End Get
    End Property

    ' Cloud Sensor
    Public ReadOnly Property Input_CloudSensor() As CheckState
        Get
            Dim Pom As CheckState = CheckState.Unchecked
            Pom = Inp(CardIo.TInpRole.CloudSensor) : Return Pom
        End Get
    End Property

    ' Scope At Home
    Public ReadOnly Property Input_ScopeAtHomeSensor() As CheckState
        Get
            Dim Pom As CheckState = CheckState.Unchecked
            Pom = Inp(CardIo.TInpRole.ScopeAthome) : Return Pom
        End Get
    End Property

    ' Free Input
    Public ReadOnly Property Input_FreeInputSensor() As CheckState
        Get
            Dim Pom As CheckState = CheckState.Unchecked
            Pom = Inp(CardIo.TInpRole.FreeInput) : Return Pom
        End Get
    End Property

    ' Set Low Battery Treshold
    Public Property Low_Battery_Treshold_Shutter() As Single
        Get
            ' Battery thresholds are not cached here. Each get and set goes straight to the card.
            Return Card.GetLowVoltageRotary(CardHandler, myDome.CardError.ErrorNum)
        End Get
        Set(ByVal value As Single)
            Card.SetLowVoltageRotary(CardHandler, CType(value, Single), myDome.CardError.ErrorNum)
        End Set
    End Property

    Public Property Low_Battery_Treshold_Dome() As Single
        Get
            Return Card.GetLowVoltageMain(CardHandler, myDome.CardError.ErrorNum)
        End Get
        Set(ByVal value As Single)
            Card.SetLowVoltageMain(CardHandler, CType(value, Single), myDome.CardError.ErrorNum)
        End Set
    End Property

#End Region

#Region "Shutter Counters For Shutter 1 And Shutter 2"
    ''' <summary>
    ''' Shutter counters and their maxima start from saved settings when the instance is created, so
    ''' positions carry over between runs until a closed state resets them.
    ''' </summary>
    Private m_shutter_1_counter As Long = My.Settings.Def_Shutter_1_Counter
    Private m_shutter_2_counter As Long = My.Settings.Def_Shutter_2_Counter

    ''' <summary>
    ''' Learned full-open counts. The counter getters raise these when a count goes past them and
    ''' save the new value to settings.
    ''' </summary>
    Private m_shutter_1_Counter_MaxValue As Long = My.Settings.Def_Shutter_1_Counter_MaxValue
    Private m_shutter_2_Counter_MaxValue As Long = My.Settings.Def_Shutter_2_Counter_MaxValue

    ''' <summary>
    ''' Opening angle at the learned maximum, used to scale counts into degrees.
    ''' </summary>
    Private m_shutter_1_MaxOpening_Degree As Double = My.Settings.Def_Shutter_1_MaxOpening_Degree
    Private m_shutter_2_MaxOpening_Degree As Double = My.Settings.Def_Shutter_2_MaxOpening_Degree


    ''' <summary>
    ''' With an encoder, the count comes from the card. Without one, each read adds or subtracts one
    ''' while the shutter is opening or closing, so the count depends on how often this is polled.
    ''' The closed state forces 0 and resets the card counter, and the open state forces the learned
    ''' maximum.
    ''' </summary>
    Public Property Shutter_1_Counter() As Long
        Get
            If My.Settings.Def_Shutter_1_Have_Encoder = True Then
                m_shutter_1_counter = Card.ReadRotaryCounter1(CardHandler, myDome.CardError.ErrorNum)
            Else
                ' Shutter_1_State is recomputed from the caches on every access here, so these
                ' checks see the same state only if no CardState_Current read happens between
                ' them.
                If (Shutter_1_State = CardIo.TShutterState.ShutterIsOpening) Then m_shutter_1_counter = m_shutter_1_counter + 1
                If (Shutter_1_State = CardIo.TShutterState.ShutterIsClosing) Then m_shutter_1_counter = m_shutter_1_counter - 1
            End If

            ' For example, with a maximum of 100, a count of 101 while opening raises the maximum
            ' to 101 and saves it to settings.
            If m_shutter_1_counter > m_shutter_1_Counter_MaxValue Then
                m_shutter_1_Counter_MaxValue = m_shutter_1_counter
                My.Settings.Def_Shutter_1_Counter_MaxValue = m_shutter_1_Counter_MaxValue
            End If

            ' The closed check comes after the maximum update, so a close always zeroes the count
            ' whatever was read.
            If (Shutter_1_State = CardIo.TShutterState.ShutterIsClose) Then
                m_shutter_1_counter = 0
                Card.ResetRotaryCounter1(CardHandler, myDome.CardError.ErrorNum)
            End If

            ' Being fully open snaps the count to the learned maximum. Degrees then read as the
            ' full opening angle.
            If (Shutter_1_State = CardIo.TShutterState.ShutterIsOpen) Then
                m_shutter_1_counter = m_shutter_1_Counter_MaxValue
            End If

            Return m_shutter_1_counter
        End Get
        Set(ByVal value As Long)
            ' Assigning 0 also resets the card's counter. Other values change only the local
            ' count.
            m_shutter_1_counter = value
            If value = 0 Then
                Card.ResetRotaryCounter1(CardHandler, myDome.CardError.ErrorNum)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same logic as Shutter_1_Counter, using shutter 2's encoder setting, card counter and state.
    ''' </summary>
    Public Property Shutter_2_Counter() As Long
        Get
            If My.Settings.Def_Shutter_2_Have_Encoder = True Then
                m_shutter_2_counter = Card.ReadRotaryCounter2(CardHandler, myDome.CardError.ErrorNum)
            Else
                If (Shutter_2_State = CardIo.TShutterState.ShutterIsOpening) Then m_shutter_2_counter = m_shutter_2_counter + 1
                If (Shutter_2_State = CardIo.TShutterState.ShutterIsClosing) Then m_shutter_2_counter = m_shutter_2_counter - 1
            End If

            If m_shutter_2_counter > m_shutter_2_Counter_MaxValue Then
                m_shutter_2_Counter_MaxValue = m_shutter_2_counter
                My.Settings.Def_Shutter_2_Counter_MaxValue = m_shutter_2_Counter_MaxValue
            End If

            If (Shutter_2_State = CardIo.TShutterState.ShutterIsClose) Then
                m_shutter_2_counter = 0
                Card.ResetRotaryCounter2(CardHandler, myDome.CardError.ErrorNum)
            End If

            If (Shutter_2_State = CardIo.TShutterState.ShutterIsOpen) Then
                m_shutter_2_counter = m_shutter_2_Counter_MaxValue
            End If

            Return m_shutter_2_counter
        End Get
        Set(ByVal value As Long)
            m_shutter_2_counter = value
            If value = 0 Then
                Card.ResetRotaryCounter2(CardHandler, myDome.CardError.ErrorNum)
            End If
        End Set
    End Property


    ' Read Only Member Variable m_shutter_1_counter
    Public ReadOnly Property Shutter_1_Counter_Get() As Long
        Get
            Return m_shutter_1_counter
        End Get
    End Property

    ' Read Only Member Variable m_shutter_2_counter
    Public ReadOnly Property Shutter_2_Counter_Get() As Long
        Get
            Return m_shutter_2_counter
        End Get
    End Property


    ' Member Variable m_shutter_1_Counter_MaxValue
    Public Property Shutter_1_Counter_MaxValue() As Long
        Get
            Return m_shutter_1_Counter_MaxValue
        End Get
        Set(ByVal value As Long)
            ' A maximum of 0 is stored as 1 so that the degree calculation never divides by zero.
            If value = 0 Then value = 1
            m_shutter_1_Counter_MaxValue = value
        End Set
    End Property

    ' Member Variable m_shutter_2_Counter_MaxValue
    Public Property Shutter_2_Counter_MaxValue() As Long
        Get
            Return m_shutter_2_Counter_MaxValue
        End Get
        Set(ByVal value As Long)
            If value = 0 Then value = 1
            m_shutter_2_Counter_MaxValue = value
        End Set
    End Property

    ' Read Only Shutter 1 Degrees Position
    Public ReadOnly Property Shutter_1_Degrees_Position() As Double
        Get
            ' Guards against a zero maximum loaded from settings, which the setter's own 0-to-1
            ' rule does not cover.
            If m_shutter_1_Counter_MaxValue = 0 Then
                Return 0
            End If

            ' For example, with a 90 degree opening, count 50 and maximum 100, the result is 90 *
            ' 50 / 100 = 45 degrees.
            Return m_shutter_1_MaxOpening_Degree * (CDbl(m_shutter_1_counter) / CDbl(m_shutter_1_Counter_MaxValue))
        End Get
    End Property

    ' Read Only Shutter 2 Degrees Position
    Public ReadOnly Property Shutter_2_Degrees_Position() As Double
        Get
            If m_shutter_2_Counter_MaxValue = 0 Then
                Return 0
            End If

            Return m_shutter_2_MaxOpening_Degree * (CDbl(m_shutter_2_counter) / CDbl(m_shutter_2_Counter_MaxValue))
        End Get
    End Property

#End Region

#Region "Thermostate Configuration From Card"
    ''' <summary>
    ''' Relay numbers that the card's thermostat functions accept and return. Note that r_2 and r_1,
    ''' as well as r_4 and r_3, are not in numeric order.
    ''' </summary>
    Public Enum Relays_Number_For_Thermostate As Byte
        none = 0

        r_2 = &H1
        r_1 = &H2
        r_4 = &H3
        r_3 = &H4

        r_fan = &H5

        r_scope = &H6
        r_ccd = &H7
        r_cw = &H8
        r_ccw = &H9

        r_light = &HA


        r_open1 = &HB
        r_open2 = &HC
        r_close1 = &HD
        r_close2 = &HE
    End Enum

    ''' <summary>
    ''' Turns a stored relay name into the card's relay number, ignoring case. Unknown names give 0,
    ''' the none value.
    ''' </summary>
    Public Function Thermostate_RelayName_To_RelayNumber(ByVal RelayName As Object) As Byte
        Dim Relay As Byte = 0
        ' RelayName is an Object, so ToUpper is resolved at run time. A non-string value fails
        ' here.
        Select Case RelayName.ToUpper()
            Case "TELESCOPE" : Relay = CByte(Relays_Number_For_Thermostate.r_scope)
            Case "CCD" : Relay = CByte(Relays_Number_For_Thermostate.r_ccd)
            Case "LIGHT" : Relay = CByte(Relays_Number_For_Thermostate.r_light)
            Case "FAN" : Relay = CByte(Relays_Number_For_Thermostate.r_fan)
            Case "REL1" : Relay = CByte(Relays_Number_For_Thermostate.r_1)
            Case "REL2" : Relay = CByte(Relays_Number_For_Thermostate.r_2)
            Case "REL3" : Relay = CByte(Relays_Number_For_Thermostate.r_3)
            Case "REL4" : Relay = CByte(Relays_Number_For_Thermostate.r_4)
            Case "REL_SHUTTER_1_OPEN" : Relay = CByte(Relays_Number_For_Thermostate.r_open1)
            Case "REL_SHUTTER_1_CLOSE" : Relay = CByte(Relays_Number_For_Thermostate.r_close1)
            Case "REL_SHUTTER_2_OPEN" : Relay = CByte(Relays_Number_For_Thermostate.r_open2)
            Case "REL_SHUTTER_2_CLOSE" : Relay = CByte(Relays_Number_For_Thermostate.r_close2)
        End Select
        ' For example, "rel1" becomes "REL1", which gives r_1 = 2.
        ' Thermostate_RelayNumber_To_RelayName maps 2 back to "REL1", so known names survive a
        ' round trip.
        Return Relay
    End Function

    ''' <summary>
    ''' Reverse mapping. Any number not in the table, including 0, becomes "NONE", which the forward
    ''' mapping turns back into 0.
    ''' </summary>
    Public Function Thermostate_RelayNumber_To_RelayName(ByVal ThermostateNumber As Object) As String
        Dim RelayName As String = "NONE"
        Select Case ThermostateNumber
            Case Relays_Number_For_Thermostate.r_scope : RelayName = "TELESCOPE"
            Case Relays_Number_For_Thermostate.r_ccd : RelayName = "CCD"
            Case Relays_Number_For_Thermostate.r_light : RelayName = "LIGHT"
            Case Relays_Number_For_Thermostate.r_fan : RelayName = "FAN"
            Case Relays_Number_For_Thermostate.r_1 : RelayName = "REL1"
            Case Relays_Number_For_Thermostate.r_2 : RelayName = "REL2"
            Case Relays_Number_For_Thermostate.r_3 : RelayName = "REL3"
            Case Relays_Number_For_Thermostate.r_4 : RelayName = "REL4"
            Case Relays_Number_For_Thermostate.r_open1 : RelayName = "REL_SHUTTER_1_OPEN"
            Case Relays_Number_For_Thermostate.r_close1 : RelayName = "REL_SHUTTER_1_CLOSE"
            Case Relays_Number_For_Thermostate.r_open2 : RelayName = "REL_SHUTTER_2_OPEN"
            Case Relays_Number_For_Thermostate.r_close2 : RelayName = "REL_SHUTTER_2_CLOSE"
        End Select
        Return RelayName
    End Function


    ''' <summary>
    ''' Card mode 1 is "Lower" and 2 is "Biger". Any other value gives "None".
    ''' </summary>
    Public Function Thermostate_Mode_To_HeatingMode(ByVal mode) As String
        Dim HeatingMode As String = "None"
        Select Case mode
            Case 1 : HeatingMode = "Lower"
            Case 2 : HeatingMode = "Biger"
        End Select
        Return HeatingMode
    End Function

    ''' <summary>
    ''' Reverse mapping. It is case-sensitive, and any text other than the two exact strings gives
    ''' 0, so "None" maps back to 0.
    ''' </summary>
    Public Function Thermostate_HeatingMode_To_Mode(ByVal CstrMode As Object) As Byte
        Dim Mode As Byte = 0
        Select Case CstrMode
            Case "Lower" : Mode = 1
            Case "Biger" : Mode = 2
        End Select
        Return Mode
    End Function


    ''' <summary>
    ''' Copies the three thermostats' thresholds, two relay outputs, modes and hysteresis from the
    ''' card into My.Settings, overwriting what was stored. CardOpen calls this, so the card's
    ''' configuration wins on each open.
    ''' </summary>
    Public Sub Thermostats_Get_Settings_From_Card()
        'Settings   
        My.Settings.Def_Temp_In_Treshold = Card.GetTherm1Val(CardHandler, myDome.CardError.ErrorNum)
        My.Settings.Def_Temp_Out_Treshold = Card.GetTherm2Val(CardHandler, myDome.CardError.ErrorNum)
        My.Settings.Def_Temp_Hum_Treshold = Card.GetTherm3Val(CardHandler, myDome.CardError.ErrorNum)

        ' ActiveRelay1
        My.Settings.Def_Temp_In_ActiveRelay1 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm1out1(CardHandler, myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_Out_ActiveRelay1 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm2out1(CardHandler, myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_Hum_ActiveRelay1 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm3out1(CardHandler, myDome.CardError.ErrorNum))

        ' ActiveRelay2
        My.Settings.Def_Temp_In_ActiveRelay2 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm1out2(CardHandler, myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_Out_ActiveRelay2 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm2out2(CardHandler, myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_Hum_ActiveRelay2 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm3out2(CardHandler, myDome.CardError.ErrorNum))

        ' ActiveMode
        My.Settings.Def_Temp_In_Active_If_Biger_Lower = Thermostate_Mode_To_HeatingMode(Card.GetTherm1mode(CardHandler, myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_Out_Active_If_Biger_Lower = Thermostate_Mode_To_HeatingMode(Card.GetTherm2mode(CardHandler, myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_Hum_Active_If_Biger_Lower = Thermostate_Mode_To_HeatingMode(Card.GetTherm3mode(CardHandler, myDome.CardError.ErrorNum))

        ' ActiveHist
        My.Settings.Def_Temp_In_Hist = Card.GetTherm1Hist(CardHandler, myDome.CardError.ErrorNum)
        My.Settings.Def_Temp_Out_Hist = Card.GetTherm2Hist(CardHandler, myDome.CardError.ErrorNum)
        My.Settings.Def_Temp_Hum_Hist = Card.GetTherm3Hist(CardHandler, myDome.CardError.ErrorNum)

    End Sub

    ''' <summary>
    ''' Writes the same four groups back to the card from My.Settings. Relay and mode text is
    ''' converted to card numbers, and thresholds and hysteresis are cast to Single.
    ''' </summary>
    Public Sub Thermostats_Set_Settings_In_Card()
        Card.SetTherm1Val(CardHandler, CType(My.Settings.Def_Temp_In_Treshold, Single), myDome.CardError.ErrorNum)
        Card.SetTherm2Val(CardHandler, CType(My.Settings.Def_Temp_Out_Treshold, Single), myDome.CardError.ErrorNum)
        Card.SetTherm3Val(CardHandler, CType(My.Settings.Def_Temp_Hum_Treshold, Single), myDome.CardError.ErrorNum)

        ' Relay names that do not match the table are sent as 0.
        Card.SetTherm1out1(CardHandler, Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_In_ActiveRelay1), myDome.CardError.ErrorNum)
        Card.SetTherm2out1(CardHandler, Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_Out_ActiveRelay1), myDome.CardError.ErrorNum)
        Card.SetTherm3out1(CardHandler, Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_Hum_ActiveRelay1), myDome.CardError.ErrorNum)

        Card.SetTherm1out2(CardHandler, Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_In_ActiveRelay2), myDome.CardError.ErrorNum)
        Card.SetTherm2out2(CardHandler, Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_Out_ActiveRelay2), myDome.CardError.ErrorNum)
        Card.SetTherm3out2(CardHandler, Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_Hum_ActiveRelay2), myDome.CardError.ErrorNum)


        ' Mode text other than "Lower" or "Biger" is sent as 0.
        Card.SetTherm1mode(CardHandler, Thermostate_HeatingMode_To_Mode(My.Settings.Def_Temp_In_Active_If_Biger_Lower), myDome.CardError.ErrorNum)
        Card.SetTherm2mode(CardHandler, Thermostate_HeatingMode_To_Mode(My.Settings.Def_Temp_Out_Active_If_Biger_Lower), myDome.CardError.ErrorNum)
        Card.SetTherm3mode(CardHandler, Thermostate_HeatingMode_To_Mode(My.Settings.Def_Temp_Hum_Active_If_Biger_Lower), myDome.CardError.ErrorNum)

        Card.SetTherm1Hist(CardHandler, CType(My.Settings.Def_Temp_In_Hist, Single), myDome.CardError.ErrorNum)
        Card.SetTherm2Hist(CardHandler, CType(My.Settings.Def_Temp_Out_Hist, Single), myDome.CardError.ErrorNum)
        Card.SetTherm3Hist(CardHandler, CType(My.Settings.Def_Temp_Hum_Hist, Single), myDome.CardError.ErrorNum)
    End Sub

#End Region

    Public Sub SafeCommunication_Start()

    End Sub

    Public Sub SafeCommunication_Stop()

    End Sub

End Class
