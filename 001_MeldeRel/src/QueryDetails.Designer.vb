<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class QueryDetails
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(QueryDetails))
        Me.tabQueryDetails = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.grpQuerySamplingTime = New System.Windows.Forms.GroupBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel
        Me.txtTimeOut = New System.Windows.Forms.TextBox
        Me.txtQueryPolingTime = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.lblQueryName = New System.Windows.Forms.Label
        Me.pnlSerialCommand = New System.Windows.Forms.Panel
        Me.grpCommandFormat = New System.Windows.Forms.GroupBox
        Me.rbnFormatString = New System.Windows.Forms.RadioButton
        Me.rbnFormatDecimal = New System.Windows.Forms.RadioButton
        Me.rbnFormatHex = New System.Windows.Forms.RadioButton
        Me.Label12 = New System.Windows.Forms.Label
        Me.grpExpectedResult = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel
        Me.cmbxStatus5 = New System.Windows.Forms.ComboBox
        Me.txtRes5 = New System.Windows.Forms.TextBox
        Me.txtResName5 = New System.Windows.Forms.TextBox
        Me.cmbxStatus4 = New System.Windows.Forms.ComboBox
        Me.txtRes4 = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.cmbxStatus3 = New System.Windows.Forms.ComboBox
        Me.cmbxStatus1 = New System.Windows.Forms.ComboBox
        Me.cmbxStatus2 = New System.Windows.Forms.ComboBox
        Me.txtResName3 = New System.Windows.Forms.TextBox
        Me.txtResName1 = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.txtRes1 = New System.Windows.Forms.TextBox
        Me.txtRes3 = New System.Windows.Forms.TextBox
        Me.txtResName2 = New System.Windows.Forms.TextBox
        Me.txtRes2 = New System.Windows.Forms.TextBox
        Me.txtResName4 = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtQueryCmd = New System.Windows.Forms.TextBox
        Me.tabQueryFormat = New System.Windows.Forms.TabPage
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label22 = New System.Windows.Forms.Label
        Me.lblInfo = New System.Windows.Forms.Label
        Me.grpQueryFormat = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.cmbxResponseUnits = New System.Windows.Forms.ComboBox
        Me.cmbxEndianType = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.numBeginByte = New System.Windows.Forms.NumericUpDown
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtStopValue = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbxAnswFormat = New System.Windows.Forms.ComboBox
        Me.cmbxStop = New System.Windows.Forms.ComboBox
        Me.tabAlerts = New System.Windows.Forms.TabPage
        Me.lblPowerAlertsHelp = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lblLampAlertsHelp = New System.Windows.Forms.Label
        Me.chbxAlertsEnabled = New System.Windows.Forms.CheckBox
        Me.grpAlerts = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel
        Me.txtCriticalAlerts = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtWarningAlerts = New System.Windows.Forms.TextBox
        Me.txtMaxLampHour = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnApply = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.tabQueryDetails.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.grpQuerySamplingTime.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.pnlSerialCommand.SuspendLayout()
        Me.grpCommandFormat.SuspendLayout()
        Me.grpExpectedResult.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tabQueryFormat.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.grpQueryFormat.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.numBeginByte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabAlerts.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.grpAlerts.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabQueryDetails
        '
        Me.tabQueryDetails.Controls.Add(Me.TabPage1)
        Me.tabQueryDetails.Controls.Add(Me.tabQueryFormat)
        Me.tabQueryDetails.Controls.Add(Me.tabAlerts)
        Me.tabQueryDetails.Location = New System.Drawing.Point(12, 12)
        Me.tabQueryDetails.Name = "tabQueryDetails"
        Me.tabQueryDetails.SelectedIndex = 0
        Me.tabQueryDetails.Size = New System.Drawing.Size(648, 506)
        Me.tabQueryDetails.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.grpQuerySamplingTime)
        Me.TabPage1.Controls.Add(Me.lblQueryName)
        Me.TabPage1.Controls.Add(Me.pnlSerialCommand)
        Me.TabPage1.Controls.Add(Me.grpExpectedResult)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(640, 480)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Query Command Details"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'grpQuerySamplingTime
        '
        Me.grpQuerySamplingTime.Controls.Add(Me.Label25)
        Me.grpQuerySamplingTime.Controls.Add(Me.TableLayoutPanel4)
        Me.grpQuerySamplingTime.Controls.Add(Me.Label24)
        Me.grpQuerySamplingTime.Location = New System.Drawing.Point(658, 511)
        Me.grpQuerySamplingTime.Name = "grpQuerySamplingTime"
        Me.grpQuerySamplingTime.Size = New System.Drawing.Size(56, 27)
        Me.grpQuerySamplingTime.TabIndex = 8
        Me.grpQuerySamplingTime.TabStop = False
        Me.grpQuerySamplingTime.Text = "Query Settings"
        Me.grpQuerySamplingTime.Visible = False
        '
        'Label25
        '
        Me.Label25.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(105, 33)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(24, 13)
        Me.Label25.TabIndex = 18
        Me.Label25.Text = "sec"
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.AutoSize = True
        Me.TableLayoutPanel4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel4.Controls.Add(Me.txtTimeOut, 1, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.txtQueryPolingTime, 1, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.Label30, 0, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.Label23, 0, 1)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(13, 34)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 3
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(171, 52)
        Me.TableLayoutPanel4.TabIndex = 17
        '
        'txtTimeOut
        '
        Me.txtTimeOut.Location = New System.Drawing.Point(88, 29)
        Me.txtTimeOut.MaxLength = 5
        Me.txtTimeOut.Name = "txtTimeOut"
        Me.txtTimeOut.Size = New System.Drawing.Size(80, 20)
        Me.txtTimeOut.TabIndex = 19
        Me.txtTimeOut.Text = "5"
        Me.txtTimeOut.Visible = False
        '
        'txtQueryPolingTime
        '
        Me.txtQueryPolingTime.Location = New System.Drawing.Point(88, 3)
        Me.txtQueryPolingTime.MaxLength = 4
        Me.txtQueryPolingTime.Name = "txtQueryPolingTime"
        Me.txtQueryPolingTime.Size = New System.Drawing.Size(80, 20)
        Me.txtQueryPolingTime.TabIndex = 18
        Me.txtQueryPolingTime.Text = "11"
        '
        'Label30
        '
        Me.Label30.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(3, 32)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(79, 13)
        Me.Label30.TabIndex = 5
        Me.Label30.Text = "Comm TimeOut"
        Me.Label30.Visible = False
        '
        'Label23
        '
        Me.Label23.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(6, 6)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(73, 13)
        Me.Label23.TabIndex = 15
        Me.Label23.Text = "Poling interval"
        '
        'Label24
        '
        Me.Label24.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(105, 7)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(24, 13)
        Me.Label24.TabIndex = 16
        Me.Label24.Text = "sec"
        '
        'lblQueryName
        '
        Me.lblQueryName.AutoSize = True
        Me.lblQueryName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblQueryName.Location = New System.Drawing.Point(21, 22)
        Me.lblQueryName.Name = "lblQueryName"
        Me.lblQueryName.Size = New System.Drawing.Size(122, 16)
        Me.lblQueryName.TabIndex = 7
        Me.lblQueryName.Text = "Query Name ......"
        '
        'pnlSerialCommand
        '
        Me.pnlSerialCommand.Controls.Add(Me.grpCommandFormat)
        Me.pnlSerialCommand.Controls.Add(Me.Label12)
        Me.pnlSerialCommand.Location = New System.Drawing.Point(15, 305)
        Me.pnlSerialCommand.Name = "pnlSerialCommand"
        Me.pnlSerialCommand.Size = New System.Drawing.Size(548, 135)
        Me.pnlSerialCommand.TabIndex = 19
        '
        'grpCommandFormat
        '
        Me.grpCommandFormat.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.grpCommandFormat.Controls.Add(Me.rbnFormatString)
        Me.grpCommandFormat.Controls.Add(Me.rbnFormatDecimal)
        Me.grpCommandFormat.Controls.Add(Me.rbnFormatHex)
        Me.grpCommandFormat.Location = New System.Drawing.Point(284, 65)
        Me.grpCommandFormat.Name = "grpCommandFormat"
        Me.grpCommandFormat.Size = New System.Drawing.Size(187, 44)
        Me.grpCommandFormat.TabIndex = 4
        Me.grpCommandFormat.TabStop = False
        Me.grpCommandFormat.Text = "Display command string as"
        '
        'rbnFormatString
        '
        Me.rbnFormatString.AutoSize = True
        Me.rbnFormatString.Checked = True
        Me.rbnFormatString.Location = New System.Drawing.Point(125, 19)
        Me.rbnFormatString.Name = "rbnFormatString"
        Me.rbnFormatString.Size = New System.Drawing.Size(52, 17)
        Me.rbnFormatString.TabIndex = 2
        Me.rbnFormatString.TabStop = True
        Me.rbnFormatString.Text = "ASCII"
        Me.rbnFormatString.UseVisualStyleBackColor = True
        '
        'rbnFormatDecimal
        '
        Me.rbnFormatDecimal.AutoSize = True
        Me.rbnFormatDecimal.Location = New System.Drawing.Point(56, 19)
        Me.rbnFormatDecimal.Name = "rbnFormatDecimal"
        Me.rbnFormatDecimal.Size = New System.Drawing.Size(63, 17)
        Me.rbnFormatDecimal.TabIndex = 1
        Me.rbnFormatDecimal.Text = "Decimal"
        Me.rbnFormatDecimal.UseVisualStyleBackColor = True
        '
        'rbnFormatHex
        '
        Me.rbnFormatHex.AutoSize = True
        Me.rbnFormatHex.Location = New System.Drawing.Point(6, 19)
        Me.rbnFormatHex.Name = "rbnFormatHex"
        Me.rbnFormatHex.Size = New System.Drawing.Size(44, 17)
        Me.rbnFormatHex.TabIndex = 0
        Me.rbnFormatHex.Text = "Hex"
        Me.rbnFormatHex.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(11, 8)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(346, 130)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = resources.GetString("Label12.Text")
        '
        'grpExpectedResult
        '
        Me.grpExpectedResult.Controls.Add(Me.TableLayoutPanel5)
        Me.grpExpectedResult.Location = New System.Drawing.Point(15, 109)
        Me.grpExpectedResult.Name = "grpExpectedResult"
        Me.grpExpectedResult.Size = New System.Drawing.Size(617, 190)
        Me.grpExpectedResult.TabIndex = 5
        Me.grpExpectedResult.TabStop = False
        Me.grpExpectedResult.Text = "Expected Result Table"
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.AutoSize = True
        Me.TableLayoutPanel5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel5.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutPanel5.ColumnCount = 3
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel5.Controls.Add(Me.cmbxStatus5, 2, 5)
        Me.TableLayoutPanel5.Controls.Add(Me.txtRes5, 1, 5)
        Me.TableLayoutPanel5.Controls.Add(Me.txtResName5, 0, 5)
        Me.TableLayoutPanel5.Controls.Add(Me.cmbxStatus4, 2, 4)
        Me.TableLayoutPanel5.Controls.Add(Me.txtRes4, 1, 4)
        Me.TableLayoutPanel5.Controls.Add(Me.Label27, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.cmbxStatus3, 2, 3)
        Me.TableLayoutPanel5.Controls.Add(Me.cmbxStatus1, 2, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.cmbxStatus2, 2, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.txtResName3, 0, 3)
        Me.TableLayoutPanel5.Controls.Add(Me.txtResName1, 0, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.Label29, 2, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.txtRes1, 1, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.txtRes3, 1, 3)
        Me.TableLayoutPanel5.Controls.Add(Me.txtResName2, 0, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.txtRes2, 1, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.txtResName4, 0, 4)
        Me.TableLayoutPanel5.Controls.Add(Me.Label26, 1, 0)
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(11, 29)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 6
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(597, 155)
        Me.TableLayoutPanel5.TabIndex = 26
        '
        'cmbxStatus5
        '
        Me.cmbxStatus5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbxStatus5.FormattingEnabled = True
        Me.cmbxStatus5.Items.AddRange(New Object() {"OK", "Warning", "Error", "Notice"})
        Me.cmbxStatus5.Location = New System.Drawing.Point(475, 130)
        Me.cmbxStatus5.Name = "cmbxStatus5"
        Me.cmbxStatus5.Size = New System.Drawing.Size(118, 21)
        Me.cmbxStatus5.TabIndex = 28
        '
        'txtRes5
        '
        Me.txtRes5.Location = New System.Drawing.Point(100, 130)
        Me.txtRes5.Name = "txtRes5"
        Me.txtRes5.Size = New System.Drawing.Size(368, 20)
        Me.txtRes5.TabIndex = 28
        '
        'txtResName5
        '
        Me.txtResName5.Location = New System.Drawing.Point(4, 130)
        Me.txtResName5.Name = "txtResName5"
        Me.txtResName5.Size = New System.Drawing.Size(89, 20)
        Me.txtResName5.TabIndex = 28
        '
        'cmbxStatus4
        '
        Me.cmbxStatus4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbxStatus4.FormattingEnabled = True
        Me.cmbxStatus4.Items.AddRange(New Object() {"OK", "Warning", "Error", "Notice"})
        Me.cmbxStatus4.Location = New System.Drawing.Point(475, 102)
        Me.cmbxStatus4.Name = "cmbxStatus4"
        Me.cmbxStatus4.Size = New System.Drawing.Size(118, 21)
        Me.cmbxStatus4.TabIndex = 27
        '
        'txtRes4
        '
        Me.txtRes4.Location = New System.Drawing.Point(100, 102)
        Me.txtRes4.Name = "txtRes4"
        Me.txtRes4.Size = New System.Drawing.Size(368, 20)
        Me.txtRes4.TabIndex = 27
        '
        'Label27
        '
        Me.Label27.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(14, 1)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(68, 13)
        Me.Label27.TabIndex = 26
        Me.Label27.Text = "Result Name"
        '
        'cmbxStatus3
        '
        Me.cmbxStatus3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbxStatus3.FormattingEnabled = True
        Me.cmbxStatus3.Items.AddRange(New Object() {"OK", "Warning", "Error", "Notice"})
        Me.cmbxStatus3.Location = New System.Drawing.Point(475, 74)
        Me.cmbxStatus3.Name = "cmbxStatus3"
        Me.cmbxStatus3.Size = New System.Drawing.Size(118, 21)
        Me.cmbxStatus3.TabIndex = 24
        '
        'cmbxStatus1
        '
        Me.cmbxStatus1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbxStatus1.FormattingEnabled = True
        Me.cmbxStatus1.Items.AddRange(New Object() {"OK", "Warning", "Error", "Notice"})
        Me.cmbxStatus1.Location = New System.Drawing.Point(475, 18)
        Me.cmbxStatus1.Name = "cmbxStatus1"
        Me.cmbxStatus1.Size = New System.Drawing.Size(118, 21)
        Me.cmbxStatus1.TabIndex = 20
        '
        'cmbxStatus2
        '
        Me.cmbxStatus2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbxStatus2.FormattingEnabled = True
        Me.cmbxStatus2.Items.AddRange(New Object() {"OK", "Warning", "Error", "Notice"})
        Me.cmbxStatus2.Location = New System.Drawing.Point(475, 46)
        Me.cmbxStatus2.Name = "cmbxStatus2"
        Me.cmbxStatus2.Size = New System.Drawing.Size(118, 21)
        Me.cmbxStatus2.TabIndex = 23
        '
        'txtResName3
        '
        Me.txtResName3.Location = New System.Drawing.Point(4, 74)
        Me.txtResName3.Name = "txtResName3"
        Me.txtResName3.Size = New System.Drawing.Size(89, 20)
        Me.txtResName3.TabIndex = 15
        '
        'txtResName1
        '
        Me.txtResName1.Location = New System.Drawing.Point(4, 18)
        Me.txtResName1.Name = "txtResName1"
        Me.txtResName1.Size = New System.Drawing.Size(89, 20)
        Me.txtResName1.TabIndex = 13
        '
        'Label29
        '
        Me.Label29.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(515, 1)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(37, 13)
        Me.Label29.TabIndex = 22
        Me.Label29.Text = "Status"
        '
        'txtRes1
        '
        Me.txtRes1.Location = New System.Drawing.Point(100, 18)
        Me.txtRes1.Name = "txtRes1"
        Me.txtRes1.Size = New System.Drawing.Size(368, 20)
        Me.txtRes1.TabIndex = 2
        '
        'txtRes3
        '
        Me.txtRes3.Location = New System.Drawing.Point(100, 74)
        Me.txtRes3.Name = "txtRes3"
        Me.txtRes3.Size = New System.Drawing.Size(368, 20)
        Me.txtRes3.TabIndex = 12
        '
        'txtResName2
        '
        Me.txtResName2.Location = New System.Drawing.Point(4, 46)
        Me.txtResName2.Name = "txtResName2"
        Me.txtResName2.Size = New System.Drawing.Size(89, 20)
        Me.txtResName2.TabIndex = 14
        '
        'txtRes2
        '
        Me.txtRes2.Location = New System.Drawing.Point(100, 46)
        Me.txtRes2.Name = "txtRes2"
        Me.txtRes2.Size = New System.Drawing.Size(368, 20)
        Me.txtRes2.TabIndex = 3
        '
        'txtResName4
        '
        Me.txtResName4.Location = New System.Drawing.Point(4, 102)
        Me.txtResName4.Name = "txtResName4"
        Me.txtResName4.Size = New System.Drawing.Size(89, 20)
        Me.txtResName4.TabIndex = 27
        '
        'Label26
        '
        Me.Label26.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(242, 1)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(84, 13)
        Me.Label26.TabIndex = 20
        Me.Label26.Text = "Command String"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtQueryCmd)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 54)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(617, 49)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Query Command"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Command"
        '
        'txtQueryCmd
        '
        Me.txtQueryCmd.Location = New System.Drawing.Point(71, 19)
        Me.txtQueryCmd.Name = "txtQueryCmd"
        Me.txtQueryCmd.Size = New System.Drawing.Size(530, 20)
        Me.txtQueryCmd.TabIndex = 4
        '
        'tabQueryFormat
        '
        Me.tabQueryFormat.Controls.Add(Me.Panel1)
        Me.tabQueryFormat.Controls.Add(Me.lblInfo)
        Me.tabQueryFormat.Controls.Add(Me.grpQueryFormat)
        Me.tabQueryFormat.Location = New System.Drawing.Point(4, 22)
        Me.tabQueryFormat.Name = "tabQueryFormat"
        Me.tabQueryFormat.Padding = New System.Windows.Forms.Padding(3)
        Me.tabQueryFormat.Size = New System.Drawing.Size(640, 480)
        Me.tabQueryFormat.TabIndex = 1
        Me.tabQueryFormat.Text = "QueryFormat"
        Me.tabQueryFormat.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label22)
        Me.Panel1.Location = New System.Drawing.Point(12, 227)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(474, 125)
        Me.Panel1.TabIndex = 20
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(11, 8)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(317, 104)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "Type in the Stop Value :" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Enclose char in quotation marks" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Prefix hex char with " & _
            """0x"" or ""$"", unprefixed values are in decimal" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "For example:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10 _
            ) & "1)   ""A""" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2)   0x0F" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3)   156" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'lblInfo
        '
        Me.lblInfo.AutoSize = True
        Me.lblInfo.Location = New System.Drawing.Point(313, 94)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(45, 13)
        Me.lblInfo.TabIndex = 7
        Me.lblInfo.Text = "Label22"
        Me.lblInfo.Visible = False
        '
        'grpQueryFormat
        '
        Me.grpQueryFormat.Controls.Add(Me.TableLayoutPanel1)
        Me.grpQueryFormat.Location = New System.Drawing.Point(6, 15)
        Me.grpQueryFormat.Name = "grpQueryFormat"
        Me.grpQueryFormat.Size = New System.Drawing.Size(301, 182)
        Me.grpQueryFormat.TabIndex = 6
        Me.grpQueryFormat.TabStop = False
        Me.grpQueryFormat.Text = "Query Format"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbxResponseUnits, 1, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbxEndianType, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Label9, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.Label8, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.numBeginByte, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.txtStopValue, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbxAnswFormat, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbxStop, 1, 2)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 16)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 9
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(292, 160)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'cmbxResponseUnits
        '
        Me.cmbxResponseUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbxResponseUnits.FormattingEnabled = True
        Me.cmbxResponseUnits.Items.AddRange(New Object() {"Hour", "Minutes", "Seconds", "None"})
        Me.cmbxResponseUnits.Location = New System.Drawing.Point(124, 136)
        Me.cmbxResponseUnits.Name = "cmbxResponseUnits"
        Me.cmbxResponseUnits.Size = New System.Drawing.Size(165, 21)
        Me.cmbxResponseUnits.TabIndex = 11
        '
        'cmbxEndianType
        '
        Me.cmbxEndianType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbxEndianType.FormattingEnabled = True
        Me.cmbxEndianType.Items.AddRange(New Object() {"Big Endian", "Little Endian"})
        Me.cmbxEndianType.Location = New System.Drawing.Point(124, 109)
        Me.cmbxEndianType.Name = "cmbxEndianType"
        Me.cmbxEndianType.Size = New System.Drawing.Size(165, 21)
        Me.cmbxEndianType.TabIndex = 9
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(18, 140)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(85, 13)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Response Units "
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 113)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(115, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Endian Type \ Bit Num"
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(22, 86)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 13)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Answer Format"
        '
        'numBeginByte
        '
        Me.numBeginByte.Location = New System.Drawing.Point(124, 3)
        Me.numBeginByte.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numBeginByte.Name = "numBeginByte"
        Me.numBeginByte.ReadOnly = True
        Me.numBeginByte.Size = New System.Drawing.Size(51, 20)
        Me.numBeginByte.TabIndex = 7
        Me.numBeginByte.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.numBeginByte.ThousandsSeparator = True
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(31, 59)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Stop Value"
        '
        'txtStopValue
        '
        Me.txtStopValue.Location = New System.Drawing.Point(124, 56)
        Me.txtStopValue.Name = "txtStopValue"
        Me.txtStopValue.Size = New System.Drawing.Size(165, 20)
        Me.txtStopValue.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(43, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Begin"
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(30, 33)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Terminated"
        '
        'cmbxAnswFormat
        '
        Me.cmbxAnswFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbxAnswFormat.FormattingEnabled = True
        Me.cmbxAnswFormat.Items.AddRange(New Object() {"Binary", "Ascii", "Hex", "Bit"})
        Me.cmbxAnswFormat.Location = New System.Drawing.Point(124, 82)
        Me.cmbxAnswFormat.Name = "cmbxAnswFormat"
        Me.cmbxAnswFormat.Size = New System.Drawing.Size(165, 21)
        Me.cmbxAnswFormat.TabIndex = 8
        '
        'cmbxStop
        '
        Me.cmbxStop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbxStop.FormattingEnabled = True
        Me.cmbxStop.Items.AddRange(New Object() {"Length", "Char"})
        Me.cmbxStop.Location = New System.Drawing.Point(124, 29)
        Me.cmbxStop.Name = "cmbxStop"
        Me.cmbxStop.Size = New System.Drawing.Size(165, 21)
        Me.cmbxStop.TabIndex = 7
        '
        'tabAlerts
        '
        Me.tabAlerts.Controls.Add(Me.lblPowerAlertsHelp)
        Me.tabAlerts.Controls.Add(Me.Panel2)
        Me.tabAlerts.Controls.Add(Me.chbxAlertsEnabled)
        Me.tabAlerts.Controls.Add(Me.grpAlerts)
        Me.tabAlerts.Location = New System.Drawing.Point(4, 22)
        Me.tabAlerts.Name = "tabAlerts"
        Me.tabAlerts.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAlerts.Size = New System.Drawing.Size(640, 480)
        Me.tabAlerts.TabIndex = 2
        Me.tabAlerts.Text = "Alerts"
        Me.tabAlerts.UseVisualStyleBackColor = True
        '
        'lblPowerAlertsHelp
        '
        Me.lblPowerAlertsHelp.AutoSize = True
        Me.lblPowerAlertsHelp.Location = New System.Drawing.Point(23, 61)
        Me.lblPowerAlertsHelp.Name = "lblPowerAlertsHelp"
        Me.lblPowerAlertsHelp.Size = New System.Drawing.Size(155, 52)
        Me.lblPowerAlertsHelp.TabIndex = 0
        Me.lblPowerAlertsHelp.Text = "Alerts Enabeld For :" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Communication Errors" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Unknown POWER_STATUS "
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblLampAlertsHelp)
        Me.Panel2.Location = New System.Drawing.Point(19, 229)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(369, 131)
        Me.Panel2.TabIndex = 21
        '
        'lblLampAlertsHelp
        '
        Me.lblLampAlertsHelp.AutoSize = True
        Me.lblLampAlertsHelp.Location = New System.Drawing.Point(3, 3)
        Me.lblLampAlertsHelp.Name = "lblLampAlertsHelp"
        Me.lblLampAlertsHelp.Size = New System.Drawing.Size(345, 52)
        Me.lblLampAlertsHelp.TabIndex = 1
        Me.lblLampAlertsHelp.Text = "Alerts Enabeld For :" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "-Warning Alerts = LAMP_HOUR value  > Warning Value > Critical Value" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "-Critical Alerts    = LAMP_HOUR value" & _
            "  > Critical Value   "
        '
        'chbxAlertsEnabled
        '
        Me.chbxAlertsEnabled.AutoSize = True
        Me.chbxAlertsEnabled.Location = New System.Drawing.Point(23, 24)
        Me.chbxAlertsEnabled.Name = "chbxAlertsEnabled"
        Me.chbxAlertsEnabled.Size = New System.Drawing.Size(94, 17)
        Me.chbxAlertsEnabled.TabIndex = 1
        Me.chbxAlertsEnabled.Text = "Alerts Enabled"
        Me.chbxAlertsEnabled.UseVisualStyleBackColor = True
        '
        'grpAlerts
        '
        Me.grpAlerts.Controls.Add(Me.TableLayoutPanel3)
        Me.grpAlerts.Location = New System.Drawing.Point(19, 118)
        Me.grpAlerts.Name = "grpAlerts"
        Me.grpAlerts.Size = New System.Drawing.Size(334, 108)
        Me.grpAlerts.TabIndex = 0
        Me.grpAlerts.TabStop = False
        Me.grpAlerts.Text = "Alerts"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.AutoSize = True
        Me.TableLayoutPanel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel3.ColumnCount = 4
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel3.Controls.Add(Me.txtCriticalAlerts, 1, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.Label18, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label20, 0, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.Label21, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Label19, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.txtWarningAlerts, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.txtMaxLampHour, 3, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.Label28, 2, 3)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(10, 19)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 4
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(325, 77)
        Me.TableLayoutPanel3.TabIndex = 4
        '
        'txtCriticalAlerts
        '
        Me.txtCriticalAlerts.Location = New System.Drawing.Point(62, 54)
        Me.txtCriticalAlerts.MaxLength = 5
        Me.txtCriticalAlerts.Name = "txtCriticalAlerts"
        Me.txtCriticalAlerts.Size = New System.Drawing.Size(75, 20)
        Me.txtCriticalAlerts.TabIndex = 13
        '
        'Label18
        '
        Me.Label18.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label18.Location = New System.Drawing.Point(3, 6)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(53, 13)
        Me.Label18.TabIndex = 14
        Me.Label18.Text = "Severity"
        '
        'Label20
        '
        Me.Label20.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(10, 57)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(38, 13)
        Me.Label20.TabIndex = 7
        Me.Label20.Text = "Critical"
        '
        'Label21
        '
        Me.Label21.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(6, 31)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(47, 13)
        Me.Label21.TabIndex = 6
        Me.Label21.Text = "Warning"
        '
        'Label19
        '
        Me.Label19.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label19.Location = New System.Drawing.Point(80, 6)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(39, 13)
        Me.Label19.TabIndex = 15
        Me.Label19.Text = "Value"
        '
        'txtWarningAlerts
        '
        Me.txtWarningAlerts.Location = New System.Drawing.Point(62, 28)
        Me.txtWarningAlerts.MaxLength = 5
        Me.txtWarningAlerts.Name = "txtWarningAlerts"
        Me.txtWarningAlerts.Size = New System.Drawing.Size(75, 20)
        Me.txtWarningAlerts.TabIndex = 16
        '
        'txtMaxLampHour
        '
        Me.txtMaxLampHour.Location = New System.Drawing.Point(231, 54)
        Me.txtMaxLampHour.MaxLength = 5
        Me.txtMaxLampHour.Name = "txtMaxLampHour"
        Me.txtMaxLampHour.Size = New System.Drawing.Size(91, 20)
        Me.txtMaxLampHour.TabIndex = 18
        '
        'Label28
        '
        Me.Label28.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label28.Location = New System.Drawing.Point(143, 57)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(82, 13)
        Me.Label28.TabIndex = 17
        Me.Label28.Text = "Max Lamp Hour"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.Controls.Add(Me.btnOK, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnApply, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Button1, 1, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(441, 524)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(219, 29)
        Me.TableLayoutPanel2.TabIndex = 11
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnOK.Location = New System.Drawing.Point(3, 3)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(67, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        '
        'btnApply
        '
        Me.btnApply.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnApply.Location = New System.Drawing.Point(149, 3)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(67, 23)
        Me.btnApply.TabIndex = 2
        Me.btnApply.Text = "Apply"
        '
        'Button1
        '
        Me.Button1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Button1.Location = New System.Drawing.Point(76, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(67, 23)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Cancel"
        '
        'QueryDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(666, 557)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.tabQueryDetails)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "QueryDetails"
        Me.Text = "Query Details"
        Me.tabQueryDetails.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.grpQuerySamplingTime.ResumeLayout(False)
        Me.grpQuerySamplingTime.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.pnlSerialCommand.ResumeLayout(False)
        Me.pnlSerialCommand.PerformLayout()
        Me.grpCommandFormat.ResumeLayout(False)
        Me.grpCommandFormat.PerformLayout()
        Me.grpExpectedResult.ResumeLayout(False)
        Me.grpExpectedResult.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tabQueryFormat.ResumeLayout(False)
        Me.tabQueryFormat.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.grpQueryFormat.ResumeLayout(False)
        Me.grpQueryFormat.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.numBeginByte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabAlerts.ResumeLayout(False)
        Me.tabAlerts.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.grpAlerts.ResumeLayout(False)
        Me.grpAlerts.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tabQueryDetails As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents tabQueryFormat As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtQueryCmd As System.Windows.Forms.TextBox
    Friend WithEvents grpExpectedResult As System.Windows.Forms.GroupBox
    Friend WithEvents grpQueryFormat As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents numBeginByte As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmbxAnswFormat As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtStopValue As System.Windows.Forms.TextBox
    Friend WithEvents cmbxStop As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbxEndianType As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbxResponseUnits As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lblQueryName As System.Windows.Forms.Label
    Friend WithEvents pnlSerialCommand As System.Windows.Forms.Panel
    Friend WithEvents grpCommandFormat As System.Windows.Forms.GroupBox
    Friend WithEvents rbnFormatString As System.Windows.Forms.RadioButton
    Friend WithEvents rbnFormatDecimal As System.Windows.Forms.RadioButton
    Friend WithEvents rbnFormatHex As System.Windows.Forms.RadioButton
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtResName2 As System.Windows.Forms.TextBox
    Friend WithEvents txtResName3 As System.Windows.Forms.TextBox
    Friend WithEvents tabAlerts As System.Windows.Forms.TabPage
    Friend WithEvents grpAlerts As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtCriticalAlerts As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtWarningAlerts As System.Windows.Forms.TextBox
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents chbxAlertsEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents grpQuerySamplingTime As System.Windows.Forms.GroupBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtTimeOut As System.Windows.Forms.TextBox
    Friend WithEvents txtQueryPolingTime As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblLampAlertsHelp As System.Windows.Forms.Label
    Friend WithEvents lblPowerAlertsHelp As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txtMaxLampHour As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents cmbxStatus1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbxStatus2 As System.Windows.Forms.ComboBox
    Friend WithEvents txtResName1 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txtRes1 As System.Windows.Forms.TextBox
    Friend WithEvents txtRes2 As System.Windows.Forms.TextBox
    Friend WithEvents cmbxStatus3 As System.Windows.Forms.ComboBox
    Friend WithEvents txtRes3 As System.Windows.Forms.TextBox
    Friend WithEvents cmbxStatus5 As System.Windows.Forms.ComboBox
    Friend WithEvents txtRes5 As System.Windows.Forms.TextBox
    Friend WithEvents txtResName5 As System.Windows.Forms.TextBox
    Friend WithEvents cmbxStatus4 As System.Windows.Forms.ComboBox
    Friend WithEvents txtRes4 As System.Windows.Forms.TextBox
    Friend WithEvents txtResName4 As System.Windows.Forms.TextBox
End Class
