Imports System.IO

''' <summary>
''' Chooses the folder that holds the settings, drivers and default configuration. The folder is
''' stored in the registry value that frmMain.GetWorkingDirectory reads at every start.
''' </summary>
Public Class WorkingDirectoryDlg

    ' Spelled as frmMain.GetWorkingDirectory spells it, so both reach the same cached key under Mono.
    Private Const REGISTRY_KEY As String = "Software\\Telvilor\\Telvilor RC-SV Configuration"
    Private Const REGISTRY_VALUE As String = "WorkingDirectory"

    Private Sub WorkingDirectoryDlg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtDirectory.Text = frmMain.GetWorkingDirectory()
        If txtDirectory.Text = "" Then txtDirectory.Text = GetDefaultWorkingDirectory()
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim dlg As New FolderBrowserDialog
        dlg.Description = lblTitle.Text
        dlg.SelectedPath = txtDirectory.Text
        dlg.ShowNewFolderButton = True
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then txtDirectory.Text = dlg.SelectedPath
    End Sub

    ''' <summary>
    ''' The folder is created when missing, then stored and made the program's main directory, so
    ''' the files saved from now on go there as well.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim dir As String = txtDirectory.Text.Trim()
        If dir = "" Then Exit Sub
        Try
            Directory.CreateDirectory(dir)
        Catch ex As Exception
            MsgBox("Cannot create the working directory:" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        End Try
        SetWorkingDirectory(dir)
        frmMain.SetMainDirectory(dir)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Function GetDefaultWorkingDirectory() As String
        Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "Telvilor RC-SV Configuration")
    End Function

    ''' <summary>
    ''' Creates "My Documents\Telvilor RC-SV Configuration" and stores it without asking. False when
    ''' the folder cannot be created or stored, so the caller shows the dialog instead.
    ''' </summary>
    Public Function SetDefaultWorkingDirectory() As Boolean
        Try
            Dim dir As String = GetDefaultWorkingDirectory()
            Directory.CreateDirectory(dir)
            SetWorkingDirectory(dir)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub SetWorkingDirectory(ByVal dir As String)
        Dim key As Microsoft.Win32.RegistryKey = My.Computer.Registry.LocalMachine.CreateSubKey(REGISTRY_KEY)
        key.SetValue(REGISTRY_VALUE, dir)
        key.Close()
    End Sub
End Class
