' Prepares the key labels drawn over two pictures on the main form, warns the user when no driver
' vendors are available once the form first appears, and provides helpers for table layouts and
' button index conversion. Rc4LayoutSettings moves every key label from its designer parent onto
' PictureBox1 or PictureBox2 and keeps it at the same spot on screen. Index conversion goes
' through the RCDevice singleton and vendor data comes from the Drivers singleton, so both rely on
' state held outside this form. ResetTable can be applied to any TableLayoutPanel, and
' ResetTableDevice applies it to tblDevice.
Imports System.Deployment.Application
Imports Ionic.Zip
Imports System.Management


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each key label gets the same three steps: its text is emptied, it is given a picture box as
    ''' its parent, and its Location is moved from its old parent's coordinate space into the
    ''' picture box's. The method assumes each label and its picture box start under the same
    ''' parent, so that subtracting the picture box's Location keeps the label visually in place. It
    ''' must run only once per form instance, because every call subtracts the picture box offset
    ''' again.
    ''' </summary>
    Private Sub Rc4LayoutSettings()

        ' Labels in this first group, whose names have no In2 part, are attached to PictureBox1;
        ' an empty Text leaves only the label's area over the picture.
        lblRC4Back_Key_0x47.Text = ""
        ' Reparenting makes the label a child of the picture box, so it is drawn and clipped
        ' inside it; if its background is transparent, the picture shows through it rather than
        ' the form.
        lblRC4Back_Key_0x47.Parent = PictureBox1
        ' Changing Parent does not change the Location numbers, which are now read relative to the
        ' picture box; for a label at (150, 90) and PictureBox1 at (100, 40), the new Location
        ' (50, 50) puts it back at the same screen point.
        lblRC4Back_Key_0x47.Location = _
            New System.Drawing.Point(lblRC4Back_Key_0x47.Location.X - PictureBox1.Location.X, _
                                     lblRC4Back_Key_0x47.Location.Y - PictureBox1.Location.Y)
        lblRC4Btn1_Key_0x11.Text = ""
        lblRC4Btn1_Key_0x11.Parent = PictureBox1
        lblRC4Btn1_Key_0x11.Location = _
            New System.Drawing.Point(lblRC4Btn1_Key_0x11.Location.X - PictureBox1.Location.X, _
                                     lblRC4Btn1_Key_0x11.Location.Y - PictureBox1.Location.Y)
        lblRC4Btn2_Key_0x12.Text = ""
        lblRC4Btn2_Key_0x12.Parent = PictureBox1
        lblRC4Btn2_Key_0x12.Location = _
            New System.Drawing.Point(lblRC4Btn2_Key_0x12.Location.X - PictureBox1.Location.X, _
                                     lblRC4Btn2_Key_0x12.Location.Y - PictureBox1.Location.Y)
        lblRC4Btn3_Key_0x13.Text = ""
        lblRC4Btn3_Key_0x13.Parent = PictureBox1
        lblRC4Btn3_Key_0x13.Location = _
            New System.Drawing.Point(lblRC4Btn3_Key_0x13.Location.X - PictureBox1.Location.X, _
                                     lblRC4Btn3_Key_0x13.Location.Y - PictureBox1.Location.Y)
        lblRC4Btn4_Key_0x14.Text = ""
        lblRC4Btn4_Key_0x14.Parent = PictureBox1
        lblRC4Btn4_Key_0x14.Location = _
            New System.Drawing.Point(lblRC4Btn4_Key_0x14.Location.X - PictureBox1.Location.X, _
                                     lblRC4Btn4_Key_0x14.Location.Y - PictureBox1.Location.Y)
        lblRC4BtnA_Key_0x21.Text = ""
        lblRC4BtnA_Key_0x21.Parent = PictureBox1
        lblRC4BtnA_Key_0x21.Location = _
            New System.Drawing.Point(lblRC4BtnA_Key_0x21.Location.X - PictureBox1.Location.X, _
                                     lblRC4BtnA_Key_0x21.Location.Y - PictureBox1.Location.Y)
        lblRC4BtnB_Key_0x22.Text = ""
        lblRC4BtnB_Key_0x22.Parent = PictureBox1
        lblRC4BtnB_Key_0x22.Location = _
            New System.Drawing.Point(lblRC4BtnB_Key_0x22.Location.X - PictureBox1.Location.X, _
                                     lblRC4BtnB_Key_0x22.Location.Y - PictureBox1.Location.Y)
        lblRC4BtnC_Key_0x23.Text = ""
        lblRC4BtnC_Key_0x23.Parent = PictureBox1
        lblRC4BtnC_Key_0x23.Location = _
            New System.Drawing.Point(lblRC4BtnC_Key_0x23.Location.X - PictureBox1.Location.X, _
                                     lblRC4BtnC_Key_0x23.Location.Y - PictureBox1.Location.Y)
        lblRC4BtnD_Key_0x24.Text = ""
        lblRC4BtnD_Key_0x24.Parent = PictureBox1
        lblRC4BtnD_Key_0x24.Location = _
            New System.Drawing.Point(lblRC4BtnD_Key_0x24.Location.X - PictureBox1.Location.X, _
                                     lblRC4BtnD_Key_0x24.Location.Y - PictureBox1.Location.Y)
        lblRC4Down_Key_0x48.Text = ""
        lblRC4Down_Key_0x48.Parent = PictureBox1
        lblRC4Down_Key_0x48.Location = _
            New System.Drawing.Point(lblRC4Down_Key_0x48.Location.X - PictureBox1.Location.X, _
                                     lblRC4Down_Key_0x48.Location.Y - PictureBox1.Location.Y)
        lblRC4Enter_Key_0x45.Text = ""
        lblRC4Enter_Key_0x45.Parent = PictureBox1
        lblRC4Enter_Key_0x45.Location = _
            New System.Drawing.Point(lblRC4Enter_Key_0x45.Location.X - PictureBox1.Location.X, _
                                     lblRC4Enter_Key_0x45.Location.Y - PictureBox1.Location.Y)
        lblRC4Esc_Key_0x49.Text = ""
        lblRC4Esc_Key_0x49.Parent = PictureBox1
        lblRC4Esc_Key_0x49.Location = _
            New System.Drawing.Point(lblRC4Esc_Key_0x49.Location.X - PictureBox1.Location.X, _
                                     lblRC4Esc_Key_0x49.Location.Y - PictureBox1.Location.Y)
        lblRC4FF_Key_0x35.Text = ""
        lblRC4FF_Key_0x35.Parent = PictureBox1
        lblRC4FF_Key_0x35.Location = _
            New System.Drawing.Point(lblRC4FF_Key_0x35.Location.X - PictureBox1.Location.X, _
                                     lblRC4FF_Key_0x35.Location.Y - PictureBox1.Location.Y)
        lblRC4Left_Key_0x44.Text = ""
        lblRC4Left_Key_0x44.Parent = PictureBox1
        lblRC4Left_Key_0x44.Location = _
            New System.Drawing.Point(lblRC4Left_Key_0x44.Location.X - PictureBox1.Location.X, _
                                     lblRC4Left_Key_0x44.Location.Y - PictureBox1.Location.Y)
        lblRC4Menu_Key_0x41.Text = ""
        lblRC4Menu_Key_0x41.Parent = PictureBox1
        lblRC4Menu_Key_0x41.Location = _
            New System.Drawing.Point(lblRC4Menu_Key_0x41.Location.X - PictureBox1.Location.X, _
                                     lblRC4Menu_Key_0x41.Location.Y - PictureBox1.Location.Y)
        lblRC4Mute_Key_0x0B.Text = ""
        lblRC4Mute_Key_0x0B.Parent = PictureBox1
        lblRC4Mute_Key_0x0B.Location = _
            New System.Drawing.Point(lblRC4Mute_Key_0x0B.Location.X - PictureBox1.Location.X, _
                                     lblRC4Mute_Key_0x0B.Location.Y - PictureBox1.Location.Y)
        lblRC4Off_Key_0x02.Text = ""
        lblRC4Off_Key_0x02.Parent = PictureBox1
        lblRC4Off_Key_0x02.Location = _
            New System.Drawing.Point(lblRC4Off_Key_0x02.Location.X - PictureBox1.Location.X, _
                                     lblRC4Off_Key_0x02.Location.Y - PictureBox1.Location.Y)
        lblRC4On_Key_0x01.Text = ""
        lblRC4On_Key_0x01.Parent = PictureBox1
        lblRC4On_Key_0x01.Location = _
            New System.Drawing.Point(lblRC4On_Key_0x01.Location.X - PictureBox1.Location.X, _
                                     lblRC4On_Key_0x01.Location.Y - PictureBox1.Location.Y)
        lblRC4Pause_Key_0x33.Text = ""
        lblRC4Pause_Key_0x33.Parent = PictureBox1
        lblRC4Pause_Key_0x33.Location = _
            New System.Drawing.Point(lblRC4Pause_Key_0x33.Location.X - PictureBox1.Location.X, _
                                     lblRC4Pause_Key_0x33.Location.Y - PictureBox1.Location.Y)
        lblRC4Play_Key_0x31.Text = ""
        lblRC4Play_Key_0x31.Parent = PictureBox1
        lblRC4Play_Key_0x31.Location = _
            New System.Drawing.Point(lblRC4Play_Key_0x31.Location.X - PictureBox1.Location.X, _
                                     lblRC4Play_Key_0x31.Location.Y - PictureBox1.Location.Y)
        lblRC4Rigth_Key_0x46.Text = ""
        lblRC4Rigth_Key_0x46.Parent = PictureBox1
        lblRC4Rigth_Key_0x46.Location = _
            New System.Drawing.Point(lblRC4Rigth_Key_0x46.Location.X - PictureBox1.Location.X, _
                                     lblRC4Rigth_Key_0x46.Location.Y - PictureBox1.Location.Y)
        lblRC4Rw_Key_0x34.Text = ""
        lblRC4Rw_Key_0x34.Parent = PictureBox1
        lblRC4Rw_Key_0x34.Location = _
            New System.Drawing.Point(lblRC4Rw_Key_0x34.Location.X - PictureBox1.Location.X, _
                                     lblRC4Rw_Key_0x34.Location.Y - PictureBox1.Location.Y)
        lblRC4Stop_Key_0x32.Text = ""
        lblRC4Stop_Key_0x32.Parent = PictureBox1
        lblRC4Stop_Key_0x32.Location = _
            New System.Drawing.Point(lblRC4Stop_Key_0x32.Location.X - PictureBox1.Location.X, _
                                     lblRC4Stop_Key_0x32.Location.Y - PictureBox1.Location.Y)
        lblRC4Title_Key_0x43.Text = ""
        lblRC4Title_Key_0x43.Parent = PictureBox1
        lblRC4Title_Key_0x43.Location = _
            New System.Drawing.Point(lblRC4Title_Key_0x43.Location.X - PictureBox1.Location.X, _
                                     lblRC4Title_Key_0x43.Location.Y - PictureBox1.Location.Y)
        lblRC4Up_Key_0x42.Text = ""
        lblRC4Up_Key_0x42.Parent = PictureBox1
        lblRC4Up_Key_0x42.Location = _
            New System.Drawing.Point(lblRC4Up_Key_0x42.Location.X - PictureBox1.Location.X, _
                                     lblRC4Up_Key_0x42.Location.Y - PictureBox1.Location.Y)
        lblRC4VolDown_Key_0x0A.Text = ""
        lblRC4VolDown_Key_0x0A.Parent = PictureBox1
        lblRC4VolDown_Key_0x0A.Location = _
            New System.Drawing.Point(lblRC4VolDown_Key_0x0A.Location.X - PictureBox1.Location.X, _
                                     lblRC4VolDown_Key_0x0A.Location.Y - PictureBox1.Location.Y)
        lblRC4VolUp_Key_0x09.Text = ""
        lblRC4VolUp_Key_0x09.Parent = PictureBox1
        lblRC4VolUp_Key_0x09.Location = _
            New System.Drawing.Point(lblRC4VolUp_Key_0x09.Location.X - PictureBox1.Location.X, _
                                     lblRC4VolUp_Key_0x09.Location.Y - PictureBox1.Location.Y)
        ' The second group repeats the same steps for the In2 labels, which share the key suffixes
        ' of the first group but are attached to PictureBox2 and offset by PictureBox2's Location.
        lblRC4In2Back_Key_0x47.Text = ""
        lblRC4In2Back_Key_0x47.Parent = PictureBox2
        lblRC4In2Back_Key_0x47.Location = _
            New System.Drawing.Point(lblRC4In2Back_Key_0x47.Location.X - PictureBox2.Location.X, _
                                     lblRC4In2Back_Key_0x47.Location.Y - PictureBox2.Location.Y)
        lblRC4In2Btn1_Key_0x11.Text = ""
        lblRC4In2Btn1_Key_0x11.Parent = PictureBox2
        lblRC4In2Btn1_Key_0x11.Location = _
            New System.Drawing.Point(lblRC4In2Btn1_Key_0x11.Location.X - PictureBox2.Location.X, _
                                     lblRC4In2Btn1_Key_0x11.Location.Y - PictureBox2.Location.Y)
        lblRC4In2Btn2_Key_0x12.Text = ""
        lblRC4In2Btn2_Key_0x12.Parent = PictureBox2
        lblRC4In2Btn2_Key_0x12.Location = _
            New System.Drawing.Point(lblRC4In2Btn2_Key_0x12.Location.X - PictureBox2.Location.X, _
                                     lblRC4In2Btn2_Key_0x12.Location.Y - PictureBox2.Location.Y)
        lblRC4In2Btn3_Key_0x13.Text = ""
        lblRC4In2Btn3_Key_0x13.Parent = PictureBox2
        lblRC4In2Btn3_Key_0x13.Location = _
            New System.Drawing.Point(lblRC4In2Btn3_Key_0x13.Location.X - PictureBox2.Location.X, _
                                     lblRC4In2Btn3_Key_0x13.Location.Y - PictureBox2.Location.Y)
        lblRC4In2Btn4_Key_0x14.Text = ""
        lblRC4In2Btn4_Key_0x14.Parent = PictureBox2
        lblRC4In2Btn4_Key_0x14.Location = _
            New System.Drawing.Point(lblRC4In2Btn4_Key_0x14.Location.X - PictureBox2.Location.X, _
                                     lblRC4In2Btn4_Key_0x14.Location.Y - PictureBox2.Location.Y)
        lblRC4In2BtnA_Key_0x21.Text = ""
        lblRC4In2BtnA_Key_0x21.Parent = PictureBox2
        lblRC4In2BtnA_Key_0x21.Location = _
            New System.Drawing.Point(lblRC4In2BtnA_Key_0x21.Location.X - PictureBox2.Location.X, _
                                     lblRC4In2BtnA_Key_0x21.Location.Y - PictureBox2.Location.Y)
        lblRC4In2BtnB_Key_0x22.Text = ""
        lblRC4In2BtnB_Key_0x22.Parent = PictureBox2
        lblRC4In2BtnB_Key_0x22.Location = _
            New System.Drawing.Point(lblRC4In2BtnB_Key_0x22.Location.X - PictureBox2.Location.X, _
                                     lblRC4In2BtnB_Key_0x22.Location.Y - PictureBox2.Location.Y)
        lblRC4In2BtnC_Key_0x23.Text = ""
        lblRC4In2BtnC_Key_0x23.Parent = PictureBox2
        lblRC4In2BtnC_Key_0x23.Location = _
            New System.Drawing.Point(lblRC4In2BtnC_Key_0x23.Location.X - PictureBox2.Location.X, _
                                     lblRC4In2BtnC_Key_0x23.Location.Y - PictureBox2.Location.Y)
        lblRC4In2BtnD_Key_0x24.Text = ""
        lblRC4In2BtnD_Key_0x24.Parent = PictureBox2
        lblRC4In2BtnD_Key_0x24.Location = _
            New System.Drawing.Point(lblRC4In2BtnD_Key_0x24.Location.X - PictureBox2.Location.X, _
                                     lblRC4In2BtnD_Key_0x24.Location.Y - PictureBox2.Location.Y)
        lblRC4In2Down_Key_0x48.Text = ""
        lblRC4In2Down_Key_0x48.Parent = PictureBox2
        lblRC4In2Down_Key_0x48.Location = _
            New System.Drawing.Point(lblRC4In2Down_Key_0x48.Location.X - PictureBox2.Location.X, _
                                     lblRC4In2Down_Key_0x48.Location.Y - PictureBox2.Location.Y)
        lblRC4In2Enter_Key_0x45.Text = ""
        lblRC4In2Enter_Key_0x45.Parent = PictureBox2
        lblRC4In2Enter_Key_0x45.Location = _
            New System.Drawing.Point(lblRC4In2Enter_Key_0x45.Location.X - PictureBox2.Location.X, _
                                     lblRC4In2Enter_Key_0x45.Location.Y - PictureBox2.Location.Y)
        lblRC4In2Esc_Key_0x49.Text = ""
        lblRC4In2Esc_Key_0x49.Parent = PictureBox2
        lblRC4In2Esc_Key_0x49.Location = _
            New System.Drawing.Point(lblRC4In2Esc_Key_0x49.Location.X - PictureBox2.Location.X, _
                                     lblRC4In2Esc_Key_0x49.Location.Y - PictureBox2.Location.Y)
        lblRC4In2FF_Key_0x35.Text = ""
        lblRC4In2FF_Key_0x35.Parent = PictureBox2
        lblRC4In2FF_Key_0x35.Location = _
            New System.Drawing.Point(lblRC4In2FF_Key_0x35.Location.X - PictureBox2.Location.X, _
                                     lblRC4In2FF_Key_0x35.Location.Y - PictureBox2.Location.Y)
        lblRC4In2Left_Key_0x44.Text = ""
        lblRC4In2Left_Key_0x44.Parent = PictureBox2
        lblRC4In2Left_Key_0x44.Location = _
            New System.Drawing.Point(lblRC4In2Left_Key_0x44.Location.X - PictureBox2.Location.X, _
                                     lblRC4In2Left_Key_0x44.Location.Y - PictureBox2.Location.Y)
        lblRC4In2Menu_Key_0x41.Text = ""
        lblRC4In2Menu_Key_0x41.Parent = PictureBox2
        lblRC4In2Menu_Key_0x41.Location = _
            New System.Drawing.Point(lblRC4In2Menu_Key_0x41.Location.X - PictureBox2.Location.X, _
                                     lblRC4In2Menu_Key_0x41.Location.Y - PictureBox2.Location.Y)
        lblRC4In2Mute_Key_0x0B.Text = ""
        lblRC4In2Mute_Key_0x0B.Parent = PictureBox2
        lblRC4In2Mute_Key_0x0B.Location = _
            New System.Drawing.Point(lblRC4In2Mute_Key_0x0B.Location.X - PictureBox2.Location.X, _
                                     lblRC4In2Mute_Key_0x0B.Location.Y - PictureBox2.Location.Y)
        lblRC4In2Off_Key_0x02.Text = ""
        lblRC4In2Off_Key_0x02.Parent = PictureBox2
        lblRC4In2Off_Key_0x02.Location = _
            New System.Drawing.Point(lblRC4In2Off_Key_0x02.Location.X - PictureBox2.Location.X, _
                                     lblRC4In2Off_Key_0x02.Location.Y - PictureBox2.Location.Y)
        lblRC4In2On_Key_0x01.Text = ""
        lblRC4In2On_Key_0x01.Parent = PictureBox2
        lblRC4In2On_Key_0x01.Location = _
            New System.Drawing.Point(lblRC4In2On_Key_0x01.Location.X - PictureBox2.Location.X, _
                                     lblRC4In2On_Key_0x01.Location.Y - PictureBox2.Location.Y)
        lblRC4In2Pause_Key_0x33.Text = ""
        lblRC4In2Pause_Key_0x33.Parent = PictureBox2
        lblRC4In2Pause_Key_0x33.Location = _
            New System.Drawing.Point(lblRC4In2Pause_Key_0x33.Location.X - PictureBox2.Location.X, _
                                     lblRC4In2Pause_Key_0x33.Location.Y - PictureBox2.Location.Y)
        lblRC4In2Play_Key_0x31.Text = ""
        lblRC4In2Play_Key_0x31.Parent = PictureBox2
        lblRC4In2Play_Key_0x31.Location = _
            New System.Drawing.Point(lblRC4In2Play_Key_0x31.Location.X - PictureBox2.Location.X, _
                                     lblRC4In2Play_Key_0x31.Location.Y - PictureBox2.Location.Y)
        lblRC4In2Rigth_Key_0x46.Text = ""
        lblRC4In2Rigth_Key_0x46.Parent = PictureBox2
        lblRC4In2Rigth_Key_0x46.Location = _
            New System.Drawing.Point(lblRC4In2Rigth_Key_0x46.Location.X - PictureBox2.Location.X, _
                                     lblRC4In2Rigth_Key_0x46.Location.Y - PictureBox2.Location.Y)
        lblRC4In2RW_Key_0x34.Text = ""
        lblRC4In2RW_Key_0x34.Parent = PictureBox2
        ' The In2 label with the _Key_0x34 suffix is spelled RW here, while its PictureBox1
        ' counterpart is spelled Rw; the two are separate controls.
        lblRC4In2RW_Key_0x34.Location = _
            New System.Drawing.Point(lblRC4In2RW_Key_0x34.Location.X - PictureBox2.Location.X, _
                                     lblRC4In2RW_Key_0x34.Location.Y - PictureBox2.Location.Y)
        lblRC4In2Stop_Key_0x32.Text = ""
        lblRC4In2Stop_Key_0x32.Parent = PictureBox2
        lblRC4In2Stop_Key_0x32.Location = _
            New System.Drawing.Point(lblRC4In2Stop_Key_0x32.Location.X - PictureBox2.Location.X, _
                                     lblRC4In2Stop_Key_0x32.Location.Y - PictureBox2.Location.Y)
        lblRC4In2Title_Key_0x43.Text = ""
        lblRC4In2Title_Key_0x43.Parent = PictureBox2
        lblRC4In2Title_Key_0x43.Location = _
            New System.Drawing.Point(lblRC4In2Title_Key_0x43.Location.X - PictureBox2.Location.X, _
                                     lblRC4In2Title_Key_0x43.Location.Y - PictureBox2.Location.Y)
        lblRC4In2Up_Key_0x42.Text = ""
        lblRC4In2Up_Key_0x42.Parent = PictureBox2
        lblRC4In2Up_Key_0x42.Location = _
            New System.Drawing.Point(lblRC4In2Up_Key_0x42.Location.X - PictureBox2.Location.X, _
                                     lblRC4In2Up_Key_0x42.Location.Y - PictureBox2.Location.Y)
        lblRC4In2VolDown_Key_0x0A.Text = ""
        lblRC4In2VolDown_Key_0x0A.Parent = PictureBox2
        lblRC4In2VolDown_Key_0x0A.Location = _
            New System.Drawing.Point(lblRC4In2VolDown_Key_0x0A.Location.X - PictureBox2.Location.X, _
                                     lblRC4In2VolDown_Key_0x0A.Location.Y - PictureBox2.Location.Y)
        lblRC4In2VolUp_Key_0x09.Text = ""
        lblRC4In2VolUp_Key_0x09.Parent = PictureBox2
        lblRC4In2VolUp_Key_0x09.Location = _
            New System.Drawing.Point(lblRC4In2VolUp_Key_0x09.Location.X - PictureBox2.Location.X, _
                                     lblRC4In2VolUp_Key_0x09.Location.Y - PictureBox2.Location.Y)
    End Sub

    ''' <summary>
    ''' Shown is raised the first time the form is displayed, so this check runs once and the notice
    ''' opens over an already visible main form.
    ''' </summary>
    Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' AndAlso stops before Count is read when GetVendors returns Nothing; a non-empty vendor
        ' list skips the notice, and both a Nothing list and an empty list fall through to it.
        If (Not (Drivers.GetInstance().GetVendors() Is Nothing)) AndAlso (Drivers.GetInstance().GetVendors().Count <> 0) Then
            Return
        End If
        ' ShowDialog is modal, so the main form cannot be used until the notice is closed; nothing
        ' is done with its result.
        Call NoDriversNoticeDlg.ShowDialog()
    End Sub

    ''' <summary>
    ''' Replaces every column and row style of the given table with AutoSize styles, so any earlier
    ''' Absolute or Percent sizing is discarded and each row and column sizes to its content.
    ''' </summary>
    Private Sub ResetTable(ByRef table As TableLayoutPanel)
        ' Styles are cleared before adding, so repeated calls do not grow the lists past 64
        ' entries each.
        table.ColumnStyles.Clear()
        ' Sixteen passes of four Add calls each produce 64 column styles, covering column indexes
        ' 0 to 63.
        For k As Integer = 1 To 16
            table.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
            table.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
            table.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
            table.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
        Next

        ' Rows get the same treatment: 16 times 4 gives 64 AutoSize row styles, independent of the
        ' column loop above.
        table.RowStyles.Clear()
        For k As Integer = 1 To 16
            table.RowStyles.Add(New RowStyle(SizeType.AutoSize))
            table.RowStyles.Add(New RowStyle(SizeType.AutoSize))
            table.RowStyles.Add(New RowStyle(SizeType.AutoSize))
            table.RowStyles.Add(New RowStyle(SizeType.AutoSize))
        Next
    End Sub

    Private Sub ResetTableDevice()
        ' tblDevice is the only table this form resets through this wrapper; the shared logic
        ' lives in ResetTable.
        ResetTable(tblDevice)
    End Sub

    ''' <summary>
    ''' Maps a visual button index to its logical index through the RCDevice singleton and returns
    ''' the result boxed as Object. When no button matches, the method returns 0, so a caller cannot
    ''' tell a missing button from a button whose logical index is 0.
    ''' </summary>
    Private Function VisualToLogicalIndex(ByVal index As Integer) As Object
        ' CByte throws an OverflowException for index values below 0 or above 255, so the caller
        ' must keep the index within a byte's range.
        Dim btn As RCButton = RCDevice.GetInstance().GetButtonByVisualIndex(CByte(index))
        If btn IsNot Nothing Then
            ' Only a matching button supplies a logical index; any other result comes from the
            ' fallback below.
            Return btn.LogicalIndex
        End If
        ' The integer 0 is returned instead of Nothing, so callers that unbox the result get a
        ' number in every case.
        Return 0
    End Function

    ''' <summary>
    ''' Mirror of VisualToLogicalIndex: it looks up the button by logical index and returns its
    ''' visual index, with the same 0 fallback and the same byte range limit on the input.
    ''' </summary>
    Private Function LogicalToVisualIndex(ByVal index As Integer) As Object
        ' GetInstance is called here without parentheses, which Visual Basic allows for a call
        ' that takes no arguments; it reaches the same singleton as in VisualToLogicalIndex.
        Dim btn As RCButton = RCDevice.GetInstance.GetButtonByLogicalIndex(CByte(index))
        If btn IsNot Nothing Then
            Return btn.VisualIndex
        End If
        Return 0
    End Function

    Private Function GetTypeByDeviceDetail(ByVal details As Globals.DeviceDetail) As Globals.DeviceTypes
        ' The device type is worked out only from the detail's motherboard and type fields, and
        ' the lookup itself is done by Globals.GetTypeByDeviceFactorySettings; no other field of
        ' the detail affects the result.
        Return Globals.GetTypeByDeviceFactorySettings(details.motherboard, details.type)
    End Function

End Class
