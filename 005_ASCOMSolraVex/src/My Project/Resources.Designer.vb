Namespace My.Resources

    ''' <summary>
    ''' Typed access to the images in My Project/Resources.resx. Every image is a blank
    ''' placeholder (Resources/blank.png).
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("ASCOM.SolraVex.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property ArrowDown() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ArrowDown"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ArrowLeft() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ArrowLeft"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ArrowRight() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ArrowRight"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ArrowUp() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ArrowUp"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ascom() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Ascom"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property clear() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("clear"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cloudy() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cloudy"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property c_Close_m() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("c_Close_m"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property c_Open_m() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("c_Open_m"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property dome() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("dome"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property dome_CCW_shutter_Close() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("dome_CCW_shutter_Close"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property dome_CCW_shutter_Open() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("dome_CCW_shutter_Open"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property dome_CW_shutter_Close() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("dome_CW_shutter_Close"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property dome_CW_shutter_Open() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("dome_CW_shutter_Open"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property dome_shutter_Error() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("dome_shutter_Error"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property dome_Stop_shutter_Close() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("dome_Stop_shutter_Close"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property dome_Stop_shutter_Open() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("dome_Stop_shutter_Open"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_Box_Off() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ico_Box_Off"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_Box_On() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ico_Box_On"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_CCD_Off() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ico_CCD_Off"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_CCD_On() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ico_CCD_On"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_Fan_Off() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ico_Fan_Off"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_Fan_On() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ico_Fan_On"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_Light_Off() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ico_Light_Off"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_Light_On() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ico_Light_On"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_Motor_Off() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ico_Motor_Off"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_Motor_On() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ico_Motor_On"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_Pwm1_Off() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ico_Pwm1_Off"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_Pwm1_On() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ico_Pwm1_On"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_Pwm2_Off() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ico_Pwm2_Off"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_Pwm2_On() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ico_Pwm2_On"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_Reset_Off() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ico_Reset_Off"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_Reset_On() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ico_Reset_On"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_S1_Off() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ico_S1_Off"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_S1_On() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ico_S1_On"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_S2_Close_Off() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ico_S2_Close_Off"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_S2_Close_On() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ico_S2_Close_On"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_S2_Off() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ico_S2_Off"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_S2_On() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ico_S2_On"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_S2_Open_Off() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ico_S2_Open_Off"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_S2_Open_On() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ico_S2_Open_On"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_S3_Off() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ico_S3_Off"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_S3_On() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ico_S3_On"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_scope_Off() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ico_scope_Off"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_scope_On() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ico_scope_On"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property k1_m() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("k1_m"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property k2_m() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("k2_m"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property k3_m() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("k3_m"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mivevia_Male() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("mivevia_Male"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property partial_cloudy() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("partial_cloudy"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property roof() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("roof"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Scope_At_Park() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Scope_At_Park"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Scope_Not_Park() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Scope_Not_Park"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property unknown_weather() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("unknown_weather"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
