' Exposes the dome, shutter and auxiliary outputs of a controller card to ASCOM clients as an
' IDomeV2 driver hosted in a local server. Most motion calls add a command to a shared action list
' through DomeAction_List_Add_Command. They then block, polling shared state with Pause_Soft until
' it settles: card slewing, DomeAzCounter, the shutter in-progress flags and DomeAction. The state
' shared with the rest of the program includes card, th, log, Mode, DomeAction and
' MiveViaMainForm. Most motion methods do nothing while MiveViaMainForm is Nothing, so the
' Connected setter, which creates the form, normally has to run first. The My.Settings disable
' flags switch off the matching capabilities and make their methods throw.
Imports System.Runtime.InteropServices

<Guid("bc491899-0555-4706-9d86-5412a73827d4")> _
<ProgId("ASCOM.SolraVex.DomeLS")>
<ClassInterface(ClassInterfaceType.None)> _
<ServedClassName("SolraVex Local Server")>
Public Class Dome
    Inherits ASCOM.SolraVex.LocalServer.ASCOM.SolraVex.ReferenceCountedObjectBase
    Implements IMiveViaLSInterface
    ''' <summary>
    ''' Passed as the source name with every queued command and wait in this class; Park and
    ''' FindHome pass the same text as a literal.
    ''' </summary>
    Private m_ScriptName As String = "ASCOM"
    Private Shared csDriverID As String = "ASCOM.SolraVex.DomeLS"

    '
    ' Driver description that displays in the ASCOM Chooser.
    '
    Private Shared csDriverDescription As String = "SolraVex Local Server"
    ''' <summary>
    ''' Starts as the literal ProgId, then the constructor overwrites it. csDriverID keeps the
    ''' literal, and the Connected setter uses it for the profile registration check.
    ''' </summary>
    Private Shared s_csDriverID As String = csDriverID
    Private Shared s_csDriverDescription As String = csDriverDescription

    ''' <summary>
    ''' Initialise the Dome Hardware before use.
    ''' Initialise variables, check the hardware and place everything in a usable state prior to setting the 'Connected' property True ( or linking the drivers User Interface to the hardware i.e. visible).
    ''' </summary>
    ''' <remarks>This method must be included and for Local Servers, even though your code will be initiated autonomously rather than by a client, to meet the criteria for ASCOM certification.</remarks>
    Public Sub New()
        'Do all the other registration / unregistration work for local servers.
        ' The LocalServer framework does all the instance counting and marshalling setup for us,
        ' so we can be very light-weight here.
        log.AddToASCOMLog("Sub", "---------------", "")
        log.AddToASCOMLog("Sub", "ASCOM New Start", "")
        log.AddToASCOMLog("Sub", "---------------", "")
        ' GenerateProgIdForType returns the ProgId attribute value when the type carries one, so
        ' here it yields the same ProgId as the class attribute.
        s_csDriverID = System.Runtime.InteropServices.Marshal.GenerateProgIdForType(Me.GetType) 'ProgID of the driver.

        ' Take Load the Config Settings
        Dome_Profile_Load()
        ' The supported-action list is built once, here and after the profile load, so thermometer
        ' actions appear only if th exists at this point.
        SupportedActions_Set()

        log.AddToASCOMLog("Sub", "---------------", "")
        log.AddToASCOMLog("Sub", "ASCOM New Finish", "")
        log.AddToASCOMLog("Sub", "---------------", "")
    End Sub

    'Comand Line Processor
    Public Sub ProcessParameters(ByVal args As String())
        Command_Line_Procesor(args)
    End Sub

#Region "ASCOM IDomeV2 Interface"

    ' Dome overrides...
    Private mDomeConnected As Boolean = False
    ''' <summary>
    ''' Kept only in this object and changed by Slaved, AbortSlew and SyncToAzimuth; it is never
    ''' read back from the card.
    ''' </summary>
    Private m_slaved As Boolean = False
    ''' <summary>
    ''' Filled once by SupportedActions_Set in the constructor and handed out as the same instance
    ''' by SupportedActions.
    ''' </summary>
    Private m_SupportedAction As New ArrayList()


    ''' <summary>
    ''' Reporting True needs two things: the flag set by a successful connect and a card that is
    ''' still present, so unplugging the card turns the getter False without clearing the flag.
    ''' </summary>
    Public Property Connected As Boolean Implements ASCOM.DeviceInterface.IDomeV2.Connected, IMiveViaLSInterface.Connected

        Get
            log.AddToASCOMLog("GET", "Connected", mDomeConnected.ToString)
            ' Reports the flag written by the setter, and only while the card is present.
            Return mDomeConnected AndAlso MiveViaUSB_cardExists_Top(card)
        End Get
        Set(value As Boolean)
            log.AddToASCOMLog("SET", "Connected", value.ToString)
            ' Reading Connected here checks the stored flag and the card; if both hold and True
            ' is requested, nothing else runs.
            If Connected And value Then
                Return
            End If

            If value Then
                ' When the profile is not registered, only the setup dialog runs and
                ' mDomeConnected stays False, so the client has to set Connected again after
                ' configuring.
                If AscomProfileIsRegistered(DomeProfile, csDriverID, csDriverDescription) = False Then
                    'Do a new setup if it's not register
                    Call SetupDialog()
                Else

                    ' Going through the Form property creates a MiveViaMain when none exists
                    ' yet.
                    If MiveViaMainForm Is Nothing Then
                        MiveViaMainForm = Form
                    End If

                    ' Polls in 100 ms steps until the main form reports it has loaded, so the flag
                    ' below is set only once the form is ready.
                    While Form_Is_Loaded = False
                        Pause_Soft(100)
                    End While

                    MiveViaMainForm.Refresh()
                    mDomeConnected = True

                    log.AddToASCOMLog("SET", "Connected - Finish", value.ToString)
                End If
            End If

            ' Disconnecting only clears the flag; the form and the card are left as they are.
            If value = False Then
                mDomeConnected = False
            End If


        End Set
    End Property

    'Gets the Form ...
    Public Property Form As System.Windows.Forms.Form


        Get

            ' Lazily creates the main form on first read, which is how Connected brings it into
            ' being.
            If MiveViaMainForm Is Nothing Then
                MiveViaMainForm = New MiveViaMain
            End If

            Return MiveViaMainForm


        End Get
        Set(value As System.Windows.Forms.Form)
            MiveViaMainForm = value
        End Set
    End Property
    Public Sub AbortSlew() Implements ASCOM.DeviceInterface.IDomeV2.AbortSlew, IMiveViaLSInterface.AbortSlew
        log.AddToASCOMLog("Sub", "AbortSlew", "None")
        ' With azimuth control disabled by settings, AbortSlew sends nothing to the hardware and
        ' only clears the slaved flag.
        If My.Settings.Def_ASCOM_Disable_SlewTo_Azimuth = False Then
            If MiveViaMainForm IsNot Nothing Then

                ' The stop is issued directly first. Abort and sync-off are then queued so that
                ' nothing pending restarts motion, Mode is reset, and the call blocks until all
                ' three reported dome states read DomeStop.
                Ascom_Dome_Stop_Top(m_ScriptName)

                DomeAction_List_Add_Command(Action_Command.Dome_Ascom_Abort_Slew, "", "", m_ScriptName)
                DomeAction_List_Add_Command(Action_Command.Dome_SyncWithScope_Off, "", "", m_ScriptName)

                Mode = Action_Mode.Dome_Do_Nothing
                m_slaved = False

                '17/03/2020
                Wait_For_Dome_State(CardIo.TDomeState.DomeStop, CardIo.TDomeState.DomeStop, CardIo.TDomeState.DomeStop, m_ScriptName)

            End If
        Else
            m_slaved = False
        End If

    End Sub
    Public ReadOnly Property Altitude As Double Implements ASCOM.DeviceInterface.IDomeV2.Altitude, IMiveViaLSInterface.Altitude
        Get
            log.AddToASCOMLog("GET", "Altitude", "None")
            ' Altitude is read from shutter 1's position in degrees; it throws when the
            ' altitude-disable setting is on.
            If My.Settings.Def_ASCOM_Disable_SlewTo_ALt Then
                Throw New ASCOM.PropertyNotImplementedException("Can't get Altitude")
            Else
                Return card.Shutter_Degrees_Position(1)
            End If
        End Get
    End Property

    Public ReadOnly Property AtHome As Boolean Implements ASCOM.DeviceInterface.IDomeV2.AtHome, IMiveViaLSInterface.AtHome
        Get
            log.AddToASCOMLog("GET", "AtHome", card.GetDomeAtHome.ToString)
            Return card.GetDomeAtHome
        End Get
    End Property

    Public ReadOnly Property AtPark As Boolean Implements ASCOM.DeviceInterface.IDomeV2.AtPark, IMiveViaLSInterface.AtPark
        Get
            log.AddToASCOMLog("GET", "GetDomeAtpark", card.GetDomeAtpark.ToString)
            Return card.GetDomeAtpark
        End Get
    End Property

    Public ReadOnly Property Azimuth() As Double Implements ASCOM.DeviceInterface.IDomeV2.Azimuth, IMiveViaLSInterface.Azimuth
        Get
            log.AddToASCOMLog("GET", "Azimuth", "")
            ' Returns 0 rather than throwing when no card object exists.
            If card IsNot Nothing Then
                Return card.DomeAz()
            Else
                Return 0
            End If

        End Get
    End Property

    Public ReadOnly Property CanFindHome As Boolean Implements ASCOM.DeviceInterface.IDomeV2.CanFindHome, IMiveViaLSInterface.CanFindHome
        Get
            log.AddToASCOMLog("GET", "CanFindHome", True.ToString)
            ' The azimuth-disable setting turns off CanFindHome, CanPark, CanSetAzimuth,
            ' CanSetPark, CanSlave and CanSyncAzimuth together; the logged value is a fixed True
            ' whatever is returned.
            If My.Settings.Def_ASCOM_Disable_SlewTo_Azimuth Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Public ReadOnly Property CanPark As Boolean Implements ASCOM.DeviceInterface.IDomeV2.CanPark, IMiveViaLSInterface.CanPark
        Get
            log.AddToASCOMLog("GET", "CanPark", True.ToString)
            If My.Settings.Def_ASCOM_Disable_SlewTo_Azimuth Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Public ReadOnly Property CanSetAltitude As Boolean Implements ASCOM.DeviceInterface.IDomeV2.CanSetAltitude, IMiveViaLSInterface.CanSetAltitude
        Get
            log.AddToASCOMLog("GET", "CanSetAltitude", False.ToString)
            ' Controlled by the altitude-disable setting, separate from the azimuth one, although
            ' the log line always shows False.
            If My.Settings.Def_ASCOM_Disable_SlewTo_ALt Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Public ReadOnly Property CanSetAzimuth As Boolean Implements ASCOM.DeviceInterface.IDomeV2.CanSetAzimuth, IMiveViaLSInterface.CanSetAzimuth
        Get
            log.AddToASCOMLog("GET", "CanSetAzimuth", True.ToString)
            If My.Settings.Def_ASCOM_Disable_SlewTo_Azimuth Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Public ReadOnly Property CanSetPark As Boolean Implements ASCOM.DeviceInterface.IDomeV2.CanSetPark, IMiveViaLSInterface.CanSetPark
        Get
            log.AddToASCOMLog("GET", "CanSetPark", True.ToString)
            If My.Settings.Def_ASCOM_Disable_SlewTo_Azimuth Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Public ReadOnly Property CanSetShutter As Boolean Implements ASCOM.DeviceInterface.IDomeV2.CanSetShutter, IMiveViaLSInterface.CanSetShutter
        Get
            log.AddToASCOMLog("GET", "CanSetShutter", True.ToString)
            ' Shutter control has no configuration switch and is reported as available
            ' unconditionally.
            Return True
        End Get
    End Property

    Public ReadOnly Property CanSlave As Boolean Implements ASCOM.DeviceInterface.IDomeV2.CanSlave, IMiveViaLSInterface.CanSlave
        Get
            log.AddToASCOMLog("GET", "CanSlave", True.ToString)
            If My.Settings.Def_ASCOM_Disable_SlewTo_Azimuth Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Public ReadOnly Property CanSyncAzimuth As Boolean Implements ASCOM.DeviceInterface.IDomeV2.CanSyncAzimuth, IMiveViaLSInterface.CanSyncAzimuth
        Get
            log.AddToASCOMLog("GET", "CanSyncAzimuth", True.ToString)
            If My.Settings.Def_ASCOM_Disable_SlewTo_Azimuth Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' The Raw argument is ignored. Any exception from the processor is replaced by an
    ''' ArgumentOutOfRangeException that carries the command text, so the original exception is not
    ''' passed on.
    ''' </summary>
    Public Sub CommandBlind(ByVal Command As String, Optional ByVal Raw As Boolean = False) Implements ASCOM.DeviceInterface.IDomeV2.CommandBlind, IMiveViaLSInterface.CommandBlind
        Try
            log.AddToASCOMLog("Sub", "CommandBlind", Command)
            ASCOM_Command_Procesor(Command)
        Catch ex As Exception
            Throw New ArgumentOutOfRangeException("CommandBlind", Command, "")
        End Try
    End Sub
    Public Function CommandBool(ByVal Command As String, Optional ByVal Raw As Boolean = False) As Boolean Implements ASCOM.DeviceInterface.IDomeV2.CommandBool, IMiveViaLSInterface.CommandBool
        Try
            log.AddToASCOMLog("Func", "CommandBool", Command)
            Dim retobj As String = ASCOM_Command_Procesor(Command)
            ' CBool accepts "True"/"False" text or numeric text (nonzero is True); any other
            ' returned string ends in the catch below.
            Return CBool(retobj)
        Catch ex As Exception
            Throw New ArgumentOutOfRangeException("CommandBool", Command, "")
        End Try
    End Function
    Public Function CommandString(ByVal Command As String, Optional ByVal Raw As Boolean = False) As String Implements ASCOM.DeviceInterface.IDomeV2.CommandString, IMiveViaLSInterface.CommandString
        Dim retobj As String = ""
        Try

            log.AddToASCOMLog("Func", "CommandString", Command)

            retobj = ASCOM_Command_Procesor(Command)

            ' The result is logged only on success; a failure skips this line and goes straight to
            ' the rethrow.
            log.AddToASCOMLog("Func", "CommandString", Command & " | return: " & retobj)

        Catch ex As Exception
            Throw New ArgumentOutOfRangeException("CommandString", Command, "")
        End Try
        Return retobj
    End Function
    Public ReadOnly Property Description As String Implements ASCOM.DeviceInterface.IDomeV2.Description, IMiveViaLSInterface.Description
        Get
            log.AddToASCOMLog("GET", "Description", "MiveVia Dome Driver")
            Return "MiveVia Dome Driver LS"
        End Get
    End Property

    Public ReadOnly Property DriverInfo As String Implements ASCOM.DeviceInterface.IDomeV2.DriverInfo, IMiveViaLSInterface.DriverInfo
        Get
            log.AddToASCOMLog("GET", "DriverInfo", "")
            ' Built from getVersionNumber, the same value DriverVersion returns on its own.
            Return "MiveVia Arduino Card Driver ver:" & getVersionNumber()
        End Get
    End Property

    Public ReadOnly Property DriverVersion As String Implements ASCOM.DeviceInterface.IDomeV2.DriverVersion, IMiveViaLSInterface.DriverVersion
        Get
            log.AddToASCOMLog("GET", "DriverVersion", "")
            Return getVersionNumber()
        End Get
    End Property

    Public ReadOnly Property InterfaceVersion As Short Implements ASCOM.DeviceInterface.IDomeV2.InterfaceVersion, IMiveViaLSInterface.InterfaceVersion
        Get
            log.AddToASCOMLog("GET", "InterfaceVersion", "2")
            ' Reports version 2 of the ASCOM dome interface, matching the IDomeV2 members
            ' implemented here.
            Return 2
        End Get
    End Property

    Public ReadOnly Property Name As String Implements ASCOM.DeviceInterface.IDomeV2.Name, IMiveViaLSInterface.Name
        Get
            log.AddToASCOMLog("GET", "Name", "MiveViaDome")
            Return "MiveViaDome"
        End Get
    End Property

    Public Sub CloseShutter() Implements ASCOM.DeviceInterface.IDomeV2.CloseShutter, IMiveViaLSInterface.CloseShutter
        log.AddToASCOMLog("Sub", "CloseShutter", "None")

        ' After starting the scripted close, the 1 s pause gives the command time to raise its
        ' in-progress flag before the wait loop first polls it.
        Shutter_Ascom_Close_With_Scripts(m_ScriptName)
        Pause_Soft(1000)
        Wait_For_Not_Shutter_Command_In_Progres()
    End Sub

    Public Sub OpenShutter() Implements ASCOM.DeviceInterface.IDomeV2.OpenShutter, IMiveViaLSInterface.OpenShutter
        log.AddToASCOMLog("Sub", "OpenShutter", "None")

        Shutter_ASCOM_Open_With_Scripts(m_ScriptName)
        Pause_Soft(1000)
        Wait_For_Not_Shutter_Command_In_Progres()
    End Sub

    Public Sub Park() Implements ASCOM.DeviceInterface.IDomeV2.Park, IMiveViaLSInterface.Park
        log.AddToASCOMLog("Sub", "Park", "None")

        ' Throws before the form check, so a disabled configuration is reported even when not
        ' connected.
        If My.Settings.Def_ASCOM_Disable_SlewTo_Azimuth Then
            Throw New ASCOM.MethodNotImplementedException("Park is disabled by the Config")
        End If
        If MiveViaMainForm IsNot Nothing Then


            ' Mode is set before the command is queued. The 3 s pause lets slewing begin before
            ' Wait_For_Stop_Slewing looks for it to end, and the call then also waits for the card
            ' to report the dome parked.
            Mode = Action_Mode.Dome_GoToParkPosition
            DomeAction_List_Add_Command(Action_Command.Dome_GoToParkPosition, "", "", m_ScriptName)
            Pause_Soft(3000)
            Wait_For_Stop_Slewing()

            Wait_For_Dome_AtPark("ASCOM")
        End If
    End Sub

    Public Sub FindHome() Implements ASCOM.DeviceInterface.IDomeV2.FindHome, IMiveViaLSInterface.FindHome
        log.AddToASCOMLog("Sub", "FindHome", "None")
        If My.Settings.Def_ASCOM_Disable_SlewTo_Azimuth Then
            Throw New ASCOM.MethodNotImplementedException("Find Home is disabled by the Config")
        End If
        If MiveViaMainForm IsNot Nothing Then


            ' Same sequence as Park, but it ends by waiting for the home sensor state instead of
            ' the park state.
            Mode = Action_Mode.Dome_GoToHomePosition
            DomeAction_List_Add_Command(Action_Command.Dome_GoToHomePosition, "", "", m_ScriptName)
            Pause_Soft(3000)
            Wait_For_Stop_Slewing()
            Wait_For_Dome_AtHome("ASCOM")
        End If

    End Sub

    Public Sub SetPark() Implements ASCOM.DeviceInterface.IDomeV2.SetPark, IMiveViaLSInterface.SetPark
        log.AddToASCOMLog("Sub", "SetPark", "None")
        If My.Settings.Def_ASCOM_Disable_SlewTo_Azimuth Then
            Throw New ASCOM.MethodNotImplementedException("SetPark is disabled by the Config")
        End If

        ' Unlike Park and FindHome this does not check for the main form; it goes straight to the
        ' card.
        card.setPark(m_ScriptName)

    End Sub

    Public Sub SetupDialog() Implements ASCOM.DeviceInterface.IDomeV2.SetupDialog, IMiveViaLSInterface.SetupDialog
        ' Makes sure a logger exists, because this can be called before any other member has
        ' created one.
        If log Is Nothing Then
            log = New MyLog()
        End If
        log.AddToASCOMLog("Sub", "SetupDialog Open", "None")

        Dim F As New Config

        ' Shown modally, so the calling thread is held until the user closes the configuration
        ' window.
        F.ShowDialog()
        F = Nothing
    End Sub

    Public ReadOnly Property ShutterStatus As ASCOM.DeviceInterface.ShutterState Implements ASCOM.DeviceInterface.IDomeV2.ShutterStatus, IMiveViaLSInterface.ShutterStatus
        Get

            ' Works from one combined state for all shutters; any state not listed below,
            ' including a partial or mixed one, maps to shutterError.
            Dim stat As CardIo.TShutterState = GetAllShuttersStatus()

            Dim ret As ASCOM.DeviceInterface.ShutterState = ASCOM.DeviceInterface.ShutterState.shutterError

            Select Case stat
                Case CardIo.TShutterState.ShutterIsClose
                    ret = ASCOM.DeviceInterface.ShutterState.shutterClosed
                Case CardIo.TShutterState.ShutterIsClosing
                    ret = ASCOM.DeviceInterface.ShutterState.shutterClosing
                Case CardIo.TShutterState.ShutterIsOpen
                    ret = ASCOM.DeviceInterface.ShutterState.shutterOpen
                Case CardIo.TShutterState.ShutterIsOpening
                    ret = ASCOM.DeviceInterface.ShutterState.shutterOpening
                Case Else
                    ret = ASCOM.DeviceInterface.ShutterState.shutterError
            End Select
            ' The log reads the shutter status a second time, so the logged text can differ from
            ' the value returned if the state changed in between.
            log.AddToASCOMLog("GET", "ShutterStatus", GetShutterStatusTxt(GetAllShuttersStatus))
            Return ret
        End Get
    End Property
    Public Property Slaved As Boolean Implements ASCOM.DeviceInterface.IDomeV2.Slaved, IMiveViaLSInterface.Slaved
        Get
            log.AddToASCOMLog("GET", "Slaved", m_slaved.ToString)
            Return m_slaved
        End Get
        Set(value As Boolean)
            log.AddToASCOMLog("SET", "Slaved", value.ToString)

            ' Throws before m_slaved is touched, so a rejected set leaves the previous value.
            If My.Settings.Def_ASCOM_Disable_SlewTo_Azimuth Then
                Throw New ASCOM.PropertyNotImplementedException("Slaved is disabled by Dome Config")
            End If
            m_slaved = value

            If value = True Then
                DomeAction_List_Add_Command(Action_Command.Dome_SyncWithScope_On, "", "", m_ScriptName)
                Mode = Action_Mode.Sync_With_Scope
                m_slaved = True
            Else
                ' Unslaving queues sync-off, clears the card's scope-sync checkbox state, resets
                ' Mode and then waits 3 s; SyncToAzimuth inherits this delay.
                DomeAction_List_Add_Command(Action_Command.Dome_SyncWithScope_Off, "", "", m_ScriptName)
                m_slaved = False
                card.ScopeSync = Windows.Forms.CheckState.Unchecked
                Mode = Action_Mode.Dome_Do_Nothing
                Pause_Soft(3000)

            End If
        End Set


    End Property
    Public ReadOnly Property Slewing As Boolean Implements ASCOM.DeviceInterface.IDomeV2.Slewing, IMiveViaLSInterface.Slewing
        Get
            Dim ret As Boolean
            log.AddToASCOMLog("GET", "Slewing", ret.ToString)

            ' The value comes from the card's ASCOM slewing flag at the moment of reading.
            ret = card.Slewing_ASCOM

            Return ret
        End Get
    End Property

    Public Sub SlewToAltitude(ByVal Altitude As Double) Implements ASCOM.DeviceInterface.IDomeV2.SlewToAltitude, IMiveViaLSInterface.SlewToAltitude
        log.AddToASCOMLog("Sub", "SlewToAltitude", Altitude.ToString)
        If My.Settings.Def_ASCOM_Disable_SlewTo_ALt Then
            Throw New ASCOM.PropertyNotImplementedException("SlewToAltitude is disabled by Dome Config")
        End If

        ' The range is checked after conversion. For example, 45 passes and is queued as
        ' Shutter_1_GoToAlt with 45; 99.5 or -1 throws before anything is queued.
        Altitude = My_CDbl(Altitude, "TempDecimal", "TempGroup")
        If Altitude < 0 Or Altitude > 99 Then
            Throw New ArgumentOutOfRangeException("SlewToAltitude", CStr(Altitude), "Range is 0-99")
        End If

        Shutter_1_GoTo_Angle = My_CDbl(Altitude, "TempDecimal", "TempGroup")
        DomeAction_List_Add_Command(Action_Command.Shutter_1_GoToAlt, Shutter_1_GoTo_Angle, "", m_ScriptName)
        Wait_For_Not_Shutter_Command_In_Progres()
    End Sub

    Public Sub SlewToAzimuth(ByVal Azimuth As Double) Implements ASCOM.DeviceInterface.IDomeV2.SlewToAzimuth, IMiveViaLSInterface.SlewToAzimuth
        log.AddToASCOMLog("Sub", "SlewToAzimuth", Azimuth.ToString)
        If My.Settings.Def_ASCOM_Disable_SlewTo_Azimuth Then
            Throw New ASCOM.PropertyNotImplementedException("SlewToAzimuth is disabled by Dome Config")
        End If
        Azimuth = My_CDbl(Azimuth, "TempDecimal", "TempGroup")
        ' Both ends are inclusive: 0 and 360 pass, while 360.1 throws InvalidValueException with
        ' nothing queued.
        If Azimuth < 0 Or Azimuth > 360 Then
            Throw New InvalidValueException("SlewToAzimuth", CStr(Azimuth), "Range is 0-360")
        End If

        If MiveViaMainForm IsNot Nothing Then
            DomeGoToAz = My_CDbl(Azimuth, "TempDecimal", "TempGroup")
            DomeAction_List_Add_Command(Action_Command.Dome_GoToAzPosition, Azimuth, "", m_ScriptName)
            ' With the async setting on, the call returns as soon as the go-to command is queued
            ' and clients must poll Slewing.
            If Not My.Settings.Def_ASCOM_Use_Async_SlewToAzimuth Then
                Wait_For_Stop_Slewing()
            End If
        End If
    End Sub

    Public Sub SyncToAzimuth(ByVal Azimuth As Double) Implements ASCOM.DeviceInterface.IDomeV2.SyncToAzimuth, IMiveViaLSInterface.SyncToAzimuth
        log.AddToASCOMLog("Sub", "SyncToAzimuth", Azimuth.ToString)
        If My.Settings.Def_ASCOM_Disable_SlewTo_Azimuth Then
            Throw New ASCOM.PropertyNotImplementedException("SyncToAzimuth is disabled by Dome Config")
        End If

        Azimuth = My_CDbl(Azimuth, "TempDecimal", "TempGroup")
        If Azimuth < 0 Or Azimuth > 360 Then
            Throw New InvalidValueException("SyncToAzimuth", CStr(Azimuth), "Range is 0-360")
        End If

        If MiveViaMainForm IsNot Nothing Then
            ' Unslaving first keeps scope sync from moving the dome again. The move is then queued
            ' as the same go-to command SlewToAzimuth uses, and the call waits for it to finish.
            Me.Slaved = False
            DomeAction_List_Add_Command(Action_Command.Dome_GoToAzPosition, Azimuth, "", m_ScriptName)
            Pause_Soft(3000)
            Wait_For_Stop_Slewing()
        End If
    End Sub

    Public ReadOnly Property SupportedActions As ArrayList Implements ASCOM.DeviceInterface.IDomeV2.SupportedActions, IMiveViaLSInterface.SupportedActions
        Get
            log.AddToASCOMLog("Get", "SupporterActionsGet", "")
            ' Returns the internal list itself rather than a copy, so a caller that changes it
            ' changes what later reads see.
            Return m_SupportedAction
        End Get
    End Property

    Public Function Action(ByVal ActionName As String, ByVal ActionParameters As String) As String Implements ASCOM.DeviceInterface.IDomeV2.Action, IMiveViaLSInterface.Action

        ' Name and parameters are joined with a space and split again by the processor, so only
        ' the first two space-separated parameter tokens are kept. For example, ("Dome_Pause",
        ' "500") becomes command Dome_Pause with p1 "500". Exceptions here are not wrapped the way
        ' the Command methods wrap them.
        Dim ret As String = ASCOM_Command_Procesor(ActionName & " " & ActionParameters)
        log.AddToASCOMLog("Sub", "Action|" & ActionName, ActionParameters & " | return: " & ret)

        Return ret

    End Function

    Public Sub Dispose() Implements ASCOM.DeviceInterface.IDomeV2.Dispose, IMiveViaLSInterface.Dispose

        log.AddToASCOMLog("Sub", "Dispose", "")
        ' The end notice is queued and DomeAction is also set directly, so loops that watch
        ' DomeAction see the end even before the queue handles it.
        DomeAction_List_Add_Command(Action_Command.Info_Program_End, "", "", m_ScriptName)

        DomeAction = Action_Command.Info_Program_End
        Stop_The_Driver()

    End Sub


