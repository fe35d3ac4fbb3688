''' <summary>
''' Manages the driver database: a tree of the Drivers root, vendors, devices, revisions and the
''' revisions' commands and queries. Add puts a new item named from the fields under the selected
''' node (beside it for a command or query), Add Query a query under the selected revision, Edit
''' applies the fields to the selected item or opens QueryDetails for a query, Delete removes the
''' selected item. The edits change the Drivers objects directly and last for this session; Save
''' writes them to the drivers file.
''' </summary>
Public Class ManagerDriverDlg
    Private Const LEVEL_ROOT As Integer = 0
    Private Const LEVEL_VENDOR As Integer = 1
    Private Const LEVEL_DEVICE As Integer = 2
    Private Const LEVEL_REVISION As Integer = 3

    ''' <summary>
    ''' Reloads the tree on every show, because the database can change between shows.
    ''' </summary>
    Public Overloads Function ShowDialog() As DialogResult
        RefreshTree()
        Return MyBase.ShowDialog()
    End Function

    Friend Sub RefreshTree()
        tvDrivers.Nodes.Clear()
        Dim root As TreeNode = tvDrivers.Nodes.Add("Drivers")
        Dim vendors As List(Of Globals.Vendor) = Drivers.GetInstance().GetVendors()
        If vendors IsNot Nothing Then
            vendors.Sort()
            For Each vnd As Globals.Vendor In vendors
                Dim vendorNode As TreeNode = AddNode(root, vnd)
                For Each dev As Globals.Device In vnd.GetDevices()
                    Dim deviceNode As TreeNode = AddNode(vendorNode, dev)
                    For Each rev As Globals.Revision In dev.GetRevisions()
                        Dim revisionNode As TreeNode = AddNode(deviceNode, rev)
                        For Each cmd As Command In rev.GetCommands()
                            AddNode(revisionNode, cmd)
                        Next
                        If rev.Queries IsNot Nothing Then
                            For Each qry As Globals.Query In rev.Queries
                                AddNode(revisionNode, qry)
                            Next
                        End If
                    Next
                Next
            Next
        End If
        root.Expand()
        tvDrivers.SelectedNode = root
    End Sub

    Private Function AddNode(ByVal parent As TreeNode, ByVal item As Object) As TreeNode
        Dim node As TreeNode = parent.Nodes.Add(ItemName(item))
        node.Tag = item
        If TypeOf item Is Globals.Query Then node.Text = "Query: " & node.Text
        Return node
    End Function

    Private Function ItemName(ByVal item As Object) As String
        If TypeOf item Is Globals.Query Then Return CType(item, Globals.Query).QueryName
        Return CStr(item.GetName())
    End Function

    ''' <summary>
    ''' Returns the bytes typed in mix format, or Nothing after telling the user they are wrong.
    ''' </summary>
    Private Function GetCommandBytes() As Byte()
        Dim bytes As Byte() = Drivers.GetInstance().MixList2Bytes(txtBytes.Text, False)
        If bytes Is Nothing Then MsgBox("Wrong data in the command bytes field, please enter a valid value.")
        Return bytes
    End Function

    Private Sub tvDrivers_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvDrivers.AfterSelect
        If e.Node.Tag Is Nothing Then Exit Sub
        txtName.Text = ItemName(e.Node.Tag)
        If TypeOf e.Node.Tag Is Command Then
            Dim cmd As Command = CType(e.Node.Tag, Command)
            txtBytes.Text = cmd.GetBytesDisplayAsMix()
            chkIR.Checked = cmd.IsIR
        End If
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim name As String = txtName.Text.Trim()
        Dim parent As TreeNode = tvDrivers.SelectedNode
        If name = "" Or parent Is Nothing Then Exit Sub
        If parent.Level > LEVEL_REVISION Then parent = parent.Parent

        Dim item As Object
        Select Case parent.Level
            Case LEVEL_ROOT
                Dim vnd As New Globals.Vendor
                vnd.SetName(name)
                Drivers.GetInstance().GetVendors().Add(vnd)
                item = vnd
            Case LEVEL_VENDOR
                Dim dev As New Globals.Device
                dev.SetName(name)
                CType(parent.Tag, Globals.Vendor).Devices.Add(dev)
                item = dev
            Case LEVEL_DEVICE
                Dim rev As New Globals.Revision
                rev.SetName(name)
                rev.CreationDate = Date.Today
                CType(parent.Tag, Globals.Device).Revisions.Add(rev)
                item = rev
            Case Else
                Dim bytes As Byte() = GetCommandBytes()
                If bytes Is Nothing Then Exit Sub
                Dim cmd As New Command(name, bytes, chkIR.Checked)
                CType(parent.Tag, Globals.Revision).Commands.Add(cmd)
                item = cmd
        End Select
        tvDrivers.SelectedNode = AddNode(parent, item)
    End Sub

    Private Sub btnAddQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddQuery.Click
        Dim name As String = txtName.Text.Trim()
        Dim parent As TreeNode = tvDrivers.SelectedNode
        If name = "" Or parent Is Nothing Then Exit Sub
        If parent.Level > LEVEL_REVISION Then parent = parent.Parent
        If parent.Level <> LEVEL_REVISION Then Exit Sub

        ' The write reads a revision's first query as its power status and the second as its lamp
        ' hours, so the new query takes the type of its place.
        Dim rev As Globals.Revision = CType(parent.Tag, Globals.Revision)
        Dim qryType As Globals.QueryType = Globals.QueryType.OTHER
        If rev.Queries.Count = 0 Then qryType = Globals.QueryType.POWER
        If rev.Queries.Count = 1 Then qryType = Globals.QueryType.LAMP_HOUR
        Dim qry As New Globals.Query(name, qryType)
        rev.Queries.Add(qry)
        tvDrivers.SelectedNode = AddNode(parent, qry)
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Dim node As TreeNode = tvDrivers.SelectedNode
        If node Is Nothing OrElse node.Tag Is Nothing Then Exit Sub

        ' QueryDetails edits the query it finds in this dialog's Tag.
        If TypeOf node.Tag Is Globals.Query Then
            Me.Tag = node.Tag
            QueryDetails.ShowDialog()
            Exit Sub
        End If

        Dim name As String = txtName.Text.Trim()
        If name = "" Then Exit Sub
        If TypeOf node.Tag Is Command Then
            Dim bytes As Byte() = GetCommandBytes()
            If bytes Is Nothing Then Exit Sub
            CType(node.Tag, Command).SetBytes(bytes)
            CType(node.Tag, Command).SetIR(chkIR.Checked)
        End If
        node.Tag.SetName(name)
        node.Text = name
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim node As TreeNode = tvDrivers.SelectedNode
        If node Is Nothing OrElse node.Tag Is Nothing Then Exit Sub

        Select Case node.Level
            Case LEVEL_VENDOR
                Drivers.GetInstance().GetVendors().Remove(CType(node.Tag, Globals.Vendor))
            Case LEVEL_DEVICE
                CType(node.Parent.Tag, Globals.Vendor).Devices.Remove(CType(node.Tag, Globals.Device))
            Case LEVEL_REVISION
                CType(node.Parent.Tag, Globals.Device).Revisions.Remove(CType(node.Tag, Globals.Revision))
            Case Else
                If TypeOf node.Tag Is Globals.Query Then
                    CType(node.Parent.Tag, Globals.Revision).Queries.Remove(CType(node.Tag, Globals.Query))
                Else
                    CType(node.Parent.Tag, Globals.Revision).Commands.Remove(CType(node.Tag, Command))
                End If
        End Select
        node.Remove()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Drivers.Save(frmMain.defaultDriversFileName)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
