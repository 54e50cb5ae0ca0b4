<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BraleTro
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BraleTro))
        Me.Button_Connect = New System.Windows.Forms.Button()
        Me.Button_Config = New System.Windows.Forms.Button()
        Me.Button_Exit = New System.Windows.Forms.Button()
        Me.Button_Fan_On = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ButtonFan_Off = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button_Light_OFF = New System.Windows.Forms.Button()
        Me.Button_Light_ON = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Button_CCD_OFF = New System.Windows.Forms.Button()
        Me.Button_CCD_ON = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Button_Scope_Off = New System.Windows.Forms.Button()
        Me.Button_Scope_ON = New System.Windows.Forms.Button()
        Me.Button_ChoseDome = New System.Windows.Forms.Button()
        Me.UseASCOM = New System.Windows.Forms.CheckBox()
        Me.CommandListBox = New System.Windows.Forms.ListBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button_Limits_Test = New System.Windows.Forms.Button()
        Me.Shutter_Test_CheckBox = New System.Windows.Forms.CheckBox()
        Me.GoTo_To = New System.Windows.Forms.TextBox()
        Me.GoTo_From = New System.Windows.Forms.TextBox()
        Me.Pause_TextBox = New System.Windows.Forms.TextBox()
        Me.With_Shutter_CheckBox = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox_CycleTime = New System.Windows.Forms.TextBox()
        Me.Demo_Test_CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Button_Park = New System.Windows.Forms.Button()
        Me.Button_Home = New System.Windows.Forms.Button()
        Me.Button_SlewTo = New System.Windows.Forms.Button()
        Me.Button_SyncTo = New System.Windows.Forms.Button()
        Me.Button_Shutter_Open = New System.Windows.Forms.Button()
        Me.Button_Shutter_Close = New System.Windows.Forms.Button()
        Me.Button_Dome_Stop = New System.Windows.Forms.Button()
        Me.Button_Slaved = New System.Windows.Forms.Button()
        Me.TextBox_Slev_And_Sync_Value = New System.Windows.Forms.TextBox()
        Me.GroupBox_ASCOM = New System.Windows.Forms.GroupBox()
        Me.Button_Slew_ToAltitude = New System.Windows.Forms.Button()
        Me.TextBox_Slew_To_Altitude_Value = New System.Windows.Forms.TextBox()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Switch_List = New System.Windows.Forms.CheckedListBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Button_OCH_Refresh = New System.Windows.Forms.Button()
        Me.OCH_values = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox_ASCOM.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button_Connect
        '
        Me.Button_Connect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Connect.Location = New System.Drawing.Point(13, 87)
        Me.Button_Connect.Name = "Button_Connect"
        Me.Button_Connect.Size = New System.Drawing.Size(124, 28)
        Me.Button_Connect.TabIndex = 0
        Me.Button_Connect.Text = "Connect"
        Me.Button_Connect.UseVisualStyleBackColor = True
        '
        'Button_Config
        '
        Me.Button_Config.Location = New System.Drawing.Point(13, 56)
        Me.Button_Config.Name = "Button_Config"
        Me.Button_Config.Size = New System.Drawing.Size(124, 28)
        Me.Button_Config.TabIndex = 2
        Me.Button_Config.Text = "Config"
        Me.Button_Config.UseVisualStyleBackColor = True
        '
        'Button_Exit
        '
        Me.Button_Exit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Exit.ForeColor = System.Drawing.Color.Maroon
        Me.Button_Exit.Location = New System.Drawing.Point(12, 364)
        Me.Button_Exit.Name = "Button_Exit"
        Me.Button_Exit.Size = New System.Drawing.Size(74, 45)
        Me.Button_Exit.TabIndex = 4
        Me.Button_Exit.Text = "Exit"
        Me.Button_Exit.UseVisualStyleBackColor = True
        '
        'Button_Fan_On
        '
        Me.Button_Fan_On.Location = New System.Drawing.Point(6, 19)
        Me.Button_Fan_On.Name = "Button_Fan_On"
        Me.Button_Fan_On.Size = New System.Drawing.Size(31, 23)
        Me.Button_Fan_On.TabIndex = 5
        Me.Button_Fan_On.Text = "On"
        Me.Button_Fan_On.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ButtonFan_Off)
        Me.GroupBox1.Controls.Add(Me.Button_Fan_On)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 63)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(83, 54)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Fan"
        '
        'ButtonFan_Off
        '
        Me.ButtonFan_Off.Location = New System.Drawing.Point(43, 19)
        Me.ButtonFan_Off.Name = "ButtonFan_Off"
        Me.ButtonFan_Off.Size = New System.Drawing.Size(31, 23)
        Me.ButtonFan_Off.TabIndex = 6
        Me.ButtonFan_Off.Text = "Off"
        Me.ButtonFan_Off.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button_Light_OFF)
        Me.GroupBox2.Controls.Add(Me.Button_Light_ON)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 123)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(83, 54)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Light"
        '
        'Button_Light_OFF
        '
        Me.Button_Light_OFF.Location = New System.Drawing.Point(43, 19)
        Me.Button_Light_OFF.Name = "Button_Light_OFF"
        Me.Button_Light_OFF.Size = New System.Drawing.Size(31, 23)
        Me.Button_Light_OFF.TabIndex = 6
        Me.Button_Light_OFF.Text = "Off"
        Me.Button_Light_OFF.UseVisualStyleBackColor = True
        '
        'Button_Light_ON
        '
        Me.Button_Light_ON.Location = New System.Drawing.Point(6, 19)
        Me.Button_Light_ON.Name = "Button_Light_ON"
        Me.Button_Light_ON.Size = New System.Drawing.Size(31, 23)
        Me.Button_Light_ON.TabIndex = 5
        Me.Button_Light_ON.Text = "On"
        Me.Button_Light_ON.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Button_CCD_OFF)
        Me.GroupBox3.Controls.Add(Me.Button_CCD_ON)
        Me.GroupBox3.Location = New System.Drawing.Point(101, 63)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(80, 54)
        Me.GroupBox3.TabIndex = 8
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "CCD"
        '
        'Button_CCD_OFF
        '
        Me.Button_CCD_OFF.Location = New System.Drawing.Point(43, 19)
        Me.Button_CCD_OFF.Name = "Button_CCD_OFF"
        Me.Button_CCD_OFF.Size = New System.Drawing.Size(31, 23)
        Me.Button_CCD_OFF.TabIndex = 6
        Me.Button_CCD_OFF.Text = "Off"
        Me.Button_CCD_OFF.UseVisualStyleBackColor = True
        '
        'Button_CCD_ON
        '
        Me.Button_CCD_ON.Location = New System.Drawing.Point(6, 19)
        Me.Button_CCD_ON.Name = "Button_CCD_ON"
        Me.Button_CCD_ON.Size = New System.Drawing.Size(31, 23)
        Me.Button_CCD_ON.TabIndex = 5
        Me.Button_CCD_ON.Text = "On"
        Me.Button_CCD_ON.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Button_Scope_Off)
        Me.GroupBox4.Controls.Add(Me.Button_Scope_ON)
        Me.GroupBox4.Location = New System.Drawing.Point(101, 123)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(80, 54)
        Me.GroupBox4.TabIndex = 9
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Scope"
        '
        'Button_Scope_Off
        '
        Me.Button_Scope_Off.Location = New System.Drawing.Point(43, 19)
        Me.Button_Scope_Off.Name = "Button_Scope_Off"
        Me.Button_Scope_Off.Size = New System.Drawing.Size(31, 23)
        Me.Button_Scope_Off.TabIndex = 6
        Me.Button_Scope_Off.Text = "Off"
        Me.Button_Scope_Off.UseVisualStyleBackColor = True
        '
        'Button_Scope_ON
        '
        Me.Button_Scope_ON.Location = New System.Drawing.Point(6, 19)
        Me.Button_Scope_ON.Name = "Button_Scope_ON"
        Me.Button_Scope_ON.Size = New System.Drawing.Size(31, 23)
        Me.Button_Scope_ON.TabIndex = 5
        Me.Button_Scope_ON.Text = "On"
        Me.Button_Scope_ON.UseVisualStyleBackColor = True
        '
        'Button_ChoseDome
        '
        Me.Button_ChoseDome.Location = New System.Drawing.Point(13, 19)
        Me.Button_ChoseDome.Name = "Button_ChoseDome"
        Me.Button_ChoseDome.Size = New System.Drawing.Size(124, 31)
        Me.Button_ChoseDome.TabIndex = 11
        Me.Button_ChoseDome.Text = "Chose Dome"
        Me.Button_ChoseDome.UseVisualStyleBackColor = True
        '
        'UseASCOM
        '
        Me.UseASCOM.AutoSize = True
        Me.UseASCOM.Location = New System.Drawing.Point(13, 121)
        Me.UseASCOM.Name = "UseASCOM"
        Me.UseASCOM.Size = New System.Drawing.Size(86, 17)
        Me.UseASCOM.TabIndex = 12
        Me.UseASCOM.Text = "Use ASCOM"
        Me.UseASCOM.UseVisualStyleBackColor = True
        '
        'CommandListBox
        '
        Me.CommandListBox.FormattingEnabled = True
        Me.CommandListBox.Location = New System.Drawing.Point(187, 11)
        Me.CommandListBox.Name = "CommandListBox"
        Me.CommandListBox.Size = New System.Drawing.Size(234, 238)
        Me.CommandListBox.TabIndex = 13
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label5)
        Me.GroupBox6.Controls.Add(Me.Label3)
        Me.GroupBox6.Controls.Add(Me.Button_Limits_Test)
        Me.GroupBox6.Controls.Add(Me.Shutter_Test_CheckBox)
        Me.GroupBox6.Controls.Add(Me.GoTo_To)
        Me.GroupBox6.Controls.Add(Me.GoTo_From)
        Me.GroupBox6.Controls.Add(Me.Pause_TextBox)
        Me.GroupBox6.Controls.Add(Me.With_Shutter_CheckBox)
        Me.GroupBox6.Controls.Add(Me.Label2)
        Me.GroupBox6.Controls.Add(Me.Label4)
        Me.GroupBox6.Controls.Add(Me.Label1)
        Me.GroupBox6.Controls.Add(Me.TextBox_CycleTime)
        Me.GroupBox6.Controls.Add(Me.Demo_Test_CheckBox1)
        Me.GroupBox6.Location = New System.Drawing.Point(101, 249)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(323, 160)
        Me.GroupBox6.TabIndex = 14
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Demo Parameters"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 94)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 13)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "GoTo range To:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 138)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(301, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Press Connect and Demo/Test Mode checkBox to start Demo"
        '
        'Button_Limits_Test
        '
        Me.Button_Limits_Test.Location = New System.Drawing.Point(165, 77)
        Me.Button_Limits_Test.Name = "Button_Limits_Test"
        Me.Button_Limits_Test.Size = New System.Drawing.Size(59, 34)
        Me.Button_Limits_Test.TabIndex = 23
        Me.Button_Limits_Test.Text = "Limits Test"
        Me.Button_Limits_Test.UseVisualStyleBackColor = True
        '
        'Shutter_Test_CheckBox
        '
        Me.Shutter_Test_CheckBox.AutoSize = True
        Me.Shutter_Test_CheckBox.Location = New System.Drawing.Point(165, 58)
        Me.Shutter_Test_CheckBox.Name = "Shutter_Test_CheckBox"
        Me.Shutter_Test_CheckBox.Size = New System.Drawing.Size(84, 17)
        Me.Shutter_Test_CheckBox.TabIndex = 17
        Me.Shutter_Test_CheckBox.Text = "Shutter Test"
        Me.Shutter_Test_CheckBox.UseVisualStyleBackColor = True
        '
        'GoTo_To
        '
        Me.GoTo_To.Location = New System.Drawing.Point(105, 91)
        Me.GoTo_To.Name = "GoTo_To"
        Me.GoTo_To.Size = New System.Drawing.Size(44, 20)
        Me.GoTo_To.TabIndex = 6
        Me.GoTo_To.Text = "360"
        '
        'GoTo_From
        '
        Me.GoTo_From.Location = New System.Drawing.Point(105, 65)
        Me.GoTo_From.Name = "GoTo_From"
        Me.GoTo_From.Size = New System.Drawing.Size(44, 20)
        Me.GoTo_From.TabIndex = 4
        Me.GoTo_From.Text = "0"
        '
        'Pause_TextBox
        '
        Me.Pause_TextBox.Location = New System.Drawing.Point(105, 13)
        Me.Pause_TextBox.Name = "Pause_TextBox"
        Me.Pause_TextBox.Size = New System.Drawing.Size(44, 20)
        Me.Pause_TextBox.TabIndex = 3
        Me.Pause_TextBox.Text = "2"
        '
        'With_Shutter_CheckBox
        '
        Me.With_Shutter_CheckBox.AutoSize = True
        Me.With_Shutter_CheckBox.Location = New System.Drawing.Point(165, 38)
        Me.With_Shutter_CheckBox.Name = "With_Shutter_CheckBox"
        Me.With_Shutter_CheckBox.Size = New System.Drawing.Size(109, 17)
        Me.With_Shutter_CheckBox.TabIndex = 16
        Me.With_Shutter_CheckBox.Text = "With Shutter Test"
        Me.With_Shutter_CheckBox.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "GoTo range From:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 42)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(73, 13)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Cycle Time (s)"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Pause range"
        '
        'TextBox_CycleTime
        '
        Me.TextBox_CycleTime.Location = New System.Drawing.Point(105, 39)
        Me.TextBox_CycleTime.Name = "TextBox_CycleTime"
        Me.TextBox_CycleTime.Size = New System.Drawing.Size(44, 20)
        Me.TextBox_CycleTime.TabIndex = 7
        Me.TextBox_CycleTime.Text = "30"
        '
        'Demo_Test_CheckBox1
        '
        Me.Demo_Test_CheckBox1.AutoSize = True
        Me.Demo_Test_CheckBox1.Location = New System.Drawing.Point(165, 16)
        Me.Demo_Test_CheckBox1.Name = "Demo_Test_CheckBox1"
        Me.Demo_Test_CheckBox1.Size = New System.Drawing.Size(110, 17)
        Me.Demo_Test_CheckBox1.TabIndex = 2
        Me.Demo_Test_CheckBox1.Text = "Demo/Test Mode"
        Me.Demo_Test_CheckBox1.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = My.Resources.Resources.mivevia_Male
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(162, 45)
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'Button_Park
        '
        Me.Button_Park.Location = New System.Drawing.Point(13, 325)
        Me.Button_Park.Name = "Button_Park"
        Me.Button_Park.Size = New System.Drawing.Size(59, 28)
        Me.Button_Park.TabIndex = 17
        Me.Button_Park.Text = "Park"
        Me.Button_Park.UseVisualStyleBackColor = True
        '
        'Button_Home
        '
        Me.Button_Home.Location = New System.Drawing.Point(78, 325)
        Me.Button_Home.Name = "Button_Home"
        Me.Button_Home.Size = New System.Drawing.Size(59, 28)
        Me.Button_Home.TabIndex = 18
        Me.Button_Home.Text = "Home"
        Me.Button_Home.UseVisualStyleBackColor = True
        '
        'Button_SlewTo
        '
        Me.Button_SlewTo.Location = New System.Drawing.Point(13, 174)
        Me.Button_SlewTo.Name = "Button_SlewTo"
        Me.Button_SlewTo.Size = New System.Drawing.Size(59, 28)
        Me.Button_SlewTo.TabIndex = 19
        Me.Button_SlewTo.Text = "SlewTo"
        Me.Button_SlewTo.UseVisualStyleBackColor = True
        '
        'Button_SyncTo
        '
        Me.Button_SyncTo.Location = New System.Drawing.Point(13, 208)
        Me.Button_SyncTo.Name = "Button_SyncTo"
        Me.Button_SyncTo.Size = New System.Drawing.Size(59, 28)
        Me.Button_SyncTo.TabIndex = 20
        Me.Button_SyncTo.Text = "SyncTo"
        Me.Button_SyncTo.UseVisualStyleBackColor = True
        '
        'Button_Shutter_Open
        '
        Me.Button_Shutter_Open.Location = New System.Drawing.Point(13, 242)
        Me.Button_Shutter_Open.Name = "Button_Shutter_Open"
        Me.Button_Shutter_Open.Size = New System.Drawing.Size(59, 34)
        Me.Button_Shutter_Open.TabIndex = 21
        Me.Button_Shutter_Open.Text = "Shutter Open"
        Me.Button_Shutter_Open.UseVisualStyleBackColor = True
        '
        'Button_Shutter_Close
        '
        Me.Button_Shutter_Close.Location = New System.Drawing.Point(78, 242)
        Me.Button_Shutter_Close.Name = "Button_Shutter_Close"
        Me.Button_Shutter_Close.Size = New System.Drawing.Size(59, 34)
        Me.Button_Shutter_Close.TabIndex = 21
        Me.Button_Shutter_Close.Text = "Shutter Close"
        Me.Button_Shutter_Close.UseVisualStyleBackColor = True
        '
        'Button_Dome_Stop
        '
        Me.Button_Dome_Stop.Location = New System.Drawing.Point(78, 355)
        Me.Button_Dome_Stop.Name = "Button_Dome_Stop"
        Me.Button_Dome_Stop.Size = New System.Drawing.Size(59, 34)
        Me.Button_Dome_Stop.TabIndex = 22
        Me.Button_Dome_Stop.Text = "Abort Slew"
        Me.Button_Dome_Stop.UseVisualStyleBackColor = True
        '
        'Button_Slaved
        '
        Me.Button_Slaved.Location = New System.Drawing.Point(13, 357)
        Me.Button_Slaved.Name = "Button_Slaved"
        Me.Button_Slaved.Size = New System.Drawing.Size(59, 32)
        Me.Button_Slaved.TabIndex = 24
        Me.Button_Slaved.Text = "Slaved"
        Me.Button_Slaved.UseVisualStyleBackColor = True
        '
        'TextBox_Slev_And_Sync_Value
        '
        Me.TextBox_Slev_And_Sync_Value.Location = New System.Drawing.Point(78, 194)
        Me.TextBox_Slev_And_Sync_Value.Name = "TextBox_Slev_And_Sync_Value"
        Me.TextBox_Slev_And_Sync_Value.Size = New System.Drawing.Size(59, 20)
        Me.TextBox_Slev_And_Sync_Value.TabIndex = 4
        Me.TextBox_Slev_And_Sync_Value.Text = "0"
        '
        'GroupBox_ASCOM
        '
        Me.GroupBox_ASCOM.Controls.Add(Me.Button_Slew_ToAltitude)
        Me.GroupBox_ASCOM.Controls.Add(Me.Button_Slaved)
        Me.GroupBox_ASCOM.Controls.Add(Me.Button_Dome_Stop)
        Me.GroupBox_ASCOM.Controls.Add(Me.TextBox_Slew_To_Altitude_Value)
        Me.GroupBox_ASCOM.Controls.Add(Me.TextBox_Slev_And_Sync_Value)
        Me.GroupBox_ASCOM.Controls.Add(Me.Button_Shutter_Close)
        Me.GroupBox_ASCOM.Controls.Add(Me.Button_Shutter_Open)
        Me.GroupBox_ASCOM.Controls.Add(Me.Button_SyncTo)
        Me.GroupBox_ASCOM.Controls.Add(Me.Button_SlewTo)
        Me.GroupBox_ASCOM.Controls.Add(Me.Button_Home)
        Me.GroupBox_ASCOM.Controls.Add(Me.Button_Park)
        Me.GroupBox_ASCOM.Controls.Add(Me.Button_ChoseDome)
        Me.GroupBox_ASCOM.Controls.Add(Me.Button_Config)
        Me.GroupBox_ASCOM.Controls.Add(Me.UseASCOM)
        Me.GroupBox_ASCOM.Controls.Add(Me.Button_Connect)
        Me.GroupBox_ASCOM.Location = New System.Drawing.Point(816, 6)
        Me.GroupBox_ASCOM.Name = "GroupBox_ASCOM"
        Me.GroupBox_ASCOM.Size = New System.Drawing.Size(149, 404)
        Me.GroupBox_ASCOM.TabIndex = 25
        Me.GroupBox_ASCOM.TabStop = False
        Me.GroupBox_ASCOM.Text = "Connect/Config"
        '
        'Button_Slew_ToAltitude
        '
        Me.Button_Slew_ToAltitude.Location = New System.Drawing.Point(13, 283)
        Me.Button_Slew_ToAltitude.Name = "Button_Slew_ToAltitude"
        Me.Button_Slew_ToAltitude.Size = New System.Drawing.Size(59, 36)
        Me.Button_Slew_ToAltitude.TabIndex = 25
        Me.Button_Slew_ToAltitude.Text = "Slew to Altitude"
        Me.Button_Slew_ToAltitude.UseVisualStyleBackColor = True
        '
        'TextBox_Slew_To_Altitude_Value
        '
        Me.TextBox_Slew_To_Altitude_Value.Location = New System.Drawing.Point(78, 292)
        Me.TextBox_Slew_To_Altitude_Value.Name = "TextBox_Slew_To_Altitude_Value"
        Me.TextBox_Slew_To_Altitude_Value.Size = New System.Drawing.Size(59, 20)
        Me.TextBox_Slew_To_Altitude_Value.TabIndex = 4
        Me.TextBox_Slew_To_Altitude_Value.Text = "0"
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Switch_List)
        Me.GroupBox5.Location = New System.Drawing.Point(430, 5)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(162, 404)
        Me.GroupBox5.TabIndex = 26
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Switch"
        '
        'Switch_List
        '
        Me.Switch_List.FormattingEnabled = True
        Me.Switch_List.Location = New System.Drawing.Point(7, 19)
        Me.Switch_List.Name = "Switch_List"
        Me.Switch_List.Size = New System.Drawing.Size(148, 379)
        Me.Switch_List.TabIndex = 0
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.OCH_values)
        Me.GroupBox7.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox7.Location = New System.Drawing.Point(598, 6)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(202, 374)
        Me.GroupBox7.TabIndex = 27
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "ObservingConditions"
        '
        'Button_OCH_Refresh
        '
        Me.Button_OCH_Refresh.Location = New System.Drawing.Point(598, 386)
        Me.Button_OCH_Refresh.Name = "Button_OCH_Refresh"
        Me.Button_OCH_Refresh.Size = New System.Drawing.Size(75, 23)
        Me.Button_OCH_Refresh.TabIndex = 1
        Me.Button_OCH_Refresh.Text = "Refresh values OCH"
        Me.Button_OCH_Refresh.UseVisualStyleBackColor = True
        '
        'OCH_values
        '
        Me.OCH_values.AutoSize = True
        Me.OCH_values.Location = New System.Drawing.Point(7, 26)
        Me.OCH_values.Name = "OCH_values"
        Me.OCH_values.Size = New System.Drawing.Size(77, 14)
        Me.OCH_values.TabIndex = 0
        Me.OCH_values.Text = "OCH Values"
        '
        'BraleTro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(972, 413)
        Me.Controls.Add(Me.Button_OCH_Refresh)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox_ASCOM)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.CommandListBox)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button_Exit)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "BraleTro"
        Me.Text = "MiveVia Test and Config"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox_ASCOM.ResumeLayout(False)
        Me.GroupBox_ASCOM.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button_Connect As System.Windows.Forms.Button
    Friend WithEvents Button_Config As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Button_Exit As System.Windows.Forms.Button
    Friend WithEvents Button_Fan_On As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonFan_Off As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Button_Light_OFF As System.Windows.Forms.Button
    Friend WithEvents Button_Light_ON As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Button_CCD_OFF As System.Windows.Forms.Button
    Friend WithEvents Button_CCD_ON As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Button_Scope_Off As System.Windows.Forms.Button
    Friend WithEvents Button_Scope_ON As System.Windows.Forms.Button
    Friend WithEvents Button_ChoseDome As System.Windows.Forms.Button
    Friend WithEvents UseASCOM As System.Windows.Forms.CheckBox
    Friend WithEvents CommandListBox As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GoTo_From As System.Windows.Forms.TextBox
    Friend WithEvents Pause_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Demo_Test_CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GoTo_To As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_CycleTime As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents With_Shutter_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Button_Park As System.Windows.Forms.Button
    Friend WithEvents Button_Home As System.Windows.Forms.Button
    Friend WithEvents Button_SlewTo As System.Windows.Forms.Button
    Friend WithEvents Button_SyncTo As System.Windows.Forms.Button
    Friend WithEvents Shutter_Test_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Button_Shutter_Open As System.Windows.Forms.Button
    Friend WithEvents Button_Shutter_Close As System.Windows.Forms.Button
    Friend WithEvents Button_Dome_Stop As System.Windows.Forms.Button
    Friend WithEvents Button_Limits_Test As System.Windows.Forms.Button
    Friend WithEvents Button_Slaved As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox_Slev_And_Sync_Value As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox_ASCOM As System.Windows.Forms.GroupBox
    Friend WithEvents Button_Slew_ToAltitude As System.Windows.Forms.Button
    Friend WithEvents TextBox_Slew_To_Altitude_Value As System.Windows.Forms.TextBox
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Switch_List As System.Windows.Forms.CheckedListBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Button_OCH_Refresh As System.Windows.Forms.Button
    Friend WithEvents OCH_values As System.Windows.Forms.Label

End Class