#End Region

#Region "Private Function to Dome Manage"

    ''' <summary>
    ''' Waits until the card stops reporting slewing and DomeAzCounter stays unchanged over a 1 s
    ''' sample. The starting values 0 and 1 differ, so at least one sample is always taken: readings
    ''' 120 then 120 while not slewing end the loop, while 120 then 123 go round again. It returns
    ''' early whenever DomeAction is Dome_Do_Nothing.
    ''' </summary>
    Private Sub Wait_For_Stop_Slewing()

        Dim n1 As Integer = 0
        Dim n2 As Integer = 1
        ' The first pause length comes from settings and is applied before slewing is checked at
        ' all.
        Pause_Soft(My.Settings.Def_DomeStopPause)

        While card.Slewing_ASCOM() Or n1 <> n2
            If DomeAction = Action_Command.Dome_Do_Nothing Then
                Return
            End If
            n1 = DomeAzCounter
            Pause_Soft(1000)
            n2 = DomeAzCounter
        End While

        Pause_Soft(150)
    End Sub

    ''' <summary>
    ''' Blocks while any of the four ASCOM shutter operations is flagged in progress, checking once
    ''' a second, and stops waiting early if DomeAction becomes Dome_Do_Nothing.
    ''' </summary>
    Private Sub Wait_For_Not_Shutter_Command_In_Progres()

        Pause_Soft(150)

        While st_Ascom_Shutter_Close_InProgress _
        Or st_Ascom_Shutter_Open_InProgress _
        Or st_Ascom_Shutter_Stop_InProgress _
        Or st_Ascom_Shutter_SlewToAlt_InProgress

            If DomeAction = Action_Command.Dome_Do_Nothing Then
                Exit While
            End If
            Pause_Soft(1000)

        End While
    End Sub

    ''' <summary>
    ''' Queues a pause step in the action list and returns at once; the caller itself is not
    ''' delayed.
    ''' </summary>
    Public Sub Wait(ByVal miliseconds As Integer)
        DomeAction_List_Add_Command(Action_Command.Dome_Pause, miliseconds, "", m_ScriptName)
    End Sub

    Public Sub Dome_Derotate()

        DomeAction_List_Add_Command(Action_Command.Dome_Derotate, "", "", m_ScriptName)

    End Sub

    Public ReadOnly Property MiveVia_Card As CardIo
        Get
            Return card
        End Get
    End Property

    Public ReadOnly Property MiveVia_Thermometers As Object
        Get
            Return th
        End Get
    End Property

    ''' <summary>
    ''' CBool on the CheckState gives False only for Unchecked, so Indeterminate reads as True. The
    ''' setter only ever writes Checked or Unchecked.
    ''' </summary>
    Public Property Scope As Boolean
        Get
            Return CBool(card.TelescopeOnOff)
        End Get
        Set(value As Boolean)
            Select Case value
                Case False
                    card.TelescopeOnOff = CheckState.Unchecked
                Case True
                    card.TelescopeOnOff = CheckState.Checked
            End Select
        End Set
    End Property

    Public Property CCD As Boolean
        Get
            Return CBool(card.CCDOnOff)
        End Get
        Set(value As Boolean)
            Select Case value
                Case False
                    card.CCDOnOff = CheckState.Unchecked
                Case True
                    card.CCDOnOff = CheckState.Checked
            End Select
        End Set
    End Property

    Public Property Light As Boolean
        Get
            Return CBool(card.LightOnOff)
        End Get
        Set(value As Boolean)
            Select Case value
                Case False
                    card.LightOnOff = CheckState.Unchecked
                Case True
                    card.LightOnOff = CheckState.Checked
            End Select
        End Set
    End Property

    Public Property Fan As Boolean
        Get
            Return CBool(card.FanOnOff)
        End Get
        Set(value As Boolean)
            Select Case value
                Case False
                    card.FanOnOff = CheckState.Unchecked
                Case True
                    card.FanOnOff = CheckState.Checked
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Advertises the name of every Action_Command value except those starting with "Info", plus
    ''' "th_" followed by each thermometer name. For example, a thermometer named Inside gives
    ''' "th_Inside". A thermometer named "none" is left out, and the case-sensitive prefix test
    ''' keeps "info..." names.
    ''' </summary>
    Private Sub SupportedActions_Set()

        Dim arrCmds() As String = [Enum].GetNames(GetType(Action_Command))
        Dim cmds As String

        For i As Integer = 0 To arrCmds.Length - 1
            cmds = arrCmds(i)
            If cmds.StartsWith("Info") = False Then
                m_SupportedAction.Add(cmds)
            End If
        Next

        If th IsNot Nothing Then
            For Each thermometer As Class_Thermometers.Class_Thrmometer In th.thermometers
                Dim actionName As String = "th_" & thermometer.Name
                If actionName <> "th_none" Then
                    m_SupportedAction.Add(actionName)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Trims the text and splits it on spaces with empty entries dropped; the first token is the
    ''' command and the next two are parameters, and any further tokens are ignored. For example,
    ''' "Dome_GoToAzPosition  180" gives command Dome_GoToAzPosition, p1 "180" and p2 "".
    ''' </summary>
    Public Function ASCOM_Command_Procesor(ByVal Command As String) As String

        Command = Command.Trim

        Dim ret As String = ""
        Dim p1 As String = ""
        Dim p2 As String = ""

        Dim separator() As Char = {" "c}
        Dim arr() As String = Command.Split(separator, StringSplitOptions.RemoveEmptyEntries)

        If arr.Length > 0 Then
            Command = arr(0)
        End If
        If arr.Length > 1 Then
            p1 = arr(1)
        End If
        If arr.Length > 2 Then
            p2 = arr(2)
        End If

        ' A "th_" prefix makes this a thermometer read: the rest of the token is the thermometer
        ' name, the read is logged to the action list, and the value is returned directly instead
        ' of being queued.
        If Command.StartsWith("th_") Then
            Dim name As String = Command.Substring(3)
            DomeAction_List_Log_Add(Command, "", "")
            ret = th.Get_Thermometer_Value_by_Name(name)
        Else

            ' Any other name is converted to an Action_Command and queued. "Ok" means the command
            ' was queued, not that it has run.
            Dim cmd As Action_Command = Action_Command_Name_To_Cmd(Command)
            DomeAction_List_Add_Command(cmd, p1, p2, m_ScriptName)
            ret = "Ok"

        End If


        Return ret
    End Function


#End Region
End Class
