' A registration form that keeps the user's contact and equipment details in application settings
' and builds a plain-text summary of them, which is emailed and written to a file. On load the
' text boxes are filled from settings, and any close saves them back. Save checks the email,
' builds the text once with Registration_Text, sends it, writes it to the file from
' Get_RegFileName and then closes the form, which saves the settings a second time. Fields still
' holding their "e.g" example text are left out of the summary. Preview shows the same text
' without sending, and two buttons open a browser on a map page or on the entered link.
Imports System.Windows.Forms
Imports AvailDevDialog = ASCOM.Utilities.AvailableDevicesForm
Imports ASCOM.Utilities
Imports ASCOM

Public Class Driver_Register

    ''' <summary>
    ''' Copies the twelve text boxes into settings of the same name and persists them. Adding a
    ''' field means changing this method, LoadRegisterData and Registration_Text together.
    ''' </summary>
    Private Sub SaveRegisterData()

        My.Settings.Def_Reg_Email = Def_Reg_Email.Text
        My.Settings.Def_Reg_Address = Def_Reg_Address.Text
        My.Settings.Def_Reg_FullName = Def_Reg_FullName.Text
        My.Settings.Def_Reg_GoggleMapLink = Def_Reg_GoggleMapLink.Text
        My.Settings.Def_Reg_SkyPeId = Def_Reg_SkyPeID.Text
        My.Settings.Def_Reg_Telephone = Def_Reg_Telephone.Text
        My.Settings.Def_Reg_Country = Def_Reg_Country.Text
        My.Settings.Def_Reg_DomeType = Def_Reg_DomeType.Text
        My.Settings.Def_Reg_CardType = Def_Reg_CardType.Text
        My.Settings.Def_Reg_MountType = Def_Reg_MountType.Text
        My.Settings.Def_Reg_Telescope = Def_Reg_Telescope.Text
        My.Settings.Def_Reg_SkyAtlas = Def_Reg_SkyAtlas.Text
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Mirror of SaveRegisterData, field for field, so the form reopens with whatever was typed
    ''' last time.
    ''' </summary>
    Private Sub LoadRegisterData()
        Def_Reg_Email.Text = My.Settings.Def_Reg_Email
        Def_Reg_Address.Text = My.Settings.Def_Reg_Address
        Def_Reg_FullName.Text = My.Settings.Def_Reg_FullName
        Def_Reg_GoggleMapLink.Text = My.Settings.Def_Reg_GoggleMapLink
        Def_Reg_SkyPeID.Text = My.Settings.Def_Reg_SkyPeId
        Def_Reg_Telephone.Text = My.Settings.Def_Reg_Telephone
        Def_Reg_Country.Text = My.Settings.Def_Reg_Country
        Def_Reg_DomeType.Text = My.Settings.Def_Reg_DomeType
        Def_Reg_CardType.Text = My.Settings.Def_Reg_CardType
        Def_Reg_MountType.Text = My.Settings.Def_Reg_MountType
        Def_Reg_Telescope.Text = My.Settings.Def_Reg_Telescope
        Def_Reg_SkyAtlas.Text = My.Settings.Def_Reg_SkyAtlas
    End Sub

    ''' <summary>
    ''' Only the folder varies: it comes from the parent of Def_Script_Directory, else from the
    ''' parent of def_RegFileName, else a fixed default. The file name always comes from
    ''' def_RegFileName. For example, a script path of D:\obs\scripts\run.txt gives D:\obs\scripts
    ''' plus that file name.
    ''' </summary>
    Private Function Get_RegFileName() As String
        Dim regFileName As String

        ' Take the directory of Def_Script_Directory (or of the default registration file) and make sure it exists
        Dim DirPath As String

        DirPath = My.Computer.FileSystem.GetParentPath(My.Settings.Def_Script_Directory)
        If DirPath = "" Then DirPath = My.Computer.FileSystem.GetParentPath(Dome_TopLevel_Command.def_RegFileName)
        If DirPath = "" Then DirPath = "c:\mivevia"

        ' The folder is created here so that WriteAllText in the Save handler does not fail on a
        ' missing directory.
        If Not My.Computer.FileSystem.DirectoryExists(DirPath) Then
            My.Computer.FileSystem.CreateDirectory(DirPath)
        End If

        regFileName = DirPath & "\" & My.Computer.FileSystem.GetName(Dome_TopLevel_Command.def_RegFileName)

        Return regFileName
    End Function

    Private Sub Driver_Register_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadRegisterData()

    End Sub

    ''' <summary>
    ''' FormClosing fires for the Exit button, for the Me.Close after a save and for the window's
    ''' close box, so edits are stored in every case.
    ''' </summary>
    Private Sub Driver_Register_Closing(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.FormClosing
        SaveRegisterData()
    End Sub

    Private Sub Button_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Save.Click
        'Email is mandatory
        If Me.Def_Reg_Email.Text.Contains("e.g.") Or Me.Def_Reg_Email.Text = "" Or Not Me.Def_Reg_Email.Text.Contains("@") Then ' Check email if it's not empty, doesn't contain @ char
            MsgBox("Enter valid email address", MsgBoxStyle.Information, "Bad Email Address")
            ' The form stays open so the email can be corrected.
            Exit Sub
        End If

        ' Prepare variables
        Dim name As String = Def_Reg_FullName.Text
        Dim email As String = Def_Reg_Email.Text
        ' The text is built once so that the email body and the saved file are identical.
        Dim text As String = Registration_Text()

        ' SendEMail reports its own errors in a message box and returns. The settings and file are
        ' therefore still saved and the form still closes when sending fails.
        SendEMail(name, email, text)

        ' Save 
        SaveRegisterData()
        Dim regFileName As String = Get_RegFileName()
        ' False overwrites any earlier registration file rather than appending to it.
        My.Computer.FileSystem.WriteAllText(regFileName, text, False)

        Me.Close()

    End Sub

    Private Sub Button_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Exit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The test is for "e.g" without the period. NonEg("Country", "Spain") gives "Country: Spain"
    ''' followed by two line breaks. "e.g. Spain" gives an empty string. An empty value still
    ''' produces a "Country: " entry.
    ''' </summary>
    Private Function NonEg(ByVal FieldName As String, ByVal s As String) As String
        Dim entry As String = ""

        If Not s.Contains("e.g") Then
            entry = FieldName & ": " & s & vbCrLf & vbCrLf
        Else
            entry = ""
        End If
        Return entry
    End Function

    Private Function Registration_Text() As String
        Dim text As String = ""
        text = text & NonEg("Email", Def_Reg_Email.Text)
        text = text & NonEg("Address", Def_Reg_Address.Text)
        text = text & NonEg("Full Name", Def_Reg_FullName.Text)
        text = text & NonEg("GoogleMap", Def_Reg_GoggleMapLink.Text)
        text = text & NonEg("SkyPeId", Def_Reg_SkyPeID.Text)
        text = text & NonEg("Telephone", Def_Reg_Telephone.Text)
        text = text & NonEg("Country", Def_Reg_Country.Text)
        text = text & NonEg("Dome", Def_Reg_DomeType.Text)
        text = text & NonEg("Card", Def_Reg_CardType.Text)
        text = text & NonEg("Mount", Def_Reg_MountType.Text)
        text = text & NonEg("Telescope", Def_Reg_Telescope.Text)
        text = text & NonEg("SkyAtlas", Def_Reg_SkyAtlas.Text)
        ' Coordinates are always appended from the site settings. For example, N, 40, 25 and 10
        ' give the line "Lat:  | N | 40:25:10".
        text = text & "Observatory coordinates: "
        text = text & vbCrLf
        text = text & "Lat: "
        text = text & " | " & My.Settings.Def_Site_Latitude_Direction & " | " & My.Settings.Def_Site_Latitude_Degrees & ":" & My.Settings.Def_Site_Latitude_Minutes & ":" & My.Settings.Def_Site_Latitude_Seconds
        text = text & vbCrLf
        text = text & "Long: "
        text = text & " | " & My.Settings.Def_Site_Longitude_Direction & " | " & My.Settings.Def_Site_Longitude_Degrees & ":" & My.Settings.Def_Site_Longitude_Minutes & ":" & My.Settings.Def_Site_Longitude_Seconds
        text = text & vbCrLf

        Return text
    End Function

    ''' <summary>
    ''' The login and password are read from the application configuration, and the mail goes out on
    ''' port 587 with SSL. The parameters are Object and are joined with +, so the sender becomes
    ''' name&lt;email&gt;. Any exception, including one for a malformed address, is shown in full,
    ''' and the Finally block disposes the message and client either way.
    ''' </summary>
    Private Sub SendEMail(ByVal name As Object, ByVal email As Object, ByVal text As Object)

        Dim Emailer As New Net.Mail.SmtpClient
        Dim mailMsg As New Net.Mail.MailMessage
        Try

            Emailer.Credentials = New Net.NetworkCredential(System.Configuration.ConfigurationManager.AppSettings("Register_Mail_Login"), System.Configuration.ConfigurationManager.AppSettings("Register_Mail_Password"))
            Emailer.Port = 587
            Emailer.EnableSsl = True
            Emailer.Host = "mail.vendor.example"
            mailMsg.From = New System.Net.Mail.MailAddress(name + "<" + email + ">")
            mailMsg.To.Add("register@vendor.example")
            mailMsg.Subject = "MiveViaUSBDriver - Registration from " + name
            mailMsg.Body = text
            Emailer.Send(mailMsg)
        Catch ex As System.Exception
            MsgBox(ex.ToString)

        Finally
            mailMsg.Dispose()
            Emailer.Dispose()
        End Try

    End Sub

    Private Sub Button_Preview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Preview.Click
        ' This check is looser than Save's because it does not require "@", so a preview can
        ' succeed for an address that Save will reject.
        If Me.Def_Reg_Email.Text = "" Or (Me.Def_Reg_Email.Text.Contains("e.g.")) Then
            MsgBox("Email is required", MsgBoxStyle.Information, "Required field for registration")
            Exit Sub
        End If
        MsgBox(Registration_Text, MsgBoxStyle.Information, "Data wich will be send to MiveVia")
    End Sub

    Private Sub Button_Open_GoogleMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Open_GoogleMap.Click

        ' Starts the browser from a fixed path under Program Files and opens it maximized and
        ' focused.
        Shell(My.Computer.FileSystem.SpecialDirectories.ProgramFiles & "\Internet Explorer\iexplore.exe http://maps.google.com/", AppWinStyle.MaximizedFocus)

    End Sub

    Private Sub Button_Check_Google_Link_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Check_Google_Link.Click

        Dim path As String
        Dim link As String

        path = My.Computer.FileSystem.SpecialDirectories.ProgramFiles

        ' The example prefix is removed so the sample link can be tried as is. Double quotes
        ' become %22 so the link can be wrapped in quotes on the command line below.
        link = Def_Reg_GoggleMapLink.Text.Replace("e.g. ", "").Replace("""", "%22")

        Shell(path & "\Internet Explorer\iexplore.exe """ & link & """", AppWinStyle.MaximizedFocus)

    End Sub


End Class
