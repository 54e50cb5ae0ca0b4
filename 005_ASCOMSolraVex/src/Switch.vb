' Presents the card's output relays to ASCOM clients as an ISwitchV2 switch device served from the
' local server. A Dome built in the constructor handles the setup dialog, Action and the three
' Command methods, so those behave as the dome driver does. Each switch id is cast straight to a
' CardIo.TOutRole value. Reads and writes go through Relay_Get_State and Relay_Set_State as
' CheckState values, which makes every switch a two-state device with values 0 and 1. Connected
' only keeps a local flag, which is set once the profile and card checks pass.
Imports System.Math
Imports System.Runtime.InteropServices
Imports ASCOM
Imports ASCOM.Astrometry.AstroUtils
Imports ASCOM.DeviceInterface
Imports ASCOM.Utilities
Imports Microsoft.Win32
Imports PWM_Control
Imports Arduino_SD_Dome_DLL
Imports ASCOM.SolraVex.LocalServer.ASCOM.SolraVex

<Guid("53dbfb5e-37c7-4dae-a88d-77cfb5348be7")>
<ClassInterface(ClassInterfaceType.None)>
<ProgId("ASCOM.SolraVex.DomeLS.Switch")>
<ServedClassName("SolraVex Local Server Switch")>
Public Class Switch
    Inherits ReferenceCountedObjectBase
    Implements ISwitchV2

    ''' <summary>
    ''' Created in the constructor. SetupDialog, Action, CommandBlind, CommandBool and CommandString
    ''' are all handed on to it.
    ''' </summary>
    Private Class_Ascom_Dome As Dome

    ''' <summary>
    ''' SupportedActions returns this same list object on every call.
    ''' </summary>
    Dim m_SupportedAction As Collections.ArrayList = New Collections.ArrayList

    ''' <summary>
    ''' Connection flag for this switch alone. Only the Connected setter changes it.
    ''' </summary>
    Private mSwitchConnected As Boolean = False


#Region "Support Code: Action and friends, TL, RS232"
    Private Sub SupportedActions_Set()
    End Sub

    ''' <summary>
    ''' Ids map onto output roles by numeric value, so id 0 is the TOutRole member whose value is 0.
    ''' The order of that enum sets the switch numbering.
    ''' </summary>
    Private Function IdToRelay(id As Int16) As CardIo.TOutRole
        Return CType(id, CardIo.TOutRole)
    End Function
#End Region

#Region "New and IDisposable"
    Public Sub New()

        SupportedActions_Set()
        Class_Ascom_Dome = New Dome
    End Sub

    Public Sub Dispose() Implements ISwitchV2.Dispose
    End Sub
#End Region

