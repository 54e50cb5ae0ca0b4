' Produces scaled thumbnails of images, to show in a PictureBox, to return as new images or to
' save as JPEG files, and fetches images from the clipboard or the screen. Img_Show and Img_Scale
' size their output the same way: a percentage overrides the given sizes, a missing side follows
' the source aspect ratio, and the result is never larger than the source. Results under 80 pixels
' wide are drawn from the centre of the source only, and an optional gray caption goes on top.
' SaveAndScaleImg passes its image through Img_Scale and writes the result with the system JPEG
' encoder.
Imports System.Drawing.Imaging
Imports System.IO

Module Img_Processor

#Region "Show_Thumbnain"

    ''' <summary>
    ''' Show Images
    ''' </summary>
    ''' <param name="OutPicture"></param>
    ''' <param name="Filename"></param>
    ''' <param name="imgIn"></param>
    ''' <param name="thCaption"></param>
    ''' <param name="thPercent"></param>
    ''' <param name="Quality"></param>
    ''' <remarks></remarks>
    Public Sub Img_Show(ByVal OutPicture As PictureBox, ByVal Filename As String, ByVal imgIn As System.Drawing.Image,
                        ByVal thCaption As String,
                        ByVal thPercent As Integer, ByVal Quality As Long)
        Dim imgLoad As Image = Nothing
        Dim m_fst As FileStream = Nothing
        Dim iHeight, iWidth, thHeight, thWidth As Integer

        Try
        ' A file name takes priority over imgIn; with neither, the box is cleared and the method
        ' returns.
        If Filename <> "" Then
            Dim FileInfo As FileInfo = New FileInfo(Filename)
            m_fst = FileInfo.OpenRead() ' check if available so called FileOpen (System.IO.IOException)
            imgLoad = Image.FromStream(m_fst)

        Else
            If imgIn IsNot Nothing Then
                imgLoad = imgIn

            End If

        End If
        ' The unscaled image is shown first, so the box is not left empty if the later steps
        ' throw.
        OutPicture.Image = imgLoad

        If imgLoad Is Nothing Then
            Exit Sub

        End If

        iHeight = imgLoad.Height
        iWidth = imgLoad.Width

        ' With no percentage, the target width defaults to the box width and the height follows
        ' the aspect ratio, e.g. a 1000x500 image in a 200 wide box gives 200x100.
        thWidth = OutPicture.Width
        thHeight = 0

        If thPercent > 0 Then
            ' Results are rounded to Integer, e.g. 25 percent of 1000x500 gives 250x125.
            thWidth = iWidth * thPercent / 100
            thHeight = iHeight * thPercent / 100

        End If

        If thHeight > 0 And thWidth = 0 Then
            thWidth = iWidth * (thHeight / iHeight)

        End If

        If thHeight = 0 And thWidth > 0 Then
            thHeight = iHeight * (thWidth / iWidth)

        End If

        If thHeight = 0 And thWidth = 0 Then
            thHeight = iHeight
            thWidth = iWidth

        End If

        ' If either side would enlarge the image, e.g. a box wider than the image, both sides fall
        ' back to the original size.
        If thHeight > iHeight Or thWidth > iWidth Then
            thHeight = iHeight
            thWidth = iWidth

        End If

        Dim bitm As New Bitmap(thWidth, thHeight, PixelFormat.Format24bppRgb)

        Dim g As Graphics = Graphics.FromImage(bitm)

        ' For small thumbnails only the middle 60 percent of the source is drawn, a 20 percent
        ' margin cut from every side; for 1000x500 the source rectangle is (200, 100, 600, 300).
        If thWidth < 80 Then
            g.DrawImage(imgLoad,
            New Rectangle(0, 0, thWidth, thHeight),
            New Rectangle(0.2 * iWidth,
                          0.2 * iHeight,
                          iWidth - 2 * 0.2 * iWidth,
                          iHeight - 2 * 0.2 * iHeight), GraphicsUnit.Pixel)

        Else
            g.DrawImage(imgLoad, 0, 0, thWidth, thHeight)

        End If

        If thCaption <> "" Then
            Dim aFont As New Font("Tahoma", 8, FontStyle.Bold)
            Dim aBrush As New SolidBrush(Color.Gray)
            g.DrawString(thCaption, aFont, aBrush, 0, 0)
            aFont.Dispose()
            aBrush.Dispose()

        End If

        g.Dispose()
        OutPicture.Image = bitm
        ' Only an image loaded here from the file is disposed; an image passed in through imgIn
        ' stays with the caller.
        If m_fst IsNot Nothing Then imgLoad.Dispose()

        Finally
        ' The stream is closed in every case, after the bitmap copy has been made, because an
        ' image from FromStream reads from its open stream.
        If m_fst Is Nothing Then
        Else
            m_fst.Close() ' relax and relase!!

        End If
        End Try

    End Sub

    ''' <summary>
    ''' Scale Image
    ''' </summary>
    ''' <param name="img"></param>
    ''' <param name="thCaption"></param>
    ''' <param name="thWidth"></param>
    ''' <param name="thHeight"></param>
    ''' <param name="thPercent"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Img_Scale(ByVal img As System.Drawing.Image, ByVal thCaption As String,
                              ByVal thWidth As Integer, ByVal thHeight As Integer,
                              ByVal thPercent As Integer) As System.Drawing.Image
        ' Returns Nothing for a null input, so callers must check the result.
        Img_Scale = Nothing
        ' create a new image and set size
        If img Is Nothing Then
            Exit Function

        End If

        Dim iHeight As Integer = img.Height()
        Dim iWidth As Integer = img.Width()
        Dim al As Double

        If thPercent > 0 Then
            thWidth = iWidth * thPercent / 100
            thHeight = iHeight * thPercent / 100

        End If

        ' Explicit sizes are used only when thPercent is zero or less; a height alone gives the
        ' width from the aspect ratio.
        If thHeight > 0 And thWidth = 0 Then
            thWidth = iWidth * (thHeight / iHeight)

        End If

        If thHeight = 0 And thWidth > 0 Then
            thHeight = iHeight * (thWidth / iWidth)

        End If

        If thHeight = 0 And thWidth = 0 Then
            thHeight = iHeight
            thWidth = iWidth

        End If

        If thHeight > iHeight Or thWidth > iWidth Then
            thHeight = iHeight
            thWidth = iWidth

        End If

        Dim bitm As New Bitmap(thWidth, thHeight, PixelFormat.Format24bppRgb)

        Dim g As Graphics = Graphics.FromImage(bitm)

        If thWidth < 80 Then
            al = 0.2
            g.DrawImage(img,
                        New Rectangle(0, 0, thWidth, thHeight),
                        New Rectangle(al * iWidth,
                                      al * iHeight,
                                      iWidth - 2 * al * iWidth,
                                      iHeight - 2 * al * iHeight), GraphicsUnit.Pixel)

        Else
            g.DrawImage(img, 0, 0, thWidth, thHeight)

        End If

        If thCaption <> "" Then
            Dim aFont As New Font("Tahoma", 8, FontStyle.Bold)
            Dim aBrush As New SolidBrush(Color.Gray)
            ' Unlike Img_Show, the caption is drawn 10 pixels in from the top left corner.
            g.DrawString(thCaption, aFont, aBrush, 10, 10)
            aFont.Dispose()
            aBrush.Dispose()

        End If

        g.Dispose()
        Img_Scale = bitm

    End Function

