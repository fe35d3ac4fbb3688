Imports MeldeRel

Public Class DialogTests2

    <Fact>
    Public Sub DriverManagerAddsACommandAndAQueryThatDriversHoldsAndSaves()
        ' A unique temporary name keeps the saved XML apart from other runs and from the program's
        ' own drivers file; it is deleted in Finally.
        Dim driversFile As String = Path.Combine(Path.GetTempPath(), "drivers-" & Guid.NewGuid().ToString("N") & ".xml")
        ' Save writes to the main form's drivers file name.
        Dim main As frmMain = Global.MeldeRel.My.MyProject.Forms.frmMain
        ' The default frmMain instance outlives this test, so the old file name is restored in
        ' Finally.
        Dim oldFile As String = main.defaultDriversFileName
        main.defaultDriversFileName = driversFile
        Dim dlg As New ManagerDriverDlg()
        Try
            dlg.Show()
            dlg.RefreshTree()
            ' Each Add selects the new node, so these go root > vendor > device > revision.
            For Each name As String In New String() {"VendorT2", "DeviceT2", "RevT2"}
                dlg.txtName.Text = name
                dlg.btnAdd.PerformClick()
            Next
            dlg.txtName.Text = "Power On"
            ' The byte text mixes a quoted string and a hex value; the first assertion expects
            ' "PW" as its ASCII codes 80 and 87, followed by 13 for 0x0D.
            dlg.txtBytes.Text = """PW"",0x0D"
            dlg.btnAdd.PerformClick()
            ' Beside the selected command, under its revision: the first query, sent as its power status.
            dlg.txtName.Text = "Power Status"
            dlg.btnAddQuery.PerformClick()
            ' Built from the backslash path, the node reaches the revision the dialog just filled,
            ' so the alerts below go on the query that the save writes.
            Dim rev As Globals.Revision = New Globals.DriverTreeNode("VendorT2\DeviceT2\RevT2").GetRevision()
            ' Alerts are added directly, outside the dialog, so the saved file must hold exactly
            ' these two.
            rev.Queries(0).Alerts.Add(New Globals.Alerts With {._value = "900"})
            rev.Queries(0).Alerts.Add(New Globals.Alerts With {._value = "1000"})
            dlg.btnSave.PerformClick()

            Assert.Equal(New Byte() {80, 87, 13}, rev.GetCommands().Single(Function(c) c.GetName() = "Power On").Bytes)
            Dim saved As String = File.ReadAllText(driversFile)
            Assert.Contains("Power On", saved)
            Assert.Contains("<QueryName>Power Status</QueryName>", saved)
            Assert.Contains("<QueryType>POWER</QueryType>", saved)
            ' Read back as a start reads the file, the query has its two alerts, not four.
            Using reader As New StreamReader(driversFile)
                Dim vendors = CType(New Xml.Serialization.XmlSerializer(GetType(List(Of Globals.Vendor))).Deserialize(reader), List(Of Globals.Vendor))
                Assert.Equal(2, vendors.Single(Function(v) v.Name = "VendorT2").Devices(0).Revisions(0).Queries(0).Alerts.Count)
            End Using
        Finally
            dlg.Dispose()
            ' Drivers is a shared instance, so the test vendor is removed to keep later tests from
            ' seeing it.
            Drivers.GetInstance().GetVendors().RemoveAll(Function(v) v.Name = "VendorT2")
            File.Delete(driversFile)
            main.defaultDriversFileName = oldFile
        End Try
    End Sub

    <Fact>
    Public Sub NoToAllKeepsEveryExistingCommandOfAMerge()
        Dim rev As New Globals.Revision()
        rev.SetName("R1")
        rev.Commands.Add(New Command("Power", New Byte() {1}))
        rev.Commands.Add(New Command("Mute", New Byte() {2}))
        Dim data As New Globals.DriverFile
        data.Vendor = "V"
        data.Device = "D"
        data.Revision = "R1"
        ' The revision already holds Power and Mute, and the file brings POWER and mute, which
        ' differ only in case, plus a new Input; the assertions expect the first two to count as
        ' duplicates.
        data.Commands = New List(Of Command) From {New Command("POWER", New Byte() {9}), New Command("mute", New Byte() {8}), New Command("Input", New Byte() {3})}

        ' The user answers the first question with "No to all"; no later one may be asked.
        Dim dlg As DuplicateCommandDlg = Global.MeldeRel.My.MyProject.Forms.DuplicateCommandDlg
        Dim asked As Integer = 0
        ' The handler acts only when the dialog becomes visible; BeginInvoke posts the click so it
        ' runs after this VisibleChanged handling, once the dialog is up.
        Dim answer As EventHandler = Sub(s, e)
                                         If Not dlg.Visible Then Return
                                         asked += 1
                                         dlg.BeginInvoke(New MethodInvoker(AddressOf dlg.btnNoAll.PerformClick))
                                     End Sub
        AddHandler dlg.VisibleChanged, answer
        Dim drv As Drivers = Drivers.GetInstance()
        Dim oldMode As Integer = drv.GetOverwriteMode()
        ' Ask mode is what makes AddCommands show the dialog; Drivers is shared, so the previous
        ' mode is restored in Finally.
        drv.SetOverwriteMode(Drivers.OVERWRITE_MODE_ASK)
        Try
            rev.AddCommands(data)
            Assert.Equal(1, asked)
            Assert.Equal(New Byte() {1}, rev.Commands(0).Bytes)
            Assert.Equal(New Byte() {2}, rev.Commands(1).Bytes)
            ' Three commands remain: the two originals with their first bytes unchanged, and the
            ' added Input.
            Assert.Equal(3, rev.Commands.Count)
        Finally
            RemoveHandler dlg.VisibleChanged, answer
            drv.SetOverwriteMode(oldMode)
        End Try
    End Sub

    <Fact>
    Public Sub EthernetSettingsAcceptPort50000()
        Dim portMap As New Globals.PortMap("ETH_1")
        ' OK must accept port 50000 and leave the address and port in the dialog's controls.
        portMap.portEthernetParameters = New Globals.EthernetPort("127.0.0.1", 50000)
        Dim dlg As New EthernetSettingsQueryDlg()
        Try
            dlg.SetPortMap(portMap)
            dlg.Show()
            dlg.OK_Button.PerformClick()
            Assert.Equal(DialogResult.OK, dlg.DialogResult)
            Assert.Equal("127.0.0.1", dlg.iptxtAddress.IPaddress)
            Assert.Equal(50000, Convert.ToInt32(dlg.nudPort.Value))
        Finally
            dlg.Dispose()
        End Try
    End Sub
End Class
