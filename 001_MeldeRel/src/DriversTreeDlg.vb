''' <summary>
''' Shows the driver database as a vendor / device / revision tree and lets the user pick a
''' driver. Only vendors, devices and revisions that have commands of the requested kinds are
''' listed.
''' </summary>
Public Class DriversTreeDlg
    Public Enum DriverLevels
        LEVEL_VENDOR
        LEVEL_DEVICE
        LEVEL_REVISION
    End Enum

    Private _level As DriverLevels
    Private _selectedDriver As Globals.DriverTreeNode

    ''' <summary>
    ''' Browse every driver (from the menu); any node can be picked.
    ''' </summary>
    Public Overloads Function ShowDialog() As DialogResult
        Return Me.ShowDialog(Nothing, False, DriverLevels.LEVEL_VENDOR, True, True)
    End Function

    ''' <summary>
    ''' OK is enabled only on a node at least as deep as level. driver (may be Nothing) is
    ''' pre-selected as deep as it is found. allowEdit is False at every call site; the tree is
    ''' always read-only.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal driver As Globals.DriverTreeNode, ByVal allowEdit As Boolean, ByVal level As DriverLevels, ByVal showIR As Boolean, ByVal showSerial As Boolean) As DialogResult
        _level = level
        _selectedDriver = Nothing
        tvDrivers.Nodes.Clear()

        Dim vendors As List(Of Globals.Vendor) = Drivers.GetInstance().GetVendors()
        If vendors IsNot Nothing Then
            vendors.Sort()
            For Each vnd As Globals.Vendor In vendors
                If Not vnd.HasCommandsOfType(showIR, showSerial) Then Continue For
                Dim vendorNode As TreeNode = tvDrivers.Nodes.Add(vnd.Name)
                For Each dev As Globals.Device In vnd.GetDevices()
                    If Not dev.HasCommandsOfType(showIR, showSerial) Then Continue For
                    Dim deviceNode As TreeNode = vendorNode.Nodes.Add(dev.Name)
                    For Each rev As Globals.Revision In dev.GetRevisions()
                        If rev.HasCommandsOfType(showIR, showSerial) Then deviceNode.Nodes.Add(rev.Name)
                    Next
                Next
            Next
        End If

        If driver IsNot Nothing Then
            Dim nodes As TreeNodeCollection = tvDrivers.Nodes
            For Each name As String In New String() {driver.strVendor, driver.strDevice, driver.strRevision}
                Dim found As TreeNode = Nothing
                For Each node As TreeNode In nodes
                    If node.Text = name Then found = node
                Next
                If found Is Nothing Then Exit For
                tvDrivers.SelectedNode = found
                nodes = found.Nodes
            Next
        End If
        OK_Button.Enabled = tvDrivers.SelectedNode IsNot Nothing AndAlso tvDrivers.SelectedNode.Level >= _level

        Return MyBase.ShowDialog()
    End Function

    ''' <summary>
    ''' The driver picked with OK, or Nothing after Cancel. A device picked without a revision gets
    ''' the device's latest revision.
    ''' </summary>
    Public Function GetSelectedDriver() As Globals.DriverTreeNode
        Return _selectedDriver
    End Function

    Private Sub tvDrivers_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvDrivers.AfterSelect
        OK_Button.Enabled = e.Node.Level >= _level
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim node As TreeNode = tvDrivers.SelectedNode
        ' Revisions are listed newest first, so the first one is the latest.
        If node.Level = DriverLevels.LEVEL_DEVICE AndAlso node.Nodes.Count > 0 Then node = node.Nodes(0)
        ' FullPath joins the levels with "\", the form DriverTreeNode splits.
        _selectedDriver = New Globals.DriverTreeNode(node.FullPath)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
