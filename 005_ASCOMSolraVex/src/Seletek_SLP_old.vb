' Wraps the native exports of slp.dll, a controller library for steppers, DC motors, analog and
' digital I/O, relay boards, network setup and firmware transfer, and adds a connection lifecycle
' plus HKCU registry helpers around it. Setting Link to True first loads connection settings from
' the registry through Init_Seletec, then OpenOWC opens either a serial or a socket channel,
' chosen by the saved ConnectWith value. Setting Link to False calls CloseOWC, which closes the
' same kind of channel that was opened. The pin and temperature properties, like the public slp_
' methods, forward straight to the DLL. The class-level settings fields are shared by the open and
' close paths, so Init_Seletec must run before OpenOWC.
Option Explicit On

Public Class Seletek_SLP_old

#Region "Seletek.dll declarations"
    'Seletek dll declarations
    'General
    Public Declare Ansi Function ActivateLog Lib "slp.dll" Alias "_ActivateLog@0" () As Long
    ''' <summary>
    ''' Each Declare binds a DLL export by its decorated Alias name, and Ansi marshals String
    ''' arguments as single-byte strings; the managed name is what the rest of the class calls.
    ''' </summary>
    Public Declare Ansi Function DeactivateLog Lib "slp.dll" Alias "_DeactivateLog@0" () As Long
    Public Declare Ansi Sub traza Lib "slp.dll" Alias "_traza@4" (ByVal msg As String)
    Public Declare Ansi Sub errtraza Lib "slp.dll" Alias "_errtraza@4" (ByVal msg As String)
    'System level
    Public Declare Ansi Function SysGetFWVersion Lib "slp.dll" Alias "_SysGetFWVersion@0" () As Long
    Public Declare Ansi Function SysGoToSAMBAMode Lib "slp.dll" Alias "_SysGoToSAMBAMode@0" () As Long
    Public Declare Ansi Function SysEcho Lib "slp.dll" Alias "_SysEcho@0" () As Long
    'DC motors
    Public Declare Ansi Function DCMotSetDuty Lib "slp.dll" Alias "_DCMotSetDuty@8" (ByVal dcmot As Long, ByVal duty As Long) As Long
    Public Declare Ansi Function DCMotSetDirection Lib "slp.dll" Alias "_DCMotSetDirection@8" (ByVal dcmot As Long, ByVal direc As Long) As Long
    'Steppers
    Public Declare Ansi Function StepperGoto Lib "slp.dll" Alias "_StepperGoto@8" (ByVal stepper As Long, ByVal pos As Long) As Long
    Public Declare Ansi Function StepperGotoBlash Lib "slp.dll" Alias "_StepperGotoBlash@12" (ByVal stepper As Long, ByVal pos As Long, ByVal blash As Long) As Long
    Public Declare Ansi Function StepperGotoODB Lib "slp.dll" Alias "_StepperGotoODB@12" (ByVal stepper As Long, ByVal pos As Long, ByVal blash As Long) As Long
    ''' <summary>
    ''' pos is ByRef so the DLL can write the current position back into the caller's variable,
    ''' unlike StepperSetPos, which passes it by value.
    ''' </summary>
    Public Declare Ansi Function StepperGetPos Lib "slp.dll" Alias "_StepperGetPos@8" (ByVal stepper As Long, ByRef pos As Long) As Long
    Public Declare Ansi Function StepperSetPos Lib "slp.dll" Alias "_StepperSetPos@8" (ByVal stepper As Long, ByVal pos As Long) As Long
    Public Declare Ansi Function StepperSetSpeed Lib "slp.dll" Alias "_StepperSetSpeed@8" (ByVal stepper As Long, ByVal Speed As Long) As Long
    Public Declare Ansi Function StepperSetWireMode Lib "slp.dll" Alias "_StepperSetWireMode@8" (ByVal stepper As Long, ByVal mode As Long) As Long
    Public Declare Ansi Function StepperSetMovePow Lib "slp.dll" Alias "_StepperSetMovePow@8" (ByVal stepper As Long, ByVal duty As Long) As Long
    Public Declare Ansi Function StepperSetStopPow Lib "slp.dll" Alias "_StepperSetStopPow@8" (ByVal stepper As Long, ByVal duty As Long) As Long
    Public Declare Ansi Function StepperSetModel Lib "slp.dll" Alias "_StepperSetModel@8" (ByVal stepper As Long, ByVal model As Long) As Long
    Public Declare Ansi Function StepperSetHalfstep Lib "slp.dll" Alias "_StepperSetHalfstep@8" (ByVal stepper As Long, ByVal halfstep As Long) As Long
    Public Declare Ansi Function StepperStop Lib "slp.dll" Alias "_StepperStop@4" (ByVal stepper As Long) As Long
    Public Declare Ansi Function StepperIsMoving Lib "slp.dll" Alias "_StepperIsMoving@4" (ByVal stepper As Long) As Long
    Public Declare Ansi Function StepperSetLsw Lib "slp.dll" Alias "_StepperSetLsw@12" (ByVal stepper As Long, ByVal lsw1 As Long, ByVal lsw2 As Long) As Long
    Public Declare Ansi Function StepperGotoRelActual Lib "slp.dll" Alias "_StepperGotoRelActual@8" (ByVal stepper As Long, ByVal relpos As Long) As Long
    Public Declare Ansi Function StepperGotoRelDestination Lib "slp.dll" Alias "_StepperGotoRelDestination@8" (ByVal stepper As Long, ByVal relpos As Long) As Long
    Public Declare Ansi Function StepperSetSWLimits Lib "slp.dll" Alias "_StepperSetSWLimits@12" (ByVal stepper As Long, ByVal limit1 As Long, ByVal limit2 As Long) As Long
    Public Declare Ansi Function StepperDelSWLimits Lib "slp.dll" Alias "_StepperDelSWLimits@4" (ByVal stepper As Long) As Long
    Public Declare Ansi Function StepperSetSpeedRangeUs Lib "slp.dll" Alias "_StepperSetSpeedRangeUs@12" (ByVal stepper As Long, ByVal mins As Long, ByVal maxs As Long) As Long
    'ADC
    Public Declare Ansi Function ReadIntTempSensor Lib "slp.dll" Alias "_ReadIntTempSensor@4" (ByRef value As Long) As Long
    Public Declare Ansi Function ReadExtTempSensor Lib "slp.dll" Alias "_ReadExtTempSensor@4" (ByRef value As Long) As Long
    Public Declare Ansi Function ReadAnalog Lib "slp.dll" Alias "_ReadAnalog@12" (ByVal port As Integer, ByVal pin As Integer, ByRef value As Integer) As Integer
    Public Declare Ansi Function ReadDigital Lib "slp.dll" Alias "_ReadDigital@12" (ByVal port As Integer, ByVal pin As Integer, ByRef value As Integer) As Integer
    Public Declare Ansi Function SetIntTempSensorParams Lib "slp.dll" Alias "_SetIntTempSensorParams@24" (ByVal piC1 As Double, ByVal piC2 As Double, ByVal piF As Double) As Long
    Public Declare Ansi Function SetExtTempSensorParams Lib "slp.dll" Alias "_SetExtTempSensorParams@24" (ByVal peC1 As Double, ByVal peC2 As Double, ByVal peF As Double) As Long
    Public Declare Ansi Function ReadCalibIntTempSensor Lib "slp.dll" Alias "_ReadCalibIntTempSensor@4" (ByRef value As Long) As Long
    Public Declare Ansi Function ReadCalibExtTempSensor Lib "slp.dll" Alias "_ReadCalibExtTempSensor@4" (ByRef value As Long) As Long
    'Digital
    Public Declare Ansi Function WriteDigital Lib "slp.dll" Alias "_WriteDigital@12" (ByVal port As Integer, ByVal pin As Integer, ByVal value As Integer) As Integer
    'Relio
    Public Declare Ansi Function RelioInputAnRead Lib "slp.dll" Alias "_RelioInputAnRead@12" (ByVal port As Long, ByVal address As Long, ByRef value As Long) As Long
    Public Declare Ansi Function RelioInputDigRead Lib "slp.dll" Alias "_RelioInputDigRead@12" (ByVal port As Long, ByVal address As Long, ByRef value As Long) As Long
    Public Declare Ansi Function RelioRelayRead Lib "slp.dll" Alias "_RelioRelayRead@12" (ByVal port As Long, ByVal address As Long, ByRef value As Long) As Long
    ''' <summary>
    ''' newval is ByRef, so the relay state reported after the set comes back through it rather than
    ''' through the return value.
    ''' </summary>
    Public Declare Ansi Function RelioRelaySet Lib "slp.dll" Alias "_RelioRelaySet@16" (ByVal port As Long, ByVal address As Long, ByVal value As Long, ByRef newval As Long) As Long
    Public Declare Ansi Function RelioRelayChange Lib "slp.dll" Alias "_RelioRelayChange@12" (ByVal port As Long, ByVal address As Long, ByRef value As Long) As Long
    Public Declare Ansi Function RelioRelayPulse Lib "slp.dll" Alias "_RelioRelayPulse@16" (ByVal port As Long, ByVal address As Long, ByVal milis As Long, ByRef value As Long) As Long
    'SLP
    Public Declare Ansi Function SLPSetIP Lib "slp.dll" Alias "_SLPSetIP@16" (ByVal a As Long, ByVal b As Long, ByVal c As Long, ByVal d As Long) As Long
    Public Declare Ansi Function SLPSetNM Lib "slp.dll" Alias "_SLPSetNM@16" (ByVal a As Long, ByVal b As Long, ByVal c As Long, ByVal d As Long) As Long
    Public Declare Ansi Function SLPSetGW Lib "slp.dll" Alias "_SLPSetGW@16" (ByVal a As Long, ByVal b As Long, ByVal c As Long, ByVal d As Long) As Long
    Public Declare Ansi Function SLPSetUdpLis Lib "slp.dll" Alias "_SLPSetUdpLis@4" (ByVal port As Long) As Long
    Public Declare Ansi Function SLPSetUdpSnd Lib "slp.dll" Alias "_SLPSetUdpSnd@4" (ByVal port As Long) As Long
    ''' <summary>
    ''' The four address parts are written back through the ByRef arguments, one per octet, in the
    ''' same a.b.c.d order that SLPSetIP takes them.
    ''' </summary>
    Public Declare Ansi Function SLPGetIP Lib "slp.dll" Alias "_SLPGetIP@16" (ByRef a As Long, ByRef b As Long, ByRef c As Long, ByRef d As Long) As Long
    Public Declare Ansi Function SLPGetNM Lib "slp.dll" Alias "_SLPGetNM@16" (ByRef a As Long, ByRef b As Long, ByRef c As Long, ByRef d As Long) As Long
    Public Declare Ansi Function SLPGetGW Lib "slp.dll" Alias "_SLPGetGW@16" (ByRef a As Long, ByRef b As Long, ByRef c As Long, ByRef d As Long) As Long
    Public Declare Ansi Function SLPGetUdpLis Lib "slp.dll" Alias "_SLPGetUdpLis@4" (ByRef port As Long) As Long
    Public Declare Ansi Function SLPGetUdpSnd Lib "slp.dll" Alias "_SLPGetUdpSnd@4" (ByRef port As Long) As Long
    Public Declare Ansi Function SLPApplyNetConfig Lib "slp.dll" Alias "_SLPApplyNetConfig@0" () As Long
    Public Declare Ansi Function ShortSendSlpConsoleString Lib "slp.dll" Alias "_ShortSendSlpConsoleString@4" (ByVal msg As String) As Long
    Public Declare Ansi Function SLPMainArrives Lib "slp.dll" Alias "_SLPMainArrives@0" () As Long
    Public Declare Ansi Function SLPMainExits Lib "slp.dll" Alias "_SLPMainExits@0" () As Long
    Public Declare Ansi Function SLPMainIsPresent Lib "slp.dll" Alias "_SLPMainIsPresent@0" () As Long
    Public Declare Ansi Function SLPSubArrives Lib "slp.dll" Alias "_SLPSubArrives@8" (ByVal port As Long, ByVal use As Long) As Long
    Public Declare Ansi Function SLPSubExits Lib "slp.dll" Alias "_SLPSubExits@0" () As Long
    Public Declare Ansi Function SLPSetLanguage Lib "slp.dll" Alias "_SLPSetLanguage@4" (ByVal newlang As Long) As Long
    Public Declare Ansi Function SLPGetLanguage Lib "slp.dll" Alias "_SLPGetLanguage@0" () As Long
    Public Declare Ansi Function SLPSerOpen Lib "slp.dll" Alias "_SLPSerOpen@4" (ByVal revno As Integer) As Integer
    Public Declare Ansi Function SLPSerClose Lib "slp.dll" Alias "_SLPSerClose@0" () As Long
    Public Declare Ansi Function SLPSockOpen Lib "slp.dll" Alias "_SLPSockOpen@0" () As Integer
    Public Declare Ansi Function SLPSockClose Lib "slp.dll" Alias "_SLPSockClose@0" () As Long
    Public Declare Ansi Function SLPSubOpen Lib "slp.dll" Alias "_SLPSubOpen@0" () As Long
    Public Declare Ansi Function SLPSubClose Lib "slp.dll" Alias "_SLPSubClose@0" () As Long
    Public Declare Ansi Function SLPSockSetParams Lib "slp.dll" Alias "_SLPSockSetParams@16" (ByVal remaddr As String, ByVal remport As Integer, ByVal localport As Integer, ByVal timeout As Integer) As Integer
    Public Declare Ansi Function SLPCheckSockClients Lib "slp.dll" Alias "_SLPCheckSockClients@0" () As Long
    Public Declare Ansi Function SLPCommIsUp Lib "slp.dll" Alias "_SLPCommIsUp@0" () As Long
    Public Declare Ansi Function SLPGetCommMethod Lib "slp.dll" Alias "_SLPGetCommMethod@0" () As Long
    Public Declare Ansi Function SLPMainCheckComms Lib "slp.dll" Alias "_SLPMainCheckComms@4" (ByVal revno As Long) As Long
    Public Declare Ansi Function SLPSubCheckComms Lib "slp.dll" Alias "_SLPSubCheckComms@0" () As Long
    Public Declare Ansi Function GetUserOfPort Lib "slp.dll" Alias "_GetUserOfPort@4" (ByVal port As Long) As Long
    Public Declare Ansi Function SetUserOfPort Lib "slp.dll" Alias "_SetUserOfPort@8" (ByVal port As Long, ByVal use As Long) As Long
    'Firmware Update
    Public Declare Ansi Function SLPOpenFWFile Lib "slp.dll" Alias "_SLPOpenFWFile@8" (ByVal fwfile As String, ByVal port As Long) As Long
    Public Declare Ansi Function SLPSendFWFileChunk Lib "slp.dll" Alias "_SLPSendFWFileChunk@0" () As Long
    Public Declare Ansi Function SLPCloseFWFile Lib "slp.dll" Alias "_SLPCloseFWFile@0" () As Long
    Public Declare Ansi Function SLPBootFrom Lib "slp.dll" Alias "_SLPBootFrom@4" (ByVal address As Long) As Long
    Public Declare Ansi Function OpenFileDialog Lib "slp.dll" Alias "_OpenFileDialog@8" (ByVal hwnd As Long, ByVal Path As String) As Long
    Public Declare Ansi Function AddToStartup Lib "slp.dll" Alias "_AddToStartup@8" (ByVal what As String, ByVal Path As String) As Long
    Public Declare Ansi Function RemoveFromStartup Lib "slp.dll" Alias "_RemoveFromStartup@4" (ByVal what As String) As Long
    Public Declare Ansi Function SaveToRegHKCU Lib "slp.dll" Alias "_SaveToRegHKCU@12" (ByVal key As String, ByVal entry As String, ByVal data As String) As Long
    ''' <summary>
    ''' data is a caller-allocated string buffer that the DLL fills, and uselen is passed by
    ''' reference; LunGetValue sets it to 80 and then reads back the length it uses to cut the
    ''' buffer.
    ''' </summary>
    Public Declare Ansi Function ReadFromRegHKCU Lib "slp.dll" Alias "_ReadFromRegHKCU@16" (ByVal key As String, ByVal entry As String, ByVal data As String, ByRef uselen As Long) As Long
#End Region

    ''' <summary>
    ''' Port indexes are zero-based. IP_REV_NO is the ConnectWith value that makes OpenOWC and
    ''' CloseOWC use the socket calls instead of the serial ones.
    ''' </summary>
    Const MAIN_PORT As Integer = 0
    Const EXP_PORT As Integer = 1
    Const THIRD_PORT As Integer = 2
    Const TOTAL_PORTS As Integer = 3
    Const IP_REV_NO As Integer = 5
    ''' <summary>
    ''' Pin constants are zero-based, so PIN1 is index 0 and PIN9 is index 8.
    ''' </summary>
    Const PIN1 As Integer = 0
    Const PIN2 As Integer = 1
    Const PIN3 As Integer = 2
    Const PIN4 As Integer = 3
    Const PIN5 As Integer = 4
    Const PIN6 As Integer = 5
    Const PIN7 As Integer = 6
    Const PIN8 As Integer = 7
    Const PIN9 As Integer = 8

    Const HW_SELETEK As Integer = 1
    Const HW_ARMADILLO As Integer = 2
    Const HW_PLATYPUS As Integer = 3
    ''' <summary>
    ''' Comm status values: the "up" states are zero or positive, and the "down" states are
    ''' negative.
    ''' </summary>
    Const COMM_SERIAL As Integer = 0
    Const COMM_TCPIP As Integer = 1
    Const COMM_JUST_UP As Integer = 1
    Const COMM_UP As Integer = 0
    Const COMM_DOWN As Integer = -2
    Const COMM_JUST_DOWN As Integer = -1

    ''' <summary>
    ''' Holds the OpenOWC result converted to Boolean, so any nonzero open result counts as linked.
    ''' </summary>
    Dim m_link As Boolean = False
    ''' <summary>
    ''' Two fixed stacks of 31 slots each. Each pointer indexes the next free slot; the push helpers
    ''' write and then increment it, and the pop helpers decrement it and then read.
    ''' </summary>
    Private lStack(30) As Long
    Private lStackP As Integer
    Private dStack(30) As Double
    Private dStackP As Integer

    ''' <summary>
    ''' Loaded from the ConnectWith registry value. IP_REV_NO selects TCP/IP; any other value is
    ''' handed to SLPSerOpen as its revision number.
    ''' </summary>
    Dim g_lRevNo As Long = 0
    ''' <summary>
    ''' These settings have no declared type, so they are Object. Init_Seletec fills them with the
    ''' registry strings, and OpenOWC converts them with CLng and CStr.
    ''' </summary>
    Dim gStrRemAddr = ""
    Dim gStrRemPort = ""
    Dim gStrLocalPort = ""
    Dim glIPTOut = 0
    Dim AppName = "Seletek"
    Dim ID As String = ""
    Dim g_fwhwVersion As Integer = 0
    Dim g_isBL As Boolean = False
    ''' <summary>
    ''' Records which channel kind OpenOWC used, so that CloseOWC closes that one even if g_lRevNo
    ''' is reloaded in the meantime.
    ''' </summary>
    Dim g_lOpenedAsRevNo As Integer = 0

    Public Property Link As Boolean
        Get
            Return m_link
        End Get
        Set(ByVal value As Boolean)
            ' Init_Seletec must run first, because OpenOWC reads the revision, address, port and
            ' timeout fields that it loads.
            If value = True Then
                Init_Seletec()
                ' The Integer result becomes Boolean, so 0 gives False and any other value gives
                ' True.
                m_link = (OpenOWC())
            End If
            If value = False Then
                CloseOWC()
                m_link = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' The read status returned by slp_ReadDigital is discarded. Any nonzero value the DLL writes
    ''' is reported as True.
    ''' </summary>
    Public Property PinState(ByVal port As Long, ByVal pinNo As Long) As Boolean
        Get
            Dim value As Long
            slp_ReadDigital(port, pinNo, value)
            Return value <> 0
        End Get
        Set(ByVal value As Boolean)
            ' In VB, CInt(True) is -1 and CInt(False) is 0, so those are the values passed to
            ' WriteDigital.
            slp_WriteDigital(port, pinNo, CInt(value))
        End Set
    End Property

    ''' <summary>
    ''' Returns the raw value written by the DLL, with no unit conversion; the call's status result
    ''' is discarded.
    ''' </summary>
    Public ReadOnly Property TemperatureIn As Long
        Get
            Dim lValue As Long
            slp_ReadIntTempSensor(lValue)
            Return lValue
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as TemperatureIn, but it reads the external sensor.
    ''' </summary>
    Public ReadOnly Property TemperatureOut As Long
        Get
            Dim lValue As Long
            slp_ReadExtTempSensor(lValue)
            Return lValue
        End Get
    End Property

    ''' <summary>
    ''' Builds the registry module ID. If a file or directory named "second" exists in the current
    ''' directory, Dir returns its name and the ID becomes "Seletek2", so that instance reads its
    ''' own subkey.
    ''' </summary>
    Private Sub Init_Seletec()
        AppName = "Seletek"
        ID = ""
        Dim slave = ""
        Dim name = Dir("second") 'slave
        If name <> "" Then
            slave = "2"
        End If
        ID = AppName + slave

        ' ConnectWith is read from the module key itself, since the section is empty. A blank or
        ' non-numeric value falls back to 0 through LunCLng.
        g_lRevNo = LunCLng(LunGetValue(AppName, ID, "", "ConnectWith", "0"), 0)
        ' Each IPData value falls back to its built-in default when the registry entry is missing
        ' or blank. The Timeout default of 100 is passed to a String parameter and is converted to
        ' "100".
        gStrRemAddr = LunGetValue(AppName, ID, "IPData", "RemoteAddress", "192.168.3.67")
        gStrRemPort = LunGetValue(AppName, ID, "IPData", "RemotePort", "10000")
        gStrLocalPort = LunGetValue(AppName, ID, "IPData", "LocalPort", "10000")
        glIPTOut = LunCInt(LunGetValue(AppName, ID, "IPData", "Timeout", 100), 100)
    End Sub

    ''' <summary>
    ''' Starts the script under wscript.exe with window style 2, minimized with focus, and returns
    ''' the process ID that Shell gives back. When the file is not found, the function falls through
    ''' and yields 0.
    ''' </summary>
    Private Function ExecVBS(script As String) As Long
        If Dir(script) <> "" Then
            Return Shell("wscript.exe " & script, 2)
        End If
    End Function

    Private Sub LPushL(topush As Long)
        lStack(lStackP) = topush
        lStackP += 1
    End Sub

    Private Function LPopL() As Long
        lStackP -= 1
        Return lStack(lStackP)
    End Function

    Private Sub LPushD(topush As Double)
        dStack(dStackP) = topush
        dStackP += 1
    End Sub

    Private Function LPopD() As Double
        dStackP -= 1
        Return dStack(dStackP)

    End Function

    ''' <summary>
    ''' Only the exact, case-sensitive strings "Falso", "False" and "0" give False. A blank string
    ''' gives defval, and any other text gives True; for example, "false" in lower case returns
    ''' True.
    ''' </summary>
    Private Function LunCBool(what As String, defval As Boolean) As Boolean
        On Error GoTo L0
        If Trim(what) = "" Then
            Return defval
        End If
        If what = "Falso" Or what = "False" Or what = "0" Then
            Return False
        End If

        Return True
L0:
        Return defval
    End Function

    ''' <summary>
    ''' Return val converts the string implicitly. Text that cannot be converted, such as "abc",
    ''' raises an error that On Error sends to L0, which returns defval; "42" returns 42.
    ''' </summary>
    Private Function LunCInt(val As String, defval As Integer) As Integer
        On Error GoTo L0
        If Trim(val) = "" Then
            Return defval
        End If
        Return val
L0:
        Return defval
    End Function

    ''' <summary>
    ''' Works like LunCInt, but the result is a Long.
    ''' </summary>
    Private Function LunCLng(val As String, defval As Long) As Long
        On Error GoTo L0
        If Trim(val) = "" Then
            Return defval
        End If
        Return val
