Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' The application's user settings (My.Settings), saved in the user's settings file when the
    ''' application shuts down (SaveMySettingsOnExit in MyApplication).
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        ''' <summary>
        ''' One shared instance, wrapped by Synchronized so that reads and writes from different
        ''' threads are serialized; Default returns it.
        ''' </summary>
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
        ''' <summary>
        ''' Becomes True once AutoSaveSettings is attached to Shutdown, so the save handler is
        ''' attached at most once.
        ''' </summary>
        Private Shared addedHandler As Boolean

        Private Shared addedHandlerLockObject As New Object

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
            ' Runs at shutdown; the settings are written only when the application has
            ' SaveMySettingsOnExit turned on.
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub
#End If
#End Region

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
#If _MyType = "WindowsForms" Then
                ' The outer test skips the lock after the first call; the inner one stops a thread
                ' that waited on the lock from attaching the handler a second time.
                If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property

        ''' <summary>
        ''' Full path of the project (.kpr) opened last; reopened at start.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property LastProjectFile() As String
            Get
                ' With nothing stored, the default value attribute makes this return an empty
                ' string.
                Return CType(Me("LastProjectFile"), String)
            End Get
            Set(ByVal value As String)
                ' Changes only the value in memory; it reaches the user's settings file on Save,
                ' such as the one at shutdown.
                Me("LastProjectFile") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' HideModuleName lets callers write My.Settings, which always returns the shared Default
    ''' instance.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.MeldeRel.My.MySettings
            Get
                Return Global.MeldeRel.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
