' Implements the ASCOM ObservingConditions device interface as a reference-counted object served
' by a local COM server. Connecting depends on the dome driver's profile being registered and on
' card detection, and the result is stored in connectedState. Only the Command methods check that
' state. Sensor properties return the offset-corrected reading for a fixed sensor id, and for dew
' point, humidity and pressure the detected card type picks the main-board or shutter sensor.
' Shared routines add or remove this driver's ASCOM profile entry during COM registration, while
' ReadProfile and WriteProfile persist the trace flag and COM port in shared fields.
Imports ASCOM.DeviceInterface
Imports System.Runtime.InteropServices

<Guid("2c2d25d3-2ba5-4a8e-8f2d-b7c711136f4e")>
<ClassInterface(ClassInterfaceType.None)>
<ServedClassName("SolraVex Local Server ObservingConditions")>
<ProgId("ASCOM.SolraVex.DomeLS.ObservingConditions")>
Public Class ObservingConditions
  Inherits LocalServer.ASCOM.SolraVex.ReferenceCountedObjectBase
  Implements IObservingConditions

  ''' <summary>
  ''' Created in the constructor and used only to open the dome setup dialog.
  ''' </summary>
  Private Class_Ascom_Dome As Dome

  '
  ' Driver ID and descriptive string that shows in the Chooser
  '
  Friend Shared driverID As String = "ASCOM.SolraVex.DomeLS.ObservingConditions"
  ''' <summary>
  ''' Reported by Description and stored as the profile description when the driver is registered.
  ''' </summary>
  Private Shared driverDescription As String = "MiveVia ObservingConditions"

  Friend Shared comPortProfileName As String = "COM Port" 'Constants used for Profile persistence
  ''' <summary>
  ''' Shared across all instances; it is filled by ReadProfile and written back by WriteProfile.
  ''' </summary>
  Friend Shared comPort As String

  Friend Shared traceStateProfileName As String = "Trace Level"
  Friend Shared traceStateDefault As String = "False"
  ''' <summary>
  ''' Read from the profile with Convert.ToBoolean, so stored text that is not a boolean makes
  ''' ReadProfile throw.
  ''' </summary>
  Friend Shared traceState As Boolean

  Friend Shared comPortDefault As String = "COM1"

  ''' <summary>
  ''' Backing store for AveragePeriod; it starts at 0, and its setter lets through only non-negative
  ''' values.
  ''' </summary>
  Private m_average_period As Object = 0

  ''' <summary>
  ''' Changed only by the Connected setter; IsConnected and CheckConnected read it.
  ''' </summary>
  Private connectedState As Boolean = False
  Private util As ASCOM.Utilities.Util
  Private astroUtilities As ASCOM.Astrometry.AstroUtils.AstroUtils

  '
  ' Constructor - Must be public for COM registration!
  '
  Public Sub New()
    ' The two helper objects made here are the ones Dispose releases and sets to Nothing.
    util = New ASCOM.Utilities.Util
    astroUtilities = New ASCOM.Astrometry.AstroUtils.AstroUtils
    Class_Ascom_Dome = New Dome
  End Sub

  ''' <summary>
  ''' When connected, a message box appears first, but the dome setup dialog opens in both cases.
  ''' </summary>
  Public Sub SetupDialog() Implements IObservingConditions.SetupDialog
    ' consider only showing the setup dialog if not connected
    ' or call a different dialog if connected
    If IsConnected Then
      System.Windows.Forms.MessageBox.Show("Already connected, just press OK")
    End If

    Class_Ascom_Dome.SetupDialog()
  End Sub

  Public ReadOnly Property SupportedActions() As ArrayList Implements IObservingConditions.SupportedActions
    Get
      ' A new empty list on each call means no actions are supported, which matches Action always
      ' throwing.
      Return New ArrayList()
    End Get
  End Property

  Public Function Action(ByVal ActionName As String, ByVal ActionParameters As String) As String Implements IObservingConditions.Action
    Throw New ActionNotImplementedException("Action " & ActionName & " is not supported by this driver")
  End Function

  Public Sub CommandBlind(ByVal Command As String, Optional ByVal Raw As Boolean = False) Implements IObservingConditions.CommandBlind
    ' A disconnected driver gets NotConnectedException; a connected one still gets
    ' MethodNotImplementedException. The other two Command methods behave the same way.
    CheckConnected("CommandBlind")
    Throw New ASCOM.MethodNotImplementedException("CommandBlind")
  End Sub

  Public Function CommandBool(ByVal Command As String, Optional ByVal Raw As Boolean = False) As Boolean Implements IObservingConditions.CommandBool
    CheckConnected("CommandBool")
    Throw New ASCOM.MethodNotImplementedException("CommandBool")
  End Function

  Public Function CommandString(ByVal Command As String, Optional ByVal Raw As Boolean = False) As String Implements IObservingConditions.CommandString
    CheckConnected("CommandString")
    Throw New ASCOM.MethodNotImplementedException("CommandString")
  End Function

  Public Property Connected() As Boolean Implements IObservingConditions.Connected
    Get
      Return IsConnected
    End Get
    Set(value As Boolean)
      ' Setting the current value again does nothing, so no setup dialog or card detection is
      ' repeated.
      If value = IsConnected Then
        Exit Property
      End If

      ' After this branch Connected reads True only when the Dome profile is registered and the
      ' USB card is found; otherwise the setup dialog may open and Connected stays False.
      If value Then

        connectedState = False

        If AscomProfileIsRegistered(DomeProfile, csDriverID, csDriverDescription) = False Then
          ' connectedState was cleared just above, so SetupDialog opens the dome dialog here
          ' without the "Already connected" message.
          SetupDialog()
        Else
          If MiveViaUSB_cardExists_Top(card) = True Then
            connectedState = True
          End If
        End If

      Else
        connectedState = False

      End If
    End Set
  End Property

  Public ReadOnly Property Description As String Implements IObservingConditions.Description
    Get
      Return driverDescription
    End Get
  End Property

  Public ReadOnly Property DriverInfo As String Implements IObservingConditions.DriverInfo
    Get
      Dim m_version As Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
      ' Only the major and minor version parts are used, matching DriverVersion's ToString(2).
      Dim s_driverInfo As String = "Information about the driver itself. Version: " + m_version.Major.ToString() + "." + m_version.Minor.ToString()
      Return s_driverInfo
    End Get
  End Property

  Public ReadOnly Property DriverVersion() As String Implements IObservingConditions.DriverVersion
    Get
      ' Get our own assembly and report its version number
      Return System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString(2)
    End Get
  End Property

  Public ReadOnly Property InterfaceVersion() As Short Implements IObservingConditions.InterfaceVersion
    Get
      ' Fixed interface version reported to ASCOM clients.
      Return 1
    End Get
  End Property

  Public ReadOnly Property Name As String Implements IObservingConditions.Name
    Get
      Return "MiveVia ObservingConditions"
    End Get
  End Property

  Public Sub Dispose() Implements IObservingConditions.Dispose
    ' Clean up the util objects
    util.Dispose()
    util = Nothing
    astroUtilities.Dispose()
    astroUtilities = Nothing
  End Sub

  ''' <summary>
  ''' The value is stored as given after the sign check: 0.5 is kept and returned, while -1 throws
  ''' InvalidValueException.
  ''' </summary>
  Public Property AveragePeriod() As Double Implements IObservingConditions.AveragePeriod
    Get
      Return m_average_period
    End Get
    Set(value As Double)
      If value < 0.0 Then
        Throw New InvalidValueException("Negative Value")
      End If
      m_average_period = value
    End Set
  End Property

  Public ReadOnly Property CloudCover() As Double Implements IObservingConditions.CloudCover
    Get
      ' The reading is scaled by 100, so a reading of 0.35 is reported as 35.
      Dim cc As Double = th.Thermometer_Value_With_Offset(Class_Thermometers.Thermometer_Id.Shutter_Cloudy_Sensor)
      cc *= 100 ' between 0 and 100 for ASCOM's driver
      Return cc
    End Get
  End Property

  Public ReadOnly Property DewPoint() As Double Implements IObservingConditions.DewPoint
    Get
      Dim ddp As Double = System.Double.NaN
      ' For the MiveVia_Arduino_Dome_v10_f13 card type the main-program sensor is read, and for
      ' every other type the shutter one is read. Both branches replace the NaN start value, and
      ' Humidity and Pressure choose their sensors the same way.
      If card.Detected_Card_Type = Class_Card_Types.TCardTypes.MiveVia_Arduino_Dome_v10_f13 Then
        ddp = th.Thermometer_Value_With_Offset(Class_Thermometers.Thermometer_Id.Main_Program_DewPoint)
      Else
        ddp = th.Thermometer_Value_With_Offset(Class_Thermometers.Thermometer_Id.Shutter_Program_DewPoint)
      End If

      Return ddp
    End Get
  End Property

  Public ReadOnly Property Humidity() As Double Implements IObservingConditions.Humidity
    Get
      Dim dh As Double = System.Double.NaN
      If card.Detected_Card_Type = Class_Card_Types.TCardTypes.MiveVia_Arduino_Dome_v10_f13 Then
        dh = th.Thermometer_Value_With_Offset(Class_Thermometers.Thermometer_Id.Main_Humidity_Sensor_Humidity)
      Else
        dh = th.Thermometer_Value_With_Offset(Class_Thermometers.Thermometer_Id.Shutter_Humidity_Sensor_Humidity)
      End If
      Return dh
    End Get
  End Property

  Public ReadOnly Property Pressure() As Double Implements IObservingConditions.Pressure
    Get
      Dim dp As Double = System.Double.NaN
      If card.Detected_Card_Type = Class_Card_Types.TCardTypes.MiveVia_Arduino_Dome_v10_f13 Then
        dp = th.Thermometer_Value_With_Offset(Class_Thermometers.Thermometer_Id.Main_Preasure_Sensor_Preasure)
      Else
        dp = th.Thermometer_Value_With_Offset(Class_Thermometers.Thermometer_Id.Shutter_Preasure_Sensor_Preasure)
      End If
      Return dp
    End Get
  End Property

  Public ReadOnly Property RainRate() As Double Implements IObservingConditions.RainRate
    Get

      ' Returned unscaled; SensorDescription documents 0 as no rain and 1 as raining.
      Dim rr As Double = th.Thermometer_Value_With_Offset(Class_Thermometers.Thermometer_Id.Rain_Sensor_Main_Or_Slave)
      Return rr

    End Get
  End Property

  Public ReadOnly Property SkyBrightness() As Double Implements IObservingConditions.SkyBrightness
    Get
      ' A constant 0.0, which SensorDescription lists as "Not Implemented"; StarFWHM below works
      ' the same way.
      Return 0.0
    End Get
  End Property

  Public ReadOnly Property SkyQuality() As Double Implements IObservingConditions.SkyQuality
    Get
      Dim SQM_Meter As Double = th.Thermometer_Value_With_Offset(Class_Thermometers.Thermometer_Id.SQM_Meter)
      Return SQM_Meter

    End Get


  End Property

  Public ReadOnly Property StarFWHM() As Double Implements IObservingConditions.StarFWHM
    Get
      Return 0.0
    End Get
  End Property

  Public ReadOnly Property SkyTemperature() As Double Implements IObservingConditions.SkyTemperature

    Get
      ' Sky temperature comes from the pyrometer sensor id, while Temperature below reads the
      ' outside shutter sensor.
      Dim temp As Double = th.Thermometer_Value_With_Offset(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Pirometer_Sensor)
      Return temp

    End Get

  End Property

  Public ReadOnly Property Temperature() As Double Implements IObservingConditions.Temperature
    Get
      Dim temp As Double = th.Thermometer_Value_With_Offset(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Out)

      Return temp
    End Get
  End Property

  Public ReadOnly Property WindDirection() As Double Implements IObservingConditions.WindDirection
    Get
      ' All three wind properties pass the weather station reading through unchanged.
      Dim wdir As Double = th.Thermometer_Value_With_Offset(Class_Thermometers.Thermometer_Id.WeatherStation_Wind_Direction)
      Return wdir

    End Get
  End Property

  Public ReadOnly Property WindGust() As Double Implements IObservingConditions.WindGust
    Get
      Dim gust As Double = th.Thermometer_Value_With_Offset(Class_Thermometers.Thermometer_Id.WeatherStation_Wind_Gust)
      Return gust
    End Get
  End Property

  Public ReadOnly Property WindSpeed() As Double Implements IObservingConditions.WindSpeed
    Get

      Dim wind As Double = th.Thermometer_Value_With_Offset(Class_Thermometers.Thermometer_Id.WeatherStation_Wind_Speed)
      Return wind
    End Get
  End Property

  Public Function TimeSinceLastUpdate(PropertyName As String) As Double Implements IObservingConditions.TimeSinceLastUpdate
    ' A Nothing or empty name returns 0.0 without a check. Other names are trimmed and
    ' lower-cased, so " WindSpeed " matches "windspeed" and returns 0.0, and an unknown name
    ' throws InvalidValueException.
    If Not String.IsNullOrEmpty(PropertyName) Then

      Select Case PropertyName.Trim().ToLowerInvariant()

        Case "averageperiod"
          Return 0.0
        Case "cloudcover"
          Return 0.0
        Case "dewpoint"
          Return 0.0
        Case "humidity"
          Return 0.0
        Case "pressure"
          Return 0.0
        Case "rainrate"
          Return 0.0
        Case "skybrightness"
          Return 0.0
        Case "skyquality"
          Return 0.0
        Case "skytemperature"
          Return 0.0

        Case "starfwhm"
          Return 0.0

        Case "temperature"
          Return 0.0

        Case "winddirection"
          Return 0.0

        Case "windgust"
          Return 0.0

        Case "windspeed"
          Return 0.0


        Case Else
          Throw New InvalidValueException("TimeSinceLastUpdate(" & PropertyName & ")")
      End Select
    End If

    Return 0.0

  End Function

  Public Function SensorDescription(PropertyName As String) As String Implements IObservingConditions.SensorDescription

    ' Unlike TimeSinceLastUpdate there is no empty-name shortcut, so "" reaches Case Else and
    ' throws InvalidValueException.
    Select Case PropertyName.Trim().ToLowerInvariant()
      Case "averageperiod"
        Return "Average period in hours, immediate values are only available"
      Case "cloudcover"
        Return "Cloud Cover, value=0 Clear, value=100 - Cloudy"
      Case "dewpoint"
        Return "DevPoint in Celsius degree"
      Case "humidity"
        Return "Humidity"
      Case "pressure"
        Return "Preasure Relative"
      Case "rainrate"
        Return "Rain, value=0 no rain, value=1 raining"
      Case "skybrightness"
        Return "Not Implemented"
      Case "skyquality"
        Return "Value from Sky Quality Meter"
      Case "skytemperature"
        Return "Pirometer sensor temerature"
      Case "starfwhm"
        Return "Not Implemented"
      Case "temperature"
        Return "Outside temperature in degree"
      Case "winddirection"
        Return "Wind Direction - average value from Weather Station"
      Case "windgust"
        Return "Wind Gust - value from Weather Station"
      Case "windspeed"
        Return "Wind Speed - average value from Weather Station"
      Case Else
        Throw New InvalidValueException("SensorDescription(" & PropertyName & ")")
    End Select

  End Function

  ''' <summary>
  ''' Empty, because every sensor property reads its value at the moment it is requested.
  ''' </summary>
  Public Sub Refresh() Implements IObservingConditions.Refresh

  End Sub

