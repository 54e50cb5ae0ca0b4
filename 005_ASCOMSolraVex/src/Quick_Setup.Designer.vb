<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Quick_Setup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Quick_Setup))
        Me.Dome_Type = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button_Done_1 = New System.Windows.Forms.Button()
        Me.Button_Done_2 = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label_Info = New System.Windows.Forms.Label()
        Me.CheckBox_Do_Not_Show_This_Window = New System.Windows.Forms.CheckBox()
        Me.Label_card_info = New System.Windows.Forms.Label()
        Me.Label_Detected_Card_Type = New System.Windows.Forms.Label()
        Me.Button_Exit_With_No_Changes = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button_Calibration_Inertia = New System.Windows.Forms.Button()
        Me.Button_Calibration_Encoder = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button_Done_4 = New System.Windows.Forms.Button()
        Me.Button_Done_3 = New System.Windows.Forms.Button()
        Me.GroupBox_Info = New System.Windows.Forms.GroupBox()
        Me.Button_Advanced_Setup = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox_Info.SuspendLayout()
        Me.SuspendLayout()
        '
        'Dome_Type
        '
        Me.Dome_Type.FormattingEnabled = True
        Me.Dome_Type.Location = New System.Drawing.Point(139, 23)
        Me.Dome_Type.Name = "Dome_Type"
        Me.Dome_Type.Size = New System.Drawing.Size(90, 21)
        Me.Dome_Type.TabIndex = 0
        Me.Dome_Type.Text = "3M"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(127, 26)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "1. Select Dome type" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    and press Done button"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Enabled = False
        Me.Label2.Location = New System.Drawing.Point(6, 61)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(202, 39)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "2. Using USB card CW/CCW buttons " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    turn the dome to HomeSensor posit" & _
    "ion " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    and press Done button."
        '
        'Button_Done_1
        '
        Me.Button_Done_1.Location = New System.Drawing.Point(235, 22)
        Me.Button_Done_1.Name = "Button_Done_1"
        Me.Button_Done_1.Size = New System.Drawing.Size(51, 22)
        Me.Button_Done_1.TabIndex = 2
        Me.Button_Done_1.Text = "Done"
        Me.Button_Done_1.UseVisualStyleBackColor = True
        '
        'Button_Done_2
        '
        Me.Button_Done_2.Enabled = False
        Me.Button_Done_2.Location = New System.Drawing.Point(235, 62)
        Me.Button_Done_2.Name = "Button_Done_2"
        Me.Button_Done_2.Size = New System.Drawing.Size(51, 22)
        Me.Button_Done_2.TabIndex = 2
        Me.Button_Done_2.Text = "Done"
        Me.Button_Done_2.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(18, 27)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(0, 13)
        Me.Label11.TabIndex = 3
        '
        'Label_Info
        '
        Me.Label_Info.AutoSize = True
        Me.Label_Info.Location = New System.Drawing.Point(3, 21)
        Me.Label_Info.Name = "Label_Info"
        Me.Label_Info.Size = New System.Drawing.Size(261, 91)
        Me.Label_Info.TabIndex = 4
        Me.Label_Info.Text = resources.GetString("Label_Info.Text")
        '
        'CheckBox_Do_Not_Show_This_Window
        '
        Me.CheckBox_Do_Not_Show_This_Window.AutoSize = True
        Me.CheckBox_Do_Not_Show_This_Window.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.CheckBox_Do_Not_Show_This_Window.ForeColor = System.Drawing.Color.Maroon
        Me.CheckBox_Do_Not_Show_This_Window.Location = New System.Drawing.Point(11, 495)
        Me.CheckBox_Do_Not_Show_This_Window.Name = "CheckBox_Do_Not_Show_This_Window"
        Me.CheckBox_Do_Not_Show_This_Window.Size = New System.Drawing.Size(125, 30)
        Me.CheckBox_Do_Not_Show_This_Window.TabIndex = 5
        Me.CheckBox_Do_Not_Show_This_Window.Text = "Do not show this " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "window again."
        Me.CheckBox_Do_Not_Show_This_Window.UseVisualStyleBackColor = True
        '
        'Label_card_info
        '
        Me.Label_card_info.AutoSize = True
        Me.Label_card_info.Enabled = False
        Me.Label_card_info.Location = New System.Drawing.Point(15, 144)
        Me.Label_card_info.Name = "Label_card_info"
        Me.Label_card_info.Size = New System.Drawing.Size(163, 13)
        Me.Label_card_info.TabIndex = 6
        Me.Label_card_info.Text = "Quick Setup detect your card as:"
        '
        'Label_Detected_Card_Type
        '
        Me.Label_Detected_Card_Type.AutoSize = True
        Me.Label_Detected_Card_Type.Enabled = False
        Me.Label_Detected_Card_Type.Location = New System.Drawing.Point(178, 144)
        Me.Label_Detected_Card_Type.Name = "Label_Detected_Card_Type"
        Me.Label_Detected_Card_Type.Size = New System.Drawing.Size(22, 13)
        Me.Label_Detected_Card_Type.TabIndex = 7
        Me.Label_Detected_Card_Type.Text = "xxx"
        '
        'Button_Exit_With_No_Changes
        '
        Me.Button_Exit_With_No_Changes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Exit_With_No_Changes.ForeColor = System.Drawing.Color.Maroon
        Me.Button_Exit_With_No_Changes.Location = New System.Drawing.Point(247, 493)
        Me.Button_Exit_With_No_Changes.Name = "Button_Exit_With_No_Changes"
        Me.Button_Exit_With_No_Changes.Size = New System.Drawing.Size(51, 36)
        Me.Button_Exit_With_No_Changes.TabIndex = 8
        Me.Button_Exit_With_No_Changes.Text = "Exit"
        Me.Button_Exit_With_No_Changes.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Enabled = False
        Me.Label3.Location = New System.Drawing.Point(6, 144)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(262, 26)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "3. Press 'Calibrate Dome Encoder' button." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    When the calibration " & _
    "is finished, press Done button."
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Button_Calibration_Inertia)
        Me.GroupBox1.Controls.Add(Me.Button_Calibration_Encoder)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Dome_Type)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Button_Done_1)
        Me.GroupBox1.Controls.Add(Me.Button_Done_4)
        Me.GroupBox1.Controls.Add(Me.Button_Done_3)
        Me.GroupBox1.Controls.Add(Me.Button_Done_2)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 169)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(298, 318)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Config Steps"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Enabled = False
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Maroon
        Me.Label5.Location = New System.Drawing.Point(18, 115)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(138, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Next steps are optional"
        '
        'Button_Calibration_Inertia
        '
        Me.Button_Calibration_Inertia.Enabled = False
        Me.Button_Calibration_Inertia.Location = New System.Drawing.Point(21, 268)
        Me.Button_Calibration_Inertia.Name = "Button_Calibration_Inertia"
        Me.Button_Calibration_Inertia.Size = New System.Drawing.Size(93, 40)
        Me.Button_Calibration_Inertia.TabIndex = 10
        Me.Button_Calibration_Inertia.Text = "Calibrate Dome Inertia"
        Me.Button_Calibration_Inertia.UseVisualStyleBackColor = True
        '
        'Button_Calibration_Encoder
        '
        Me.Button_Calibration_Encoder.Enabled = False
        Me.Button_Calibration_Encoder.Location = New System.Drawing.Point(21, 177)
        Me.Button_Calibration_Encoder.Name = "Button_Calibration_Encoder"
        Me.Button_Calibration_Encoder.Size = New System.Drawing.Size(93, 40)
        Me.Button_Calibration_Encoder.TabIndex = 10
        Me.Button_Calibration_Encoder.Text = "Calibrate Dome Encoder"
        Me.Button_Calibration_Encoder.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Enabled = False
        Me.Label4.Location = New System.Drawing.Point(6, 232)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(262, 26)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "4. Press 'Calibrate Dome Inertia' button." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    When the calibration is f" & _
    "inished, press Done button."
        '
        'Button_Done_4
        '
        Me.Button_Done_4.Enabled = False
        Me.Button_Done_4.Location = New System.Drawing.Point(235, 268)
        Me.Button_Done_4.Name = "Button_Done_4"
        Me.Button_Done_4.Size = New System.Drawing.Size(51, 22)
        Me.Button_Done_4.TabIndex = 2
        Me.Button_Done_4.Text = "Done"
        Me.Button_Done_4.UseVisualStyleBackColor = True
        '
        'Button_Done_3
        '
        Me.Button_Done_3.Enabled = False
        Me.Button_Done_3.Location = New System.Drawing.Point(235, 177)
        Me.Button_Done_3.Name = "Button_Done_3"
        Me.Button_Done_3.Size = New System.Drawing.Size(51, 22)
        Me.Button_Done_3.TabIndex = 2
        Me.Button_Done_3.Text = "Done"
        Me.Button_Done_3.UseVisualStyleBackColor = True
        '
        'GroupBox_Info
        '
        Me.GroupBox_Info.Controls.Add(Me.Label_Info)
        Me.GroupBox_Info.Location = New System.Drawing.Point(12, 7)
        Me.GroupBox_Info.Name = "GroupBox_Info"
        Me.GroupBox_Info.Size = New System.Drawing.Size(298, 134)
        Me.GroupBox_Info.TabIndex = 11
        Me.GroupBox_Info.TabStop = False
        Me.GroupBox_Info.Text = "Info"
        '
        'Button_Advanced_Setup
        '
        Me.Button_Advanced_Setup.Location = New System.Drawing.Point(145, 493)
        Me.Button_Advanced_Setup.Name = "Button_Advanced_Setup"
        Me.Button_Advanced_Setup.Size = New System.Drawing.Size(96, 36)
        Me.Button_Advanced_Setup.TabIndex = 12
        Me.Button_Advanced_Setup.Text = "Step By Step Setup"
        Me.Button_Advanced_Setup.UseVisualStyleBackColor = True
        '
        'Quick_Setup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(320, 538)
        Me.Controls.Add(Me.Button_Advanced_Setup)
        Me.Controls.Add(Me.GroupBox_Info)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button_Exit_With_No_Changes)
        Me.Controls.Add(Me.Label_Detected_Card_Type)
        Me.Controls.Add(Me.Label_card_info)
        Me.Controls.Add(Me.CheckBox_Do_Not_Show_This_Window)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Quick_Setup"
        Me.Text = "Quick Setup"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox_Info.ResumeLayout(False)
        Me.GroupBox_Info.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Dome_Type As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button_Done_1 As System.Windows.Forms.Button
    Friend WithEvents Button_Done_2 As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label_Info As System.Windows.Forms.Label
    Friend WithEvents CheckBox_Do_Not_Show_This_Window As System.Windows.Forms.CheckBox
    Friend WithEvents Label_card_info As System.Windows.Forms.Label
    Friend WithEvents Label_Detected_Card_Type As System.Windows.Forms.Label
    Friend WithEvents Button_Exit_With_No_Changes As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button_Calibration_Inertia As System.Windows.Forms.Button
    Friend WithEvents Button_Calibration_Encoder As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button_Done_3 As System.Windows.Forms.Button
    Friend WithEvents Button_Done_4 As System.Windows.Forms.Button
    Friend WithEvents GroupBox_Info As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Button_Advanced_Setup As System.Windows.Forms.Button
End Class
