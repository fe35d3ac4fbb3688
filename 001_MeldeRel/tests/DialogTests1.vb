Imports MeldeRel

Public Class DialogTests1

    <Fact>
    Public Sub ChosenWorkingDirectoryIsTheOneTheNextStartReads()
        ' GetWorkingDirectory reads only the registry; the instance skips frmMain's designer, which
        ' Mono cannot run (SerialPort.ReceivedBytesThreshold is not implemented there).
        Dim main As frmMain = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(frmMain)), frmMain)
        ' Two separate new folders are used, so the assertion can only pass if SetWorkingDirectory
        ' stored dir, not if GetWorkingDirectory returned the folder that was current.
        Dim dir As String = NewDir()
        ' Chosen while another folder is the working directory.
        WithWorkingDirectory(NewDir(), Sub()
                                           Dim dlg As New WorkingDirectoryDlg()
                                           dlg.SetWorkingDirectory(dir)
                                           Assert.Equal(dir, main.GetWorkingDirectory())
                                       End Sub)
    End Sub

    <Fact>
    Public Sub ConnectDialogStartsFromTheLastConnectionAndReturnsTheChoice()
        Dim settings As Settings = Settings.GetInstance()
        Dim old As ConnectionDetails = settings.GetLastConnection()
        ' The stored connection is replaced before the dialog is built, so its fields start from
        ' these values; Settings is a shared instance, so old is put back in Finally.
        settings.SetLastConnection(New ConnectionDetails(Globals.CommunicationMethods.Serial_USB, "127.0.0.1", 50123, 4))
        Dim dlg As New ConnectDeviceDlg()
        Try
            dlg.Show()
            ' Only the COM port is changed here; the other three selections must come through
            ' unchanged from the stored connection.
            dlg.nudComPort.Value = 5
            dlg.OK_Button.PerformClick()
            Assert.Equal(Globals.CommunicationMethods.Serial_USB, dlg.selectedCommunicationMethod)
            Assert.Equal("127.0.0.1", dlg.selectedIPAddress)
            Assert.Equal(50123, dlg.selectedEthPort)
            Assert.Equal(5, dlg.selectedComPort)
            Assert.Equal(DialogResult.OK, dlg.DialogResult)
        Finally
            dlg.Dispose()
            settings.SetLastConnection(old)
        End Try
    End Sub
End Class
