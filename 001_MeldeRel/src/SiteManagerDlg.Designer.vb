<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SiteManagerDlg
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tvSite = New System.Windows.Forms.TreeView()
        Me.pgItem = New System.Windows.Forms.PropertyGrid()
        Me.btnAddPlace = New System.Windows.Forms.Button()
        Me.btnAddController = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'tvSite
        '
        Me.tvSite.HideSelection = False
        Me.tvSite.Location = New System.Drawing.Point(12, 12)
        Me.tvSite.Name = "tvSite"
        Me.tvSite.Size = New System.Drawing.Size(220, 300)
        Me.tvSite.TabIndex = 0
        '
        'pgItem
        '
        Me.pgItem.HelpVisible = False
        Me.pgItem.Location = New System.Drawing.Point(244, 12)
        Me.pgItem.Name = "pgItem"
        Me.pgItem.Size = New System.Drawing.Size(260, 300)
        Me.pgItem.TabIndex = 1
        Me.pgItem.ToolbarVisible = False
        '
        'btnAddPlace
        '
        Me.btnAddPlace.Location = New System.Drawing.Point(12, 322)
        Me.btnAddPlace.Name = "btnAddPlace"
        Me.btnAddPlace.Size = New System.Drawing.Size(90, 23)
        Me.btnAddPlace.TabIndex = 2
        Me.btnAddPlace.Text = "Add Place"
        Me.btnAddPlace.UseVisualStyleBackColor = True
        '
        'btnAddController
        '
        Me.btnAddController.Location = New System.Drawing.Point(108, 322)
        Me.btnAddController.Name = "btnAddController"
        Me.btnAddController.Size = New System.Drawing.Size(90, 23)
        Me.btnAddController.TabIndex = 3
        Me.btnAddController.Text = "Add Controller"
        Me.btnAddController.UseVisualStyleBackColor = True
        '
        'btnRemove
        '
        Me.btnRemove.Location = New System.Drawing.Point(204, 322)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(75, 23)
        Me.btnRemove.TabIndex = 4
        Me.btnRemove.Text = "Remove"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(429, 322)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'SiteManagerDlg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(516, 357)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnAddController)
        Me.Controls.Add(Me.btnAddPlace)
        Me.Controls.Add(Me.pgItem)
        Me.Controls.Add(Me.tvSite)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SiteManagerDlg"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Site Manager"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tvSite As System.Windows.Forms.TreeView
    Friend WithEvents pgItem As System.Windows.Forms.PropertyGrid
    Friend WithEvents btnAddPlace As System.Windows.Forms.Button
    Friend WithEvents btnAddController As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button

End Class
