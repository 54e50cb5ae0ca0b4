' Declares the controls and private state of the dome driver's main Windows Forms window: labels
' named for weather readings and sensor status, check boxes for digital inputs, ASCOM states and
' relay outputs, a ZedGraph chart, menu items, grid columns and group boxes. The class is partial
' and marked designer-generated, so its other parts create, place and read these fields. Below the
' controls are fields for the window's size and top-most state, cached images, an LCD state value,
' the time of the last all-sky image and the script processor.
Option Explicit On
Imports ASCOM.SolraVex.DomeHardware
Imports DomeMapPoint_DLL
Imports ZedGraph
Imports System.Drawing.Text
Imports System.Runtime.InteropServices
Imports ASCOM.Utilities
Imports ASCOM.Utilities.Timer

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MiveViaMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend lets any code in the assembly reach each control. WithEvents lets a method with a
    ''' Handles clause on the field receive that control's events, and assigning a new control to
    ''' the field moves those handlers to it.
    ''' </summary>
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label_Hw_Preassure As System.Windows.Forms.Label
    Friend WithEvents Label_Hw_Dew_Point As System.Windows.Forms.Label
    Friend WithEvents Label_Hw_Outdor_Hum As System.Windows.Forms.Label
    Friend WithEvents Label_HW_Indor_Hum As System.Windows.Forms.Label
    Friend WithEvents Label_Hw_OutDor_Temp As System.Windows.Forms.Label
    Friend WithEvents Label_HW_Indor_Temp As System.Windows.Forms.Label
    Friend WithEvents Label_HW_WindDirection As System.Windows.Forms.Label
    Friend WithEvents Label_HW_WindSpid As System.Windows.Forms.Label
    Friend WithEvents CurrentDomeGoToPosition As System.Windows.Forms.ComboBox
    Friend WithEvents Label_Hw_Rain As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label_Wind As System.Windows.Forms.Label
    Friend WithEvents Label_Allow_Open_Shutter As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label_CloudSensorStatus As System.Windows.Forms.Label
    Friend WithEvents Label_DayNightSensorStatus As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label_WindSensorStatus As System.Windows.Forms.Label
    Friend WithEvents Label_RainSensorStatus As System.Windows.Forms.Label
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents Oposite_Position As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents Input_Sensor_ASCOM_Slaved As System.Windows.Forms.CheckBox
    Friend WithEvents Input_Sensor_ASCOM_Sleving As System.Windows.Forms.CheckBox
    Friend WithEvents Button_DomeMap As System.Windows.Forms.Button
    Friend WithEvents Label_MapPointStatus As System.Windows.Forms.Label
    Friend WithEvents CheckBox_Map_Standard As System.Windows.Forms.CheckBox
    Friend WithEvents Input_Sensor_ASCOM_AtPark As System.Windows.Forms.CheckBox
    Friend WithEvents Input_Sensor_ASCOM_AtHome As System.Windows.Forms.CheckBox
    Friend WithEvents Label_AtPark As System.Windows.Forms.Label
    Friend WithEvents Input_Digital_Sensor_Master_230V As System.Windows.Forms.CheckBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Input_Digital_Sensor_Master_Rain As System.Windows.Forms.CheckBox
    Friend WithEvents Input_Digital_Sensor_Master_Cloud As System.Windows.Forms.CheckBox
    Friend WithEvents Input_Digital_Sensor_Master_Scope_At_Home As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage_Graph As System.Windows.Forms.TabPage
    ''' <summary>
    ''' The full ZedGraph type name is written out here, so this field does not depend on the
    ''' Imports ZedGraph line.
    ''' </summary>
    Friend WithEvents Zgc As ZedGraph.ZedGraphControl
    Friend WithEvents PictureBox_Rain As System.Windows.Forms.PictureBox
    Friend WithEvents TabPage_Relays As System.Windows.Forms.TabPage
    Friend WithEvents Relay_Scope As System.Windows.Forms.CheckBox
    Friend WithEvents Relay_CCD As System.Windows.Forms.CheckBox
    Friend WithEvents Relay_Light As System.Windows.Forms.CheckBox
    Friend WithEvents Relay_Fan As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox_Dome_Rotate_Relays As System.Windows.Forms.GroupBox
    Friend WithEvents Relay_Dome_CCW As System.Windows.Forms.CheckBox
    Friend WithEvents Relay_Dome_CW As System.Windows.Forms.CheckBox
    Friend WithEvents Relay_Shutter_1_Open As System.Windows.Forms.CheckBox
    Friend WithEvents Relay_Shutter_1_Close As System.Windows.Forms.CheckBox
    Friend WithEvents ProgressBar_GoToBadWeatherCounter As System.Windows.Forms.ProgressBar
    Friend WithEvents Label_sqmVal As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DomeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SyncWithScopeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CCWToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Short names such as PictureBox and GroupBox resolve only because System.Windows.Forms is
    ''' imported at project level; this file does not import it.
    ''' </summary>
    Friend WithEvents ico_Slave_Box_Heater As PictureBox
    Friend WithEvents ico_Slave_Motor_Heater As PictureBox
    Friend WithEvents ico_Main_Motor_Heater As PictureBox
    Friend WithEvents ico_Main_Box_Heater As PictureBox
    Friend WithEvents ico_Slave_Pwm2 As PictureBox
    Friend WithEvents ico_Slave_Pwm1 As PictureBox
    Friend WithEvents ico_Main_Pwm2 As PictureBox
    Friend WithEvents ico_Main_Pwm1 As PictureBox
    Friend WithEvents GroupBox_Relays_Dome As GroupBox
    Friend WithEvents Input_Digital_Sensor_Master_Cloudy As CheckBox
    Friend WithEvents GroupBox_Sensors_Dome_Analog As GroupBox
    Friend WithEvents Input_Digital_Sensor_Master_Fresh As CheckBox
    Friend WithEvents GroupBox6 As GroupBox

    ''' <summary>
    ''' Menu items and separators are declared alongside the controls, so code elsewhere in the
    ''' class can enable, hide or relabel them through these fields.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem_ScopeSync As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_Card_Manual As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_Home_Sensor_Adjustment As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_Card_Commands_Manual As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_How_To_Upgrade As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    ''' <summary>
    ''' Column1 to Column3 hold text cells, while Sel holds check box cells whose values come back
    ''' as Boolean-style objects rather than strings.
    ''' </summary>
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Sel As DataGridViewCheckBoxColumn
    Friend WithEvents ToolStripMenuItem_Firmware As ToolStripMenuItem
    Friend WithEvents Button_Clear_Graph As Button
    Friend WithEvents Button_LCD As Button
    Friend WithEvents Input_Sensor_ASCOM_Connected As CheckBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents Input_Sensor_Clamshell_Connected As CheckBox
    Friend WithEvents Input_Sensor_Slave_Connected As CheckBox
    Friend WithEvents Input_Sensor_Master_Connected As CheckBox
    Friend WithEvents GroupBox_IsSafe As GroupBox
    ''' <summary>
    ''' CheckBox_isSafe sits inside GroupBox_IsSafe only if the layout code puts it there. Declaring
    ''' them together here does not nest them.
    ''' </summary>
    Friend WithEvents CheckBox_isSafe As CheckBox

