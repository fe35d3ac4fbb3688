Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblRC4Btn3_Key_0x13 As System.Windows.Forms.Label
    Friend WithEvents lblRC4Btn2_Key_0x12 As System.Windows.Forms.Label
    Friend WithEvents lblRC4Btn1_Key_0x11 As System.Windows.Forms.Label
    Friend WithEvents lblRC4Off_Key_0x02 As System.Windows.Forms.Label
    Friend WithEvents lblRC4Enter_Key_0x45 As System.Windows.Forms.Label
    Friend WithEvents lblRC4BtnD_Key_0x24 As System.Windows.Forms.Label
    Friend WithEvents lblRC4BtnC_Key_0x23 As System.Windows.Forms.Label
    Friend WithEvents lblRC4BtnB_Key_0x22 As System.Windows.Forms.Label
    Friend WithEvents lblRC4BtnA_Key_0x21 As System.Windows.Forms.Label
    Friend WithEvents lblRC4Rw_Key_0x34 As System.Windows.Forms.Label
    Friend WithEvents lblRC4FF_Key_0x35 As System.Windows.Forms.Label
    Friend WithEvents lblRC4Mute_Key_0x0B As System.Windows.Forms.Label
    Friend WithEvents lblRC4Stop_Key_0x32 As System.Windows.Forms.Label
    Friend WithEvents lblRC4Play_Key_0x31 As System.Windows.Forms.Label
    Friend WithEvents lblRC4Pause_Key_0x33 As System.Windows.Forms.Label
    Friend WithEvents lblRC4VolDown_Key_0x0A As System.Windows.Forms.Label
    Friend WithEvents lblRC4VolUp_Key_0x09 As System.Windows.Forms.Label
    Friend WithEvents lblRC4Esc_Key_0x49 As System.Windows.Forms.Label
    Friend WithEvents lblRC4Back_Key_0x47 As System.Windows.Forms.Label
    Friend WithEvents lblRC4Title_Key_0x43 As System.Windows.Forms.Label
    Friend WithEvents lblRC4Left_Key_0x44 As System.Windows.Forms.Label
    Friend WithEvents tabDeviceRC4_2 As System.Windows.Forms.TabPage
    Friend WithEvents lblRC4In2Enter_Key_0x45 As System.Windows.Forms.Label
    Friend WithEvents lblRC4In2BtnD_Key_0x24 As System.Windows.Forms.Label
    Friend WithEvents lblRC4In2BtnC_Key_0x23 As System.Windows.Forms.Label
    Friend WithEvents lblRC4In2BtnB_Key_0x22 As System.Windows.Forms.Label
    Friend WithEvents lblRC4In2BtnA_Key_0x21 As System.Windows.Forms.Label
    Friend WithEvents lblRC4In2RW_Key_0x34 As System.Windows.Forms.Label
    Friend WithEvents lblRC4In2FF_Key_0x35 As System.Windows.Forms.Label
    Friend WithEvents lblRC4In2Mute_Key_0x0B As System.Windows.Forms.Label
    Friend WithEvents lblRC4In2Stop_Key_0x32 As System.Windows.Forms.Label
    Friend WithEvents lblRC4In2Play_Key_0x31 As System.Windows.Forms.Label
    Friend WithEvents lblRC4In2Pause_Key_0x33 As System.Windows.Forms.Label
    Friend WithEvents lblRC4In2VolDown_Key_0x0A As System.Windows.Forms.Label
    Friend WithEvents lblRC4In2VolUp_Key_0x09 As System.Windows.Forms.Label
    Friend WithEvents lblRC4In2Esc_Key_0x49 As System.Windows.Forms.Label
    Friend WithEvents lblRC4In2Back_Key_0x47 As System.Windows.Forms.Label
    Friend WithEvents lblRC4In2Title_Key_0x43 As System.Windows.Forms.Label
    Friend WithEvents lblRC4In2Left_Key_0x44 As System.Windows.Forms.Label
End Class
