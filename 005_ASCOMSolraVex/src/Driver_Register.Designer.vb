<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Driver_Register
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Def_Reg_Address = New System.Windows.Forms.RichTextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Def_Reg_Email = New System.Windows.Forms.TextBox
        Me.Def_Reg_FullName = New System.Windows.Forms.TextBox
        Me.Def_Reg_SkyPeID = New System.Windows.Forms.TextBox
        Me.Def_Reg_Telephone = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Def_Reg_GoggleMapLink = New System.Windows.Forms.RichTextBox
        Me.Button_Check_Google_Link = New System.Windows.Forms.Button
        Me.Button_Exit = New System.Windows.Forms.Button
        Me.Button_Save = New System.Windows.Forms.Button
        Me.Button_Open_GoogleMap = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Def_Reg_MountType = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Def_Reg_Telescope = New System.Windows.Forms.TextBox
        Me.Def_Reg_DomeType = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Def_Reg_Country = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Def_Reg_SkyAtlas = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Def_Reg_CardType = New System.Windows.Forms.TextBox
        Me.Button_Preview = New System.Windows.Forms.Button
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "My email *"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "My Full Name"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 171)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Post Address"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 92)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "My SkyPe Id"
        '
        'Def_Reg_Address
        '
        Me.Def_Reg_Address.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Def_Reg_Address.Location = New System.Drawing.Point(16, 190)
        Me.Def_Reg_Address.Name = "Def_Reg_Address"
        Me.Def_Reg_Address.Size = New System.Drawing.Size(213, 111)
        Me.Def_Reg_Address.TabIndex = 1
        Me.Def_Reg_Address.Text = "e.g. " & Global.Microsoft.VisualBasic.ChrW(10) & "John Smith" & Global.Microsoft.VisualBasic.ChrW(10) & "MiveVia" & Global.Microsoft.VisualBasic.ChrW(10) & "ul. Example" & _
            " 1" & Global.Microsoft.VisualBasic.ChrW(10) & "00-000 Sampletown" & Global.Microsoft.VisualBasic.ChrW(10) & "Pol" & _
            "and" & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 112)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 26)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Telephone " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "number"
        '
        'Def_Reg_Email
        '
        Me.Def_Reg_Email.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Def_Reg_Email.ForeColor = System.Drawing.Color.Maroon
        Me.Def_Reg_Email.Location = New System.Drawing.Point(89, 18)
        Me.Def_Reg_Email.Name = "Def_Reg_Email"
        Me.Def_Reg_Email.Size = New System.Drawing.Size(140, 20)
        Me.Def_Reg_Email.TabIndex = 2
        Me.Def_Reg_Email.Text = "e.g.  info@vendor.example"
        '
        'Def_Reg_FullName
        '
        Me.Def_Reg_FullName.Location = New System.Drawing.Point(89, 41)
        Me.Def_Reg_FullName.Name = "Def_Reg_FullName"
        Me.Def_Reg_FullName.Size = New System.Drawing.Size(140, 20)
        Me.Def_Reg_FullName.TabIndex = 2
        Me.Def_Reg_FullName.Text = "e.g.  John Smith"
        '
        'Def_Reg_SkyPeID
        '
        Me.Def_Reg_SkyPeID.Location = New System.Drawing.Point(89, 89)
        Me.Def_Reg_SkyPeID.Name = "Def_Reg_SkyPeID"
        Me.Def_Reg_SkyPeID.Size = New System.Drawing.Size(140, 20)
        Me.Def_Reg_SkyPeID.TabIndex = 2
        Me.Def_Reg_SkyPeID.Text = "e.g.  My SkyPe Name"
        '
        'Def_Reg_Telephone
        '
        Me.Def_Reg_Telephone.Location = New System.Drawing.Point(89, 112)
        Me.Def_Reg_Telephone.Name = "Def_Reg_Telephone"
        Me.Def_Reg_Telephone.Size = New System.Drawing.Size(140, 20)
        Me.Def_Reg_Telephone.TabIndex = 2
        Me.Def_Reg_Telephone.Text = "e.g. +48 000 000 000"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(248, 171)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(200, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Google Map observatory coordinates link"
        '
        'Def_Reg_GoggleMapLink
        '
        Me.Def_Reg_GoggleMapLink.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Def_Reg_GoggleMapLink.Location = New System.Drawing.Point(251, 190)
        Me.Def_Reg_GoggleMapLink.Name = "Def_Reg_GoggleMapLink"
        Me.Def_Reg_GoggleMapLink.Size = New System.Drawing.Size(220, 111)
        Me.Def_Reg_GoggleMapLink.TabIndex = 1
        Me.Def_Reg_GoggleMapLink.Text = "e.g. " & Global.Microsoft.VisualBasic.ChrW(10) & "http://maps.google.com/maps?q=sampletown,+example+1&hl=pl&ie=UTF" & _
            "8&sll=37.0625,-95.677068&sspn=47.751524,87.802734&hnear=Ex" & _
            "ample+1,+Sampletown,+Pomorskie,+Polska&t=h&z=16"
        '
        'Button_Check_Google_Link
        '
        Me.Button_Check_Google_Link.Location = New System.Drawing.Point(338, 303)
        Me.Button_Check_Google_Link.Name = "Button_Check_Google_Link"
        Me.Button_Check_Google_Link.Size = New System.Drawing.Size(133, 23)
        Me.Button_Check_Google_Link.TabIndex = 3
        Me.Button_Check_Google_Link.Text = "Check Google Map link"
        Me.Button_Check_Google_Link.UseVisualStyleBackColor = True
        '
        'Button_Exit
        '
        Me.Button_Exit.Location = New System.Drawing.Point(16, 332)
        Me.Button_Exit.Name = "Button_Exit"
        Me.Button_Exit.Size = New System.Drawing.Size(213, 23)
        Me.Button_Exit.TabIndex = 4
        Me.Button_Exit.Text = "Exit without registration"
        Me.Button_Exit.UseVisualStyleBackColor = True
        '
        'Button_Save
        '
        Me.Button_Save.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Save.ForeColor = System.Drawing.Color.Maroon
        Me.Button_Save.Location = New System.Drawing.Point(251, 332)
        Me.Button_Save.Name = "Button_Save"
        Me.Button_Save.Size = New System.Drawing.Size(220, 23)
        Me.Button_Save.TabIndex = 4
        Me.Button_Save.Text = "Send registration data"
        Me.Button_Save.UseVisualStyleBackColor = True
        '
        'Button_Open_GoogleMap
        '
        Me.Button_Open_GoogleMap.Location = New System.Drawing.Point(251, 303)
        Me.Button_Open_GoogleMap.Name = "Button_Open_GoogleMap"
        Me.Button_Open_GoogleMap.Size = New System.Drawing.Size(81, 23)
        Me.Button_Open_GoogleMap.TabIndex = 5
        Me.Button_Open_GoogleMap.Text = "Google Map"
        Me.Button_Open_GoogleMap.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(248, 17)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(73, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "My dome type"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(248, 71)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(60, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Mount type"
        '
        'Def_Reg_MountType
        '
        Me.Def_Reg_MountType.Location = New System.Drawing.Point(325, 68)
        Me.Def_Reg_MountType.Name = "Def_Reg_MountType"
        Me.Def_Reg_MountType.Size = New System.Drawing.Size(146, 20)
        Me.Def_Reg_MountType.TabIndex = 2
        Me.Def_Reg_MountType.Text = "e.g.  ParamountMe"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(248, 95)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(57, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Telescope"
        '
        'Def_Reg_Telescope
        '
        Me.Def_Reg_Telescope.Location = New System.Drawing.Point(325, 92)
        Me.Def_Reg_Telescope.Name = "Def_Reg_Telescope"
        Me.Def_Reg_Telescope.Size = New System.Drawing.Size(146, 20)
        Me.Def_Reg_Telescope.TabIndex = 2
        Me.Def_Reg_Telescope.Text = "e.g.  Meade LX 200 16''"
        '
        'Def_Reg_DomeType
        '
        Me.Def_Reg_DomeType.FormattingEnabled = True
        Me.Def_Reg_DomeType.Items.AddRange(New Object() {"3M", "4M", "55M"})
        Me.Def_Reg_DomeType.Location = New System.Drawing.Point(325, 17)
        Me.Def_Reg_DomeType.Name = "Def_Reg_DomeType"
        Me.Def_Reg_DomeType.Size = New System.Drawing.Size(146, 21)
        Me.Def_Reg_DomeType.TabIndex = 6
        Me.Def_Reg_DomeType.Text = "e.g. 3M"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 68)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(43, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Country"
        '
        'Def_Reg_Country
        '
        Me.Def_Reg_Country.Location = New System.Drawing.Point(89, 65)
        Me.Def_Reg_Country.Name = "Def_Reg_Country"
        Me.Def_Reg_Country.Size = New System.Drawing.Size(140, 20)
        Me.Def_Reg_Country.TabIndex = 2
        Me.Def_Reg_Country.Text = "e.g. Poland"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(249, 116)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(51, 13)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Sky Atlas"
        '
        'Def_Reg_SkyAtlas
        '
        Me.Def_Reg_SkyAtlas.Location = New System.Drawing.Point(325, 116)
        Me.Def_Reg_SkyAtlas.Name = "Def_Reg_SkyAtlas"
        Me.Def_Reg_SkyAtlas.Size = New System.Drawing.Size(146, 20)
        Me.Def_Reg_SkyAtlas.TabIndex = 2
        Me.Def_Reg_SkyAtlas.Text = "e.g.  TheSky6"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(248, 44)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(52, 13)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Card type"
        '
        'Def_Reg_CardType
        '
        Me.Def_Reg_CardType.Location = New System.Drawing.Point(325, 41)
        Me.Def_Reg_CardType.Name = "Def_Reg_CardType"
        Me.Def_Reg_CardType.Size = New System.Drawing.Size(146, 20)
        Me.Def_Reg_CardType.TabIndex = 2
        Me.Def_Reg_CardType.Text = "e.g.  MiveVia USB Card 1.2"
        '
        'Button_Preview
        '
        Me.Button_Preview.Location = New System.Drawing.Point(16, 303)
        Me.Button_Preview.Name = "Button_Preview"
        Me.Button_Preview.Size = New System.Drawing.Size(213, 23)
        Me.Button_Preview.TabIndex = 7
        Me.Button_Preview.Text = "Preview Register Data"
        Me.Button_Preview.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.DimGray
        Me.Label13.Location = New System.Drawing.Point(15, 150)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(90, 13)
        Me.Label13.TabIndex = 8
        Me.Label13.Text = "* - field is required"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.DimGray
        Me.Label14.Location = New System.Drawing.Point(15, 358)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(423, 13)
        Me.Label14.TabIndex = 9
        Me.Label14.Text = "You can contact with us directly by  email: info@vendor.example or SkyPe (id: John" & _
            "Smith)"
        '
        'Driver_Register
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(480, 381)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Button_Preview)
        Me.Controls.Add(Me.Def_Reg_DomeType)
        Me.Controls.Add(Me.Button_Open_GoogleMap)
        Me.Controls.Add(Me.Button_Save)
        Me.Controls.Add(Me.Button_Exit)
        Me.Controls.Add(Me.Button_Check_Google_Link)
        Me.Controls.Add(Me.Def_Reg_SkyAtlas)
        Me.Controls.Add(Me.Def_Reg_Telescope)
        Me.Controls.Add(Me.Def_Reg_CardType)
        Me.Controls.Add(Me.Def_Reg_MountType)
        Me.Controls.Add(Me.Def_Reg_Country)
        Me.Controls.Add(Me.Def_Reg_FullName)
        Me.Controls.Add(Me.Def_Reg_Telephone)
        Me.Controls.Add(Me.Def_Reg_SkyPeID)
        Me.Controls.Add(Me.Def_Reg_Email)
        Me.Controls.Add(Me.Def_Reg_GoggleMapLink)
        Me.Controls.Add(Me.Def_Reg_Address)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "Driver_Register"
        Me.Text = "Driver Registation"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Def_Reg_Address As System.Windows.Forms.RichTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Def_Reg_Email As System.Windows.Forms.TextBox
    Friend WithEvents Def_Reg_FullName As System.Windows.Forms.TextBox
    Friend WithEvents Def_Reg_SkyPeID As System.Windows.Forms.TextBox
    Friend WithEvents Def_Reg_Telephone As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Def_Reg_GoggleMapLink As System.Windows.Forms.RichTextBox
    Friend WithEvents Button_Check_Google_Link As System.Windows.Forms.Button
    Friend WithEvents Button_Exit As System.Windows.Forms.Button
    Friend WithEvents Button_Save As System.Windows.Forms.Button
    Friend WithEvents Button_Open_GoogleMap As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Def_Reg_MountType As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Def_Reg_Telescope As System.Windows.Forms.TextBox
    Friend WithEvents Def_Reg_DomeType As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Def_Reg_Country As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Def_Reg_SkyAtlas As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Def_Reg_CardType As System.Windows.Forms.TextBox
    Friend WithEvents Button_Preview As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
End Class
