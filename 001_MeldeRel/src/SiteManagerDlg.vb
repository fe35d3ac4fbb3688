Imports System.ComponentModel

''' <summary>
''' Edits a site overview (Globals.SiteOverview): a tree of places, each holding controllers
''' (PlaceItem). The selected place or controller is edited in the property grid. The site lives as
''' long as the dialog; nothing in the program stores or reads it elsewhere.
''' </summary>
Public Class SiteManagerDlg
    Private _site As New Globals.SiteOverview

    Public Sub New()
        InitializeComponent()
        ' Lets the grid open a controller's IP and MAC address into their editable parts.
        TypeDescriptor.AddAttributes(GetType(Globals.IPAddress), New TypeConverterAttribute(GetType(ExpandableObjectConverter)))
        TypeDescriptor.AddAttributes(GetType(Globals.MACAddress), New TypeConverterAttribute(GetType(ExpandableObjectConverter)))
        tvSite.Nodes.Add("Site").Tag = _site.Places.Root
    End Sub

    ''' <summary>
    ''' Places are tree nodes tagged with their DataTreeNode (the site root has no Place);
    ''' controllers are tagged with their PlaceItem.
    ''' </summary>
    Private Sub tvSite_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvSite.AfterSelect
        If TypeOf e.Node.Tag Is Globals.DataTreeNode Then
            pgItem.SelectedObject = CType(e.Node.Tag, Globals.DataTreeNode).Data
        Else
            pgItem.SelectedObject = e.Node.Tag
        End If
    End Sub

    Private Sub pgItem_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles pgItem.PropertyValueChanged
        tvSite.SelectedNode.Text = pgItem.SelectedObject.Name
    End Sub

    Private Sub btnAddPlace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddPlace.Click
        Dim parentNode As TreeNode = tvSite.SelectedNode
        If parentNode Is Nothing OrElse Not TypeOf parentNode.Tag Is Globals.DataTreeNode Then Exit Sub
        Dim parent As Globals.DataTreeNode = CType(parentNode.Tag, Globals.DataTreeNode)
        Dim place As New Globals.DataTreeNode(parent, New Globals.Place("New place"))
        parent.Nodes.Add(place)
        Dim node As TreeNode = parentNode.Nodes.Add("New place")
        node.Tag = place
        tvSite.SelectedNode = node
    End Sub

    Private Sub btnAddController_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddController.Click
        Dim placeNode As TreeNode = tvSite.SelectedNode
        If placeNode Is Nothing OrElse placeNode.Level = 0 OrElse Not TypeOf placeNode.Tag Is Globals.DataTreeNode Then Exit Sub
        Dim item As New Globals.PlaceItem
        item.Type = Globals.PlaceItem.ItemTypes.CONTROLLER
        item.Name = "New controller"
        item.IPAddress = New Globals.IPAddress
        item.MACAddress = New Globals.MACAddress
        CType(CType(placeNode.Tag, Globals.DataTreeNode).Data, Globals.Place).Items.Add(item)
        Dim node As TreeNode = placeNode.Nodes.Add(item.Name)
        node.Tag = item
        tvSite.SelectedNode = node
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim node As TreeNode = tvSite.SelectedNode
        If node Is Nothing OrElse node.Level = 0 Then Exit Sub
        Dim parent As Globals.DataTreeNode = CType(node.Parent.Tag, Globals.DataTreeNode)
        If TypeOf node.Tag Is Globals.DataTreeNode Then
            parent.Nodes.Remove(CType(node.Tag, Globals.DataTreeNode))
        Else
            CType(parent.Data, Globals.Place).Items.Remove(CType(node.Tag, Globals.PlaceItem))
        End If
        node.Remove()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
