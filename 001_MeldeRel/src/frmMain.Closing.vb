Imports System.Io
Imports MeldeRel.Globals
Imports System.Net.Sockets
Imports System.Linq
Imports Los.History
Imports MeldeRel.Utility
Imports System.Management
Imports Ionic.Zip
Imports Telvilor.WebGenerator
Imports Los.TimelineConstructor
Imports System.Timers

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "General"
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Every close goes through the quit prompt; cancelling here keeps the form open and skips
        ' all the saving below.
        If Not ExitApplication() Then
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Returns False only when the user answers No, in which case nothing is saved. Otherwise it
    ''' saves everything and returns True.
    ''' </summary>
    Private Function ExitApplication() As Boolean


        If MsgBox("Are you sure you want to quit?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Return False
        End If

        ' The connection is kept only while device details are available; otherwise it is cleared
        ' so no stale connection is stored.
        If GetDeviceDetail() IsNot Nothing Then
            ' Save the device
            With Settings.GetInstance
                .SetLastConnection(CommSocket.GetInstance.connection)
            End With
        Else
            Settings.GetInstance.SetLastConnection(Nothing)
        End If

        ' Save the application settings
        With Settings.GetInstance.application
            ' The menu check states are stored so the display options come back as they were left.
            ._showDelay = ShowDelayToolStripMenuItem.Checked
            ._showButtonLighting = ShowButtonLightingToolStripMenuItem.Checked
            ._showResponseQuerying = ShowResponseQueryingToolStripMenuItem.Checked
            ._showUsbDriverMsg = ShowUsbDriverMsg
            ._setDateAndTime = SetDateAndTime
        End With

        ' Save the window state and status
        If WindowState = FormWindowState.Minimized Then
            ' If minimized, save the default window settings
            Settings.GetInstance.window = New Settings.WindowSettings
        Else
            ' Otherwise, save the current window settings
            With Settings.GetInstance.window
                ._state = WindowState
                ._location = Location
                ._size = Size
            End With
        End If

        ' Save the Udp port number
        If CommSocket.GetInstance.UdpLocalEndPoint IsNot Nothing Then Settings.GetInstance.LastUdpLocalPort = CommSocket.GetInstance.UdpLocalEndPoint.Port

        ' The project file goes into My.Settings, which is separate from the Settings instance
        ' saved at the end.
        My.Settings.Item("LastProjectFile") = Me.currentProjectFile

        ' This runs after both branches, so the default window settings from a minimized close are
        ' normalized too, before the settings file is written.
        Settings.GetInstance.window.Normalize()

        SaveConfiguration(defaultConfigFileName, True)
        ' The settings file is written last so it holds the connection, options, window and port
        ' values assigned above.
        Settings.Save(defaultSettingsFileName)

        Return True
    End Function

#End Region

    ' A collection to hold the connection information at any given time, used for update related response from the device

    Public Shared ConnectionList As List(Of Globals.Connections) = New List(Of Globals.Connections)

End Class
