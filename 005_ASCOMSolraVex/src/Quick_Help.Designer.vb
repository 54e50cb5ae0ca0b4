<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Quick_Help
    Inherits System.Windows.Forms.Form

    'Forms overrides dispose to clean up the component list.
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
        Me.TextBox_Help = New System.Windows.Forms.TextBox()
        Me.Label_Sender_Name = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'TextBox_Help
        '
        Me.TextBox_Help.Enabled = False
        Me.TextBox_Help.Location = New System.Drawing.Point(5, 33)
        Me.TextBox_Help.Multiline = True
        Me.TextBox_Help.Name = "TextBox_Help"
        Me.TextBox_Help.Size = New System.Drawing.Size(353, 216)
        Me.TextBox_Help.TabIndex = 0
        '
        'Label_Sender_Name
        '
        Me.Label_Sender_Name.AutoSize = True
        Me.Label_Sender_Name.Enabled = False
        Me.Label_Sender_Name.Location = New System.Drawing.Point(5, 9)
        Me.Label_Sender_Name.Name = "Label_Sender_Name"
        Me.Label_Sender_Name.Size = New System.Drawing.Size(107, 13)
        Me.Label_Sender_Name.TabIndex = 1
        Me.Label_Sender_Name.Text = "Label_Sender_Name"
        '
        'Quick_Help
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(365, 261)
        Me.Controls.Add(Me.Label_Sender_Name)
        Me.Controls.Add(Me.TextBox_Help)
        Me.Enabled = False
        Me.Name = "Quick_Help"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Quick Help"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox_Help As System.Windows.Forms.TextBox
    Friend WithEvents Label_Sender_Name As System.Windows.Forms.Label
End Class