L0:
        Return defval
    End Function

    ''' <summary>
    ''' Parses digits by hand and accepts either "." or "," as the decimal mark, whatever the
    ''' locale. Any other character, such as "-", makes CInt raise an error, so defval is returned.
    ''' </summary>
    Private Function LunCDbl(val As String, defval As Double) As Double
        On Error GoTo L0
        Dim i As Integer
        Dim isdouble As Integer
        Dim c As String
        Dim temp As Double
        val = Trim(val)
        If val = "" Then
            Return defval
        End If
        temp = 0
        isdouble = 0
        For i = 1 To Len(val)  'Len = length
            c = Mid(val, i, 1) 'string to substring
            ' If the text holds more than one separator, only the position of the last one is
            ' kept, and the digits on both sides are still accumulated.
            If c = "." Or c = "," Then
                isdouble = i
            Else
                temp = CInt(c) + temp * 10
            End If
        Next i
        If isdouble <> 0 Then
            ' After the loop, i equals Len+1, so the exponent is the count of digits after the
            ' separator. For "12,5": temp is 125, isdouble is 3 and i is 5, so 125 / 10^(5-3-1) =
            ' 12.5.
            temp = temp / (10 ^ (i - isdouble - 1))
        End If
        Return temp
L0:
        Return defval
    End Function

    ''' <summary>
    ''' A blank or whitespace-only input gives defval. Any other input is returned exactly as given,
    ''' without trimming.
    ''' </summary>
    Private Function LunCStr(val As String, defval As String) As String
        On Error GoTo L0
        Dim temp As String

        If Trim(val) = "" Then
            Return defval
        End If
        temp = val

        Return temp
