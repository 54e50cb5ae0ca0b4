' Copies the dome controller card's state into the form's controls and renders the status
' pictures. Display_Inputs, Display_Outputs and Display_Buttons read Dome_TopLevel_Command.card,
' and each does nothing when the card is Nothing, so they can be called before a card exists.
' MinMaxInterface and SetTopMost apply the layout and top-most flags held in FormSizeState and
' FormTopMostState, and save them to My.Settings; the click handlers change those flags first and
' then call them. The Draw_ functions each build a new 24-bit bitmap the size of a picture box,
' paint it from card, weather or link data, and set it as a picture box's Image. The Paint
' handlers draw separately held image fields onto their boxes.
#Region "Imports"
Imports Arduino_SD_Dome_DLL
Imports ASCOM.DeviceInterface
Imports System.Drawing.Drawing2D
Imports ASCOM.Utilities.TraceLogger
Imports ASCOM.SolraVex.Class_Serial_Cmd_Answer
Imports Microsoft.Win32
Imports Powerswitch.DLL_PWM
Imports ASCOM.DriverAccess
Imports ZedGraph
#End Region
Partial Public Class MiveViaMain
    Inherits System.Windows.Forms.Form

#Region "Buttons & Sensors"
    ''' <summary>
    ''' Fills both sensor tabs from the card's Status_Main and Status_Slave records. Digital flags
    ''' go straight into CheckState, and analog values become label text followed by a unit.
    ''' </summary>
    Private Sub Display_Inputs()
        ' The whole refresh is skipped without a card, so the controls keep whatever they showed
        ' before.
        If Dome_TopLevel_Command.card Is Nothing Then Exit Sub


        'Fill "Master" Tab that called "Inputs".
        Input_Digital_Sensor_Master_Encoder.CheckState = Dome_TopLevel_Command.card.Status_Main.EncoderSensor
        Input_Digital_Sensor_Master_Dome_At_Home.CheckState = Dome_TopLevel_Command.card.Status_Main.DomeAtHome
        Input_Digital_Sensor_Master_Open.CheckState = Dome_TopLevel_Command.card.Status_Main.LS_Open
        Input_Digital_Sensor_Master_Close.CheckState = Dome_TopLevel_Command.card.Status_Main.LS_Close
        Input_Digital_Sensor_Master_230V.CheckState = Dome_TopLevel_Command.card.Status_Main.Detect230V
        Input_Digital_Sensor_Master_Rain.CheckState = Dome_TopLevel_Command.card.Status_Main.Rain
        Input_Digital_Sensor_Master_Scope_At_Home.CheckState = Dome_TopLevel_Command.card.Status_Main.TelescopeAtHome
        Input_Digital_Sensor_Master_Cloud.CheckState = Dome_TopLevel_Command.card.Status_Main.Cloud
        Input_Digital_Sensor_Master_Cloudy.CheckState = Dome_TopLevel_Command.card.Status_Main.Cloudy
        Input_Digital_Sensor_Master_Fresh.CheckState = Dome_TopLevel_Command.card.Status_Main.Fresh

        'Fill emergency flag.
        Label_Emergency_Dome_Flag.Text = "Emg: " & Dome_TopLevel_Command.card.Status_Main.emergency.ToString

        ' The & operator converts each reading with the current culture's default number format,
        ' so decimal separators follow the machine's regional settings.
        Input_Analog_Sensor_Master_T_Pcb.Text = Dome_TopLevel_Command.card.Status_Main.Thermometer_PCB & " °C"
        Input_Analog_Sensor_Master_T_B_Th.Text = Dome_TopLevel_Command.card.Status_Main.Barometer_Temperature & " °C"
        Input_Analog_Sensor_Master_T_B_Bar.Text = Dome_TopLevel_Command.card.Status_Main.Barometer_Pressure & " hP"
        Input_Analog_Sensor_Master_T_Ow1.Text = Dome_TopLevel_Command.card.Status_Main.Thermometer_OneWire_1 & " °C"
        Input_Analog_Sensor_Master_T_Ow2.Text = Dome_TopLevel_Command.card.Status_Main.Thermometer_OneWire_2 & " °C"
        Input_Analog_Sensor_Master_T_Ow3.Text = Dome_TopLevel_Command.card.Status_Main.Thermometer_OneWire_3 & " °C"
        Input_Analog_Sensor_Master_T_Ow4.Text = Dome_TopLevel_Command.card.Status_Main.Thermometer_OneWire_4 & " °C"
        Input_Analog_Sensor_Master_T_H_Th.Text = Dome_TopLevel_Command.card.Status_Main.Higrometer_Temperature & " °C"
        Input_Analog_Sensor_Master_T_H_Hig.Text = Dome_TopLevel_Command.card.Status_Main.Higrometer_Humidity & " %"
        Input_Analog_Sensor_Master_T_P_Amb.Text = Dome_TopLevel_Command.card.Status_Main.Pirometer_Ambient & " °C"
        Input_Analog_Sensor_Master_T_P_Sen.Text = Dome_TopLevel_Command.card.Status_Main.Pirometer_Sensor & " °C"
        Input_Analog_Sensor_Master_T_Volt.Text = Dome_TopLevel_Command.card.Status_Main.Voltage064V & " V"
        ' The PT100 reading is written without a unit suffix, unlike the other analog labels.
        Input_Analog_Sensor_Master_T_Pt100.Text = Dome_TopLevel_Command.card.Status_Main.T_PT100
        Input_Analog_Sensor_Master_T_Vcc.Text = Dome_TopLevel_Command.card.Status_Main.Vcc & " V"
        Input_Analog_Sensor_Master_T_Enc.Text = Dome_TopLevel_Command.card.Status_Main.Encoder_Value & " clk."


        'Fill "Slave" Tab that called "Inputs".
        Input_Digital_Sensor_Slave_Encoder.CheckState = Dome_TopLevel_Command.card.Status_Slave.EncoderSensor
        ' The slave block mirrors the master block control for control, reading Status_Slave
        ' instead of Status_Main.
        Input_Digital_Sensor_Slave_Dome_At_Home.CheckState = Dome_TopLevel_Command.card.Status_Slave.DomeAtHome
        Input_Digital_Sensor_Slave_Open.CheckState = Dome_TopLevel_Command.card.Status_Slave.LS_Open
        Input_Digital_Sensor_Slave_Close.CheckState = Dome_TopLevel_Command.card.Status_Slave.LS_Close
        Input_Digital_Sensor_Slave_230V.CheckState = Dome_TopLevel_Command.card.Status_Slave.Detect230V
        Input_Digital_Sensor_Slave_Rain.CheckState = Dome_TopLevel_Command.card.Status_Slave.Rain
        Input_Digital_Sensor_Slave_Scope_At_Home.CheckState = Dome_TopLevel_Command.card.Status_Slave.TelescopeAtHome
        Input_Digital_Sensor_Slave_Cloud.CheckState = Dome_TopLevel_Command.card.Status_Slave.Cloud
        Input_Digital_Sensor_Slave_Cloudy.CheckState = Dome_TopLevel_Command.card.Status_Slave.Cloudy
        Input_Digital_Sensor_Slave_Fresh.CheckState = Dome_TopLevel_Command.card.Status_Slave.Fresh

        'Fill emergency flag.
        Label_Emergency_Shutter_Flag.Text = "Emg: " & Dome_TopLevel_Command.card.Status_Slave.emergency.ToString

        ' Slave analog labels use the same units and formatting as the master ones.
        Input_Analog_Sensor_Slave_T_Pcb.Text = Dome_TopLevel_Command.card.Status_Slave.Thermometer_PCB & " °C"
        Input_Analog_Sensor_Slave_T_B_Th.Text = Dome_TopLevel_Command.card.Status_Slave.Barometer_Temperature & " °C"
        Input_Analog_Sensor_Slave_T_B_Bar.Text = Dome_TopLevel_Command.card.Status_Slave.Barometer_Pressure & " hP"
        Input_Analog_Sensor_Slave_T_Ow1.Text = Dome_TopLevel_Command.card.Status_Slave.Thermometer_OneWire_1 & " °C"
        Input_Analog_Sensor_Slave_T_Ow2.Text = Dome_TopLevel_Command.card.Status_Slave.Thermometer_OneWire_2 & " °C"
        Input_Analog_Sensor_Slave_T_Ow3.Text = Dome_TopLevel_Command.card.Status_Slave.Thermometer_OneWire_3 & " °C"
        Input_Analog_Sensor_Slave_T_Ow4.Text = Dome_TopLevel_Command.card.Status_Slave.Thermometer_OneWire_4 & " °C"
        Input_Analog_Sensor_Slave_T_H_Th.Text = Dome_TopLevel_Command.card.Status_Slave.Higrometer_Temperature & " °C"
        Input_Analog_Sensor_Slave_T_H_Hig.Text = Dome_TopLevel_Command.card.Status_Slave.Higrometer_Humidity & " %"
        Input_Analog_Sensor_Slave_T_P_Amb.Text = Dome_TopLevel_Command.card.Status_Slave.Pirometer_Ambient & " °C"
        Input_Analog_Sensor_Slave_T_P_Sen.Text = Dome_TopLevel_Command.card.Status_Slave.Pirometer_Sensor & " °C"
        Input_Analog_Sensor_Slave_T_Volt.Text = Dome_TopLevel_Command.card.Status_Slave.Voltage064V & " V"
        Input_Analog_Sensor_Slave_T_Pt100.Text = Dome_TopLevel_Command.card.Status_Slave.T_PT100
        Input_Analog_Sensor_Slave_T_Vcc.Text = Dome_TopLevel_Command.card.Status_Slave.Vcc & " V"
        Input_Analog_Sensor_Slave_T_Enc.Text = Dome_TopLevel_Command.card.Status_Slave.Encoder_Value & " clk."


    End Sub
    ''' <summary>
    ''' Shows each relay output of the card in a checkbox, looking up every output by its
    ''' CardIo.TOutRole in card.Out.
    ''' </summary>
    Public Sub Display_Outputs()

        ' Without a card no output can be read, so the checkboxes stay unchanged.
        If Dome_TopLevel_Command.card Is Nothing Then
            Exit Sub
        End If

        Relay_Dome_CCW.CheckState = Dome_TopLevel_Command.card.Out(CardIo.TOutRole.RotateCCW)
        Relay_Dome_CW.CheckState = Dome_TopLevel_Command.card.Out(CardIo.TOutRole.RotateCW)
        Relay_Power_Reset_Dome.CheckState = Dome_TopLevel_Command.card.Out(CardIo.TOutRole.Power_Reset_Main)
        Relay_Scope.CheckState = Dome_TopLevel_Command.card.Out(CardIo.TOutRole.TelescopeOnOff)
        Relay_CCD.CheckState = Dome_TopLevel_Command.card.Out(CardIo.TOutRole.CCDOnOff)
        Relay_Heating_Main_Box.CheckState = Dome_TopLevel_Command.card.Out(CardIo.TOutRole.Heater_Main_InBox)
        Relay_Heating_Main_Motor.CheckState = Dome_TopLevel_Command.card.Out(CardIo.TOutRole.Heater_Main_Motor)
        Relay_Heating_Main_PWM1.CheckState = Dome_TopLevel_Command.card.Out(CardIo.TOutRole.Heater_PWM_1_Main)
        Relay_Heating_Main_PWM2.CheckState = Dome_TopLevel_Command.card.Out(CardIo.TOutRole.Heater_PWM_2_Main)

        ' This second group covers the shutter-side outputs: shutter motor, shutter power reset,
        ' light, fan and shutter heaters.
        Relay_Shutter_1_Open.CheckState = Dome_TopLevel_Command.card.Out(CardIo.TOutRole.Shutter_1_Open)
        Relay_Shutter_1_Close.CheckState = Dome_TopLevel_Command.card.Out(CardIo.TOutRole.Shutter_1_Close)
        Relay_Power_Reset_Shutter.CheckState = Dome_TopLevel_Command.card.Out(CardIo.TOutRole.Power_Reset_Shutter)
        Relay_Light.CheckState = Dome_TopLevel_Command.card.Out(CardIo.TOutRole.LightOnOff)
        Relay_Fan.CheckState = Dome_TopLevel_Command.card.Out(CardIo.TOutRole.FanOnOff)
        Relay_Heating_Shutter_Box.CheckState = Dome_TopLevel_Command.card.Out(CardIo.TOutRole.Heater_Shutter_InBox)
        Relay_Heating_Shutter_Motor.CheckState = Dome_TopLevel_Command.card.Out(CardIo.TOutRole.Heater_Shutter_Motor)
        Relay_Heating_Shutter_PWM1.CheckState = Dome_TopLevel_Command.card.Out(CardIo.TOutRole.Heater_PWM_1_Slave)
        Relay_Heating_Shutter_PWM2.CheckState = Dome_TopLevel_Command.card.Out(CardIo.TOutRole.Heater_PWM_2_Slave)
    End Sub


    ''' <summary>
    ''' Mirrors the card's physical and program button states into checkboxes, looking each one up
    ''' by its CardIo.TButtonRole.
    ''' </summary>
    Public Sub Display_Buttons()
        ' An exception anywhere in the block ends the method silently, and controls set before the
        ' failing line keep their new values.
        Try
            If Dome_TopLevel_Command.card Is Nothing Then
                Exit Sub
            End If

            ' These are the main-box buttons: dome rotation, power reset, telescope and CCD.
            Input_Main_Button_Dome_CW.CheckState = Dome_TopLevel_Command.card.Button(CardIo.TButtonRole.Button_Dome_CW)
            Input_Main_Button_Dome_CCW.CheckState = Dome_TopLevel_Command.card.Button(CardIo.TButtonRole.Button_Dome_CCW)
            Input_Main_Button_Power_Reset.CheckState = Dome_TopLevel_Command.card.Button(CardIo.TButtonRole.Button_Power_Reset_Dome)
            Input_Main_Button_Telescope.CheckState = Dome_TopLevel_Command.card.Button(CardIo.TButtonRole.Button_Scope_On_Off)
            Input_Main_Button_CCD.CheckState = Dome_TopLevel_Command.card.Button(CardIo.TButtonRole.Button_CCD_On_Off)

            ' These are the shutter-box buttons, read the same way as the main ones.
            Input_Slave_Button_Shutter_Open.CheckState = Dome_TopLevel_Command.card.Button(CardIo.TButtonRole.Button_Shutter_1_Open)
            Input_Slave_Button_Shutter_Close.CheckState = Dome_TopLevel_Command.card.Button(CardIo.TButtonRole.Button_Shutter_1_Close)
            Input_Slave_Button_Power_Reset.CheckState = Dome_TopLevel_Command.card.Button(CardIo.TButtonRole.Button_Power_Reset_Shutter)
            Input_Slave_Button_Light.CheckState = Dome_TopLevel_Command.card.Button(CardIo.TButtonRole.Button_Light_On_Off)
            Input_Slave_Button_Fan.CheckState = Dome_TopLevel_Command.card.Button(CardIo.TButtonRole.Button_Fan_On_Off)

            ' These are the program-level modes: weather protect, telescope sync, wind sync and
            ' sky tracking.
            Input_Program_Button_Weather_Protect.CheckState = Dome_TopLevel_Command.card.Button(CardIo.TButtonRole.Button_Weather_Protect)
            Input_Program_Button_Telescope_Sync.CheckState = Dome_TopLevel_Command.card.Button(CardIo.TButtonRole.Button_Telescope_Sync)
            Input_Program_Button_Wind_Sync.CheckState = Dome_TopLevel_Command.card.Button(CardIo.TButtonRole.Button_Wind_Sync)
            Input_Program_Button_Track_Sky.CheckState = Dome_TopLevel_Command.card.Button(CardIo.TButtonRole.Button_Track_Sky)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Resizes the form to one of three layouts chosen by FormSizeState, swaps the toggle arrow,
    ''' and saves the choice so it can be restored from settings.
    ''' </summary>
    Private Sub MinMaxInterface()

        Dim sizeOfForm As Size : sizeOfForm = New Size()
        ' The narrow layouts use 260 pixels, which keeps only the interface column visible.
        Dim width_Interface As Integer = 260
        ' The small layout is 197 pixels high (192 plus a 5 pixel margin), which leaves room for
        ' the compact controls and the small dome mode label.
        Dim height_Interface_Small As Integer = 192 + 5
        ' The full size comes from formMaxHeight and formMaxWidth, set elsewhere in the form.
        Dim height_max As Integer = formMaxHeight
        Dim width_max As Integer = formMaxWidth

        ' Show_All and Show_Interface both use full height and a left arrow and differ only in
        ' width. Small_Size also shrinks the height, shows the small dome mode label and turns the
        ' arrow to the right.
        Select Case FormSizeState
            Case FormSizeDefault.Show_All : sizeOfForm.Height = height_max : sizeOfForm.Width = width_max : DomeModeLabelSmallSize.Visible = False : ButtonMinMaxInterface.BackgroundImage = My.Resources.ArrowLeft : Me.Size = sizeOfForm

            Case FormSizeDefault.Show_Interface : sizeOfForm.Height = height_max : sizeOfForm.Width = width_Interface : DomeModeLabelSmallSize.Visible = False : ButtonMinMaxInterface.BackgroundImage = My.Resources.ArrowLeft
            Case FormSizeDefault.Small_Size : sizeOfForm.Height = height_Interface_Small : sizeOfForm.Width = width_Interface : DomeModeLabelSmallSize.Visible = True : ButtonMinMaxInterface.BackgroundImage = My.Resources.ArrowRight

            ' Any value outside the three known layouts is treated like Show_All.
            Case Else : sizeOfForm.Height = height_max : sizeOfForm.Width = width_max : DomeModeLabelSmallSize.Visible = False : ButtonMinMaxInterface.BackgroundImage = My.Resources.ArrowLeft : Me.Size = sizeOfForm
        End Select

        ' The size is applied here for every case, including Show_Interface and Small_Size, whose
        ' branches only fill sizeOfForm.
        Me.Size = sizeOfForm
        ' The value is saved as it is, so an out-of-range state is stored even though it was shown
        ' as Show_All.
        My.Settings.Def_FormSizeState = FormSizeState
    End Sub

    ''' <summary>
    ''' Each click moves to the next layout and applies it immediately.
    ''' </summary>
    Private Sub ButtonMinMaxInterface_Click(sender As Object, e As EventArgs) Handles ButtonMinMaxInterface.Click

        ' The state advances by one enum value. Once it passes Small_Size it wraps to Show_All, so
        ' repeated clicks cycle through the layouts in enum order.
        FormSizeState += 1
        If FormSizeState > FormSizeDefault.Small_Size Then FormSizeState = FormSizeDefault.Show_All

        MinMaxInterface()
    End Sub

    ''' <summary>
    ''' Applies FormTopMostState to the window, updates the button's arrow, and saves the state.
    ''' </summary>
    Private Sub SetTopMost()
        Me.TopMost = FormTopMostState
        ' A down arrow marks that the window is currently kept on top; an up arrow marks that it
        ' is not.
        If FormTopMostState = True Then ButtonTopMost.BackgroundImage = My.Resources.ArrowDown Else ButtonTopMost.BackgroundImage = My.Resources.ArrowUp
        My.Settings.Def_FormTopMostState = FormTopMostState
    End Sub

    ''' <summary>
    ''' Flips the flag and then calls SetTopMost, which both applies it and saves it.
    ''' </summary>
    Private Sub ButtonTopMost_Click(sender As Object, e As EventArgs) Handles ButtonTopMost.Click
        FormTopMostState = Not FormTopMostState : SetTopMost()
    End Sub

#End Region

#Region "Image"

    ''' <summary>
    ''' Draws the held sky image at the box's top left if one exists, then calls the form's base
    ''' OnPaint with the same event arguments. The other Paint handlers below follow the same
    ''' pattern.
    ''' </summary>
    Private Sub PictureBox_SkyCondition_Paint(sender As Object, e As PaintEventArgs) Handles PictureBox_SkyCondition.Paint
        If image_SkyCondition IsNot Nothing Then e.Graphics.DrawImage(image_SkyCondition, 0, 0)
        MyBase.OnPaint(e)
    End Sub
    ''' <summary>
    ''' Same as the large sky box, using the small sky image.
    ''' </summary>
    Private Sub PictureBox_SkyCondition_Small_Paint(sender As Object, e As PaintEventArgs) Handles PictureBox_SkyCondition_Small.Paint
        If image_SkyCondition_Small IsNot Nothing Then e.Graphics.DrawImage(image_SkyCondition_Small, 0, 0)
        MyBase.OnPaint(e)
    End Sub
    ''' <summary>
    ''' Paints the held shutter link image, when present, at the origin.
    ''' </summary>
    Private Sub PictureBox_ShutterLink_Paint(sender As Object, e As PaintEventArgs) Handles PictureBox_ShutterLink.Paint
        If image_ShutterLink IsNot Nothing Then e.Graphics.DrawImage(image_ShutterLink, 0, 0)
        MyBase.OnPaint(e)
    End Sub

    ''' <summary>
    ''' Paints the held radar image, when present, at the origin.
    ''' </summary>
    Private Sub PictureBox_Radar_Paint(sender As Object, e As PaintEventArgs) Handles PictureBox_Radar.Paint
        If image_radar IsNot Nothing Then e.Graphics.DrawImage(image_radar, 0, 0)
        MyBase.OnPaint(e)
    End Sub
    ''' <summary>
    ''' Paints the held dome image, when present, at the origin.
    ''' </summary>
    Private Sub PictureBox_DomeImage_Paint(sender As Object, e As PaintEventArgs) Handles PictureBox_DomeImage.Paint
        If image_DomeImage IsNot Nothing Then e.Graphics.DrawImage(image_DomeImage, 0, 0)
        MyBase.OnPaint(e)
    End Sub

    ''' <summary>
    ''' Builds a sky picture from the weather object's cloud sensor status, stretching the matching
    ''' resource image to fill the box, and sets it as that box's Image.
    ''' </summary>
    Public Function Draw_SkyCondition(PictureBox As PictureBox) As Image
        Dim bm As New Bitmap(PictureBox.Width, PictureBox.Height, Imaging.PixelFormat.Format24bppRgb)
        Dim g As Graphics = Graphics.FromImage(bm)

        ' The white fill is all that remains when m_Weather is Nothing or the status matches none
        ' of the three cases.
        g.Clear(Color.White)

        If m_Weather IsNot Nothing Then
            Select Case m_Weather.CloudSensorStatus
                Case Weather.TCloudSensorStatus.stUnknown
                    g.DrawImage(My.Resources.unknown_weather, 0, 0, PictureBox.Width, PictureBox.Height)
                Case Weather.TCloudSensorStatus.stCloudy
                    g.DrawImage(My.Resources.cloudy, 0, 0, PictureBox.Width, PictureBox.Height)
                Case Weather.TCloudSensorStatus.stClear
                    g.DrawImage(My.Resources.clear, 0, 0, PictureBox.Width, PictureBox.Height)
            End Select
        End If

        ' Only the Graphics is disposed here; the bitmap itself is returned and also kept by the
        ' picture box.
        g.Dispose()
        Draw_SkyCondition = bm
        PictureBox.Image = Draw_SkyCondition
    End Function
    ''' <summary>
    ''' Draws a signal-strength icon from the shutter link value, with up to five bars and a "Bad
    ''' Link" warning below the configured minimum. The result is set on PictureBox_ShutterLink, and
    ''' the passed box only sets the bitmap size.
    ''' </summary>
    Private Function Draw_Shutter_Link(PictureBox As PictureBox) As Image
        Dim bm As New Bitmap(PictureBox.Width, PictureBox.Height, Imaging.PixelFormat.Format24bppRgb)
        Dim g As Graphics = Graphics.FromImage(bm)

        g.Clear(Color.White)

        ' maxX is one pixel inside the width, and maxY is the full height; both are used as bar
        ' anchors below.
        Dim maxX As Single = g.VisibleClipBounds.Width - 1
        Dim maxY As Single = g.VisibleClipBounds.Height

        Dim Font1 As New Font("Arial", 7, FontStyle.Bold)
        Dim Brush1 As Brush = Brushes.Maroon

        Dim MyColor As Color = Color.LightSlateGray
        ' The base color's RGB parts are kept so that all bars share one hue and differ only in
        ' alpha.
        Dim R As Byte = MyColor.R
        Dim Gr As Byte = MyColor.G
        Dim B As Byte = MyColor.B

        Dim Link_Value As Integer = 0

        Try
            ' The link value is read from the thermometer table's shutter link slot, and any
            ' failure is treated as 0, which means no link.
            Link_Value = th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Link_Value)
        Catch ex As Exception
            Link_Value = 0
        End Try

        '-----------------
        'Change transparence based on Link_Value
        '-----------------
        MyColor = Color.FromArgb(Math.Max(0, Math.Min(255, Link_Value)), R, Gr, B)

        '-----------------
        ' Different transparency for each of the 5 link levels based on the link_value.
        '-----------------
        Dim Pen_00 As New Pen(Color.FromArgb(40, R, Gr, B), 2)
        ' Alpha rises from 40 to 120 in steps of 20, so higher bars are drawn more opaque.
        Dim Pen_01 As New Pen(Color.FromArgb(60, R, Gr, B), 2)
        Dim Pen_02 As New Pen(Color.FromArgb(80, R, Gr, B), 2)
        Dim Pen_03 As New Pen(Color.FromArgb(100, R, Gr, B), 2)
        Dim Pen_04 As New Pen(Color.FromArgb(120, R, Gr, B), 2)

        If Link_Value < My.Settings.Def_Shutter_Link_Minimal_Value Then
            Pen_00.Color = Color.Maroon
            g.DrawString("Bad", Font1, Brush1, 0, 0)
            g.DrawString("Link", Font1, Brush1, 0, 10)
        End If

        ' Each bar is a horizontal line at y = maxX minus an offset, running left from x = maxY.
        ' Each further bar is 3 pixels higher and 5 pixels longer. For example, a value of 50
        ' draws the bars for 0, 20 and 40, and a negative value draws none. In a 30×30 box the
        ' first bar lies at y = 25, from x = 30 to x = 25.
        If Link_Value >= 0 Then g.DrawLine(Pen_00, maxY, maxX - 4, maxY - 5, maxX - 4)
        If Link_Value >= 20 Then g.DrawLine(Pen_01, maxY, maxX - 7, maxY - 10, maxX - 7)
        If Link_Value >= 40 Then g.DrawLine(Pen_02, maxY, maxX - 10, maxY - 15, maxX - 10)
        If Link_Value >= 60 Then g.DrawLine(Pen_03, maxY, maxX - 13, maxY - 20, maxX - 13)
        If Link_Value >= 80 Then g.DrawLine(Pen_04, maxY, maxX - 16, maxY - 25, maxX - 16)

        ' The pens and font were created here, so they are disposed here; Brushes.Maroon is a
        ' shared system brush and is not disposed.
        g.Dispose() : Font1.Dispose()
        Pen_00.Dispose() : Pen_01.Dispose() : Pen_02.Dispose() : Pen_03.Dispose() : Pen_04.Dispose()

        Draw_Shutter_Link = bm
        PictureBox_ShutterLink.Image = Draw_Shutter_Link
    End Function

    ''' <summary>
    ''' Returns a same-size copy of img rotated by angle degrees around (x, y); parts that rotate
    ''' outside the original bounds are clipped.
    ''' </summary>
    Private Function RotateImage(img As Image, angle As Single, x As Integer, y As Integer) As Bitmap
        Dim bmp As New Bitmap(img.Width, img.Height)
        ' Copying the source DPI keeps DrawImage from rescaling the image, so it lands pixel for
        ' pixel.
        bmp.SetResolution(img.HorizontalResolution, img.VerticalResolution)
        Using g As Graphics = Graphics.FromImage(bmp)
            ' Moving the pivot to the origin, rotating, and moving back makes (x, y) the fixed
            ' point of the rotation. Positive angles turn clockwise on screen because the y axis
            ' points down.
            g.TranslateTransform(x, y)
            g.RotateTransform(angle)
            g.TranslateTransform(-x, -y)
            g.DrawImage(img, New PointF(0, 0))
            ' Returning inside Using still disposes the Graphics, but the bitmap is handed to the
            ' caller, who must dispose it.
            Return bmp
        End Using
    End Function

    ''' <summary>
    ''' Renders the observatory picture for the configured dome type (clamshell, rotating dome or
    ''' roll-off roof) and sets it on PictureBox_DomeImage.
    ''' </summary>
    Public Function Draw_Dome_State(PictureBox As PictureBox) As Image
        Dim bm As New Bitmap(PictureBox.Width, PictureBox.Height, Imaging.PixelFormat.Format24bppRgb)
        Dim g As Graphics = Graphics.FromImage(bm)

        g.Clear(Color.White)

        ' Without a card, a blank white image is shown and returned at once, before any card
        ' property is read.
        If Dome_TopLevel_Command.card Is Nothing Then g.Dispose() : PictureBox_DomeImage.Image = bm : Return bm

        ' For the clamshell, the background image comes from the combined status of all shutters.
        ' Any status other than closed, including moving or unknown, shows the open picture.
        Select Case Dome_TopLevel_Command.card.Dome_Type
            Case Class_Dome_Types.TDomeTypes.MiveVia_Clamshell_3M
                If Dome_TopLevel_Command.card IsNot Nothing Then
                    Select Case Dome_TopLevel_Command.GetAllShuttersStatus()
                        Case CardIo.TShutterState.ShutterIsClose
                            g.DrawImage(My.Resources.c_Close_m, 0, 0)
                        Case CardIo.TShutterState.ShutterIsOpen
                            g.DrawImage(My.Resources.c_Open_m, 0, 0)
                        Case Else
                            g.DrawImage(My.Resources.c_Open_m, 0, 0)
                    End Select

                End If

                ' The three leaf images all rotate around this pivot, which is given in pixels of
                ' the resource images.
                Dim KDx = 41
                Dim KDy = 38


                ' Each leaf is rotated by its own shutter's position in degrees and layered in
                ' order 1, 2, 3, so leaf 3 is drawn on top. Using disposes both the copy and the
                ' rotated bitmap after drawing.
                Using k1 As New Bitmap(My.Resources.k1_m), r1 As Bitmap = RotateImage(k1, Dome_TopLevel_Command.card.Shutter_Degrees_Position(1), KDx, KDy)
                    g.DrawImage(r1, 0, 0)
                End Using
                Using k2 As New Bitmap(My.Resources.k2_m), r2 As Bitmap = RotateImage(k2, Dome_TopLevel_Command.card.Shutter_Degrees_Position(2), KDx, KDy)
                    g.DrawImage(r2, 0, 0)
                End Using
                Using k3 As New Bitmap(My.Resources.k3_m), r3 As Bitmap = RotateImage(k3, Dome_TopLevel_Command.card.Shutter_Degrees_Position(3), KDx, KDy)
                    g.DrawImage(r3, 0, 0)
                End Using

        End Select

        ' For a rotating dome, the picture depends on shutter 1 and the rotation direction. An
        ' unknown shutter state shows the error image, while a dome state outside the three listed
        ' leaves the background white.
        If Dome_TopLevel_Command.Dome_Type_is_Dome() Then
            If Dome_TopLevel_Command.card IsNot Nothing Then

                Select Case Dome_TopLevel_Command.card.Shutter_State(1)
                    Case CardIo.TShutterState.ShutterIsClose
                        Select Case Dome_TopLevel_Command.card.DomeState
                            Case CardIo.TDomeState.DomeStop
                                g.DrawImage(My.Resources.dome_Stop_shutter_Close, 0, 0)
                            Case CardIo.TDomeState.DomeRotateCW
                                g.DrawImage(My.Resources.dome_CW_shutter_Close, 0, 0)
                            Case CardIo.TDomeState.DomeRotateCCW
                                g.DrawImage(My.Resources.dome_CCW_shutter_Close, 0, 0)
                        End Select

                    Case CardIo.TShutterState.ShutterIsOpen
                        Select Case Dome_TopLevel_Command.card.DomeState
                            Case CardIo.TDomeState.DomeStop
                                g.DrawImage(My.Resources.dome_Stop_shutter_Open, 0, 0)
                            Case CardIo.TDomeState.DomeRotateCCW
                                g.DrawImage(My.Resources.dome_CCW_shutter_Open, 0, 0)
                            Case CardIo.TDomeState.DomeRotateCW
                                g.DrawImage(My.Resources.dome_CW_shutter_Open, 0, 0)
                        End Select

                    Case Else : g.DrawImage(My.Resources.dome_shutter_Error, 0, 0)
                End Select

            End If
        End If

        ' For the roll-off roof, the roof slides right in proportion to the shutter counter, up to
        ' 65 pixels. For example, a counter of 50 with a maximum of 100 gives 32.5, and CInt
        ' rounds half to even, giving 32.
        If Dome_TopLevel_Command.card.Dome_Type = Class_Dome_Types.TDomeTypes.MiveVia_RollOff_Roof Then
            g.DrawImage(My.Resources.dome, 6, 40)
            g.DrawImage(My.Resources.roof, 0 + CInt((65 * Dome_TopLevel_Command.card.Shutter_Counter_Get(1)) / Dome_TopLevel_Command.card.Shutter_Counter_MaxValue(1)), 30)

            'Add image at the top left when the Scope is at Park Position.
            'This Function need the Scrip to run to call Global_Telescope!
            If Global_Telescope IsNot Nothing Then
                ' The park icon uses two positions: 35 when not parked and 42 when parked, so the
                ' two pictures sit at different heights.
                If Global_Telescope.Connect Then
                    If Not Global_Telescope.AtPark Then g.DrawImage(My.Resources.Scope_Not_Park, 20, 35)
                    If Global_Telescope.AtPark Then g.DrawImage(My.Resources.Scope_At_Park, 20, 42)
                End If
            End If

            'Add image at the top left when the Input "Telescope" is at Park Position.
            If My.Settings.Def_Shutter_Open_Only_If_Telescope_is_Parked_Card Then
                If My.Settings.Def_Shutter_Open_Only_If_Telescope_is_Parked_Card Then
                    ' This reads the form's checkbox rather than the card, so it reflects the last
                    ' Display_Inputs call. When both this and the telescope check above apply,
                    ' their icons are drawn over each other.
                    If Input_Digital_Sensor_Master_Scope_At_Home.CheckState = CheckState.Unchecked Then
                        g.DrawImage(My.Resources.Scope_Not_Park, 20, 35)
                    End If
                    If Input_Digital_Sensor_Master_Scope_At_Home.CheckState = CheckState.Checked Then
                        g.DrawImage(My.Resources.Scope_At_Park, 20, 42)
                    End If
                End If
            End If
        End If

        ' Graphics is released before the bitmap is stored, so all drawing must be finished by
        ' this point.
        g.Dispose()
        Draw_Dome_State = bm
        ' The new bitmap replaces the box's previous Image and is also returned to the caller.
        PictureBox_DomeImage.Image = Draw_Dome_State

    End Function

#End Region
End Class
