''' <summary>
''' Edits RCDevice.DeviceWebSettings, which GenerateTelvilorConfFileForGlobalLogic writes into the
''' [Web_Page_Settings] section of TelvilorConf.ini for the generated web pages.
''' </summary>
Public Class WebSettingsDlg

    ''' <summary>
    ''' Fills the controls from RCDevice.GetInstance().DeviceWebSettings when the dialog opens, and
    ''' OK copies the controls back into that object, while Cancel copies nothing.
    ''' </summary>
    Private Sub WebSettingsDlg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ws As Globals.DeviceWebSettings = RCDevice.GetInstance().DeviceWebSettings
        cmbxLanguage.Items.Clear()
        ' The items are the Language enum values themselves, so setting SelectedItem to the stored
        ' Language selects the matching entry.
        For Each lang As Globals.Language In [Enum].GetValues(GetType(Globals.Language))
            cmbxLanguage.Items.Add(lang)
        Next
        cmbxLanguage.SelectedItem = ws.Language
        txtLogoFile.Text = ws.LogoFileName
        txtLogoURL.Text = ws.LogoURL
        txtRoomName.Text = ws.RoomName
        ' FindStringExact returns -1 when no item matches the stored WeekStart, for example an
        ' empty one, and Math.Max turns that into the first item.
        cmbxWeekStart.SelectedIndex = Math.Max(0, cmbxWeekStart.FindStringExact(ws.WeekStart))
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim ws As Globals.DeviceWebSettings = RCDevice.GetInstance().DeviceWebSettings
        ws.Language = CType(cmbxLanguage.SelectedItem, Globals.Language)
        ws.LogoFileName = txtLogoFile.Text
        ws.LogoURL = txtLogoURL.Text
        ws.RoomName = txtRoomName.Text
        ' The box's Text is stored rather than its selected item, so whatever the box shows is
        ' what gets saved.
        ws.WeekStart = cmbxWeekStart.Text
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
