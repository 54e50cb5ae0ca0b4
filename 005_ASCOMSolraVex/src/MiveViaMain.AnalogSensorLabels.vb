Option Strict On
Option Explicit On

Imports System.IO.Ports
Imports ASCOM.DeviceInterface
Imports ASCOM.DriverAccess
Imports ASCOM.Utilities
Imports DomeMapPoint_DLL
Imports System.Math
Imports ASCOM
Imports ASCOM.Utilities.ProfileExtensions


Partial Public Class MiveViaMain
    Inherits System.Windows.Forms.Form
#Region "Tabs"

    ''' <summary>
    ''' A Handles clause names the field, so renaming any of these WithEvents labels means
    ''' renaming it in every such clause too.
    ''' </summary>
    Private WithEvents Label1 As Label
    ''' <summary>
    ''' Visual Basic identifiers ignore case, so label32 and Label32 would be the same name; a new
    ''' label whose name differs from an existing one only in case is a duplicate declaration, not a
    ''' second field.
    ''' </summary>
    Private WithEvents label32 As Label
    Private WithEvents label31 As Label
    Private WithEvents label30 As Label
    Private WithEvents Label7 As Label
    Private WithEvents Label8 As Label
    Private WithEvents label27 As Label
    Private WithEvents label26 As Label
    Private WithEvents label25 As Label
    Private WithEvents Label9 As Label
    Private WithEvents label23 As Label
    ''' <summary>
    ''' The Master readouts share the Input_Analog_Sensor_Master_T_ prefix, and because they are
    ''' Private, only code of this class, in any of its partial files, can reach them.
    ''' </summary>
    Private WithEvents Input_Analog_Sensor_Master_T_B_Bar As Label
    Private WithEvents Input_Analog_Sensor_Master_T_H_Hig As Label
    Private WithEvents Input_Analog_Sensor_Master_T_P_Sen As Label
    Private WithEvents Input_Analog_Sensor_Master_T_Enc As Label
    Private WithEvents Input_Analog_Sensor_Master_T_Vcc As Label
    Private WithEvents Input_Analog_Sensor_Master_T_Pt100 As Label
    Private WithEvents Input_Analog_Sensor_Master_T_Volt As Label
    Private WithEvents Input_Analog_Sensor_Master_T_P_Amb As Label
    Private WithEvents Input_Analog_Sensor_Master_T_H_Th As Label
    Private WithEvents Input_Analog_Sensor_Master_T_Ow4 As Label
    Private WithEvents Input_Analog_Sensor_Master_T_Ow3 As Label
    Private WithEvents Input_Analog_Sensor_Master_T_Ow2 As Label
    Private WithEvents Input_Analog_Sensor_Master_T_Ow1 As Label
    Private WithEvents Input_Analog_Sensor_Master_T_B_Th As Label
    Private WithEvents Input_Analog_Sensor_Master_T_Pcb As Label
    ''' <summary>
    ''' Like every WithEvents field here, these hold Nothing until a Label is assigned, so reading
    ''' one before the form creates it throws a NullReferenceException.
    ''' </summary>
    Private WithEvents Label40 As Label
    Private WithEvents Label43 As Label
    Private WithEvents Label46 As Label
    Private WithEvents Label45 As Label
    Private WithEvents Label6 As Label
    Private WithEvents Label47 As Label
    Private WithEvents Label48 As Label
    Private WithEvents Label49 As Label
    Private WithEvents Label50 As Label
    Private WithEvents Label51 As Label
    Private WithEvents Label52 As Label
    Private WithEvents Label53 As Label
    Private WithEvents Label54 As Label
    Private WithEvents Label55 As Label
    Private WithEvents Label56 As Label
    Private WithEvents Label57 As Label
    Private WithEvents Label58 As Label
    Private WithEvents Label59 As Label
    ''' <summary>
    ''' Slave readouts reuse the Master suffixes, so each reading has a same-named field in both
    ''' groups.
    ''' </summary>
    Private WithEvents Input_Analog_Sensor_Slave_T_B_Bar As Label
    ''' <summary>
    ''' Assigning a new Label to a WithEvents field detaches the Handles-clause handlers from the
    ''' old object and attaches them to the new one, so swapping a readout control at run time keeps
    ''' its event wiring without any AddHandler calls.
    ''' </summary>
    Private WithEvents Input_Analog_Sensor_Slave_T_H_Hig As Label
    Private WithEvents Input_Analog_Sensor_Slave_T_P_Sen As Label
    Private WithEvents Input_Analog_Sensor_Slave_T_Enc As Label
    Private WithEvents Input_Analog_Sensor_Slave_T_Vcc As Label
    Private WithEvents Input_Analog_Sensor_Slave_T_Pt100 As Label
    Private WithEvents Input_Analog_Sensor_Slave_T_Volt As Label
    Private WithEvents Input_Analog_Sensor_Slave_T_P_Amb As Label
    Private WithEvents Input_Analog_Sensor_Slave_T_H_Th As Label
    Private WithEvents Input_Analog_Sensor_Slave_T_Ow4 As Label
    Private WithEvents Input_Analog_Sensor_Slave_T_Ow3 As Label
#End Region

End Class
