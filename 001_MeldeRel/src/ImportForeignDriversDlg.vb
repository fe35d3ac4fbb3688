''' <summary>
''' Imports driver files from outside the working directory: the chosen files are merged into the
''' driver database, which is then saved to the drivers file.
''' </summary>
Public Class ImportForeignDriversDlg

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lstFiles.Items.AddRange(OpenFileDialog1.FileNames)
        End If
    End Sub

    ''' <summary>
    ''' Duplicate commands are asked about again for each import (DuplicateCommandDlg), so a "to
    ''' all" answer from an earlier merge does not decide this one.
    ''' </summary>
    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Dim imported As Integer = 0
        Drivers.GetInstance().SetOverwriteMode(Drivers.OVERWRITE_MODE_ASK)
        For Each fileName As String In lstFiles.Items
            If Drivers.GetInstance().AddDriverFromFile(fileName) Then imported += 1
        Next
        If imported > 0 Then Drivers.Save(frmMain.defaultDriversFileName)
        lblStatus.Text = imported & " of " & lstFiles.Items.Count & " driver files imported."
        lstFiles.Items.Clear()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