#Region "Common Methods"
    Public Sub SetupDialog() Implements ISwitchV2.SetupDialog
        Class_Ascom_Dome.SetupDialog()
    End Sub

    Public Function Action(ActionName As String, ActionParameters As String) As String Implements ISwitchV2.Action
        ' Handed on to the dome's Action, so the parameters reach the command processor and its reply comes back.
        Return Class_Ascom_Dome.Action(ActionName, ActionParameters)
    End Function

    Public Function CanWrite(id As Short) As Boolean Implements ISwitchV2.CanWrite
        ' Valid ids run from 0 to MaxSwitch - 1. Each per-switch method repeats this check and
        ' throws InvalidValueException outside it.
        If (id < 0 Or id > MaxSwitch - 1) Then Throw New InvalidValueException
        Return True
    End Function

    Public Sub CommandBlind(Command As String, Optional Raw As Boolean = False) Implements ISwitchV2.CommandBlind
        Class_Ascom_Dome.CommandBlind(Command, Raw)
    End Sub

    Public Function CommandBool(Command As String, Optional Raw As Boolean = False) As Boolean Implements ISwitchV2.CommandBool
        Return Class_Ascom_Dome.CommandBool(Command, Raw)
    End Function

    Public Function CommandString(Command As String, Optional Raw As Boolean = False) As String Implements ISwitchV2.CommandString
        Return Class_Ascom_Dome.CommandString(Command, Raw)
    End Function


    Public Property Connected() As Boolean Implements ISwitchV2.Connected
        Get
            log.AddToASCOMLog("GET", "Connected", mSwitchConnected.ToString)
            Return mSwitchConnected
        End Get
        Set(value As Boolean)
            log.AddToASCOMLog("SET", "Connected", value.ToString)
            If value = True Then
                If (mSwitchConnected = True) Then Return
                ' Connecting when already connected does nothing. With no registered profile the
                ' setup dialog opens and the flag stays false. If the card is not found, the call
                ' returns without an exception and the flag stays false.
                If AscomProfileIsRegistered(DomeProfile, csDriverID, csDriverDescription) = False Then
                    SetupDialog()
                    Return
                End If
                If (MiveViaUSB_cardExists_Top(card) = True) Then
                    mSwitchConnected = True
                End If
            End If
            If value = False Then
                ' Disconnecting only clears the flag. No relay is switched here.
                If (mSwitchConnected = False) Then Return
                ' While MiveViaMainForm exists the disconnect is recorded after a 500 ms pause.
                If (MiveViaMainForm IsNot Nothing) Then
                    Pause_Soft(500)
                End If
                mSwitchConnected = False
            End If
        End Set
    End Property

    Public ReadOnly Property Description As String Implements ISwitchV2.Description
        Get
            log.AddToASCOMLog("GET", "Description", "MiveViaLSSwitch")
            Return "MiveVia Switch Driver LS"
        End Get
    End Property

    Public ReadOnly Property DriverInfo As String Implements ISwitchV2.DriverInfo
        Get
            log.AddToASCOMLog("GET", "DriverInfo", "MiveViaLSSwitch")
            Return "MiveVia USB Card Driver ver:" & getVersionNumber()
        End Get
    End Property

    Public ReadOnly Property DriverVersion As String Implements ISwitchV2.DriverVersion
        Get
            log.AddToASCOMLog("GET", "DriverVersion", "MiveViaLSSwitch")
            Return getVersionNumber()
        End Get
    End Property

    Public ReadOnly Property InterfaceVersion As Short Implements ISwitchV2.InterfaceVersion
        Get
            log.AddToASCOMLog("GET", "InterfaceVersion=2", "MiveViaLSSwitch")
            Return 2
        End Get
    End Property

    Public ReadOnly Property Name As String Implements ISwitchV2.Name
        Get
            log.AddToASCOMLog("GET", "Name", "MiveViaLSSwitch")
            Return "MiveViaUSBSwitch"
        End Get
    End Property

    Public ReadOnly Property SupportedActions As Collections.ArrayList Implements ISwitchV2.SupportedActions
        Get
            log.AddToASCOMLog("GET", "SupportedActions", "MiveViaLSSwitch")
            Return m_SupportedAction
        End Get
    End Property

    Public ReadOnly Property MaxSwitch As Short Implements ISwitchV2.MaxSwitch
        Get
            ' The count comes from the TOutRole names minus one, so adding a role to that enum
            ' changes it without any edit here.
            Dim lst As String() = System.Enum.GetNames(GetType(CardIo.TOutRole))
            Dim Maximum As Integer = lst.Length - 1
            log.AddToASCOMLog("GET", "MaxSwitch", CStr(Maximum))
            Return CShort(Maximum)
        End Get
    End Property

    Public Function GetSwitchName(Id As Short) As String Implements ISwitchV2.GetSwitchName
        If (Id < 0 Or Id > MaxSwitch - 1) Then Throw New InvalidValueException
        ' Name and description both come from Relay_To_Name for the same role, so they always
        ' return the same text.
        log.AddToASCOMLog("GET", "GetSwitchName", Relay_To_Name(IdToRelay(Id)))
        Return Relay_To_Name(IdToRelay(Id))
    End Function

    Public Function GetSwitchDescription(id As Short) As String Implements ISwitchV2.GetSwitchDescription
        If (id < 0 Or id > MaxSwitch - 1) Then Throw New InvalidValueException
        log.AddToASCOMLog("GET", "GetSwitchDescription", Relay_To_Name(IdToRelay(id)))
        Return Relay_To_Name(IdToRelay(id))
    End Function

    Public Function GetSwitch(Id As Short) As Boolean Implements ISwitchV2.GetSwitch
        If (Id < 0 Or Id > MaxSwitch - 1) Then Throw New InvalidValueException
        log.AddToASCOMLog("GET", "GetSwitch", Relay_To_Name(IdToRelay(Id)))
        ' The relay state arrives as a CheckState. Indeterminate counts as unknown and raises
        ' InvalidOperationException instead of being reported as on or off.
        Select Case Relay_Get_State(IdToRelay(Id))
            Case Windows.Forms.CheckState.Checked
                Return True
            Case Windows.Forms.CheckState.Unchecked
                Return False
            Case Windows.Forms.CheckState.Indeterminate
                Throw New InvalidOperationException
        End Select
    End Function

    Public Function GetSwitchValue(Id As Short) As Double Implements ISwitchV2.GetSwitchValue
        If (Id < 0 Or Id > MaxSwitch - 1) Then Throw New InvalidValueException
        log.AddToASCOMLog("GET", "GetSwitchValue", Relay_To_Name(IdToRelay(Id)))
        ' Mirrors GetSwitch as a number: Checked gives 1.0, Unchecked gives 0.0, and Indeterminate
        ' throws.
        Select Case Relay_Get_State(IdToRelay(Id))
            Case Windows.Forms.CheckState.Checked
                Return 1.0
            Case Windows.Forms.CheckState.Unchecked
                Return 0.0
            Case Windows.Forms.CheckState.Indeterminate
                Throw New InvalidOperationException
        End Select
    End Function

    Public Function MaxSwitchValue(Id As Short) As Double Implements ISwitchV2.MaxSwitchValue
        If (Id < 0 Or Id > MaxSwitch - 1) Then Throw New InvalidValueException
        ' A minimum of 0, a maximum of 1 and a step of 1 together tell clients that every switch
        ' is boolean.
        Return 1.0
    End Function

    Public Function MinSwitchValue(Id As Short) As Double Implements ISwitchV2.MinSwitchValue
        If (Id < 0 Or Id > MaxSwitch - 1) Then Throw New InvalidValueException
        Return 0.0
    End Function

    Public Function SwitchStep(Id As Short) As Double Implements ISwitchV2.SwitchStep
        If (Id < 0 Or Id > MaxSwitch - 1) Then Throw New InvalidValueException
        Return 1.0
    End Function

    Public Sub SetSwitch(Id As Short, State As Boolean) Implements ISwitchV2.SetSwitch
        If (Id < 0 Or Id > MaxSwitch - 1) Then Throw New InvalidValueException
        ' True becomes Checked and false becomes Unchecked. "Ascom Switch" is passed with the
        ' request as its source.
        Dim aCheckState As Windows.Forms.CheckState = If(State = True, Windows.Forms.CheckState.Checked, Windows.Forms.CheckState.Unchecked)
        Relay_Set_State(CType(Id, CardIo.TOutRole), aCheckState, "Ascom Switch")
    End Sub

    Public Sub SetSwitchValue(Id As Short, Value As Double) Implements ISwitchV2.SetSwitchValue
        If (Id < 0 Or Id > MaxSwitch - 1) Then Throw New InvalidValueException("SetSwitchValue - Bad switch id")
        ' The value must first lie within 0 to 1. Math.Round then uses banker's rounding, so 0.7
        ' becomes 1 and switches on, 0.3 becomes 0 and switches off, and 0.5 also becomes 0 and
        ' switches off.
        If (Value < MinSwitchValue(Id) Or Value > MaxSwitchValue(Id)) Then Throw New InvalidValueException("SetSwitchValue - Bad switch value")
        SetSwitch(Id, If(Math.Round(Value) = 1, True, False))
    End Sub

    Public Sub SetSwitchName(Id As Short, Name As String) Implements ISwitchV2.SetSwitchName
        ' Only the id is checked. The name is not stored, and GetSwitchName keeps returning the
        ' role name.
        If (Id < 0 Or Id > MaxSwitch - 1) Then Throw New InvalidValueException
    End Sub

    Private Sub WaitForSwithState(id As Short, State As Boolean)
        Dim done As Boolean = GetSwitch(id)
        Dim cnt As Integer = 0
        ' Reads the state once, then polls up to five more times with a 500 ms pause after each
        ' read, about 2.5 s in all. It returns silently whether or not the wanted state was
        ' reached.
        Do While (done <> State) And (cnt < 5)
            cnt += 1
            done = GetSwitch(id)
            Pause_Soft(500)
        Loop
    End Sub
#End Region

End Class