#End Region

    ''' <summary>
    ''' Create Thumbnail image
    ''' </summary>
    ''' <param name="FileName"></param>
    ''' <param name="img"></param>
    ''' <param name="thCaption"></param>
    ''' <param name="thWidth"></param>
    ''' <param name="thHeight"></param>
    ''' <param name="thPercent"></param>
    ''' <param name="Quality"></param>
    ''' <remarks></remarks>
    Public Sub SaveAndScaleImg(ByVal FileName As String, ByVal img As Image, ByVal thCaption As String,
                               ByVal thWidth As Integer, ByVal thHeight As Integer,
                               ByVal thPercent As Integer, ByVal Quality As Long)

        If img Is Nothing Then
            Exit Sub

        End If

        ' The scaled copy replaces img here, so the disposal at the end frees that copy, not the
        ' caller's image.
        img = Img_Scale(img, thCaption, thWidth, thHeight, thPercent)

        '
        ' create a Bitmap to which the scaled image is copied
        Dim srcImage As New Bitmap(img.Width, img.Height, PixelFormat.Format24bppRgb)
        Dim g As Graphics = Graphics.FromImage(srcImage)

        '
        ' copy the scaled image to srcImage
        g.DrawImage(img, 0, 0, img.Width, img.Height)
        g.Dispose()

        '
        ' create an encoderparameters collection
        Dim encParams As New EncoderParameters()
        '
        ' create an EncoderParamter from Quality
        Dim prms = New EncoderParameter(System.Drawing.Imaging.Encoder.Quality, Quality)

        ' assign it to encParams
        encParams.Param(0) = prms

        ' find encoder
        Dim Encoders() As ImageCodecInfo
        Encoders = ImageCodecInfo.GetImageEncoders()
        ' find the jpeg encoder
        Dim jEncoder As ImageCodecInfo
        Dim j As Integer

        j = -1

        For i As Integer = 0 To Encoders.Length - 1
            ' The encoder is picked by its format description text.
            If Encoders(i).FormatDescription.Equals("JPEG") Then
                j = i
                Exit For

            End If

        Next

        jEncoder = Encoders(j)

        '' save the image to disk
        If j > -1 Then
            srcImage.Save(FileName, jEncoder, encParams)

        End If
        srcImage.Dispose()
        img.Dispose()

    End Sub

    'Get Desktop image
    Public Function getDesktop() As Image

        ' Sends Ctrl+Print Screen and waits for it to be processed, then reads whatever image the
        ' clipboard holds; the result is Nothing if none is there.
        SendKeys.SendWait("^{PRTSC}")
        getDesktop = ClipboardImage()

    End Function

    'Get Clipboard image
    ''' <summary>
    ''' Get image from clipboard
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ClipboardImage() As System.Drawing.Image
        ClipboardImage = Nothing

        ' Returns Nothing when the clipboard has no image.
        If Clipboard.ContainsImage() = True Then
            ' Grab the Image.
            ClipboardImage = Clipboard.GetImage()

        End If

    End Function

End Module