#Region "Variables and Constants"

    ''' <summary>
    ''' With no As clause, both fields are Object and start as Nothing. This compiles only because
    ''' Option Strict is off, so operations on them are late-bound and checked at run time. Option
    ''' Explicit only forces the declaration.
    ''' </summary>
    Private formMaxWidth, formMaxHeight
    ''' <summary>
    ''' An Integer field starts at 0 until it is assigned.
    ''' </summary>
    Private FormSizeState As Integer
    ''' <summary>
    ''' A Boolean field starts as False until it is assigned.
    ''' </summary>
    Private FormTopMostState As Boolean
    ''' <summary>
    ''' These are kept at form level so that one loaded image can be reused across calls. Image
    ''' wraps GDI+ resources, so an image replaced here without calling Dispose on the old one waits
    ''' for the finalizer.
    ''' </summary>
    Private image_SkyCondition As System.Drawing.Image
    Private image_SkyCondition_Small As System.Drawing.Image
    Private image_ShutterLink As System.Drawing.Image
    Private image_radar As System.Drawing.Image
    Private image_DomeImage As System.Drawing.Image

    ''' <summary>
    ''' Public, so code outside this form can read and replace the script processor. It is made
    ''' with the form, so the Scripts tab's save and load always have one.
    ''' </summary>
    Public Script As New DomeScriptProcesor

    ''' <summary>
    ''' Untyped, so this is Object and Nothing at first, like formMaxWidth. Comparing it to a number
    ''' or Boolean is resolved at run time.
    ''' </summary>
    Private LcdState
    ''' <summary>
    ''' A Date field starts at DateTime.MinValue, 1 January 0001, so until it is set any real
    ''' timestamp compares as later than it.
    ''' </summary>
    Private lastAllSkyImageDateAndTime As Date

#End Region
End Class
