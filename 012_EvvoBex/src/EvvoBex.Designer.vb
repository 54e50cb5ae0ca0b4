<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EvvoBex
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EvvoBex))
        Me.REL_1_ON = New System.Windows.Forms.Button()
        Me.REL_1_Reset = New System.Windows.Forms.Button()
        Me.REL_2_Reset = New System.Windows.Forms.Button()
        Me.REL_2_ON = New System.Windows.Forms.Button()
        Me.REL_3_Reset = New System.Windows.Forms.Button()
        Me.REL_3_ON = New System.Windows.Forms.Button()
        Me.REL_4_Reset = New System.Windows.Forms.Button()
        Me.REL_4_ON = New System.Windows.Forms.Button()
        Me.REL_5_Reset = New System.Windows.Forms.Button()
        Me.REL_5_ON = New System.Windows.Forms.Button()
        Me.REL_6_Reset = New System.Windows.Forms.Button()
        Me.REL_6_ON = New System.Windows.Forms.Button()
        Me.REL_7_Reset = New System.Windows.Forms.Button()
        Me.REL_7_ON = New System.Windows.Forms.Button()
        Me.REL_8_Reset = New System.Windows.Forms.Button()
        Me.REL_8_ON = New System.Windows.Forms.Button()
        Me.REL_9_Reset = New System.Windows.Forms.Button()
        Me.REL_9_ON = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label_Firmware_Ver = New System.Windows.Forms.Label()
        Me.Label_Time_Thick = New System.Windows.Forms.Label()
        Me.Label_Mode = New System.Windows.Forms.Label()
        Me.REL_1_TimeOn = New System.Windows.Forms.TextBox()
        Me.Rel_1_Name = New System.Windows.Forms.Label()
        Me.Rel_2_Name = New System.Windows.Forms.Label()
        Me.REL_9_TimeOff = New System.Windows.Forms.TextBox()
        Me.Rel_3_Name = New System.Windows.Forms.Label()
        Me.REL_8_TimeOff = New System.Windows.Forms.TextBox()
        Me.Rel_4_Name = New System.Windows.Forms.Label()
        Me.REL_7_TimeOff = New System.Windows.Forms.TextBox()
        Me.Rel_5_Name = New System.Windows.Forms.Label()
        Me.REL_6_TimeOff = New System.Windows.Forms.TextBox()
        Me.Rel_6_Name = New System.Windows.Forms.Label()
        Me.REL_5_TimeOff = New System.Windows.Forms.TextBox()
        Me.Rel_7_Name = New System.Windows.Forms.Label()
        Me.REL_4_TimeOff = New System.Windows.Forms.TextBox()
        Me.Rel_8_Name = New System.Windows.Forms.Label()
        Me.REL_3_TimeOff = New System.Windows.Forms.TextBox()
        Me.Rel_9_Name = New System.Windows.Forms.Label()
        Me.REL_2_TimeOff = New System.Windows.Forms.TextBox()
        Me.REL_2_TimeOn = New System.Windows.Forms.TextBox()
        Me.REL_1_TimeOff = New System.Windows.Forms.TextBox()
        Me.REL_3_TimeOn = New System.Windows.Forms.TextBox()
        Me.REL_9_TimeOn = New System.Windows.Forms.TextBox()
        Me.REL_4_TimeOn = New System.Windows.Forms.TextBox()
        Me.REL_8_TimeOn = New System.Windows.Forms.TextBox()
        Me.REL_5_TimeOn = New System.Windows.Forms.TextBox()
        Me.REL_7_TimeOn = New System.Windows.Forms.TextBox()
        Me.REL_6_TimeOn = New System.Windows.Forms.TextBox()
        Me.ShutDown_PC_Time = New System.Windows.Forms.TextBox()
        Me.Label_Card_Time = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button_Exit = New System.Windows.Forms.Button()
        Me.Button_Config = New System.Windows.Forms.Button()
        Me.Timer_Status = New System.Windows.Forms.Timer(Me.components)
        Me.Button_Connect = New System.Windows.Forms.Button()
        Me.Button_Disconnect = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button_Clear_On_Off_Time = New System.Windows.Forms.Button()
        Me.Button_Turn_All_Off = New System.Windows.Forms.Button()
        Me.Button_Turn_All_On = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Timer_Reset = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label_Bootloader_Version = New System.Windows.Forms.Label()
        Me.GroupBox_CardInfo = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label_Ping_result = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox_CardInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'REL_1_ON
        '
        Me.REL_1_ON.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.REL_1_ON.Location = New System.Drawing.Point(6, 19)
        Me.REL_1_ON.Name = "REL_1_ON"
        Me.REL_1_ON.Size = New System.Drawing.Size(36, 20)
        Me.REL_1_ON.TabIndex = 0
        Me.REL_1_ON.Text = "?"
        Me.ToolTip1.SetToolTip(Me.REL_1_ON, "Click for toggle relay")
        Me.REL_1_ON.UseVisualStyleBackColor = True
        '
        'REL_1_Reset
        '
        Me.REL_1_Reset.Location = New System.Drawing.Point(48, 19)
        Me.REL_1_Reset.Name = "REL_1_Reset"
        Me.REL_1_Reset.Size = New System.Drawing.Size(44, 20)
        Me.REL_1_Reset.TabIndex = 0
        Me.REL_1_Reset.Text = "Reset"
        Me.REL_1_Reset.UseVisualStyleBackColor = True
        '
        'REL_2_Reset
        '
        Me.REL_2_Reset.Location = New System.Drawing.Point(48, 45)
        Me.REL_2_Reset.Name = "REL_2_Reset"
        Me.REL_2_Reset.Size = New System.Drawing.Size(44, 20)
        Me.REL_2_Reset.TabIndex = 0
        Me.REL_2_Reset.Text = "Reset"
        Me.REL_2_Reset.UseVisualStyleBackColor = True
        '
        'REL_2_ON
        '
        Me.REL_2_ON.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.REL_2_ON.Location = New System.Drawing.Point(6, 45)
        Me.REL_2_ON.Name = "REL_2_ON"
        Me.REL_2_ON.Size = New System.Drawing.Size(36, 20)
        Me.REL_2_ON.TabIndex = 0
        Me.REL_2_ON.Text = "?"
        Me.ToolTip1.SetToolTip(Me.REL_2_ON, "Click for toggle relay")
        Me.REL_2_ON.UseVisualStyleBackColor = True
        '
        'REL_3_Reset
        '
        Me.REL_3_Reset.Location = New System.Drawing.Point(48, 71)
        Me.REL_3_Reset.Name = "REL_3_Reset"
        Me.REL_3_Reset.Size = New System.Drawing.Size(44, 20)
        Me.REL_3_Reset.TabIndex = 0
        Me.REL_3_Reset.Text = "Reset"
        Me.REL_3_Reset.UseVisualStyleBackColor = True
        '
        'REL_3_ON
        '
        Me.REL_3_ON.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.REL_3_ON.Location = New System.Drawing.Point(6, 71)
        Me.REL_3_ON.Name = "REL_3_ON"
        Me.REL_3_ON.Size = New System.Drawing.Size(36, 20)
        Me.REL_3_ON.TabIndex = 0
        Me.REL_3_ON.Text = "?"
        Me.ToolTip1.SetToolTip(Me.REL_3_ON, "Click for toggle relay")
        Me.REL_3_ON.UseVisualStyleBackColor = True
        '
        'REL_4_Reset
        '
        Me.REL_4_Reset.Location = New System.Drawing.Point(48, 97)
        Me.REL_4_Reset.Name = "REL_4_Reset"
        Me.REL_4_Reset.Size = New System.Drawing.Size(44, 20)
        Me.REL_4_Reset.TabIndex = 0
        Me.REL_4_Reset.Text = "Reset"
        Me.REL_4_Reset.UseVisualStyleBackColor = True
        '
        'REL_4_ON
        '
        Me.REL_4_ON.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.REL_4_ON.Location = New System.Drawing.Point(6, 97)
        Me.REL_4_ON.Name = "REL_4_ON"
        Me.REL_4_ON.Size = New System.Drawing.Size(36, 20)
        Me.REL_4_ON.TabIndex = 0
        Me.REL_4_ON.Text = "?"
        Me.ToolTip1.SetToolTip(Me.REL_4_ON, "Click for toggle relay")
        Me.REL_4_ON.UseVisualStyleBackColor = True
        '
        'REL_5_Reset
        '
        Me.REL_5_Reset.Location = New System.Drawing.Point(48, 123)
        Me.REL_5_Reset.Name = "REL_5_Reset"
        Me.REL_5_Reset.Size = New System.Drawing.Size(44, 20)
        Me.REL_5_Reset.TabIndex = 0
        Me.REL_5_Reset.Text = "Reset"
        Me.REL_5_Reset.UseVisualStyleBackColor = True
        '
        'REL_5_ON
        '
        Me.REL_5_ON.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.REL_5_ON.Location = New System.Drawing.Point(6, 123)
        Me.REL_5_ON.Name = "REL_5_ON"
        Me.REL_5_ON.Size = New System.Drawing.Size(36, 20)
        Me.REL_5_ON.TabIndex = 0
        Me.REL_5_ON.Text = "?"
        Me.ToolTip1.SetToolTip(Me.REL_5_ON, "Click for toggle relay")
        Me.REL_5_ON.UseVisualStyleBackColor = True
        '
        'REL_6_Reset
        '
        Me.REL_6_Reset.Location = New System.Drawing.Point(48, 149)
        Me.REL_6_Reset.Name = "REL_6_Reset"
        Me.REL_6_Reset.Size = New System.Drawing.Size(44, 20)
        Me.REL_6_Reset.TabIndex = 0
        Me.REL_6_Reset.Text = "Reset"
        Me.REL_6_Reset.UseVisualStyleBackColor = True
        '
        'REL_6_ON
        '
        Me.REL_6_ON.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.REL_6_ON.Location = New System.Drawing.Point(6, 149)
        Me.REL_6_ON.Name = "REL_6_ON"
        Me.REL_6_ON.Size = New System.Drawing.Size(36, 20)
        Me.REL_6_ON.TabIndex = 0
        Me.REL_6_ON.Text = "?"
        Me.ToolTip1.SetToolTip(Me.REL_6_ON, "Click for toggle relay")
        Me.REL_6_ON.UseVisualStyleBackColor = True
        '
        'REL_7_Reset
        '
        Me.REL_7_Reset.Location = New System.Drawing.Point(48, 175)
        Me.REL_7_Reset.Name = "REL_7_Reset"
        Me.REL_7_Reset.Size = New System.Drawing.Size(44, 20)
        Me.REL_7_Reset.TabIndex = 0
        Me.REL_7_Reset.Text = "Reset"
        Me.REL_7_Reset.UseVisualStyleBackColor = True
        '
        'REL_7_ON
        '
        Me.REL_7_ON.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.REL_7_ON.Location = New System.Drawing.Point(6, 175)
        Me.REL_7_ON.Name = "REL_7_ON"
        Me.REL_7_ON.Size = New System.Drawing.Size(36, 20)
        Me.REL_7_ON.TabIndex = 0
        Me.REL_7_ON.Text = "?"
        Me.ToolTip1.SetToolTip(Me.REL_7_ON, "Click for toggle relay")
        Me.REL_7_ON.UseVisualStyleBackColor = True
        '
        'REL_8_Reset
        '
        Me.REL_8_Reset.Location = New System.Drawing.Point(48, 201)
        Me.REL_8_Reset.Name = "REL_8_Reset"
        Me.REL_8_Reset.Size = New System.Drawing.Size(44, 20)
        Me.REL_8_Reset.TabIndex = 0
        Me.REL_8_Reset.Text = "Reset"
        Me.REL_8_Reset.UseVisualStyleBackColor = True
        '
        'REL_8_ON
        '
        Me.REL_8_ON.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.REL_8_ON.Location = New System.Drawing.Point(6, 201)
        Me.REL_8_ON.Name = "REL_8_ON"
        Me.REL_8_ON.Size = New System.Drawing.Size(36, 20)
        Me.REL_8_ON.TabIndex = 0
        Me.REL_8_ON.Text = "?"
        Me.ToolTip1.SetToolTip(Me.REL_8_ON, "Click for toggle relay")
        Me.REL_8_ON.UseVisualStyleBackColor = True
        '
        'REL_9_Reset
        '
        Me.REL_9_Reset.Location = New System.Drawing.Point(48, 227)
        Me.REL_9_Reset.Name = "REL_9_Reset"
        Me.REL_9_Reset.Size = New System.Drawing.Size(44, 20)
        Me.REL_9_Reset.TabIndex = 0
        Me.REL_9_Reset.Text = "Reset"
        Me.REL_9_Reset.UseVisualStyleBackColor = True
        '
        'REL_9_ON
        '
        Me.REL_9_ON.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.REL_9_ON.Location = New System.Drawing.Point(6, 227)
        Me.REL_9_ON.Name = "REL_9_ON"
        Me.REL_9_ON.Size = New System.Drawing.Size(36, 20)
        Me.REL_9_ON.TabIndex = 0
        Me.REL_9_ON.Text = "?"
        Me.ToolTip1.SetToolTip(Me.REL_9_ON, "Click for toggle relay")
        Me.REL_9_ON.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.REL_1_ON)
        Me.GroupBox1.Controls.Add(Me.REL_1_Reset)
        Me.GroupBox1.Controls.Add(Me.REL_2_Reset)
        Me.GroupBox1.Controls.Add(Me.REL_2_ON)
        Me.GroupBox1.Controls.Add(Me.REL_3_Reset)
        Me.GroupBox1.Controls.Add(Me.REL_3_ON)
        Me.GroupBox1.Controls.Add(Me.REL_4_Reset)
        Me.GroupBox1.Controls.Add(Me.REL_9_ON)
        Me.GroupBox1.Controls.Add(Me.REL_4_ON)
        Me.GroupBox1.Controls.Add(Me.REL_9_Reset)
        Me.GroupBox1.Controls.Add(Me.REL_8_ON)
        Me.GroupBox1.Controls.Add(Me.REL_5_Reset)
        Me.GroupBox1.Controls.Add(Me.REL_8_Reset)
        Me.GroupBox1.Controls.Add(Me.REL_5_ON)
        Me.GroupBox1.Controls.Add(Me.REL_7_ON)
        Me.GroupBox1.Controls.Add(Me.REL_6_Reset)
        Me.GroupBox1.Controls.Add(Me.REL_7_Reset)
        Me.GroupBox1.Controls.Add(Me.REL_6_ON)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(97, 257)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "On/Off"
        Me.ToolTip1.SetToolTip(Me.GroupBox1, resources.GetString("GroupBox1.ToolTip"))
        '
        'Label_Firmware_Ver
        '
        Me.Label_Firmware_Ver.AutoSize = True
        Me.Label_Firmware_Ver.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Firmware_Ver.Location = New System.Drawing.Point(6, 23)
        Me.Label_Firmware_Ver.Name = "Label_Firmware_Ver"
        Me.Label_Firmware_Ver.Size = New System.Drawing.Size(66, 9)
        Me.Label_Firmware_Ver.TabIndex = 8
        Me.Label_Firmware_Ver.Text = "Firmware ver: x.x"
        Me.ToolTip1.SetToolTip(Me.Label_Firmware_Ver, "Card Firmware Version")
        '
        'Label_Time_Thick
        '
        Me.Label_Time_Thick.AutoSize = True
        Me.Label_Time_Thick.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label_Time_Thick.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Time_Thick.Location = New System.Drawing.Point(75, 9)
        Me.Label_Time_Thick.Name = "Label_Time_Thick"
        Me.Label_Time_Thick.Size = New System.Drawing.Size(7, 9)
        Me.Label_Time_Thick.TabIndex = 9
        Me.Label_Time_Thick.Text = " "
        Me.ToolTip1.SetToolTip(Me.Label_Time_Thick, "Timer Thick")
        '
        'Label_Mode
        '
        Me.Label_Mode.AutoSize = True
        Me.Label_Mode.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Mode.Location = New System.Drawing.Point(6, 15)
        Me.Label_Mode.Name = "Label_Mode"
        Me.Label_Mode.Size = New System.Drawing.Size(38, 9)
        Me.Label_Mode.TabIndex = 10
        Me.Label_Mode.Text = "Mode: x.x"
        Me.ToolTip1.SetToolTip(Me.Label_Mode, "Card Firmware Version")
        '
        'REL_1_TimeOn
        '
        Me.REL_1_TimeOn.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_1_TimeOn", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.REL_1_TimeOn.Location = New System.Drawing.Point(6, 19)
        Me.REL_1_TimeOn.MaxLength = 5
        Me.REL_1_TimeOn.Name = "REL_1_TimeOn"
        Me.REL_1_TimeOn.Size = New System.Drawing.Size(37, 20)
        Me.REL_1_TimeOn.TabIndex = 5
        Me.REL_1_TimeOn.Text = My.MySettings.Default.REL_1_TimeOn
        Me.ToolTip1.SetToolTip(Me.REL_1_TimeOn, resources.GetString("REL_1_TimeOn.ToolTip"))
        '
        'Rel_1_Name
        '
        Me.Rel_1_Name.AutoSize = True
        Me.Rel_1_Name.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_1_Name", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Rel_1_Name.Location = New System.Drawing.Point(92, 23)
        Me.Rel_1_Name.Name = "Rel_1_Name"
        Me.Rel_1_Name.Size = New System.Drawing.Size(43, 13)
        Me.Rel_1_Name.TabIndex = 4
        Me.Rel_1_Name.Text = My.MySettings.Default.REL_1_Name
        Me.ToolTip1.SetToolTip(Me.Rel_1_Name, "Relay Name")
        '
        'Rel_2_Name
        '
        Me.Rel_2_Name.AutoSize = True
        Me.Rel_2_Name.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_2_Name", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Rel_2_Name.Location = New System.Drawing.Point(92, 49)
        Me.Rel_2_Name.Name = "Rel_2_Name"
        Me.Rel_2_Name.Size = New System.Drawing.Size(43, 13)
        Me.Rel_2_Name.TabIndex = 4
        Me.Rel_2_Name.Text = My.MySettings.Default.REL_2_Name
        Me.ToolTip1.SetToolTip(Me.Rel_2_Name, "Relay Name")
        '
        'REL_9_TimeOff
        '
        Me.REL_9_TimeOff.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_9_TimeOff", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.REL_9_TimeOff.Location = New System.Drawing.Point(49, 227)
        Me.REL_9_TimeOff.MaxLength = 5
        Me.REL_9_TimeOff.Name = "REL_9_TimeOff"
        Me.REL_9_TimeOff.Size = New System.Drawing.Size(37, 20)
        Me.REL_9_TimeOff.TabIndex = 5
        Me.REL_9_TimeOff.Text = My.MySettings.Default.REL_9_TimeOff
        Me.ToolTip1.SetToolTip(Me.REL_9_TimeOff, "Set Relay Time OFF in format: hh:mm" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "set text to empty for disable this functi" &
        "on")
        '
        'Rel_3_Name
        '
        Me.Rel_3_Name.AutoSize = True
        Me.Rel_3_Name.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_3_Name", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Rel_3_Name.Location = New System.Drawing.Point(92, 75)
        Me.Rel_3_Name.Name = "Rel_3_Name"
        Me.Rel_3_Name.Size = New System.Drawing.Size(43, 13)
        Me.Rel_3_Name.TabIndex = 4
        Me.Rel_3_Name.Text = My.MySettings.Default.REL_3_Name
        Me.ToolTip1.SetToolTip(Me.Rel_3_Name, "Relay Name")
        '
        'REL_8_TimeOff
        '
        Me.REL_8_TimeOff.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_8_TimeOff", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.REL_8_TimeOff.Location = New System.Drawing.Point(49, 201)
        Me.REL_8_TimeOff.MaxLength = 5
        Me.REL_8_TimeOff.Name = "REL_8_TimeOff"
        Me.REL_8_TimeOff.Size = New System.Drawing.Size(37, 20)
        Me.REL_8_TimeOff.TabIndex = 5
        Me.REL_8_TimeOff.Text = My.MySettings.Default.REL_8_TimeOff
        Me.ToolTip1.SetToolTip(Me.REL_8_TimeOff, "Set Relay Time OFF in format: hh:mm" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "set text to empty for disable this functi" &
        "on")
        '
        'Rel_4_Name
        '
        Me.Rel_4_Name.AutoSize = True
        Me.Rel_4_Name.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_4_Name", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Rel_4_Name.Location = New System.Drawing.Point(92, 101)
        Me.Rel_4_Name.Name = "Rel_4_Name"
        Me.Rel_4_Name.Size = New System.Drawing.Size(43, 13)
        Me.Rel_4_Name.TabIndex = 4
        Me.Rel_4_Name.Text = My.MySettings.Default.REL_4_Name
        Me.ToolTip1.SetToolTip(Me.Rel_4_Name, "Relay Name")
        '
        'REL_7_TimeOff
        '
        Me.REL_7_TimeOff.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_7_TimeOff", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.REL_7_TimeOff.Location = New System.Drawing.Point(49, 175)
        Me.REL_7_TimeOff.MaxLength = 5
        Me.REL_7_TimeOff.Name = "REL_7_TimeOff"
        Me.REL_7_TimeOff.Size = New System.Drawing.Size(37, 20)
        Me.REL_7_TimeOff.TabIndex = 5
        Me.REL_7_TimeOff.Text = My.MySettings.Default.REL_7_TimeOff
        Me.ToolTip1.SetToolTip(Me.REL_7_TimeOff, "Set Relay Time OFF in format: hh:mm" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "set text to empty for disable this functi" &
        "on")
        '
        'Rel_5_Name
        '
        Me.Rel_5_Name.AutoSize = True
        Me.Rel_5_Name.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_5_Name", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Rel_5_Name.Location = New System.Drawing.Point(92, 127)
        Me.Rel_5_Name.Name = "Rel_5_Name"
        Me.Rel_5_Name.Size = New System.Drawing.Size(43, 13)
        Me.Rel_5_Name.TabIndex = 4
        Me.Rel_5_Name.Text = My.MySettings.Default.REL_5_Name
        Me.ToolTip1.SetToolTip(Me.Rel_5_Name, "Relay Name")
        '
        'REL_6_TimeOff
        '
        Me.REL_6_TimeOff.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_6_TimeOff", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.REL_6_TimeOff.Location = New System.Drawing.Point(49, 149)
        Me.REL_6_TimeOff.MaxLength = 5
        Me.REL_6_TimeOff.Name = "REL_6_TimeOff"
        Me.REL_6_TimeOff.Size = New System.Drawing.Size(37, 20)
        Me.REL_6_TimeOff.TabIndex = 5
        Me.REL_6_TimeOff.Text = My.MySettings.Default.REL_6_TimeOff
        Me.ToolTip1.SetToolTip(Me.REL_6_TimeOff, "Set Relay Time OFF in format: hh:mm" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "set text to empty for disable this functi" &
        "on")
        '
        'Rel_6_Name
        '
        Me.Rel_6_Name.AutoSize = True
        Me.Rel_6_Name.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_6_Name", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Rel_6_Name.Location = New System.Drawing.Point(92, 153)
        Me.Rel_6_Name.Name = "Rel_6_Name"
        Me.Rel_6_Name.Size = New System.Drawing.Size(43, 13)
        Me.Rel_6_Name.TabIndex = 4
        Me.Rel_6_Name.Text = My.MySettings.Default.REL_6_Name
        Me.ToolTip1.SetToolTip(Me.Rel_6_Name, "Relay Name")
        '
        'REL_5_TimeOff
        '
        Me.REL_5_TimeOff.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_5_TimeOff", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.REL_5_TimeOff.Location = New System.Drawing.Point(49, 124)
        Me.REL_5_TimeOff.MaxLength = 5
        Me.REL_5_TimeOff.Name = "REL_5_TimeOff"
        Me.REL_5_TimeOff.Size = New System.Drawing.Size(37, 20)
        Me.REL_5_TimeOff.TabIndex = 5
        Me.REL_5_TimeOff.Text = My.MySettings.Default.REL_5_TimeOff
        Me.ToolTip1.SetToolTip(Me.REL_5_TimeOff, "Set Relay Time OFF in format: hh:mm" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "set text to empty for disable this functi" &
        "on")
        '
        'Rel_7_Name
        '
        Me.Rel_7_Name.AutoSize = True
        Me.Rel_7_Name.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_7_Name", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Rel_7_Name.Location = New System.Drawing.Point(92, 179)
        Me.Rel_7_Name.Name = "Rel_7_Name"
        Me.Rel_7_Name.Size = New System.Drawing.Size(43, 13)
        Me.Rel_7_Name.TabIndex = 4
        Me.Rel_7_Name.Text = My.MySettings.Default.REL_7_Name
        Me.ToolTip1.SetToolTip(Me.Rel_7_Name, "Relay Name")
        '
        'REL_4_TimeOff
        '
        Me.REL_4_TimeOff.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_4_TimeOff", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.REL_4_TimeOff.Location = New System.Drawing.Point(49, 97)
        Me.REL_4_TimeOff.MaxLength = 5
        Me.REL_4_TimeOff.Name = "REL_4_TimeOff"
        Me.REL_4_TimeOff.Size = New System.Drawing.Size(37, 20)
        Me.REL_4_TimeOff.TabIndex = 5
        Me.REL_4_TimeOff.Text = My.MySettings.Default.REL_4_TimeOff
        Me.ToolTip1.SetToolTip(Me.REL_4_TimeOff, "Set Relay Time OFF in format: hh:mm" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "set text to empty for disable this functi" &
        "on")
        '
        'Rel_8_Name
        '
        Me.Rel_8_Name.AutoSize = True
        Me.Rel_8_Name.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_8_Name", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Rel_8_Name.Location = New System.Drawing.Point(92, 205)
        Me.Rel_8_Name.Name = "Rel_8_Name"
        Me.Rel_8_Name.Size = New System.Drawing.Size(43, 13)
        Me.Rel_8_Name.TabIndex = 4
        Me.Rel_8_Name.Text = My.MySettings.Default.REL_8_Name
        Me.ToolTip1.SetToolTip(Me.Rel_8_Name, "Relay Name")
        '
        'REL_3_TimeOff
        '
        Me.REL_3_TimeOff.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_3_TimeOff", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.REL_3_TimeOff.Location = New System.Drawing.Point(49, 72)
        Me.REL_3_TimeOff.MaxLength = 5
        Me.REL_3_TimeOff.Name = "REL_3_TimeOff"
        Me.REL_3_TimeOff.Size = New System.Drawing.Size(37, 20)
        Me.REL_3_TimeOff.TabIndex = 5
        Me.REL_3_TimeOff.Text = My.MySettings.Default.REL_3_TimeOff
        Me.ToolTip1.SetToolTip(Me.REL_3_TimeOff, "Set Relay Time OFF in format: hh:mm" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "set text to empty for disable this functi" &
        "on")
        '
        'Rel_9_Name
        '
        Me.Rel_9_Name.AutoSize = True
        Me.Rel_9_Name.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_9_Name", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Rel_9_Name.Location = New System.Drawing.Point(92, 231)
        Me.Rel_9_Name.Name = "Rel_9_Name"
        Me.Rel_9_Name.Size = New System.Drawing.Size(43, 13)
        Me.Rel_9_Name.TabIndex = 4
        Me.Rel_9_Name.Text = My.MySettings.Default.REL_9_Name
        Me.ToolTip1.SetToolTip(Me.Rel_9_Name, "Relay Name")
        '
        'REL_2_TimeOff
        '
        Me.REL_2_TimeOff.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_2_TimeOff", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.REL_2_TimeOff.Location = New System.Drawing.Point(49, 45)
        Me.REL_2_TimeOff.MaxLength = 5
        Me.REL_2_TimeOff.Name = "REL_2_TimeOff"
        Me.REL_2_TimeOff.Size = New System.Drawing.Size(37, 20)
        Me.REL_2_TimeOff.TabIndex = 5
        Me.REL_2_TimeOff.Text = My.MySettings.Default.REL_2_TimeOff
        Me.ToolTip1.SetToolTip(Me.REL_2_TimeOff, "Set Relay Time OFF in format: hh:mm" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "set text to empty for disable this functi" &
        "on")
        '
        'REL_2_TimeOn
        '
        Me.REL_2_TimeOn.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_2_TimeOn", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.REL_2_TimeOn.Location = New System.Drawing.Point(6, 45)
        Me.REL_2_TimeOn.MaxLength = 5
        Me.REL_2_TimeOn.Name = "REL_2_TimeOn"
        Me.REL_2_TimeOn.Size = New System.Drawing.Size(37, 20)
        Me.REL_2_TimeOn.TabIndex = 5
        Me.REL_2_TimeOn.Text = My.MySettings.Default.REL_2_TimeOn
        Me.ToolTip1.SetToolTip(Me.REL_2_TimeOn, "Set Relay Time ON in format: hh:mm" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "set text to empty for disable this functi" &
        "on")
        '
        'REL_1_TimeOff
        '
        Me.REL_1_TimeOff.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_1_TimeOff", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.REL_1_TimeOff.Location = New System.Drawing.Point(49, 19)
        Me.REL_1_TimeOff.MaxLength = 5
        Me.REL_1_TimeOff.Name = "REL_1_TimeOff"
        Me.REL_1_TimeOff.Size = New System.Drawing.Size(37, 20)
        Me.REL_1_TimeOff.TabIndex = 5
        Me.REL_1_TimeOff.Text = My.MySettings.Default.REL_1_TimeOff
        Me.ToolTip1.SetToolTip(Me.REL_1_TimeOff, "Set Relay Time OFF in format: hh:mm" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "set text to empty for disable this functi" &
        "on")
        '
        'REL_3_TimeOn
        '
        Me.REL_3_TimeOn.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_3_TimeOn", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.REL_3_TimeOn.Location = New System.Drawing.Point(6, 72)
        Me.REL_3_TimeOn.MaxLength = 5
        Me.REL_3_TimeOn.Name = "REL_3_TimeOn"
        Me.REL_3_TimeOn.Size = New System.Drawing.Size(37, 20)
        Me.REL_3_TimeOn.TabIndex = 5
        Me.REL_3_TimeOn.Text = My.MySettings.Default.REL_3_TimeOn
        Me.ToolTip1.SetToolTip(Me.REL_3_TimeOn, "Set Relay Time ON in format: hh:mm" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "set text to empty for disable this functi" &
        "on")
        '
        'REL_9_TimeOn
        '
        Me.REL_9_TimeOn.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_9_TimeOn", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.REL_9_TimeOn.Location = New System.Drawing.Point(6, 227)
        Me.REL_9_TimeOn.MaxLength = 5
        Me.REL_9_TimeOn.Name = "REL_9_TimeOn"
        Me.REL_9_TimeOn.Size = New System.Drawing.Size(37, 20)
        Me.REL_9_TimeOn.TabIndex = 5
        Me.REL_9_TimeOn.Text = My.MySettings.Default.REL_9_TimeOn
        Me.ToolTip1.SetToolTip(Me.REL_9_TimeOn, "Set Relay Time ON in format: hh:mm" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "set text to empty for disable this functi" &
        "on")
        '
        'REL_4_TimeOn
        '
        Me.REL_4_TimeOn.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_4_TimeOn", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.REL_4_TimeOn.Location = New System.Drawing.Point(6, 97)
        Me.REL_4_TimeOn.MaxLength = 5
        Me.REL_4_TimeOn.Name = "REL_4_TimeOn"
        Me.REL_4_TimeOn.Size = New System.Drawing.Size(37, 20)
        Me.REL_4_TimeOn.TabIndex = 5
        Me.REL_4_TimeOn.Text = My.MySettings.Default.REL_4_TimeOn
        Me.ToolTip1.SetToolTip(Me.REL_4_TimeOn, "Set Relay Time ON in format: hh:mm" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "set text to empty for disable this functi" &
        "on")
        '
        'REL_8_TimeOn
        '
        Me.REL_8_TimeOn.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_8_TimeOn", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.REL_8_TimeOn.Location = New System.Drawing.Point(6, 201)
        Me.REL_8_TimeOn.MaxLength = 5
        Me.REL_8_TimeOn.Name = "REL_8_TimeOn"
        Me.REL_8_TimeOn.Size = New System.Drawing.Size(37, 20)
        Me.REL_8_TimeOn.TabIndex = 5
        Me.REL_8_TimeOn.Text = My.MySettings.Default.REL_8_TimeOn
        Me.ToolTip1.SetToolTip(Me.REL_8_TimeOn, "Set Relay Time ON in format: hh:mm" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "set text to empty for disable this functi" &
        "on")
        '
        'REL_5_TimeOn
        '
        Me.REL_5_TimeOn.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_5_TimeOn", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.REL_5_TimeOn.Location = New System.Drawing.Point(6, 124)
        Me.REL_5_TimeOn.MaxLength = 5
        Me.REL_5_TimeOn.Name = "REL_5_TimeOn"
        Me.REL_5_TimeOn.Size = New System.Drawing.Size(37, 20)
        Me.REL_5_TimeOn.TabIndex = 5
        Me.REL_5_TimeOn.Text = My.MySettings.Default.REL_5_TimeOn
        Me.ToolTip1.SetToolTip(Me.REL_5_TimeOn, "Set Relay Time ON in format: hh:mm" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "set text to empty for disable this functi" &
        "on")
        '
        'REL_7_TimeOn
        '
        Me.REL_7_TimeOn.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_7_TimeOn", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.REL_7_TimeOn.Location = New System.Drawing.Point(6, 175)
        Me.REL_7_TimeOn.MaxLength = 5
        Me.REL_7_TimeOn.Name = "REL_7_TimeOn"
        Me.REL_7_TimeOn.Size = New System.Drawing.Size(37, 20)
        Me.REL_7_TimeOn.TabIndex = 5
        Me.REL_7_TimeOn.Text = My.MySettings.Default.REL_7_TimeOn
        Me.ToolTip1.SetToolTip(Me.REL_7_TimeOn, "Set Relay Time ON in format: hh:mm" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "set text to empty for disable this functi" &
        "on")
        '
        'REL_6_TimeOn
        '
        Me.REL_6_TimeOn.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "REL_6_TimeOn", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.REL_6_TimeOn.Location = New System.Drawing.Point(6, 149)
        Me.REL_6_TimeOn.MaxLength = 5
        Me.REL_6_TimeOn.Name = "REL_6_TimeOn"
        Me.REL_6_TimeOn.Size = New System.Drawing.Size(37, 20)
        Me.REL_6_TimeOn.TabIndex = 5
        Me.REL_6_TimeOn.Text = My.MySettings.Default.REL_6_TimeOn
        Me.ToolTip1.SetToolTip(Me.REL_6_TimeOn, "Set Relay Time ON in format: hh:mm" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "set text to empty for disable this functi" &
        "on")
        '
        'ShutDown_PC_Time
        '
        Me.ShutDown_PC_Time.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "ShutDown_PC_Time", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.ShutDown_PC_Time.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShutDown_PC_Time.ForeColor = System.Drawing.Color.Maroon
        Me.ShutDown_PC_Time.Location = New System.Drawing.Point(95, 22)
        Me.ShutDown_PC_Time.Name = "ShutDown_PC_Time"
        Me.ShutDown_PC_Time.Size = New System.Drawing.Size(45, 20)
        Me.ShutDown_PC_Time.TabIndex = 5
        Me.ShutDown_PC_Time.Text = My.MySettings.Default.ShutDown_PC_Time
        Me.ToolTip1.SetToolTip(Me.ShutDown_PC_Time, "Set computer sleep time in format: hh:mm" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Set text to empty for disable this fun" &
        "ction")
        '
        'Label_Card_Time
        '
        Me.Label_Card_Time.AutoSize = True
        Me.Label_Card_Time.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Card_Time.Location = New System.Drawing.Point(74, 44)
        Me.Label_Card_Time.Name = "Label_Card_Time"
        Me.Label_Card_Time.Size = New System.Drawing.Size(39, 9)
        Me.Label_Card_Time.TabIndex = 11
        Me.Label_Card_Time.Text = "hh:mm:ss"
        Me.ToolTip1.SetToolTip(Me.Label_Card_Time, "Card Time")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(91, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Relay Name"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(49, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(27, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "OFF"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(23, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "ON"
        '
        'Button_Exit
        '
        Me.Button_Exit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Exit.ForeColor = System.Drawing.Color.OliveDrab
        Me.Button_Exit.Location = New System.Drawing.Point(218, 43)
        Me.Button_Exit.Name = "Button_Exit"
        Me.Button_Exit.Size = New System.Drawing.Size(75, 23)
        Me.Button_Exit.TabIndex = 3
        Me.Button_Exit.Text = "Exit"
        Me.Button_Exit.UseVisualStyleBackColor = True
        '
        'Button_Config
        '
        Me.Button_Config.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Config.ForeColor = System.Drawing.Color.Maroon
        Me.Button_Config.Location = New System.Drawing.Point(218, 15)
        Me.Button_Config.Name = "Button_Config"
        Me.Button_Config.Size = New System.Drawing.Size(75, 23)
        Me.Button_Config.TabIndex = 3
        Me.Button_Config.Text = "Config"
        Me.Button_Config.UseVisualStyleBackColor = True
        '
        'Timer_Status
        '
        Me.Timer_Status.Enabled = True
        Me.Timer_Status.Interval = 1000
        '
        'Button_Connect
        '
        Me.Button_Connect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Connect.Location = New System.Drawing.Point(3, 15)
        Me.Button_Connect.Name = "Button_Connect"
        Me.Button_Connect.Size = New System.Drawing.Size(80, 23)
        Me.Button_Connect.TabIndex = 5
        Me.Button_Connect.Text = "Connect"
        Me.Button_Connect.UseVisualStyleBackColor = True
        '
        'Button_Disconnect
        '
        Me.Button_Disconnect.Enabled = False
        Me.Button_Disconnect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Disconnect.Location = New System.Drawing.Point(3, 43)
        Me.Button_Disconnect.Name = "Button_Disconnect"
        Me.Button_Disconnect.Size = New System.Drawing.Size(80, 23)
        Me.Button_Disconnect.TabIndex = 5
        Me.Button_Disconnect.Text = "Disconnect"
        Me.Button_Disconnect.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button_Clear_On_Off_Time)
        Me.GroupBox2.Controls.Add(Me.Button_Turn_All_Off)
        Me.GroupBox2.Controls.Add(Me.Button_Turn_All_On)
        Me.GroupBox2.Controls.Add(Me.Button_Connect)
        Me.GroupBox2.Controls.Add(Me.Button_Exit)
        Me.GroupBox2.Controls.Add(Me.Button_Disconnect)
        Me.GroupBox2.Controls.Add(Me.Button_Config)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 330)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(303, 74)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        '
        'Button_Clear_On_Off_Time
        '
        Me.Button_Clear_On_Off_Time.Location = New System.Drawing.Point(148, 15)
        Me.Button_Clear_On_Off_Time.Name = "Button_Clear_On_Off_Time"
        Me.Button_Clear_On_Off_Time.Size = New System.Drawing.Size(64, 51)
        Me.Button_Clear_On_Off_Time.TabIndex = 7
        Me.Button_Clear_On_Off_Time.Text = "Clear On/Off Time"
        Me.Button_Clear_On_Off_Time.UseVisualStyleBackColor = True
        '
        'Button_Turn_All_Off
        '
        Me.Button_Turn_All_Off.Location = New System.Drawing.Point(89, 43)
        Me.Button_Turn_All_Off.Name = "Button_Turn_All_Off"
        Me.Button_Turn_All_Off.Size = New System.Drawing.Size(52, 23)
        Me.Button_Turn_All_Off.TabIndex = 6
        Me.Button_Turn_All_Off.Text = "All Off"
        Me.Button_Turn_All_Off.UseVisualStyleBackColor = True
        '
        'Button_Turn_All_On
        '
        Me.Button_Turn_All_On.Location = New System.Drawing.Point(89, 15)
        Me.Button_Turn_All_On.Name = "Button_Turn_All_On"
        Me.Button_Turn_All_On.Size = New System.Drawing.Size(52, 23)
        Me.Button_Turn_All_On.TabIndex = 6
        Me.Button_Turn_All_On.Text = "All On"
        Me.Button_Turn_All_On.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.ShutDown_PC_Time)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 263)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(156, 61)
        Me.GroupBox3.TabIndex = 8
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Shut Down Computer"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Sleep PC at:"
        '
        'Timer_Reset
        '
        Me.Timer_Reset.Enabled = True
        Me.Timer_Reset.Interval = 1000
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.REL_1_TimeOn)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.Rel_1_Name)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.Rel_2_Name)
        Me.GroupBox4.Controls.Add(Me.REL_9_TimeOff)
        Me.GroupBox4.Controls.Add(Me.Rel_3_Name)
        Me.GroupBox4.Controls.Add(Me.REL_8_TimeOff)
        Me.GroupBox4.Controls.Add(Me.Rel_4_Name)
        Me.GroupBox4.Controls.Add(Me.REL_7_TimeOff)
        Me.GroupBox4.Controls.Add(Me.Rel_5_Name)
        Me.GroupBox4.Controls.Add(Me.REL_6_TimeOff)
        Me.GroupBox4.Controls.Add(Me.Rel_6_Name)
        Me.GroupBox4.Controls.Add(Me.REL_5_TimeOff)
        Me.GroupBox4.Controls.Add(Me.Rel_7_Name)
        Me.GroupBox4.Controls.Add(Me.REL_4_TimeOff)
        Me.GroupBox4.Controls.Add(Me.Rel_8_Name)
        Me.GroupBox4.Controls.Add(Me.REL_3_TimeOff)
        Me.GroupBox4.Controls.Add(Me.Rel_9_Name)
        Me.GroupBox4.Controls.Add(Me.REL_2_TimeOff)
        Me.GroupBox4.Controls.Add(Me.REL_2_TimeOn)
        Me.GroupBox4.Controls.Add(Me.REL_1_TimeOff)
        Me.GroupBox4.Controls.Add(Me.REL_3_TimeOn)
        Me.GroupBox4.Controls.Add(Me.REL_9_TimeOn)
        Me.GroupBox4.Controls.Add(Me.REL_4_TimeOn)
        Me.GroupBox4.Controls.Add(Me.REL_8_TimeOn)
        Me.GroupBox4.Controls.Add(Me.REL_5_TimeOn)
        Me.GroupBox4.Controls.Add(Me.REL_7_TimeOn)
        Me.GroupBox4.Controls.Add(Me.REL_6_TimeOn)
        Me.GroupBox4.Location = New System.Drawing.Point(115, -1)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(200, 257)
        Me.GroupBox4.TabIndex = 9
        Me.GroupBox4.TabStop = False
        '
        'Label_Bootloader_Version
        '
        Me.Label_Bootloader_Version.AutoSize = True
        Me.Label_Bootloader_Version.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Bootloader_Version.Location = New System.Drawing.Point(6, 32)
        Me.Label_Bootloader_Version.Name = "Label_Bootloader_Version"
        Me.Label_Bootloader_Version.Size = New System.Drawing.Size(70, 9)
        Me.Label_Bootloader_Version.TabIndex = 8
        Me.Label_Bootloader_Version.Text = "Bootloader ver: xxx"
        '
        'GroupBox_CardInfo
        '
        Me.GroupBox_CardInfo.Controls.Add(Me.Button1)
        Me.GroupBox_CardInfo.Controls.Add(Me.Label_Ping_result)
        Me.GroupBox_CardInfo.Controls.Add(Me.Label_Card_Time)
        Me.GroupBox_CardInfo.Controls.Add(Me.Label_Time_Thick)
        Me.GroupBox_CardInfo.Controls.Add(Me.Label_Firmware_Ver)
        Me.GroupBox_CardInfo.Controls.Add(Me.Label_Mode)
        Me.GroupBox_CardInfo.Controls.Add(Me.Label_Bootloader_Version)
        Me.GroupBox_CardInfo.Location = New System.Drawing.Point(174, 263)
        Me.GroupBox_CardInfo.Name = "GroupBox_CardInfo"
        Me.GroupBox_CardInfo.Size = New System.Drawing.Size(141, 61)
        Me.GroupBox_CardInfo.TabIndex = 11
        Me.GroupBox_CardInfo.TabStop = False
        Me.GroupBox_CardInfo.Text = "Card Info"
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(6, 39)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(65, 16)
        Me.Button1.TabIndex = 12
        Me.Button1.Text = "Get Card Time"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label_Ping_result
        '
        Me.Label_Ping_result.AutoSize = True
        Me.Label_Ping_result.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Ping_result.Location = New System.Drawing.Point(75, 23)
        Me.Label_Ping_result.Name = "Label_Ping_result"
        Me.Label_Ping_result.Size = New System.Drawing.Size(40, 9)
        Me.Label_Ping_result.TabIndex = 11
        Me.Label_Ping_result.Text = "ping result"
        '
        'EvvoBex
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.ClientSize = New System.Drawing.Size(320, 407)
        Me.Controls.Add(Me.GroupBox_CardInfo)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "EvvoBex"
        Me.Text = "Power:"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox_CardInfo.ResumeLayout(False)
        Me.GroupBox_CardInfo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents REL_1_ON As Button
    Friend WithEvents REL_1_Reset As Button
    Friend WithEvents REL_2_Reset As Button
    Friend WithEvents REL_2_ON As Button
    Friend WithEvents REL_3_Reset As Button
    Friend WithEvents REL_3_ON As Button
    Friend WithEvents REL_4_Reset As Button
    Friend WithEvents REL_4_ON As Button
    Friend WithEvents REL_5_Reset As Button
    Friend WithEvents REL_5_ON As Button
    Friend WithEvents REL_6_Reset As Button
    Friend WithEvents REL_6_ON As Button
    Friend WithEvents REL_7_Reset As Button
    Friend WithEvents REL_7_ON As Button
    Friend WithEvents REL_8_Reset As Button
    Friend WithEvents REL_8_ON As Button
    Friend WithEvents REL_9_Reset As Button
    Friend WithEvents REL_9_ON As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Button_Exit As Button
    Friend WithEvents Button_Config As Button
    Friend WithEvents Timer_Status As Timer
    Friend WithEvents Button_Connect As Button
    Friend WithEvents Button_Disconnect As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Rel_9_Name As Label
    Friend WithEvents Rel_8_Name As Label
    Friend WithEvents Rel_7_Name As Label
    Friend WithEvents Rel_6_Name As Label
    Friend WithEvents Rel_5_Name As Label
    Friend WithEvents Rel_4_Name As Label
    Friend WithEvents Rel_3_Name As Label
    Friend WithEvents Rel_2_Name As Label
    Friend WithEvents Rel_1_Name As Label
    Friend WithEvents REL_9_TimeOff As TextBox
    Friend WithEvents REL_8_TimeOff As TextBox
    Friend WithEvents REL_7_TimeOff As TextBox
    Friend WithEvents REL_6_TimeOff As TextBox
    Friend WithEvents REL_5_TimeOff As TextBox
    Friend WithEvents REL_4_TimeOff As TextBox
    Friend WithEvents REL_3_TimeOff As TextBox
    Friend WithEvents REL_2_TimeOff As TextBox
    Friend WithEvents REL_1_TimeOff As TextBox
    Friend WithEvents REL_9_TimeOn As TextBox
    Friend WithEvents REL_8_TimeOn As TextBox
    Friend WithEvents REL_7_TimeOn As TextBox
    Friend WithEvents REL_6_TimeOn As TextBox
    Friend WithEvents REL_5_TimeOn As TextBox
    Friend WithEvents REL_4_TimeOn As TextBox
    Friend WithEvents REL_3_TimeOn As TextBox
    Friend WithEvents REL_2_TimeOn As TextBox
    Friend WithEvents REL_1_TimeOn As TextBox
    Friend WithEvents Button_Turn_All_On As Button
    Friend WithEvents Button_Turn_All_Off As Button
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents ShutDown_PC_Time As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Timer_Reset As Timer
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents Label_Firmware_Ver As Label
    Friend WithEvents Label_Time_Thick As Label
    Friend WithEvents Label_Bootloader_Version As Label
    Friend WithEvents Label_Mode As Label
    Friend WithEvents GroupBox_CardInfo As GroupBox
    Friend WithEvents Label_Card_Time As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents Button_Clear_On_Off_Time As Button
    Friend WithEvents Label_Ping_result As Label
End Class
