Option Strict On
Option Explicit On
Imports System.Runtime.InteropServices
Imports ASCOM
Imports ASCOM.Astrometry
Imports ASCOM.Astrometry.AstroUtils
Imports ASCOM.Utilities
Imports ASCOM.SolraVex.Dome_TopLevel_Command

'
' The Safety Monitor class
'

''' <summary>
''' ASCOM SafetyMonitor Driver for SolraVex.
''' </summary>
<Guid("7c7faebf-2955-49f1-8635-12839f6da88c")>
<ProgId("ASCOM.SolraVex.DomeLS.SafetyMonitor")>
<ServedClassName("SolraVex Local Server SafetyMonitor")>
<ClassInterface(ClassInterfaceType.None)>
Public Class SafetyMonitor : Inherits LocalServer.ASCOM.SolraVex.ReferenceCountedObjectBase
    Implements ASCOM.DeviceInterface.ISafetyMonitor

    '
    ' Driver ID and descriptive string that shows in the Chooser
    '
    Friend Shared driverID As String = "ASCOM.SolraVex.DomeLS.SafetyMonitor"
    Private Shared driverDescription As String = "MiveVia SafetyMonitor"

    ''' <summary>
    ''' These names are the keys stored under driverID in the SafetyMonitor profile, so renaming
    ''' them orphans saved settings.
    ''' </summary>
    Friend Shared comPortProfileName As String = "COM Port" ' Constants used for Profile persistence
    Friend Shared traceStateProfileName As String = "Trace Level"
    Friend Shared comPortDefault As String = "COM1"
    Friend Shared traceStateDefault As String = "False"
    ''' <summary>
    ''' These fields are Shared, so every instance sees the same configuration.
    ''' </summary>
    Friend Shared comPort As String ' Variables to hold the currrent device configuration
    Friend Shared traceState As Boolean

    Private connectedState As Boolean 'Local server's connected state

    Private utilities As Util 'Utility object to load ASCOM Profile on instantiation

    Private astroUtilities As AstroUtils        'Private variable to hold the AstroUtils object to provide the Range method

    Private Class_Ascom_Dome As Dome


    ''' <summary>
    ''' Initializes a new instance 
    ''' </summary>
    Public Sub New()

        connectedState = False
        utilities = New Util() 'Initialize util object
        astroUtilities = New AstroUtils 'Initialize new AstroUtils object
        Class_Ascom_Dome = New Dome()
    End Sub

    Public Sub SetupDialog() Implements DeviceInterface.ISafetyMonitor.SetupDialog
        ' The notice is informational only, and the dome setup dialog still opens afterwards.
        If IsConnected Then System.Windows.Forms.MessageBox.Show("Already connected, just press OK")
        Class_Ascom_Dome.SetupDialog()
    End Sub
    Public ReadOnly Property SupportedActions() As System.Collections.ArrayList Implements DeviceInterface.ISafetyMonitor.SupportedActions
        Get
            ' The list is empty because Action rejects every name.
            Return New ArrayList()
        End Get
    End Property

    Public Function Action(ByVal ActionName As String, ByVal ActionParameters As String) As String Implements DeviceInterface.ISafetyMonitor.Action
        Throw New ActionNotImplementedException("Action " & ActionName & " is not supported by this driver")
    End Function

    Public Sub CommandBlind(ByVal Command As String, Optional ByVal Raw As Boolean = False) Implements DeviceInterface.ISafetyMonitor.CommandBlind
        Throw New MethodNotImplementedException("CommandBlind")
    End Sub

    Public Function CommandBool(ByVal Command As String, Optional ByVal Raw As Boolean = False) As Boolean Implements DeviceInterface.ISafetyMonitor.CommandBool
        Throw New MethodNotImplementedException("CommandBool")
    End Function

    Public Function CommandString(ByVal Command As String, Optional ByVal Raw As Boolean = False) As String Implements DeviceInterface.ISafetyMonitor.CommandString
        Throw New MethodNotImplementedException("CommandString")
    End Function

    ''' <summary>
    ''' Set True to connect to the hardware. Set False to disconnect from the hardware.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Connected() As Boolean Implements DeviceInterface.ISafetyMonitor.Connected
        Get
            Return IsConnected
        End Get
        Set(value As Boolean)
            ' The comparison uses IsConnected, so it needs both the cached field and the card.
            ' Asking for the state already reported does nothing.
            If value = IsConnected Then Return            ' return if already in the requested state

            If value Then

                ' Stays False unless the card is found below.
                connectedState = False
                ' The dome driver's profile registration is checked, not this driver's. If the
                ' dome profile is missing, its setup dialog opens in place of the card probe.
                If AscomProfileIsRegistered(DomeProfile, csDriverID, csDriverDescription) = False Then
                    Call SetupDialog()
                Else
                    ' Without an attached controller card, connecting leaves the driver
                    ' disconnected without raising an error.
                    If (MiveViaUSB_cardExists_Top(card)) Then ' false if no USB dome is attached
                        connectedState = True
                    Else
                        connectedState = False
                    End If
                End If
            Else
                connectedState = False
            End If

        End Set
    End Property

    Public ReadOnly Property Description() As String Implements DeviceInterface.ISafetyMonitor.Description
        Get
            Return driverDescription
        End Get
    End Property

    Public ReadOnly Property DriverInfo() As String Implements DeviceInterface.ISafetyMonitor.DriverInfo
        Get
            Dim m_version As Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
            Dim s_driverInfo As String = "Information about the driver itself. Version: " + m_version.Major.ToString() + "." + m_version.Minor.ToString()
            Return s_driverInfo
        End Get
    End Property

    Public ReadOnly Property DriverVersion() As String Implements DeviceInterface.ISafetyMonitor.DriverVersion
        Get
            ' Get our own assembly and report its version number
            Return System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString(2)
        End Get
    End Property

    Public ReadOnly Property InterfaceVersion() As Short Implements DeviceInterface.ISafetyMonitor.InterfaceVersion
        Get
            ' This is the ISafetyMonitor interface version that clients see, and it is
            ' unrelated to the assembly version.
            Return 1
        End Get
    End Property

    Public ReadOnly Property Name() As String Implements DeviceInterface.ISafetyMonitor.Name
        Get
            Return "MiveVia Safety Monitor"
        End Get
    End Property

    Public Sub Dispose() Implements DeviceInterface.ISafetyMonitor.Dispose
        utilities.Dispose() 'Clean up utility objects
        utilities = Nothing
        astroUtilities.Dispose()
        astroUtilities = Nothing
    End Sub

    Public ReadOnly Property IsSafe() As Boolean Implements DeviceInterface.ISafetyMonitor.IsSafe
        Get
            ' return true if conditions are safe to image/observe
            Return Dome_TopLevel_Command.ASCOM_isSafe()
        End Get
    End Property

#Region "ASCOM Registration"

    Private Shared Sub RegUnregASCOM(ByVal bRegister As Boolean)

        ' The Using block disposes the Profile even if Register or Unregister throws.
        Using P As New Profile() With {.DeviceType = "SafetyMonitor"} 'Open the ASCOM Chooser
            If bRegister Then
                P.Register(driverID, driverDescription)
            Else
                P.Unregister(driverID)
            End If

        End Using

    End Sub

    ''' <summary>
    ''' COM registration calls this, which adds the driver to the Chooser under the
    ''' SafetyMonitor device type. The Type argument is not used.
    ''' </summary>
    <ComRegisterFunction()>
    Public Shared Sub RegisterASCOM(ByVal T As Type)
        RegUnregASCOM(True)
    End Sub

    <ComUnregisterFunction()>
    Public Shared Sub UnregisterASCOM(ByVal T As Type)
        RegUnregASCOM(False)
    End Sub

#End Region

#Region "Private properties and methods"
    ' here are some useful properties and methods that can be used as required

    ''' <summary>
    ''' Returns true if there is a valid connection to the driver hardware
    ''' </summary>
    Private ReadOnly Property IsConnected() As Boolean
        Get
            ' test if the controller card exists
            Try
                If card IsNot Nothing Then

                    ' Connected only while the client's connection holds and the card is found.
                    Return connectedState AndAlso Dome_TopLevel_Command.card.CardExists

                Else
                    connectedState = False    ' no card so we are not connected
                End If
            Catch ex As Exception
                connectedState = False
            End Try
            Return connectedState
        End Get
    End Property

    ''' <summary>
    ''' Use this function to throw an exception if we aren't connected to the hardware
    ''' </summary>
    ''' <param name="message"></param>
    ''' <remarks></remarks>
    Private Sub CheckConnected(ByVal message As String)
        If Not IsConnected Then
            Throw New ASCOM.NotConnectedException(message)
        End If
    End Sub

    ''' <summary>
    ''' Read the device configuration from the ASCOM Profile store
    ''' </summary>
    Friend Sub ReadProfile()
        Using driverProfile As New Profile()
            driverProfile.DeviceType = "SafetyMonitor"
            ' Convert.ToBoolean only accepts "True" or "False" in any letter case. Any other
            ' stored text throws a FormatException here, and a missing value falls back to
            ' "False".
            traceState = Convert.ToBoolean(driverProfile.GetValue(driverID, traceStateProfileName, String.Empty, traceStateDefault))
            comPort = driverProfile.GetValue(driverID, comPortProfileName, String.Empty, comPortDefault)
        End Using
    End Sub

    ''' <summary>
    ''' Write the device configuration to the  ASCOM  Profile store
    ''' </summary>
    Friend Sub WriteProfile()
        Using driverProfile As New Profile()
            driverProfile.DeviceType = "SafetyMonitor"
            ' Boolean.ToString writes "True" or "False", which ReadProfile can parse back.
            driverProfile.WriteValue(driverID, traceStateProfileName, traceState.ToString())
            ' comPort must already hold a value, from ReadProfile or elsewhere, because
            ' calling ToString on Nothing throws.
            driverProfile.WriteValue(driverID, comPortProfileName, comPort.ToString())
        End Using
    End Sub

#End Region

End Class
