Imports System.IO


Public NotInheritable Class MiveViaAboutBox

    Private Sub MiveViaAboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set the title of the form.
        Dim ApplicationTitle As String
        ' An empty Title attribute falls back to the assembly name without its extension, so the
        ' caption never reads just "About ".
        If My.Application.Info.Title <> "" Then
            ApplicationTitle = My.Application.Info.Title
        Else
            ApplicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.Text = String.Format("About {0}", ApplicationTitle)
        ' Initialize all of the text displayed on the About Box.
        Me.LabelProductName.Text = My.Application.Info.ProductName
        ' The label shows "Ver. " followed by whatever getVersionNumber returns, not the Version
        ' property of the assembly information.
        Me.LabelVersion.Text = "Ver. " & getVersionNumber()
        Me.LabelCopyright.Text = "© 2008-" & Now.Year & "| John Smith | MiveVia | Poland"
        Me.LabelCompanyName.Text = My.Application.Info.CompanyName
        Me.TextBoxDescription.Text = My.Application.Info.Description


        ' The card properties are read only after MiveViaUSB_cardExists_Top returns True for card;
        ' otherwise the three card labels keep the text they were given at design time.
        If MiveViaUSB_cardExists_Top(card) = True Then

            Label_FirmwareVersion.Text = "Card Firmware ver. Main: " & card.Firmware_Version_Main & " | Rotary: " & card.Firmware_Version_Rotary
            Label_DllVersion.Text = "Card Dll ver.: " & card.CardVersionDll
            Label_FTDIName.Text = "Name: " & card.FTDIDeviceName
        End If

        
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        ' Closing the form is the only way this code dismisses the dialog.
        Me.Close()
    End Sub

    Private Sub AscomButton_Click(sender As Object, e As EventArgs) Handles AscomButton.Click
        ' Process.Start with a URL uses the shell, so the system's default browser opens the page
        ' and the dialog stays open.
        System.Diagnostics.Process.Start("http://ascom-standards.org")
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles Link_CCD_AutoPilot.LinkClicked
        System.Diagnostics.Process.Start("http://www.ccdware.com/products/ccdap5/")
    End Sub

    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles Link_TheSkyX.LinkClicked
        System.Diagnostics.Process.Start("http://www.bisque.com/sc/pages/TheSkyX-Professional-Edition.aspx")
    End Sub

    Private Sub LinkLabel3_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles Link_TheSky6.LinkClicked
        System.Diagnostics.Process.Start("http://www.bisque.com/sc/pages/TheSkyX-Professional-Edition.aspx")
    End Sub

    Private Sub LinkLabel4_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles Link_AAG.LinkClicked
        System.Diagnostics.Process.Start("http://lunatico.es/site/ourproducts/aag-cloudwatcher.html")
    End Sub

    ''' <summary>
    ''' This label opens the same site as AscomButton, giving two ways to reach it.
    ''' </summary>
    Private Sub Link_ASCOM_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles Link_ASCOM.LinkClicked
        System.Diagnostics.Process.Start("http://ascom-standards.org/")
    End Sub

    Private Sub Link_CDC_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles Link_CDC.LinkClicked
        System.Diagnostics.Process.Start("http://www.ap-i.net/skychart/en/start/")
    End Sub

    Private Sub Link_ACP_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles Link_ACP.LinkClicked
        System.Diagnostics.Process.Start("http://acp.dc3.com")
    End Sub

    Private Sub Link_Audele_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel_Audele.LinkClicked
        System.Diagnostics.Process.Start("http://www.audela.org/")
    End Sub

    Private Sub Link_SG_Pro_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles Link_SG_Pro.LinkClicked
        System.Diagnostics.Process.Start("https://www.sequencegeneratorpro.com/sgpro/")
    End Sub

    Private Sub Link_Voyager_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles Link_Voyager.LinkClicked
        ' Like the other label handlers, this ignores which part of the label was clicked and
        ' always opens one address.
        System.Diagnostics.Process.Start("https://software.starkeeper.it/")
    End Sub
End Class
