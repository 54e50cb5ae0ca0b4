Namespace Global.PWM_Control

    ''' <summary>
    ''' PWM setting control: its name, the value to send (PWM_Value, kept inside
    ''' Range_Min..Range_Max) and the value the card reports (shown by Set_Value).
    ''' </summary>
    Public Class PWM
        Inherits System.Windows.Forms.UserControl

        Private ReadOnly Label_Name As New System.Windows.Forms.Label
        Private ReadOnly Label_Card_Value As New System.Windows.Forms.Label
        Private ReadOnly Value_Edit As New System.Windows.Forms.NumericUpDown

        Public Sub New()
            Label_Name.AutoSize = True
            Label_Name.Location = New System.Drawing.Point(0, 0)
            Label_Card_Value.AutoSize = True
            Label_Card_Value.Location = New System.Drawing.Point(60, 0)
            Value_Edit.Location = New System.Drawing.Point(0, 16)
            Value_Edit.Width = 106
            Value_Edit.Minimum = 0
            Value_Edit.Maximum = 100
            Controls.Add(Label_Name)
            Controls.Add(Label_Card_Value)
            Controls.Add(Value_Edit)
            Size = New System.Drawing.Size(112, 41)
        End Sub

        Public Property PWM_Name As String
            Get
                Return Label_Name.Text
            End Get
            Set(value As String)
                Label_Name.Text = value
            End Set
        End Property

        ''' <summary>
        ''' A value outside the range is brought to the nearest end of it.
        ''' </summary>
        Public Property PWM_Value As Integer
            Get
                Return CInt(Value_Edit.Value)
            End Get
            Set(value As Integer)
                Value_Edit.Value = Math.Min(Math.Max(value, Value_Edit.Minimum), Value_Edit.Maximum)
            End Set
        End Property

        Public Property Range_Min As Integer
            Get
                Return CInt(Value_Edit.Minimum)
            End Get
            Set(value As Integer)
                Value_Edit.Minimum = value
            End Set
        End Property

        Public Property Range_Max As Integer
            Get
                Return CInt(Value_Edit.Maximum)
            End Get
            Set(value As Integer)
                Value_Edit.Maximum = value
            End Set
        End Property

        ''' <summary>
        ''' Shows the value read from the card; PWM_Value, the value to send, stays as the user set it.
        ''' A value that is not a number (no reading yet) shows as "?".
        ''' </summary>
        Public Sub Set_Value(value As Double)
            If Double.IsNaN(value) Then
                Label_Card_Value.Text = "?"
            Else
                Label_Card_Value.Text = Format(value, "0")
            End If
        End Sub

    End Class

End Namespace
