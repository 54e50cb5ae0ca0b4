<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DomeMap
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ListView_MapPoints = New System.Windows.Forms.ListView()
        Me.Label_Scope_Position = New System.Windows.Forms.Label()
        Me.Label_Dome_Position = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ListView_MapPoints
        '
        Me.ListView_MapPoints.Columns.Add("T_az", 60)
        Me.ListView_MapPoints.Columns.Add("T_alt", 60)
        Me.ListView_MapPoints.Columns.Add("D_az", 60)
        Me.ListView_MapPoints.Columns.Add("D_alt", 60)
        Me.ListView_MapPoints.Columns.Add("PierFlip", 60)
        Me.ListView_MapPoints.Columns.Add("status", 120)
        Me.ListView_MapPoints.FullRowSelect = True
        Me.ListView_MapPoints.HideSelection = False
        Me.ListView_MapPoints.Location = New System.Drawing.Point(6, 6)
        Me.ListView_MapPoints.Name = "ListView_MapPoints"
        Me.ListView_MapPoints.Size = New System.Drawing.Size(448, 300)
        Me.ListView_MapPoints.TabIndex = 0
        Me.ListView_MapPoints.View = System.Windows.Forms.View.Details
        '
        'Label_Scope_Position
        '
        Me.Label_Scope_Position.AutoSize = True
        Me.Label_Scope_Position.Location = New System.Drawing.Point(6, 312)
        Me.Label_Scope_Position.Name = "Label_Scope_Position"
        Me.Label_Scope_Position.TabIndex = 1
        '
        'Label_Dome_Position
        '
        Me.Label_Dome_Position.AutoSize = True
        Me.Label_Dome_Position.Location = New System.Drawing.Point(230, 312)
        Me.Label_Dome_Position.Name = "Label_Dome_Position"
        Me.Label_Dome_Position.TabIndex = 2
        '
        'DomeMap
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(460, 334)
        Me.Controls.Add(Me.ListView_MapPoints)
        Me.Controls.Add(Me.Label_Scope_Position)
        Me.Controls.Add(Me.Label_Dome_Position)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "DomeMap"
        Me.ShowInTaskbar = False
        Me.Text = "Map Point"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListView_MapPoints As System.Windows.Forms.ListView
    Friend WithEvents Label_Scope_Position As System.Windows.Forms.Label
    Friend WithEvents Label_Dome_Position As System.Windows.Forms.Label
End Class
