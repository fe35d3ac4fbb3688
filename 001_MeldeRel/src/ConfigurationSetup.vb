''' <summary>
''' Dialog for choosing whether the device runs stand-alone or as a master/slave pair, and which
''' models are involved. Selections are collected in the working copy newConfigurationSetup through
''' the radio-button and combo-box event handlers. On load, that copy is filled either from
''' RCDevice's current setup or from built-in defaults. Only the Set button turns the copy into a
''' device type and writes it back to RCDevice.GetInstance.CurrentConfigurationSetup. Cancel closes
''' without writing, so every edit made in the dialog is discarded.
''' </summary>
Public Class ConfigurationSetup

    ''' <summary>
    ''' Working copy that the handlers edit. It reaches RCDevice only in FindConfiguration, so
    ''' closing the form any other way leaves the stored setup untouched.
    ''' </summary>
    Private newConfigurationSetup As Globals.ConfigurationSetupStructure

    ''' <summary>
    ''' Handles both radio buttons, so either one toggling runs this once. Both flags come from
    ''' rbtnStandAlone alone, which keeps them mutually exclusive. Only the combo boxes for the
    ''' chosen mode stay enabled.
    ''' </summary>
    Private Sub rbtnStandAlone_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnStandAlone.CheckedChanged, rbtMasterSlave.CheckedChanged
        newConfigurationSetup._isStandAloneConfiguration = rbtnStandAlone.Checked
        newConfigurationSetup._isMasterSlaveConfiguration = Not (rbtnStandAlone.Checked)
        If newConfigurationSetup._isMasterSlaveConfiguration Then
            cmbxMaster.Enabled = True
            cmbxSlave.Enabled = True
            cmbxStandAlone.Enabled = False
        Else
            cmbxMaster.Enabled = False
            cmbxSlave.Enabled = False
            cmbxStandAlone.Enabled = True
        End If

    End Sub

    Private Sub ConfigurationSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ConfigurationInstance As Globals.ConfigurationSetupStructure = RCDevice.GetInstance.CurrentConfigurationSetup

        ' The lists must be filled before any FindStringExact call below. On an empty combo box it
        ' returns -1, which leaves the box with no selection.
        FillMasterSlaveDevices()
        FillStandAlone()

        ' And binds tighter than Or, so this reads as three alternatives. The last one resets to
        ' defaults whenever the master device is empty, even in stand-alone mode, because VB
        ' string equality treats Nothing and "" alike.
        If ConfigurationInstance._masteDevice = "" And ConfigurationInstance._isMasterSlaveConfiguration Or _
            ConfigurationInstance._standAloneDevice = "" And ConfigurationInstance._isStandAloneConfiguration Or (ConfigurationInstance._masteDevice = vbNullString) Then

            newConfigurationSetup._masteDevice = "SV-551"
            newConfigurationSetup._slaveDevice = "RC-63DL"
            newConfigurationSetup._standAloneDevice = "RC-63DL"
            newConfigurationSetup._isMasterSlaveConfiguration = True
            newConfigurationSetup._isStandAloneConfiguration = False

            ' Setting Checked raises the CheckedChanged handler, which rewrites both mode flags
            ' and the enabled states from the radio buttons.
            rbtMasterSlave.Checked = True
            rbtnStandAlone.Checked = Not (newConfigurationSetup._isMasterSlaveConfiguration)

            ' Changing SelectedIndex raises the SelectedIndexChanged handlers, which store the
            ' chosen item back into newConfigurationSetup.
            cmbxMaster.SelectedIndex = cmbxMaster.FindStringExact(newConfigurationSetup._masteDevice)
            cmbxSlave.SelectedIndex = cmbxSlave.FindStringExact(newConfigurationSetup._slaveDevice)
            cmbxStandAlone.SelectedIndex = cmbxStandAlone.FindStringExact(newConfigurationSetup._slaveDevice)

            cmbxMaster.Enabled = True
            cmbxSlave.Enabled = True
            cmbxStandAlone.Enabled = False
        Else
            ' The copied values are overwritten again once LoadCurrentConfigurationSetup changes
            ' the combo selections and the change handlers fire.
            newConfigurationSetup._masteDevice = ConfigurationInstance._masteDevice
            newConfigurationSetup._slaveDevice = ConfigurationInstance._slaveDevice
            newConfigurationSetup._standAloneDevice = ConfigurationInstance._standAloneDevice
            newConfigurationSetup._isMasterSlaveConfiguration = ConfigurationInstance._isMasterSlaveConfiguration
            newConfigurationSetup._isStandAloneConfiguration = ConfigurationInstance._isStandAloneConfiguration
            LoadCurrentConfigurationSetup()
        End If


    End Sub

    ''' <summary>
    ''' Master and slave lists are cleared first, so reloading the form does not duplicate entries.
    ''' </summary>
    Private Sub FillMasterSlaveDevices()
        Dim SlaveDevices() As String = {"RC-62", _
                                         "RC-62L", _
                                         "RC-62E", _
                                         "RC-62EL", _
                                         "RC-63A", _
                                         "RC-63EA", _
                                         "RC-63EAL", _
                                         "RC-63D", _
                                         "RC-63ED", _
                                         "RC-63DL", _
                                         "RC-63EDL" _
                                         , "RC-53D", _
                                         "RC-53ED", _
                                         "RC-53DL", _
                                         "RC-53EDL"}

        Dim MasterDevices() As String = {"SV-551", "SV-552", "SL-1", "SL-12"}

        cmbxMaster.Items.Clear()
        cmbxSlave.Items.Clear()

        For Each Item As String In MasterDevices
            cmbxMaster.Items.Add(Item)

        Next

        For Each Item As String In SlaveDevices
            cmbxSlave.Items.Add(Item)
        Next

    End Sub

    ''' <summary>
    ''' Besides single models, the stand-alone list holds the combined entry "RC-2 --&gt; PL-18",
    ''' which FindConfiguration matches by both parts.
    ''' </summary>
    Private Sub FillStandAlone()
        Dim StandAloneDevices() As String = {"SL-14RC", "RC-62", "RC-62L", "RC-62E", "RC-62EL", "RC-63A", "RC-63EA", "RC-63EAL", _
                                             "RC-63D", "RC-63ED", "RC-63DL", "RC-63EDL", "RC-2", "RC-2C", "RC-2 --> PL-18", "RC-52", "WP-500"}

        cmbxStandAlone.Items.Clear()
        For Each Item As String In StandAloneDevices
            cmbxStandAlone.Items.Add(Item)
        Next
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reads the stored setup again rather than newConfigurationSetup. A stored name missing from a
    ''' list gets index -1 and no selection.
    ''' </summary>
    Private Sub LoadCurrentConfigurationSetup()
        Dim CurrentConfigurationSetup As Globals.ConfigurationSetupStructure
        CurrentConfigurationSetup = RCDevice.GetInstance.CurrentConfigurationSetup

        cmbxMaster.SelectedIndex = cmbxMaster.FindStringExact(CurrentConfigurationSetup._masteDevice)
        cmbxSlave.SelectedIndex = cmbxSlave.FindStringExact(CurrentConfigurationSetup._slaveDevice)
        cmbxStandAlone.SelectedIndex = cmbxStandAlone.FindStringExact(CurrentConfigurationSetup._standAloneDevice)
        rbtMasterSlave.Checked = CurrentConfigurationSetup._isMasterSlaveConfiguration
        rbtnStandAlone.Checked = Not (CurrentConfigurationSetup._isMasterSlaveConfiguration)

    End Sub

    ''' <summary>
    ''' Set commits the configuration before closing. Cancel skips this step.
    ''' </summary>
    Private Sub btnSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSet.Click
        FindConfiguration()
        Me.Close()

    End Sub

    Private Sub rbtMasterSlave_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtMasterSlave.CheckedChanged

    End Sub

    Private Sub cmbxMaster_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbxMaster.SelectedIndexChanged
        ' SelectedItem is an Object, converted implicitly to the string field.
        newConfigurationSetup._masteDevice = cmbxMaster.SelectedItem
    End Sub

    Private Sub cmbxSlave_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbxSlave.SelectedIndexChanged
        newConfigurationSetup._slaveDevice = cmbxSlave.SelectedItem
    End Sub

    Private Sub cmbxStandAlone_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbxStandAlone.SelectedIndexChanged
        newConfigurationSetup._standAloneDevice = cmbxStandAlone.SelectedItem
    End Sub
    ''' <summary>
    ''' Derives _deviceType from the chosen names and then commits the whole structure. If no branch
    ''' matches, the previous _deviceType is kept.
    ''' </summary>
    Private Sub FindConfiguration()
        With newConfigurationSetup

            If ._isMasterSlaveConfiguration Then
                Select Case ._masteDevice
                    Case "SV-551"
                        ' The text after the first hyphen decides the variant. "RC-63EDL" gives
                        ' "63EDL", which contains E, so the result is SV551_E. "RC-63DL" gives
                        ' "63DL", so the result is SV551. This needs a slave name containing a
                        ' hyphen.
                        If ._slaveDevice.Split("-")(1).Contains("E") Then
                            ._deviceType = Globals.DeviceTypes.SV551_E
                        Else
                            ._deviceType = Globals.DeviceTypes.SV551
                        End If

                    Case "SV-552"
                        If ._slaveDevice.Split("-")(1).Contains("E") Then
                            ._deviceType = Globals.DeviceTypes.SV552_E
                        Else
                            ._deviceType = Globals.DeviceTypes.SV552
                        End If

                    Case "SL-1"
                        If ._slaveDevice.Split("-")(1).Contains("E") Then
                            ._deviceType = Globals.DeviceTypes.SL1_E
                        Else
                            ._deviceType = Globals.DeviceTypes.SL1
                        End If
                    Case "SL-12"
                        If ._slaveDevice.Split("-")(1).Contains("E") Then
                            ._deviceType = Globals.DeviceTypes.SL12_E
                        Else
                            ._deviceType = Globals.DeviceTypes.SL12
                        End If
                End Select
            Else
                ' The E models are tested before the plain ones because "RC-63ED" also contains
                ' "RC-63". For example, "RC-62EL" maps to RC6263E and "RC-62L" maps to RC6263.
                If ._standAloneDevice.Contains("RC-53E") Or _
                ._standAloneDevice.Contains("RC-63E") Or _
                ._standAloneDevice.Contains("RC-62E") Then ' If a device contains an E then device is enterprise (PLFX)
                    ._deviceType = Globals.DeviceTypes.RC6263E

                ElseIf ._standAloneDevice.Contains("RC-53") Or _
                ._standAloneDevice.Contains("RC-63") Or _
                ._standAloneDevice.Contains("RC-62") Then
                    ._deviceType = Globals.DeviceTypes.RC6263

                ' An exact match is used here because "RC-2C" and "RC-2 --> PL-18" both contain
                ' "RC-2". They fall through to the next two tests instead.
                ElseIf ._standAloneDevice = "RC-2" Then
                    ._deviceType = Globals.DeviceTypes.RC2

                ElseIf ._standAloneDevice.Contains("RC-2C") Then
                    ._deviceType = Globals.DeviceTypes.RC2C

                ' Matches only the combined entry, since "RC-2" and "RC-2C" were already taken
                ' above.
                ElseIf ._standAloneDevice.Contains("RC-2") And ._standAloneDevice.Contains("PL-18") Then
                    ._deviceType = Globals.DeviceTypes.RC2_PL18
                ElseIf ._standAloneDevice.Contains("RC-52") Then
                    ._deviceType = Globals.DeviceTypes.RC52
                ElseIf ._standAloneDevice.Contains("WP-500") Then
                    ._deviceType = Globals.DeviceTypes.WP500
                ' "SL-14RC" appears only in the stand-alone list and is tested last.
                ElseIf ._standAloneDevice.Contains("SL-14") Then
                    ._deviceType = Globals.DeviceTypes.SL14RC
                End If
            End If
        End With
        ' Stores the working copy as RCDevice's current setup. This is the only place the dialog
        ' writes it back.
        RCDevice.GetInstance.CurrentConfigurationSetup = newConfigurationSetup
    End Sub

End Class