#Region "ASCOM Registration"

  ' Register or unregister driver for ASCOM. This is harmless if already
  ' registered or unregistered. 
  Private Shared Sub RegUnregASCOM(ByVal bRegister As Boolean)
    ' Setting DeviceType first files the entry under ObservingConditions; the Using block disposes
    ' the profile afterwards.
    Dim P As New ASCOM.Utilities.Profile()
    P.DeviceType = "ObservingConditions"
    Using P
      If bRegister Then
        P.Register(driverID, driverDescription)
      Else
        P.Unregister(driverID)
      End If
    End Using

  End Sub

  ''' <summary>
  ''' Run by COM registration for this class; the Type argument is not used and only the ASCOM
  ''' profile entry is written.
  ''' </summary>
  <ComRegisterFunction()> _
  Public Shared Sub RegisterASCOM(ByVal T As Type)
    RegUnregASCOM(True)
  End Sub

  <ComUnregisterFunction()> _
  Public Shared Sub UnregisterASCOM(ByVal T As Type)
    RegUnregASCOM(False)
  End Sub

#End Region

#Region "Private properties and methods"
  ' here are some useful properties and methods that can be used as required

  ''' <summary>
  ''' Returns true if there is a valid connection to the driver hardware
  ''' </summary>
  Private ReadOnly Property IsConnected As Boolean
    Get
      Return connectedState
    End Get
  End Property

  ''' <summary>
  ''' Use this function to throw an exception if we aren't connected to the hardware
  ''' </summary>
  ''' <param name="message"></param>
  ''' <remarks></remarks>
  Private Sub CheckConnected(ByVal message As String)
    ' Guards only the three Command methods; the sensor properties do not call it.
    If Not IsConnected Then
      Throw New ASCOM.NotConnectedException(message)
    End If
  End Sub

  ''' <summary>
  ''' Read the device configuration from the ASCOM Profile store
  ''' </summary>
  Friend Sub ReadProfile()
    Using driverProfile As New Utilities.Profile()
      driverProfile.DeviceType = "ObservingConditions"
      ' Missing values fall back to "False" and "COM1", so a first run still gets usable settings.
      traceState = Convert.ToBoolean(driverProfile.GetValue(driverID, traceStateProfileName, String.Empty, traceStateDefault))
      comPort = driverProfile.GetValue(driverID, comPortProfileName, String.Empty, comPortDefault)
    End Using
  End Sub

  ''' <summary>
  ''' Write the device configuration to the  ASCOM  Profile store
  ''' </summary>
  Friend Sub WriteProfile()
    Using driverProfile As New Utilities.Profile()
      driverProfile.DeviceType = "ObservingConditions"
      driverProfile.WriteValue(driverID, traceStateProfileName, traceState.ToString())
      ' comPort must already be set, for example by ReadProfile, because ToString is called on it.
      driverProfile.WriteValue(driverID, comPortProfileName, comPort.ToString())
    End Using
  End Sub

#End Region


End Class
