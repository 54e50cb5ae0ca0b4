' Declares, as one part of a partial Windows Forms class, the text boxes, labels and check boxes
' of a settings form, each held WithEvents so Handles clauses can bind to their events.
Imports System.ComponentModel
Imports System.Net.Sockets
Imports ASCOM.DeviceInterface
Imports System.Runtime.InteropServices
Imports ASCOM.Utilities

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Config
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Designer-pattern container for non-control components; it stays Nothing until something
    ''' assigns it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Def_CloudSensor_Log_Sep_Decimal As TextBox
    Friend WithEvents Label114 As Label
    Friend WithEvents Label112 As Label
    Friend WithEvents Label113 As Label
    Friend WithEvents Label102 As Label
    Friend WithEvents Def_SQM_Log_Sep_List As TextBox
    Friend WithEvents Def_SQM_Log_Sep_Group As TextBox
    Friend WithEvents Def_SQM_Log_Sep_Decimal As TextBox
    Friend WithEvents Label121 As Label
    Friend WithEvents Label119 As Label
    Friend WithEvents Label120 As Label
    ''' <summary>
    ''' Each check box gives a Boolean Checked state of its own.
    ''' </summary>
    Friend WithEvents Def_Use_Separators_For_SQM As CheckBox
    Friend WithEvents Def_Use_Separators_For_Weather As CheckBox
    Friend WithEvents Def_Use_Separators_For_CloudSensor As CheckBox
    Friend WithEvents Def_Telescope_Home_On_Powerit_On As CheckBox
    Friend WithEvents Def_Telescope_Park_On_Power_On_Off As CheckBox

End Class