L0:
        Return defval
    End Function

    ''' <summary>
    ''' Reads one string value from HKCU under Software\&lt;vendor&gt;\app\modId, and appends
    ''' \section only when a section is given. The buffer is pre-filled with 80 NUL characters for
    ''' the DLL to write into.
    ''' </summary>
    Private Function LunGetValue(app As String, modId As String, section As String, key As String, Optional defval As String = "") As String
        Dim val As String = ""
        Dim ret As Long
        Dim uselen As Long = 80
        val = val.PadRight(uselen, Chr(0))
        If section = "" Then
            ret = ReadFromRegHKCU("Software\Lunatico\" & app & "\" & modId, key, val, uselen)
        Else
            ret = ReadFromRegHKCU("Software\Lunatico\" & app & "\" & modId & "\" & section, key, val, uselen)
        End If
        ' A nonzero DLL result is treated as failure. On success, the buffer is cut to the length
        ' the DLL reported through uselen, and surrounding spaces are trimmed.
        If ret <> 0 Then
            val = ""
        Else
            val = Left(val, uselen)
            val = Trim(val)
        End If
        ' A missing entry and a stored empty string both end up here, so both yield defval.
        If val = "" Then
            val = defval
        End If
        LunGetValue = val
    End Function
    ''' <summary>
    ''' Writes to the same key layout that LunGetValue reads; the DLL result is ignored.
    ''' </summary>
    Private Sub LunSaveValue(app As String, modId As String, section As String, key As String, val As String)
        If section = "" Then
            SaveToRegHKCU("Software\Lunatico\" & app & "\" & modId, key, val)
        Else
            SaveToRegHKCU("Software\Lunatico\" & app & "\" & modId & "\" & section, key, val)
        End If
    End Sub
    ''' <summary>
    ''' Drops the dots and joins the remaining digits into one number; for example, "1.2.3" gives
    ''' 123. There is no error handler, so a non-digit character makes CInt raise to the caller.
    ''' </summary>
    Private Function VerToLong(ver As String) As Long
        Dim i As Integer
        Dim res As Long
        res = 0
        For i = 1 To Len(ver)
            If Mid(ver, i, 1) <> "." Then
                res *= 10
                res += CInt(Mid(ver, i, 1))
            End If
        Next i
        VerToLong = res
    End Function
    Private Function LunStrToIp(str As String, ByRef a As Long, ByRef b As Long, ByRef c As Long, ByRef d As Long) As Long
        Dim i, n, o As Integer
        Dim vals(3) As String
        n = 0
        o = 1
        For i = 1 To Len(str)
            If Mid(str, i, 1) = "." Then
                vals(n) = Mid(str, o, i - o)
                ' An empty part before a dot, as in "10..0.1", is rejected straight away.
                If Len(vals(n)) < 1 Then
                    LunStrToIp = -1
                    Exit Function
                End If
                n += 1
                o = i + 1
            End If
        Next i

        ' After the loop, i is Len+1, so this takes the text from the last dot to the end. The
        ' trailing part is not checked for emptiness here, but "1.2.3." fails later when "" is
        ' assigned to d.
        vals(n) = Mid(str, o, i - o)

        ' Fewer than three dots means fewer than four parts, which returns -1.
        If n <> 3 Then
            LunStrToIp = -1
            Exit Function
        End If
        ' The error handler starts only here, so a part that is not numeric becomes -1 through L0
        ' instead of raising.
        On Error GoTo L0
        a = vals(0)
        b = vals(1)
        c = vals(2)
        d = vals(3)
        LunStrToIp = 0
        Exit Function
L0:
        LunStrToIp = -1
    End Function

    ''' <summary>
    ''' The return type is untyped, and the result is always 1, whatever ActivateLog returns.
    ''' </summary>
    Public Function slp_ActivateLog()
        Call ActivateLog()
        slp_ActivateLog = 1
    End Function
    Public Function slp_DeactivateLog()
        Call DeactivateLog()
        slp_DeactivateLog = 1
    End Function
    Public Sub slp_traza(ByVal msg As String)
        Call traza(msg)
    End Sub
    Public Sub slp_errtraza(ByVal msg As String)
        Call errtraza(msg)
    End Sub
    ''' <summary>
    ''' These public slp_ methods each forward to the matching export and pass its return value
    ''' through unchanged; ByRef arguments let the DLL's output reach the caller.
    ''' </summary>
    Public Function slp_SysGetFWVersion() As Long
        slp_SysGetFWVersion = SysGetFWVersion()
    End Function
    Public Function slp_SysGoToSAMBAMode() As Long
        slp_SysGoToSAMBAMode = SysGoToSAMBAMode()
    End Function
    Public Function slp_SysEcho() As Long
        slp_SysEcho = SysEcho()
    End Function
    Public Function slp_ReadIntTempSensor(ByRef value As Long) As Long
        slp_ReadIntTempSensor = ReadIntTempSensor(value)
    End Function
    Public Function slp_ReadExtTempSensor(ByRef value As Long) As Long
        slp_ReadExtTempSensor = ReadExtTempSensor(value)
    End Function
    ''' <summary>
    ''' The public signature takes Long, while the Declare uses Integer, so the values are converted
    ''' at the call.
    ''' </summary>
    Public Function slp_ReadAnalog(ByVal port As Long, ByVal pin As Long, ByRef value As Long) As Long
        slp_ReadAnalog = ReadAnalog(port, pin, value)
    End Function
    Public Function slp_ReadDigital(ByVal port As Long, ByVal pin As Long, ByRef value As Long) As Long
        slp_ReadDigital = ReadDigital(port, pin, value)
    End Function
    Public Function slp_WriteDigital(ByVal port As Long, ByVal pin As Long, ByVal value As Long) As Long
        slp_WriteDigital = WriteDigital(port, pin, value)
    End Function
    Public Function slp_SLPMainArrives() As Long
        slp_SLPMainArrives = SLPMainArrives()
    End Function
    Public Function slp_SLPMainExits() As Long
        slp_SLPMainExits = SLPMainExits()
    End Function
    Public Function slp_SLPMainIsPresent() As Long
        slp_SLPMainIsPresent = SLPMainIsPresent()
    End Function
    Public Function slp_SLPSubArrives(ByVal port As Long, ByVal use As Long) As Long
        slp_SLPSubArrives = SLPSubArrives(port, use)
    End Function
    Public Function slp_SLPSubExits() As Long
        slp_SLPSubExits = SLPSubExits()
    End Function
    Public Function slp_SLPSerOpen(ByVal revno As Long) As Long
        slp_SLPSerOpen = SLPSerOpen(revno)
    End Function
    Public Function slp_SLPSerClose() As Long
        slp_SLPSerClose = SLPSerClose()
    End Function
    Public Function slp_SLPSockOpen() As Long
        slp_SLPSockOpen = SLPSockOpen()
    End Function
    Public Function slp_SLPSockClose() As Long
        slp_SLPSockClose = SLPSockClose()
    End Function
    Public Function slp_SLPSubOpen() As Long
        slp_SLPSubOpen = SLPSubOpen()
    End Function
    Public Function slp_SLPSubClose() As Long
        slp_SLPSubClose = SLPSubClose()
    End Function
    Public Function slp_SLPSockSetParams(ByVal remaddr As String, ByVal remport As Long, ByVal localport As Long, ByVal timeout As Long) As Long
        slp_SLPSockSetParams = SLPSockSetParams(remaddr, remport, localport, timeout)
    End Function
    Public Function slp_SLPCheckSockClients() As Long
        ' Calling SLPCheckSockClients without parentheses still invokes it, because it takes no
        ' arguments.
        slp_SLPCheckSockClients = SLPCheckSockClients
    End Function
    Public Function slp_SLPCommIsUp() As Long
        slp_SLPCommIsUp = SLPCommIsUp()
    End Function
    Public Function slp_SLPGetCommMethod() As Long
        slp_SLPGetCommMethod = SLPGetCommMethod()
    End Function
    Public Function slp_SLPMainCheckComms(ByVal revno As Long) As Long
        slp_SLPMainCheckComms = SLPMainCheckComms(revno)
    End Function
    Public Function slp_SLPSubCheckComms() As Long
        slp_SLPSubCheckComms = SLPSubCheckComms
    End Function
    Public Function slp_GetUserOfPort(ByVal port As Long) As Long
        slp_GetUserOfPort = GetUserOfPort(port)
    End Function
    Public Function slp_SetUserOfPort(ByVal port As Long, ByVal use As Long) As Long
        slp_SetUserOfPort = SetUserOfPort(port, use)
    End Function

    ''' <summary>
    ''' Chooses the channel from g_lRevNo. IP_REV_NO sets up socket parameters and opens a socket;
    ''' any other value is passed to SLPSerOpen. The DLL's open result is returned as is.
    ''' </summary>
    Private Function OpenOWC() As Integer
        Dim val As Long
        If g_lRevNo <> IP_REV_NO Then
            val = SLPSerOpen(g_lRevNo)
        Else
            Dim port As Long
            Dim lport As Long
            Dim addr As String

            ' There is no error handler here, so a non-numeric port string loaded from the
            ' registry makes CLng raise to the Link setter.
            port = CLng(gStrRemPort)
            lport = CLng(gStrLocalPort)
            addr = CStr(gStrRemAddr)
            ' Socket parameters must be set before SLPSockOpen; the result of the set call is not
            ' checked.
            Call SLPSockSetParams(addr, port, lport, CLng(glIPTOut))
            val = SLPSockOpen()
        End If
        ' Remembers the channel kind and clears the firmware/hardware state, whatever the open
        ' result was.
        g_lOpenedAsRevNo = g_lRevNo
        g_isBL = False
        g_fwhwVersion = 0
        Return val
    End Function

    ''' <summary>
    ''' Closes the channel kind that OpenOWC recorded, not the current g_lRevNo, then clears the
    ''' same state that OpenOWC resets.
    ''' </summary>
    Private Sub CloseOWC()

        If SLPCommIsUp() <> 0 Then
            If g_isBL = True Then
            End If
        End If

        If g_lOpenedAsRevNo <> IP_REV_NO Then
            SLPSerClose()
        Else
            SLPSockClose()
        End If
        g_isBL = False
        g_fwhwVersion = 0
    End Sub
End Class
