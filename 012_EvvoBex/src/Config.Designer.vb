<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Config
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button_Exit = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextBox_Def_Ping_IP = New System.Windows.Forms.TextBox()
        Me.Def_Device_Name = New System.Windows.Forms.TextBox()
        Me.Def_All_ON_OFF_Pause_In_Seconds = New System.Windows.Forms.TextBox()
        Me.def_Reset_Time_In_Seconds = New System.Windows.Forms.TextBox()
        Me.CheckBox_ConnectOnStart = New System.Windows.Forms.CheckBox()
        Me.Def_COM_Port = New System.Windows.Forms.ComboBox()
        Me.Def_Communication_Mode = New System.Windows.Forms.ComboBox()
        Me.Def_Password = New System.Windows.Forms.TextBox()
        Me.Def_IP_Address = New System.Windows.Forms.TextBox()
        Me.Def_Rel_8_NC = New System.Windows.Forms.CheckBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox_Def_Ping_WakeUp_Time_In_Seconds = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.ComboBox_Def_Ping_Rel_To_Reset = New System.Windows.Forms.ComboBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Def_Rel_8_NC)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Controls.Add(Me.TextBox9)
        Me.GroupBox1.Controls.Add(Me.TextBox2)
        Me.GroupBox1.Controls.Add(Me.TextBox8)
        Me.GroupBox1.Controls.Add(Me.TextBox3)
        Me.GroupBox1.Controls.Add(Me.TextBox7)
        Me.GroupBox1.Controls.Add(Me.TextBox4)
        Me.GroupBox1.Controls.Add(Me.TextBox6)
        Me.GroupBox1.Controls.Add(Me.TextBox5)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(209, 255)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Relay names"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 230)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(13, 13)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "9"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 204)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(13, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "8"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 178)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(13, 13)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "7"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 152)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(13, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "6"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 126)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(13, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "5"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(13, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "4"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(13, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "3"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(13, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "2"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(13, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "1"
        '
        'Button_Exit
        '
        Me.Button_Exit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Exit.Location = New System.Drawing.Point(347, 323)
        Me.Button_Exit.Name = "Button_Exit"
        Me.Button_Exit.Size = New System.Drawing.Size(75, 23)
        Me.Button_Exit.TabIndex = 2
        Me.Button_Exit.Text = "Exit"
        Me.Button_Exit.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(22, 14)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(60, 13)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Ip Address:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(22, 92)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(119, 13)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "Commmunication mode:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(22, 66)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(50, 13)
        Me.Label12.TabIndex = 5
        Me.Label12.Text = "ComPort:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(22, 40)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 13)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Password:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(74, 22)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(61, 13)
        Me.Label14.TabIndex = 3
        Me.Label14.Text = "Reset Time"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(74, 42)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(57, 26)
        Me.Label15.TabIndex = 3
        Me.Label15.Text = "All On/Off " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "delay time"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(177, 23)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(12, 13)
        Me.Label16.TabIndex = 3
        Me.Label16.Text = "s"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(177, 48)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(12, 13)
        Me.Label17.TabIndex = 3
        Me.Label17.Text = "s"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CheckBox_ConnectOnStart)
        Me.GroupBox2.Controls.Add(Me.Def_COM_Port)
        Me.GroupBox2.Controls.Add(Me.Def_Communication_Mode)
        Me.GroupBox2.Controls.Add(Me.Def_Password)
        Me.GroupBox2.Controls.Add(Me.Def_IP_Address)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Location = New System.Drawing.Point(228, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(199, 165)
        Me.GroupBox2.TabIndex = 99
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Connect by:"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Def_Device_Name)
        Me.GroupBox3.Controls.Add(Me.Def_All_ON_OFF_Pause_In_Seconds)
        Me.GroupBox3.Controls.Add(Me.def_Reset_Time_In_Seconds)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Location = New System.Drawing.Point(230, 181)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(197, 136)
        Me.GroupBox3.TabIndex = 100
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Parameters"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(4, 104)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(70, 13)
        Me.Label18.TabIndex = 3
        Me.Label18.Text = "Device name"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.ComboBox_Def_Ping_Rel_To_Reset)
        Me.GroupBox4.Controls.Add(Me.TextBox_Def_Ping_WakeUp_Time_In_Seconds)
        Me.GroupBox4.Controls.Add(Me.Label21)
        Me.GroupBox4.Controls.Add(Me.Label20)
        Me.GroupBox4.Controls.Add(Me.Label19)
        Me.GroupBox4.Controls.Add(Me.TextBox_Def_Ping_IP)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 276)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(209, 104)
        Me.GroupBox4.TabIndex = 103
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Ping Test parameters"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(115, 22)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(75, 13)
        Me.Label19.TabIndex = 103
        Me.Label19.Text = "Ip for Ping test"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(66, 56)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(77, 13)
        Me.Label20.TabIndex = 103
        Me.Label20.Text = "Relay to Reset"
        '
        'TextBox_Def_Ping_IP
        '
        Me.TextBox_Def_Ping_IP.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "Def_Ping_IP", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TextBox_Def_Ping_IP.Location = New System.Drawing.Point(9, 18)
        Me.TextBox_Def_Ping_IP.Name = "TextBox_Def_Ping_IP"
        Me.TextBox_Def_Ping_IP.Size = New System.Drawing.Size(100, 20)
        Me.TextBox_Def_Ping_IP.TabIndex = 101
        Me.TextBox_Def_Ping_IP.Text = My.MySettings.Default.Def_Ping_IP
        '
        'Def_Device_Name
        '
        Me.Def_Device_Name.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "Def_Device_Name", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Def_Device_Name.Location = New System.Drawing.Point(77, 101)
        Me.Def_Device_Name.Name = "Def_Device_Name"
        Me.Def_Device_Name.Size = New System.Drawing.Size(94, 20)
        Me.Def_Device_Name.TabIndex = 6
        Me.Def_Device_Name.Text = My.MySettings.Default.Def_Device_Name
        '
        'Def_All_ON_OFF_Pause_In_Seconds
        '
        Me.Def_All_ON_OFF_Pause_In_Seconds.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "def_All_ON_OFF_Pause_In_Seconds", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Def_All_ON_OFF_Pause_In_Seconds.Location = New System.Drawing.Point(141, 45)
        Me.Def_All_ON_OFF_Pause_In_Seconds.Name = "Def_All_ON_OFF_Pause_In_Seconds"
        Me.Def_All_ON_OFF_Pause_In_Seconds.Size = New System.Drawing.Size(30, 20)
        Me.Def_All_ON_OFF_Pause_In_Seconds.TabIndex = 6
        Me.Def_All_ON_OFF_Pause_In_Seconds.Text = My.MySettings.Default.def_All_ON_OFF_Pause_In_Seconds
        '
        'def_Reset_Time_In_Seconds
        '
        Me.def_Reset_Time_In_Seconds.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "def_Reset_Time_In_Seconds", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.def_Reset_Time_In_Seconds.Location = New System.Drawing.Point(141, 19)
        Me.def_Reset_Time_In_Seconds.Name = "def_Reset_Time_In_Seconds"
        Me.def_Reset_Time_In_Seconds.Size = New System.Drawing.Size(30, 20)
        Me.def_Reset_Time_In_Seconds.TabIndex = 6
        Me.def_Reset_Time_In_Seconds.Text = My.MySettings.Default.def_Reset_Time_In_Seconds
        '
        'CheckBox_ConnectOnStart
        '
        Me.CheckBox_ConnectOnStart.AutoSize = True
        Me.CheckBox_ConnectOnStart.Checked = My.MySettings.Default.ConnectOnStart
        Me.CheckBox_ConnectOnStart.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "ConnectOnStart", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CheckBox_ConnectOnStart.Location = New System.Drawing.Point(27, 140)
        Me.CheckBox_ConnectOnStart.Name = "CheckBox_ConnectOnStart"
        Me.CheckBox_ConnectOnStart.Size = New System.Drawing.Size(102, 17)
        Me.CheckBox_ConnectOnStart.TabIndex = 99
        Me.CheckBox_ConnectOnStart.Text = "ConnectOnStart"
        Me.CheckBox_ConnectOnStart.UseVisualStyleBackColor = True
        '
        'Def_COM_Port
        '
        Me.Def_COM_Port.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "def_COM_Port", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Def_COM_Port.FormattingEnabled = True
        Me.Def_COM_Port.Items.AddRange(New Object() {"none"})
        Me.Def_COM_Port.Location = New System.Drawing.Point(89, 62)
        Me.Def_COM_Port.Name = "Def_COM_Port"
        Me.Def_COM_Port.Size = New System.Drawing.Size(100, 21)
        Me.Def_COM_Port.TabIndex = 98
        Me.Def_COM_Port.Text = My.MySettings.Default.def_COM_Port
        '
        'Def_Communication_Mode
        '
        Me.Def_Communication_Mode.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "def_Communication_Mode", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Def_Communication_Mode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Def_Communication_Mode.FormattingEnabled = True
        Me.Def_Communication_Mode.Location = New System.Drawing.Point(25, 108)
        Me.Def_Communication_Mode.Name = "Def_Communication_Mode"
        Me.Def_Communication_Mode.Size = New System.Drawing.Size(164, 21)
        Me.Def_Communication_Mode.TabIndex = 97
        Me.Def_Communication_Mode.Text = My.MySettings.Default.def_Communication_Mode
        '
        'Def_Password
        '
        Me.Def_Password.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "def_Password", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Def_Password.Location = New System.Drawing.Point(89, 37)
        Me.Def_Password.Name = "Def_Password"
        Me.Def_Password.Size = New System.Drawing.Size(100, 20)
        Me.Def_Password.TabIndex = 6
        Me.Def_Password.Text = My.MySettings.Default.def_Password
        '
        'Def_IP_Address
        '
        Me.Def_IP_Address.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "def_IP_Address", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Def_IP_Address.Location = New System.Drawing.Point(89, 11)
        Me.Def_IP_Address.Name = "Def_IP_Address"
        Me.Def_IP_Address.Size = New System.Drawing.Size(100, 20)
        Me.Def_IP_Address.TabIndex = 6
        Me.Def_IP_Address.Text = My.MySettings.Default.def_IP_Address
        '
        'Def_Rel_8_NC
        '
        Me.Def_Rel_8_NC.AutoSize = True
        Me.Def_Rel_8_NC.Checked = My.MySettings.Default.def_REL_8_NC
        Me.Def_Rel_8_NC.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Def_Rel_8_NC.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "def_REL_8_NC", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Def_Rel_8_NC.Location = New System.Drawing.Point(143, 20)
        Me.Def_Rel_8_NC.Name = "Def_Rel_8_NC"
        Me.Def_Rel_8_NC.Size = New System.Drawing.Size(62, 17)
        Me.Def_Rel_8_NC.TabIndex = 2
        Me.Def_Rel_8_NC.Text = "NC/NO"
        Me.Def_Rel_8_NC.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_1_Name", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TextBox1.Location = New System.Drawing.Point(36, 19)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(100, 20)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Text = My.MySettings.Default.REL_1_Name
        '
        'TextBox9
        '
        Me.TextBox9.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_9_Name", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TextBox9.Location = New System.Drawing.Point(35, 227)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(100, 20)
        Me.TextBox9.TabIndex = 0
        Me.TextBox9.Text = My.MySettings.Default.REL_9_Name
        '
        'TextBox2
        '
        Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_2_Name", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TextBox2.Location = New System.Drawing.Point(36, 45)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(100, 20)
        Me.TextBox2.TabIndex = 0
        Me.TextBox2.Text = My.MySettings.Default.REL_2_Name
        '
        'TextBox8
        '
        Me.TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_8_Name", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TextBox8.Location = New System.Drawing.Point(35, 201)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(100, 20)
        Me.TextBox8.TabIndex = 0
        Me.TextBox8.Text = My.MySettings.Default.REL_8_Name
        '
        'TextBox3
        '
        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_3_Name", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TextBox3.Location = New System.Drawing.Point(35, 71)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(100, 20)
        Me.TextBox3.TabIndex = 0
        Me.TextBox3.Text = My.MySettings.Default.REL_3_Name
        '
        'TextBox7
        '
        Me.TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_7_Name", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TextBox7.Location = New System.Drawing.Point(35, 175)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(100, 20)
        Me.TextBox7.TabIndex = 0
        Me.TextBox7.Text = My.MySettings.Default.REL_7_Name
        '
        'TextBox4
        '
        Me.TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_4_Name", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TextBox4.Location = New System.Drawing.Point(35, 97)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(100, 20)
        Me.TextBox4.TabIndex = 0
        Me.TextBox4.Text = My.MySettings.Default.REL_4_Name
        '
        'TextBox6
        '
        Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_6_Name", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TextBox6.Location = New System.Drawing.Point(35, 149)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(100, 20)
        Me.TextBox6.TabIndex = 0
        Me.TextBox6.Text = My.MySettings.Default.REL_6_Name
        '
        'TextBox5
        '
        Me.TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_5_Name", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TextBox5.Location = New System.Drawing.Point(35, 123)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(100, 20)
        Me.TextBox5.TabIndex = 0
        Me.TextBox5.Text = My.MySettings.Default.REL_5_Name
        '
        'TextBox_Def_Ping_WakeUp_Time_In_Seconds
        '
        Me.TextBox_Def_Ping_WakeUp_Time_In_Seconds.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "Def_Ping_WakeUp_Time_In_Seconds", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TextBox_Def_Ping_WakeUp_Time_In_Seconds.Location = New System.Drawing.Point(9, 74)
        Me.TextBox_Def_Ping_WakeUp_Time_In_Seconds.Name = "TextBox_Def_Ping_WakeUp_Time_In_Seconds"
        Me.TextBox_Def_Ping_WakeUp_Time_In_Seconds.Size = New System.Drawing.Size(51, 20)
        Me.TextBox_Def_Ping_WakeUp_Time_In_Seconds.TabIndex = 104
        Me.TextBox_Def_Ping_WakeUp_Time_In_Seconds.Text = My.MySettings.Default.Def_Ping_WakeUp_Time_In_Seconds
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(66, 77)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(110, 13)
        Me.Label21.TabIndex = 103
        Me.Label21.Text = "WakeUp Time in sec."
        '
        'ComboBox_Def_Ping_Rel_To_Reset
        '
        Me.ComboBox_Def_Ping_Rel_To_Reset.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "Def_Ping_Rel_To_Reset", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.ComboBox_Def_Ping_Rel_To_Reset.FormattingEnabled = True
        Me.ComboBox_Def_Ping_Rel_To_Reset.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.ComboBox_Def_Ping_Rel_To_Reset.Location = New System.Drawing.Point(9, 49)
        Me.ComboBox_Def_Ping_Rel_To_Reset.Name = "ComboBox_Def_Ping_Rel_To_Reset"
        Me.ComboBox_Def_Ping_Rel_To_Reset.Size = New System.Drawing.Size(51, 21)
        Me.ComboBox_Def_Ping_Rel_To_Reset.TabIndex = 105
        Me.ComboBox_Def_Ping_Rel_To_Reset.Text = My.MySettings.Default.Def_Ping_Rel_To_Reset
        '
        'Config
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(434, 392)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Button_Exit)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "Config"
        Me.Text = "Config"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button_Exit As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Def_IP_Address As System.Windows.Forms.TextBox
    Friend WithEvents Def_Password As System.Windows.Forms.TextBox
    Friend WithEvents Def_Communication_Mode As System.Windows.Forms.ComboBox
    Friend WithEvents Def_COM_Port As System.Windows.Forms.ComboBox
    Friend WithEvents Def_Rel_8_NC As System.Windows.Forms.CheckBox
    Friend WithEvents Label14 As Label
    Friend WithEvents def_Reset_Time_In_Seconds As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents Def_All_ON_OFF_Pause_In_Seconds As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents CheckBox_ConnectOnStart As CheckBox
    Friend WithEvents Def_Device_Name As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents TextBox_Def_Ping_IP As TextBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents Label20 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents TextBox_Def_Ping_WakeUp_Time_In_Seconds As TextBox
    Friend WithEvents ComboBox_Def_Ping_Rel_To_Reset As ComboBox
    Friend WithEvents Label21 As Label
End Class
