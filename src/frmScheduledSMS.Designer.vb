Partial Class frmScheduledSMS
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.dgReminders = New System.Windows.Forms.DataGridView()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.rdoAll = New System.Windows.Forms.RadioButton()
        Me.rdoYear = New System.Windows.Forms.RadioButton()
        Me.rdoMonth = New System.Windows.Forms.RadioButton()
        Me.rdoWeek = New System.Windows.Forms.RadioButton()
        Me.rdoToday = New System.Windows.Forms.RadioButton()
        Me.nudTextLogs = New System.Windows.Forms.NumericUpDown()
        Me.txtLogs = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnShowSQL = New System.Windows.Forms.Button()
        Me.btnShowResult = New System.Windows.Forms.Button()
        Me.txtTest = New System.Windows.Forms.TextBox()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtID = New System.Windows.Forms.TextBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.nudSendMinute = New System.Windows.Forms.NumericUpDown()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.nudMinutesToSend = New System.Windows.Forms.NumericUpDown()
        Me.chkActivate = New System.Windows.Forms.CheckBox()
        Me.txtCoveredHours = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtPhone_Network = New System.Windows.Forms.TextBox()
        Me.btnSendSMSNow = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.chk24 = New System.Windows.Forms.CheckBox()
        Me.chk23 = New System.Windows.Forms.CheckBox()
        Me.chk22 = New System.Windows.Forms.CheckBox()
        Me.chk21 = New System.Windows.Forms.CheckBox()
        Me.chk20 = New System.Windows.Forms.CheckBox()
        Me.chk19 = New System.Windows.Forms.CheckBox()
        Me.chk18 = New System.Windows.Forms.CheckBox()
        Me.chk17 = New System.Windows.Forms.CheckBox()
        Me.chk16 = New System.Windows.Forms.CheckBox()
        Me.chk15 = New System.Windows.Forms.CheckBox()
        Me.chk14 = New System.Windows.Forms.CheckBox()
        Me.chk13 = New System.Windows.Forms.CheckBox()
        Me.chk12 = New System.Windows.Forms.CheckBox()
        Me.chk11 = New System.Windows.Forms.CheckBox()
        Me.chk10 = New System.Windows.Forms.CheckBox()
        Me.chk9 = New System.Windows.Forms.CheckBox()
        Me.chk8 = New System.Windows.Forms.CheckBox()
        Me.chk7 = New System.Windows.Forms.CheckBox()
        Me.chk6 = New System.Windows.Forms.CheckBox()
        Me.chk5 = New System.Windows.Forms.CheckBox()
        Me.chk4 = New System.Windows.Forms.CheckBox()
        Me.chk3 = New System.Windows.Forms.CheckBox()
        Me.chk2 = New System.Windows.Forms.CheckBox()
        Me.chk1 = New System.Windows.Forms.CheckBox()
        Me.btnScheduler = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rdoTypeCommand_Edit = New System.Windows.Forms.RadioButton()
        Me.rdoTypeMessage_Edit = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtModemToSend = New System.Windows.Forms.TextBox()
        Me.btnSaveReminder = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtPhoneNumberToSend = New System.Windows.Forms.TextBox()
        Me.txtMessageCommandToSend = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.btnRefreshdgUser = New System.Windows.Forms.Button()
        Me.txtUserFilter = New System.Windows.Forms.TextBox()
        Me.dgUser = New System.Windows.Forms.DataGridView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rdoTypeCommand = New System.Windows.Forms.RadioButton()
        Me.rdoTypeMessage = New System.Windows.Forms.RadioButton()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtDateNextRuntime = New System.Windows.Forms.TextBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.lblReminderAdded = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtUserIDToAdd = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtUserToAdd = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtSenderModem = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPhoneNumberToAdd = New System.Windows.Forms.TextBox()
        Me.txtMessage = New System.Windows.Forms.TextBox()
        Me.nudMinutes = New System.Windows.Forms.NumericUpDown()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.chkAutoRefreshGrid = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.nudMaxGridRows = New System.Windows.Forms.NumericUpDown()
        Me.dgLogs = New System.Windows.Forms.DataGridView()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.txtCarStoppedLogsDate = New System.Windows.Forms.TextBox()
        Me.btnCopyCarStoppedLogsToServer = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.chkWhereOk = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtLandMarkDate = New System.Windows.Forms.TextBox()
        Me.btnCopyLandMarkFromServerToLocal = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtGPSUserDate = New System.Windows.Forms.TextBox()
        Me.btnCopyGPSUserfromServerToLocalDB = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.txtCarsDate = New System.Windows.Forms.TextBox()
        Me.btnCopyCarsFromServerToLocal = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.chkRemoteAccess = New System.Windows.Forms.CheckBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtServerDB = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtLocalDB = New System.Windows.Forms.TextBox()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblSystemMessage = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.dgReminders, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.nudTextLogs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.nudSendMinute, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        CType(Me.nudMinutesToSend, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me.nudMinutes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.nudMaxGridRows, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgLogs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(856, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(140, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Label1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.HotTrack = True
        Me.TabControl1.Location = New System.Drawing.Point(12, 25)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(986, 576)
        Me.TabControl1.TabIndex = 15
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.SplitContainer2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(978, 550)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Reminders"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer2.Location = New System.Drawing.Point(12, 5)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer3)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer2.Panel2.ForeColor = System.Drawing.SystemColors.Control
        Me.SplitContainer2.Size = New System.Drawing.Size(945, 540)
        Me.SplitContainer2.SplitterDistance = 222
        Me.SplitContainer2.TabIndex = 15
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer3.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SplitContainer3.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer3.Panel1.Controls.Add(Me.TableLayoutPanel1)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer3.Panel2.Controls.Add(Me.nudTextLogs)
        Me.SplitContainer3.Panel2.Controls.Add(Me.txtLogs)
        Me.SplitContainer3.Panel2.Controls.Add(Me.Label23)
        Me.SplitContainer3.Size = New System.Drawing.Size(936, 208)
        Me.SplitContainer3.SplitterDistance = 853
        Me.SplitContainer3.TabIndex = 15
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.dgReminders, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 0, 1)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(847, 207)
        Me.TableLayoutPanel1.TabIndex = 14
        '
        'dgReminders
        '
        Me.dgReminders.AllowUserToAddRows = False
        Me.dgReminders.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgReminders.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgReminders.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgReminders.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgReminders.Location = New System.Drawing.Point(3, 3)
        Me.dgReminders.Name = "dgReminders"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgReminders.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgReminders.RowHeadersVisible = False
        Me.dgReminders.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgReminders.Size = New System.Drawing.Size(841, 173)
        Me.dgReminders.TabIndex = 13
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.Controls.Add(Me.btnRefresh)
        Me.Panel3.Controls.Add(Me.rdoAll)
        Me.Panel3.Controls.Add(Me.rdoYear)
        Me.Panel3.Controls.Add(Me.rdoMonth)
        Me.Panel3.Controls.Add(Me.rdoWeek)
        Me.Panel3.Controls.Add(Me.rdoToday)
        Me.Panel3.Location = New System.Drawing.Point(3, 182)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(841, 22)
        Me.Panel3.TabIndex = 14
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(0, 0)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(75, 23)
        Me.btnRefresh.TabIndex = 18
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'rdoAll
        '
        Me.rdoAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdoAll.AutoSize = True
        Me.rdoAll.Checked = True
        Me.rdoAll.Location = New System.Drawing.Point(540, 2)
        Me.rdoAll.Name = "rdoAll"
        Me.rdoAll.Size = New System.Drawing.Size(36, 17)
        Me.rdoAll.TabIndex = 17
        Me.rdoAll.TabStop = True
        Me.rdoAll.Text = "All"
        Me.rdoAll.UseVisualStyleBackColor = True
        '
        'rdoYear
        '
        Me.rdoYear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdoYear.AutoSize = True
        Me.rdoYear.Location = New System.Drawing.Point(773, 2)
        Me.rdoYear.Name = "rdoYear"
        Me.rdoYear.Size = New System.Drawing.Size(47, 17)
        Me.rdoYear.TabIndex = 16
        Me.rdoYear.Text = "Year"
        Me.rdoYear.UseVisualStyleBackColor = True
        '
        'rdoMonth
        '
        Me.rdoMonth.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdoMonth.AutoSize = True
        Me.rdoMonth.Location = New System.Drawing.Point(705, 2)
        Me.rdoMonth.Name = "rdoMonth"
        Me.rdoMonth.Size = New System.Drawing.Size(62, 17)
        Me.rdoMonth.TabIndex = 15
        Me.rdoMonth.Text = "30 days"
        Me.rdoMonth.UseVisualStyleBackColor = True
        '
        'rdoWeek
        '
        Me.rdoWeek.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdoWeek.AutoSize = True
        Me.rdoWeek.Location = New System.Drawing.Point(643, 2)
        Me.rdoWeek.Name = "rdoWeek"
        Me.rdoWeek.Size = New System.Drawing.Size(56, 17)
        Me.rdoWeek.TabIndex = 12
        Me.rdoWeek.Text = "7 days"
        Me.rdoWeek.UseVisualStyleBackColor = True
        '
        'rdoToday
        '
        Me.rdoToday.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdoToday.AutoSize = True
        Me.rdoToday.Location = New System.Drawing.Point(582, 2)
        Me.rdoToday.Name = "rdoToday"
        Me.rdoToday.Size = New System.Drawing.Size(55, 17)
        Me.rdoToday.TabIndex = 14
        Me.rdoToday.Text = "Today"
        Me.rdoToday.UseVisualStyleBackColor = True
        '
        'nudTextLogs
        '
        Me.nudTextLogs.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nudTextLogs.Location = New System.Drawing.Point(41, 4)
        Me.nudTextLogs.Name = "nudTextLogs"
        Me.nudTextLogs.Size = New System.Drawing.Size(37, 20)
        Me.nudTextLogs.TabIndex = 25
        Me.nudTextLogs.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'txtLogs
        '
        Me.txtLogs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLogs.Location = New System.Drawing.Point(3, 30)
        Me.txtLogs.Multiline = True
        Me.txtLogs.Name = "txtLogs"
        Me.txtLogs.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtLogs.Size = New System.Drawing.Size(73, 172)
        Me.txtLogs.TabIndex = 24
        Me.txtLogs.WordWrap = False
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(3, 6)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(33, 13)
        Me.Label23.TabIndex = 23
        Me.Label23.Text = "Logs:"
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel2.Controls.Add(Me.btnShowSQL)
        Me.Panel2.Controls.Add(Me.btnShowResult)
        Me.Panel2.Controls.Add(Me.txtTest)
        Me.Panel2.Controls.Add(Me.Panel7)
        Me.Panel2.Controls.Add(Me.Panel6)
        Me.Panel2.Controls.Add(Me.Panel5)
        Me.Panel2.Controls.Add(Me.chkActivate)
        Me.Panel2.Controls.Add(Me.txtCoveredHours)
        Me.Panel2.Controls.Add(Me.Label22)
        Me.Panel2.Controls.Add(Me.txtPhone_Network)
        Me.Panel2.Controls.Add(Me.btnSendSMSNow)
        Me.Panel2.Controls.Add(Me.Panel4)
        Me.Panel2.Controls.Add(Me.btnScheduler)
        Me.Panel2.Controls.Add(Me.GroupBox2)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.txtModemToSend)
        Me.Panel2.Controls.Add(Me.btnSaveReminder)
        Me.Panel2.Controls.Add(Me.btnDelete)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.txtPhoneNumberToSend)
        Me.Panel2.Controls.Add(Me.txtMessageCommandToSend)
        Me.Panel2.Location = New System.Drawing.Point(14, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(931, 299)
        Me.Panel2.TabIndex = 3
        '
        'btnShowSQL
        '
        Me.btnShowSQL.ForeColor = System.Drawing.Color.Black
        Me.btnShowSQL.Location = New System.Drawing.Point(627, 70)
        Me.btnShowSQL.Name = "btnShowSQL"
        Me.btnShowSQL.Size = New System.Drawing.Size(94, 23)
        Me.btnShowSQL.TabIndex = 31
        Me.btnShowSQL.Text = "Show SQL"
        Me.btnShowSQL.UseVisualStyleBackColor = True
        '
        'btnShowResult
        '
        Me.btnShowResult.ForeColor = System.Drawing.Color.Black
        Me.btnShowResult.Location = New System.Drawing.Point(527, 70)
        Me.btnShowResult.Name = "btnShowResult"
        Me.btnShowResult.Size = New System.Drawing.Size(94, 23)
        Me.btnShowResult.TabIndex = 30
        Me.btnShowResult.Text = "Show Result"
        Me.btnShowResult.UseVisualStyleBackColor = True
        '
        'txtTest
        '
        Me.txtTest.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTest.Location = New System.Drawing.Point(521, 99)
        Me.txtTest.Multiline = True
        Me.txtTest.Name = "txtTest"
        Me.txtTest.Size = New System.Drawing.Size(403, 121)
        Me.txtTest.TabIndex = 29
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel7.Controls.Add(Me.Label25)
        Me.Panel7.Controls.Add(Me.txtID)
        Me.Panel7.Location = New System.Drawing.Point(16, 3)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(84, 33)
        Me.Panel7.TabIndex = 28
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.ForeColor = System.Drawing.Color.Black
        Me.Label25.Location = New System.Drawing.Point(4, 10)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(14, 13)
        Me.Label25.TabIndex = 28
        Me.Label25.Text = "#"
        '
        'txtID
        '
        Me.txtID.Location = New System.Drawing.Point(24, 7)
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(48, 20)
        Me.txtID.TabIndex = 27
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel6.Controls.Add(Me.Label26)
        Me.Panel6.Controls.Add(Me.nudSendMinute)
        Me.Panel6.Location = New System.Drawing.Point(472, 39)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(47, 46)
        Me.Panel6.TabIndex = 26
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.ForeColor = System.Drawing.Color.Black
        Me.Label26.Location = New System.Drawing.Point(3, 3)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(39, 13)
        Me.Label26.TabIndex = 11
        Me.Label26.Text = "Minute"
        '
        'nudSendMinute
        '
        Me.nudSendMinute.Location = New System.Drawing.Point(6, 16)
        Me.nudSendMinute.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.nudSendMinute.Name = "nudSendMinute"
        Me.nudSendMinute.Size = New System.Drawing.Size(36, 20)
        Me.nudSendMinute.TabIndex = 1
        Me.nudSendMinute.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel5.Controls.Add(Me.Label24)
        Me.Panel5.Controls.Add(Me.Label12)
        Me.Panel5.Controls.Add(Me.nudMinutesToSend)
        Me.Panel5.Location = New System.Drawing.Point(16, 115)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(105, 41)
        Me.Panel5.TabIndex = 25
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.ForeColor = System.Drawing.Color.Black
        Me.Label24.Location = New System.Drawing.Point(49, 20)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(43, 13)
        Me.Label24.TabIndex = 12
        Me.Label24.Text = "minutes"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(3, 3)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(68, 13)
        Me.Label12.TabIndex = 11
        Me.Label12.Text = "SMS Interval"
        '
        'nudMinutesToSend
        '
        Me.nudMinutesToSend.Location = New System.Drawing.Point(6, 16)
        Me.nudMinutesToSend.Name = "nudMinutesToSend"
        Me.nudMinutesToSend.Size = New System.Drawing.Size(37, 20)
        Me.nudMinutesToSend.TabIndex = 1
        Me.nudMinutesToSend.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'chkActivate
        '
        Me.chkActivate.AutoSize = True
        Me.chkActivate.ForeColor = System.Drawing.Color.Black
        Me.chkActivate.Location = New System.Drawing.Point(338, 273)
        Me.chkActivate.Name = "chkActivate"
        Me.chkActivate.Size = New System.Drawing.Size(65, 17)
        Me.chkActivate.TabIndex = 24
        Me.chkActivate.Text = "Activate"
        Me.chkActivate.UseVisualStyleBackColor = True
        '
        'txtCoveredHours
        '
        Me.txtCoveredHours.Location = New System.Drawing.Point(16, 89)
        Me.txtCoveredHours.Name = "txtCoveredHours"
        Me.txtCoveredHours.Size = New System.Drawing.Size(451, 20)
        Me.txtCoveredHours.TabIndex = 23
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(217, 257)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(84, 13)
        Me.Label22.TabIndex = 22
        Me.Label22.Text = "Phone Network:"
        '
        'txtPhone_Network
        '
        Me.txtPhone_Network.AcceptsReturn = True
        Me.txtPhone_Network.Location = New System.Drawing.Point(222, 273)
        Me.txtPhone_Network.Name = "txtPhone_Network"
        Me.txtPhone_Network.Size = New System.Drawing.Size(71, 20)
        Me.txtPhone_Network.TabIndex = 21
        '
        'btnSendSMSNow
        '
        Me.btnSendSMSNow.ForeColor = System.Drawing.Color.Black
        Me.btnSendSMSNow.Location = New System.Drawing.Point(387, 162)
        Me.btnSendSMSNow.Name = "btnSendSMSNow"
        Me.btnSendSMSNow.Size = New System.Drawing.Size(94, 23)
        Me.btnSendSMSNow.TabIndex = 20
        Me.btnSendSMSNow.Text = "Send SMS Now"
        Me.btnSendSMSNow.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel4.Controls.Add(Me.chk24)
        Me.Panel4.Controls.Add(Me.chk23)
        Me.Panel4.Controls.Add(Me.chk22)
        Me.Panel4.Controls.Add(Me.chk21)
        Me.Panel4.Controls.Add(Me.chk20)
        Me.Panel4.Controls.Add(Me.chk19)
        Me.Panel4.Controls.Add(Me.chk18)
        Me.Panel4.Controls.Add(Me.chk17)
        Me.Panel4.Controls.Add(Me.chk16)
        Me.Panel4.Controls.Add(Me.chk15)
        Me.Panel4.Controls.Add(Me.chk14)
        Me.Panel4.Controls.Add(Me.chk13)
        Me.Panel4.Controls.Add(Me.chk12)
        Me.Panel4.Controls.Add(Me.chk11)
        Me.Panel4.Controls.Add(Me.chk10)
        Me.Panel4.Controls.Add(Me.chk9)
        Me.Panel4.Controls.Add(Me.chk8)
        Me.Panel4.Controls.Add(Me.chk7)
        Me.Panel4.Controls.Add(Me.chk6)
        Me.Panel4.Controls.Add(Me.chk5)
        Me.Panel4.Controls.Add(Me.chk4)
        Me.Panel4.Controls.Add(Me.chk3)
        Me.Panel4.Controls.Add(Me.chk2)
        Me.Panel4.Controls.Add(Me.chk1)
        Me.Panel4.Location = New System.Drawing.Point(16, 39)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(451, 46)
        Me.Panel4.TabIndex = 19
        '
        'chk24
        '
        Me.chk24.AutoSize = True
        Me.chk24.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk24.ForeColor = System.Drawing.Color.Black
        Me.chk24.Location = New System.Drawing.Point(409, 26)
        Me.chk24.Name = "chk24"
        Me.chk24.Size = New System.Drawing.Size(35, 17)
        Me.chk24.TabIndex = 41
        Me.chk24.Text = "24"
        Me.chk24.UseVisualStyleBackColor = True
        '
        'chk23
        '
        Me.chk23.AutoSize = True
        Me.chk23.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk23.ForeColor = System.Drawing.Color.Black
        Me.chk23.Location = New System.Drawing.Point(372, 26)
        Me.chk23.Name = "chk23"
        Me.chk23.Size = New System.Drawing.Size(35, 17)
        Me.chk23.TabIndex = 40
        Me.chk23.Text = "23"
        Me.chk23.UseVisualStyleBackColor = True
        '
        'chk22
        '
        Me.chk22.AutoSize = True
        Me.chk22.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk22.ForeColor = System.Drawing.Color.Black
        Me.chk22.Location = New System.Drawing.Point(335, 26)
        Me.chk22.Name = "chk22"
        Me.chk22.Size = New System.Drawing.Size(35, 17)
        Me.chk22.TabIndex = 39
        Me.chk22.Text = "22"
        Me.chk22.UseVisualStyleBackColor = True
        '
        'chk21
        '
        Me.chk21.AutoSize = True
        Me.chk21.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk21.ForeColor = System.Drawing.Color.Black
        Me.chk21.Location = New System.Drawing.Point(298, 26)
        Me.chk21.Name = "chk21"
        Me.chk21.Size = New System.Drawing.Size(35, 17)
        Me.chk21.TabIndex = 38
        Me.chk21.Text = "21"
        Me.chk21.UseVisualStyleBackColor = True
        '
        'chk20
        '
        Me.chk20.AutoSize = True
        Me.chk20.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk20.ForeColor = System.Drawing.Color.Black
        Me.chk20.Location = New System.Drawing.Point(261, 26)
        Me.chk20.Name = "chk20"
        Me.chk20.Size = New System.Drawing.Size(35, 17)
        Me.chk20.TabIndex = 37
        Me.chk20.Text = "20"
        Me.chk20.UseVisualStyleBackColor = True
        '
        'chk19
        '
        Me.chk19.AutoSize = True
        Me.chk19.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk19.ForeColor = System.Drawing.Color.Black
        Me.chk19.Location = New System.Drawing.Point(224, 26)
        Me.chk19.Name = "chk19"
        Me.chk19.Size = New System.Drawing.Size(35, 17)
        Me.chk19.TabIndex = 36
        Me.chk19.Text = "19"
        Me.chk19.UseVisualStyleBackColor = True
        '
        'chk18
        '
        Me.chk18.AutoSize = True
        Me.chk18.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk18.ForeColor = System.Drawing.Color.Black
        Me.chk18.Location = New System.Drawing.Point(187, 26)
        Me.chk18.Name = "chk18"
        Me.chk18.Size = New System.Drawing.Size(35, 17)
        Me.chk18.TabIndex = 35
        Me.chk18.Text = "18"
        Me.chk18.UseVisualStyleBackColor = True
        '
        'chk17
        '
        Me.chk17.AutoSize = True
        Me.chk17.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk17.ForeColor = System.Drawing.Color.Black
        Me.chk17.Location = New System.Drawing.Point(150, 26)
        Me.chk17.Name = "chk17"
        Me.chk17.Size = New System.Drawing.Size(35, 17)
        Me.chk17.TabIndex = 34
        Me.chk17.Text = "17"
        Me.chk17.UseVisualStyleBackColor = True
        '
        'chk16
        '
        Me.chk16.AutoSize = True
        Me.chk16.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk16.ForeColor = System.Drawing.Color.Black
        Me.chk16.Location = New System.Drawing.Point(113, 26)
        Me.chk16.Name = "chk16"
        Me.chk16.Size = New System.Drawing.Size(35, 17)
        Me.chk16.TabIndex = 33
        Me.chk16.Text = "16"
        Me.chk16.UseVisualStyleBackColor = True
        '
        'chk15
        '
        Me.chk15.AutoSize = True
        Me.chk15.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk15.ForeColor = System.Drawing.Color.Black
        Me.chk15.Location = New System.Drawing.Point(76, 26)
        Me.chk15.Name = "chk15"
        Me.chk15.Size = New System.Drawing.Size(35, 17)
        Me.chk15.TabIndex = 32
        Me.chk15.Text = "15"
        Me.chk15.UseVisualStyleBackColor = True
        '
        'chk14
        '
        Me.chk14.AutoSize = True
        Me.chk14.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk14.ForeColor = System.Drawing.Color.Black
        Me.chk14.Location = New System.Drawing.Point(39, 26)
        Me.chk14.Name = "chk14"
        Me.chk14.Size = New System.Drawing.Size(35, 17)
        Me.chk14.TabIndex = 31
        Me.chk14.Text = "14"
        Me.chk14.UseVisualStyleBackColor = True
        '
        'chk13
        '
        Me.chk13.AutoSize = True
        Me.chk13.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk13.ForeColor = System.Drawing.Color.Black
        Me.chk13.Location = New System.Drawing.Point(5, 26)
        Me.chk13.Name = "chk13"
        Me.chk13.Size = New System.Drawing.Size(35, 17)
        Me.chk13.TabIndex = 30
        Me.chk13.Text = "13"
        Me.chk13.UseVisualStyleBackColor = True
        '
        'chk12
        '
        Me.chk12.AutoSize = True
        Me.chk12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk12.ForeColor = System.Drawing.Color.Black
        Me.chk12.Location = New System.Drawing.Point(409, 8)
        Me.chk12.Name = "chk12"
        Me.chk12.Size = New System.Drawing.Size(35, 17)
        Me.chk12.TabIndex = 29
        Me.chk12.Text = "12"
        Me.chk12.UseVisualStyleBackColor = True
        '
        'chk11
        '
        Me.chk11.AutoSize = True
        Me.chk11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk11.ForeColor = System.Drawing.Color.Black
        Me.chk11.Location = New System.Drawing.Point(372, 8)
        Me.chk11.Name = "chk11"
        Me.chk11.Size = New System.Drawing.Size(35, 17)
        Me.chk11.TabIndex = 28
        Me.chk11.Text = "11"
        Me.chk11.UseVisualStyleBackColor = True
        '
        'chk10
        '
        Me.chk10.AutoSize = True
        Me.chk10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk10.ForeColor = System.Drawing.Color.Black
        Me.chk10.Location = New System.Drawing.Point(335, 8)
        Me.chk10.Name = "chk10"
        Me.chk10.Size = New System.Drawing.Size(35, 17)
        Me.chk10.TabIndex = 27
        Me.chk10.Text = "10"
        Me.chk10.UseVisualStyleBackColor = True
        '
        'chk9
        '
        Me.chk9.AutoSize = True
        Me.chk9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk9.ForeColor = System.Drawing.Color.Black
        Me.chk9.Location = New System.Drawing.Point(298, 8)
        Me.chk9.Name = "chk9"
        Me.chk9.Size = New System.Drawing.Size(29, 17)
        Me.chk9.TabIndex = 26
        Me.chk9.Text = "9"
        Me.chk9.UseVisualStyleBackColor = True
        '
        'chk8
        '
        Me.chk8.AutoSize = True
        Me.chk8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk8.ForeColor = System.Drawing.Color.Black
        Me.chk8.Location = New System.Drawing.Point(261, 8)
        Me.chk8.Name = "chk8"
        Me.chk8.Size = New System.Drawing.Size(29, 17)
        Me.chk8.TabIndex = 25
        Me.chk8.Text = "8"
        Me.chk8.UseVisualStyleBackColor = True
        '
        'chk7
        '
        Me.chk7.AutoSize = True
        Me.chk7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk7.ForeColor = System.Drawing.Color.Black
        Me.chk7.Location = New System.Drawing.Point(224, 8)
        Me.chk7.Name = "chk7"
        Me.chk7.Size = New System.Drawing.Size(29, 17)
        Me.chk7.TabIndex = 24
        Me.chk7.Text = "7"
        Me.chk7.UseVisualStyleBackColor = True
        '
        'chk6
        '
        Me.chk6.AutoSize = True
        Me.chk6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk6.ForeColor = System.Drawing.Color.Black
        Me.chk6.Location = New System.Drawing.Point(186, 8)
        Me.chk6.Name = "chk6"
        Me.chk6.Size = New System.Drawing.Size(29, 17)
        Me.chk6.TabIndex = 23
        Me.chk6.Text = "6"
        Me.chk6.UseVisualStyleBackColor = True
        '
        'chk5
        '
        Me.chk5.AutoSize = True
        Me.chk5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk5.ForeColor = System.Drawing.Color.Black
        Me.chk5.Location = New System.Drawing.Point(150, 8)
        Me.chk5.Name = "chk5"
        Me.chk5.Size = New System.Drawing.Size(29, 17)
        Me.chk5.TabIndex = 22
        Me.chk5.Text = "5"
        Me.chk5.UseVisualStyleBackColor = True
        '
        'chk4
        '
        Me.chk4.AutoSize = True
        Me.chk4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk4.ForeColor = System.Drawing.Color.Black
        Me.chk4.Location = New System.Drawing.Point(113, 8)
        Me.chk4.Name = "chk4"
        Me.chk4.Size = New System.Drawing.Size(29, 17)
        Me.chk4.TabIndex = 21
        Me.chk4.Text = "4"
        Me.chk4.UseVisualStyleBackColor = True
        '
        'chk3
        '
        Me.chk3.AutoSize = True
        Me.chk3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk3.ForeColor = System.Drawing.Color.Black
        Me.chk3.Location = New System.Drawing.Point(76, 8)
        Me.chk3.Name = "chk3"
        Me.chk3.Size = New System.Drawing.Size(29, 17)
        Me.chk3.TabIndex = 20
        Me.chk3.Text = "3"
        Me.chk3.UseVisualStyleBackColor = True
        '
        'chk2
        '
        Me.chk2.AutoSize = True
        Me.chk2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk2.ForeColor = System.Drawing.Color.Black
        Me.chk2.Location = New System.Drawing.Point(38, 8)
        Me.chk2.Name = "chk2"
        Me.chk2.Size = New System.Drawing.Size(29, 17)
        Me.chk2.TabIndex = 19
        Me.chk2.Text = "2"
        Me.chk2.UseVisualStyleBackColor = True
        '
        'chk1
        '
        Me.chk1.AutoSize = True
        Me.chk1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk1.ForeColor = System.Drawing.Color.Black
        Me.chk1.Location = New System.Drawing.Point(5, 8)
        Me.chk1.Name = "chk1"
        Me.chk1.Size = New System.Drawing.Size(29, 17)
        Me.chk1.TabIndex = 18
        Me.chk1.Text = "1"
        Me.chk1.UseVisualStyleBackColor = True
        '
        'btnScheduler
        '
        Me.btnScheduler.ForeColor = System.Drawing.Color.Black
        Me.btnScheduler.Location = New System.Drawing.Point(311, 162)
        Me.btnScheduler.Name = "btnScheduler"
        Me.btnScheduler.Size = New System.Drawing.Size(75, 23)
        Me.btnScheduler.TabIndex = 17
        Me.btnScheduler.Text = "Scheduler"
        Me.btnScheduler.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rdoTypeCommand_Edit)
        Me.GroupBox2.Controls.Add(Me.rdoTypeMessage_Edit)
        Me.GroupBox2.Location = New System.Drawing.Point(14, 187)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(96, 49)
        Me.GroupBox2.TabIndex = 17
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Type"
        '
        'rdoTypeCommand_Edit
        '
        Me.rdoTypeCommand_Edit.AutoSize = True
        Me.rdoTypeCommand_Edit.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rdoTypeCommand_Edit.Location = New System.Drawing.Point(17, 29)
        Me.rdoTypeCommand_Edit.Name = "rdoTypeCommand_Edit"
        Me.rdoTypeCommand_Edit.Size = New System.Drawing.Size(72, 17)
        Me.rdoTypeCommand_Edit.TabIndex = 1
        Me.rdoTypeCommand_Edit.TabStop = True
        Me.rdoTypeCommand_Edit.Text = "Command"
        Me.rdoTypeCommand_Edit.UseVisualStyleBackColor = True
        '
        'rdoTypeMessage_Edit
        '
        Me.rdoTypeMessage_Edit.AutoSize = True
        Me.rdoTypeMessage_Edit.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rdoTypeMessage_Edit.Location = New System.Drawing.Point(17, 12)
        Me.rdoTypeMessage_Edit.Name = "rdoTypeMessage_Edit"
        Me.rdoTypeMessage_Edit.Size = New System.Drawing.Size(68, 17)
        Me.rdoTypeMessage_Edit.TabIndex = 0
        Me.rdoTypeMessage_Edit.TabStop = True
        Me.rdoTypeMessage_Edit.Text = "Message"
        Me.rdoTypeMessage_Edit.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(13, 256)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(82, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Sender Modem:"
        '
        'txtModemToSend
        '
        Me.txtModemToSend.AcceptsReturn = True
        Me.txtModemToSend.Location = New System.Drawing.Point(16, 272)
        Me.txtModemToSend.Name = "txtModemToSend"
        Me.txtModemToSend.Size = New System.Drawing.Size(151, 20)
        Me.txtModemToSend.TabIndex = 7
        '
        'btnSaveReminder
        '
        Me.btnSaveReminder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveReminder.ForeColor = System.Drawing.Color.Black
        Me.btnSaveReminder.Location = New System.Drawing.Point(746, 270)
        Me.btnSaveReminder.Name = "btnSaveReminder"
        Me.btnSaveReminder.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveReminder.TabIndex = 6
        Me.btnSaveReminder.Text = "&Save"
        Me.btnSaveReminder.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.ForeColor = System.Drawing.Color.Black
        Me.btnDelete.Location = New System.Drawing.Point(832, 271)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete.TabIndex = 5
        Me.btnDelete.Text = "&Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label3.Location = New System.Drawing.Point(118, 183)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(105, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Message/Command:"
        '
        'txtPhoneNumberToSend
        '
        Me.txtPhoneNumberToSend.Location = New System.Drawing.Point(16, 163)
        Me.txtPhoneNumberToSend.Name = "txtPhoneNumberToSend"
        Me.txtPhoneNumberToSend.Size = New System.Drawing.Size(293, 20)
        Me.txtPhoneNumberToSend.TabIndex = 3
        '
        'txtMessageCommandToSend
        '
        Me.txtMessageCommandToSend.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMessageCommandToSend.Location = New System.Drawing.Point(121, 200)
        Me.txtMessageCommandToSend.Multiline = True
        Me.txtMessageCommandToSend.Name = "txtMessageCommandToSend"
        Me.txtMessageCommandToSend.Size = New System.Drawing.Size(366, 54)
        Me.txtMessageCommandToSend.TabIndex = 2
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.SplitContainer1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(978, 550)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Add New"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(6, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnRefreshdgUser)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtUserFilter)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgUser)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Panel2.ForeColor = System.Drawing.SystemColors.Control
        Me.SplitContainer1.Size = New System.Drawing.Size(686, 541)
        Me.SplitContainer1.SplitterDistance = 205
        Me.SplitContainer1.TabIndex = 14
        '
        'btnRefreshdgUser
        '
        Me.btnRefreshdgUser.Location = New System.Drawing.Point(140, 4)
        Me.btnRefreshdgUser.Name = "btnRefreshdgUser"
        Me.btnRefreshdgUser.Size = New System.Drawing.Size(75, 23)
        Me.btnRefreshdgUser.TabIndex = 15
        Me.btnRefreshdgUser.Text = "Refresh"
        Me.btnRefreshdgUser.UseVisualStyleBackColor = True
        '
        'txtUserFilter
        '
        Me.txtUserFilter.Location = New System.Drawing.Point(14, 5)
        Me.txtUserFilter.Name = "txtUserFilter"
        Me.txtUserFilter.Size = New System.Drawing.Size(120, 20)
        Me.txtUserFilter.TabIndex = 14
        '
        'dgUser
        '
        Me.dgUser.AllowUserToAddRows = False
        Me.dgUser.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgUser.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgUser.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgUser.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgUser.Location = New System.Drawing.Point(14, 30)
        Me.dgUser.Name = "dgUser"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgUser.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgUser.RowHeadersVisible = False
        Me.dgUser.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgUser.Size = New System.Drawing.Size(659, 160)
        Me.dgUser.TabIndex = 13
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.txtDateNextRuntime)
        Me.Panel1.Controls.Add(Me.FlowLayoutPanel1)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.txtUserIDToAdd)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.txtUserToAdd)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.txtSenderModem)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txtPhoneNumberToAdd)
        Me.Panel1.Controls.Add(Me.txtMessage)
        Me.Panel1.Controls.Add(Me.nudMinutes)
        Me.Panel1.Location = New System.Drawing.Point(14, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(659, 326)
        Me.Panel1.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdoTypeCommand)
        Me.GroupBox1.Controls.Add(Me.rdoTypeMessage)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 99)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(108, 61)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Type"
        '
        'rdoTypeCommand
        '
        Me.rdoTypeCommand.AutoSize = True
        Me.rdoTypeCommand.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rdoTypeCommand.Location = New System.Drawing.Point(18, 36)
        Me.rdoTypeCommand.Name = "rdoTypeCommand"
        Me.rdoTypeCommand.Size = New System.Drawing.Size(72, 17)
        Me.rdoTypeCommand.TabIndex = 1
        Me.rdoTypeCommand.TabStop = True
        Me.rdoTypeCommand.Text = "Command"
        Me.rdoTypeCommand.UseVisualStyleBackColor = True
        '
        'rdoTypeMessage
        '
        Me.rdoTypeMessage.AutoSize = True
        Me.rdoTypeMessage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.rdoTypeMessage.Location = New System.Drawing.Point(18, 19)
        Me.rdoTypeMessage.Name = "rdoTypeMessage"
        Me.rdoTypeMessage.Size = New System.Drawing.Size(68, 17)
        Me.rdoTypeMessage.TabIndex = 0
        Me.rdoTypeMessage.TabStop = True
        Me.rdoTypeMessage.Text = "Message"
        Me.rdoTypeMessage.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(11, 230)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(71, 13)
        Me.Label13.TabIndex = 15
        Me.Label13.Text = "NextRuntime:"
        '
        'txtDateNextRuntime
        '
        Me.txtDateNextRuntime.Location = New System.Drawing.Point(88, 230)
        Me.txtDateNextRuntime.Name = "txtDateNextRuntime"
        Me.txtDateNextRuntime.Size = New System.Drawing.Size(335, 20)
        Me.txtDateNextRuntime.TabIndex = 14
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.btnAdd)
        Me.FlowLayoutPanel1.Controls.Add(Me.lblReminderAdded)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(456, 221)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(200, 29)
        Me.FlowLayoutPanel1.TabIndex = 13
        '
        'btnAdd
        '
        Me.btnAdd.ForeColor = System.Drawing.Color.Black
        Me.btnAdd.Location = New System.Drawing.Point(122, 3)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(75, 23)
        Me.btnAdd.TabIndex = 5
        Me.btnAdd.Text = "&Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'lblReminderAdded
        '
        Me.lblReminderAdded.AutoSize = True
        Me.lblReminderAdded.ForeColor = System.Drawing.Color.Black
        Me.lblReminderAdded.Location = New System.Drawing.Point(30, 0)
        Me.lblReminderAdded.Name = "lblReminderAdded"
        Me.lblReminderAdded.Size = New System.Drawing.Size(86, 13)
        Me.lblReminderAdded.TabIndex = 7
        Me.lblReminderAdded.Text = "Reminder Added"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(10, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(46, 13)
        Me.Label11.TabIndex = 12
        Me.Label11.Text = "User ID:"
        '
        'txtUserIDToAdd
        '
        Me.txtUserIDToAdd.Location = New System.Drawing.Point(62, 16)
        Me.txtUserIDToAdd.Name = "txtUserIDToAdd"
        Me.txtUserIDToAdd.Size = New System.Drawing.Size(361, 20)
        Me.txtUserIDToAdd.TabIndex = 11
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(69, 213)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(73, 13)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "min  -  Interval"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(9, 45)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(32, 13)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "User:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(9, 71)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Phone:"
        '
        'txtUserToAdd
        '
        Me.txtUserToAdd.Location = New System.Drawing.Point(62, 42)
        Me.txtUserToAdd.Name = "txtUserToAdd"
        Me.txtUserToAdd.Size = New System.Drawing.Size(361, 20)
        Me.txtUserToAdd.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(10, 180)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Sender Modem:"
        '
        'txtSenderModem
        '
        Me.txtSenderModem.Location = New System.Drawing.Point(98, 180)
        Me.txtSenderModem.Name = "txtSenderModem"
        Me.txtSenderModem.Size = New System.Drawing.Size(325, 20)
        Me.txtSenderModem.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(150, 94)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(105, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Message/Command:"
        '
        'txtPhoneNumberToAdd
        '
        Me.txtPhoneNumberToAdd.Location = New System.Drawing.Point(62, 68)
        Me.txtPhoneNumberToAdd.Name = "txtPhoneNumberToAdd"
        Me.txtPhoneNumberToAdd.Size = New System.Drawing.Size(361, 20)
        Me.txtPhoneNumberToAdd.TabIndex = 3
        '
        'txtMessage
        '
        Me.txtMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMessage.Location = New System.Drawing.Point(153, 110)
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.Size = New System.Drawing.Size(270, 42)
        Me.txtMessage.TabIndex = 2
        '
        'nudMinutes
        '
        Me.nudMinutes.Location = New System.Drawing.Point(14, 207)
        Me.nudMinutes.Name = "nudMinutes"
        Me.nudMinutes.Size = New System.Drawing.Size(49, 20)
        Me.nudMinutes.TabIndex = 1
        Me.nudMinutes.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.chkAutoRefreshGrid)
        Me.TabPage3.Controls.Add(Me.Label7)
        Me.TabPage3.Controls.Add(Me.nudMaxGridRows)
        Me.TabPage3.Controls.Add(Me.dgLogs)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(978, 550)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Send Logs"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'chkAutoRefreshGrid
        '
        Me.chkAutoRefreshGrid.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAutoRefreshGrid.AutoSize = True
        Me.chkAutoRefreshGrid.Checked = True
        Me.chkAutoRefreshGrid.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoRefreshGrid.Location = New System.Drawing.Point(342, 14)
        Me.chkAutoRefreshGrid.Name = "chkAutoRefreshGrid"
        Me.chkAutoRefreshGrid.Size = New System.Drawing.Size(110, 17)
        Me.chkAutoRefreshGrid.TabIndex = 33
        Me.chkAutoRefreshGrid.Text = "Auto Refresh Grid"
        Me.chkAutoRefreshGrid.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(544, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(148, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Number of grid rows to display"
        '
        'nudMaxGridRows
        '
        Me.nudMaxGridRows.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nudMaxGridRows.Location = New System.Drawing.Point(498, 14)
        Me.nudMaxGridRows.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.nudMaxGridRows.Name = "nudMaxGridRows"
        Me.nudMaxGridRows.Size = New System.Drawing.Size(47, 20)
        Me.nudMaxGridRows.TabIndex = 11
        Me.nudMaxGridRows.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'dgLogs
        '
        Me.dgLogs.AllowUserToAddRows = False
        Me.dgLogs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgLogs.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgLogs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgLogs.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgLogs.Location = New System.Drawing.Point(6, 44)
        Me.dgLogs.Name = "dgLogs"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgLogs.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgLogs.Size = New System.Drawing.Size(966, 500)
        Me.dgLogs.TabIndex = 0
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.GroupBox7)
        Me.TabPage4.Controls.Add(Me.chkWhereOk)
        Me.TabPage4.Controls.Add(Me.GroupBox4)
        Me.TabPage4.Controls.Add(Me.GroupBox3)
        Me.TabPage4.Controls.Add(Me.GroupBox5)
        Me.TabPage4.Controls.Add(Me.Label17)
        Me.TabPage4.Controls.Add(Me.Label18)
        Me.TabPage4.Controls.Add(Me.chkRemoteAccess)
        Me.TabPage4.Controls.Add(Me.Label19)
        Me.TabPage4.Controls.Add(Me.txtServerDB)
        Me.TabPage4.Controls.Add(Me.Label20)
        Me.TabPage4.Controls.Add(Me.txtLocalDB)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(978, 550)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "DB"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.txtCarStoppedLogsDate)
        Me.GroupBox7.Controls.Add(Me.btnCopyCarStoppedLogsToServer)
        Me.GroupBox7.Controls.Add(Me.Label21)
        Me.GroupBox7.Location = New System.Drawing.Point(36, 371)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(508, 43)
        Me.GroupBox7.TabIndex = 27
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "GroupBox7"
        '
        'txtCarStoppedLogsDate
        '
        Me.txtCarStoppedLogsDate.Location = New System.Drawing.Point(282, 11)
        Me.txtCarStoppedLogsDate.Name = "txtCarStoppedLogsDate"
        Me.txtCarStoppedLogsDate.Size = New System.Drawing.Size(134, 20)
        Me.txtCarStoppedLogsDate.TabIndex = 11
        '
        'btnCopyCarStoppedLogsToServer
        '
        Me.btnCopyCarStoppedLogsToServer.Location = New System.Drawing.Point(425, 11)
        Me.btnCopyCarStoppedLogsToServer.Name = "btnCopyCarStoppedLogsToServer"
        Me.btnCopyCarStoppedLogsToServer.Size = New System.Drawing.Size(75, 23)
        Me.btnCopyCarStoppedLogsToServer.TabIndex = 10
        Me.btnCopyCarStoppedLogsToServer.Text = "Copy Now"
        Me.btnCopyCarStoppedLogsToServer.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(8, 16)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(255, 13)
        Me.Label21.TabIndex = 8
        Me.Label21.Text = "LocalDB.CarStoppedLogs-> Server.CarStoppedLogs"
        '
        'chkWhereOk
        '
        Me.chkWhereOk.AutoSize = True
        Me.chkWhereOk.Location = New System.Drawing.Point(248, 6)
        Me.chkWhereOk.Name = "chkWhereOk"
        Me.chkWhereOk.Size = New System.Drawing.Size(235, 17)
        Me.chkWhereOk.TabIndex = 26
        Me.chkWhereOk.Text = "& Push WHERE command on Moved Vehicle"
        Me.chkWhereOk.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtLandMarkDate)
        Me.GroupBox4.Controls.Add(Me.btnCopyLandMarkFromServerToLocal)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Location = New System.Drawing.Point(36, 324)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(508, 43)
        Me.GroupBox4.TabIndex = 25
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "GroupBox4"
        '
        'txtLandMarkDate
        '
        Me.txtLandMarkDate.Location = New System.Drawing.Point(282, 11)
        Me.txtLandMarkDate.Name = "txtLandMarkDate"
        Me.txtLandMarkDate.Size = New System.Drawing.Size(134, 20)
        Me.txtLandMarkDate.TabIndex = 11
        '
        'btnCopyLandMarkFromServerToLocal
        '
        Me.btnCopyLandMarkFromServerToLocal.Location = New System.Drawing.Point(425, 11)
        Me.btnCopyLandMarkFromServerToLocal.Name = "btnCopyLandMarkFromServerToLocal"
        Me.btnCopyLandMarkFromServerToLocal.Size = New System.Drawing.Size(75, 23)
        Me.btnCopyLandMarkFromServerToLocal.TabIndex = 10
        Me.btnCopyLandMarkFromServerToLocal.Text = "Copy Now"
        Me.btnCopyLandMarkFromServerToLocal.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(8, 16)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(194, 13)
        Me.Label16.TabIndex = 8
        Me.Label16.Text = "Server.Landmark -> LocalDB.Landmark"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtGPSUserDate)
        Me.GroupBox3.Controls.Add(Me.btnCopyGPSUserfromServerToLocalDB)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Location = New System.Drawing.Point(36, 277)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(505, 43)
        Me.GroupBox3.TabIndex = 24
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "GroupBox3"
        '
        'txtGPSUserDate
        '
        Me.txtGPSUserDate.Location = New System.Drawing.Point(285, 17)
        Me.txtGPSUserDate.Name = "txtGPSUserDate"
        Me.txtGPSUserDate.Size = New System.Drawing.Size(134, 20)
        Me.txtGPSUserDate.TabIndex = 14
        '
        'btnCopyGPSUserfromServerToLocalDB
        '
        Me.btnCopyGPSUserfromServerToLocalDB.Location = New System.Drawing.Point(428, 16)
        Me.btnCopyGPSUserfromServerToLocalDB.Name = "btnCopyGPSUserfromServerToLocalDB"
        Me.btnCopyGPSUserfromServerToLocalDB.Size = New System.Drawing.Size(75, 23)
        Me.btnCopyGPSUserfromServerToLocalDB.TabIndex = 10
        Me.btnCopyGPSUserfromServerToLocalDB.Text = "Copy Now"
        Me.btnCopyGPSUserfromServerToLocalDB.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(8, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(191, 13)
        Me.Label14.TabIndex = 8
        Me.Label14.Text = "Server.GPSUser  -> LocalDB.GPSUser"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txtCarsDate)
        Me.GroupBox5.Controls.Add(Me.btnCopyCarsFromServerToLocal)
        Me.GroupBox5.Controls.Add(Me.Label15)
        Me.GroupBox5.Location = New System.Drawing.Point(36, 234)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(505, 41)
        Me.GroupBox5.TabIndex = 23
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "GroupBox5"
        '
        'txtCarsDate
        '
        Me.txtCarsDate.Location = New System.Drawing.Point(285, 15)
        Me.txtCarsDate.Name = "txtCarsDate"
        Me.txtCarsDate.Size = New System.Drawing.Size(134, 20)
        Me.txtCarsDate.TabIndex = 15
        '
        'btnCopyCarsFromServerToLocal
        '
        Me.btnCopyCarsFromServerToLocal.Location = New System.Drawing.Point(428, 12)
        Me.btnCopyCarsFromServerToLocal.Name = "btnCopyCarsFromServerToLocal"
        Me.btnCopyCarsFromServerToLocal.Size = New System.Drawing.Size(75, 23)
        Me.btnCopyCarsFromServerToLocal.TabIndex = 9
        Me.btnCopyCarsFromServerToLocal.Text = "Copy Now"
        Me.btnCopyCarsFromServerToLocal.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(8, 17)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(145, 13)
        Me.Label15.TabIndex = 7
        Me.Label15.Text = "Server.Cars to LocalDB.Cars:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(93, 59)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(242, 13)
        Me.Label17.TabIndex = 22
        Me.Label17.Text = "(CarStopped, CarStoppedSubscription, Landmark)"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(110, 144)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(84, 13)
        Me.Label18.TabIndex = 21
        Me.Label18.Text = "(Cars, GPSUser)"
        '
        'chkRemoteAccess
        '
        Me.chkRemoteAccess.AutoSize = True
        Me.chkRemoteAccess.Location = New System.Drawing.Point(39, 6)
        Me.chkRemoteAccess.Name = "chkRemoteAccess"
        Me.chkRemoteAccess.Size = New System.Drawing.Size(101, 17)
        Me.chkRemoteAccess.TabIndex = 20
        Me.chkRemoteAccess.Text = "Remote Access"
        Me.chkRemoteAccess.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(36, 144)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(56, 13)
        Me.Label19.TabIndex = 19
        Me.Label19.Text = "Server DB"
        '
        'txtServerDB
        '
        Me.txtServerDB.Location = New System.Drawing.Point(36, 163)
        Me.txtServerDB.Multiline = True
        Me.txtServerDB.Name = "txtServerDB"
        Me.txtServerDB.Size = New System.Drawing.Size(1000, 46)
        Me.txtServerDB.TabIndex = 18
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(36, 59)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(51, 13)
        Me.Label20.TabIndex = 17
        Me.Label20.Text = "Local DB"
        '
        'txtLocalDB
        '
        Me.txtLocalDB.Location = New System.Drawing.Point(36, 78)
        Me.txtLocalDB.Multiline = True
        Me.txtLocalDB.Name = "txtLocalDB"
        Me.txtLocalDB.Size = New System.Drawing.Size(1000, 46)
        Me.txtLocalDB.TabIndex = 16
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Label28)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(978, 550)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Tables"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(307, 78)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(75, 13)
        Me.Label28.TabIndex = 0
        Me.Label28.Text = "ScheduleSMS"
        '
        'Timer2
        '
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(856, 1)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(140, 21)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "Label4"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSystemMessage
        '
        Me.lblSystemMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSystemMessage.ForeColor = System.Drawing.Color.Red
        Me.lblSystemMessage.Location = New System.Drawing.Point(25, 1)
        Me.lblSystemMessage.Name = "lblSystemMessage"
        Me.lblSystemMessage.Size = New System.Drawing.Size(738, 21)
        Me.lblSystemMessage.TabIndex = 24
        Me.lblSystemMessage.Text = "Label1"
        '
        'Label27
        '
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(688, 1)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(140, 24)
        Me.Label27.TabIndex = 25
        Me.Label27.Text = "Label27"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmScheduledSMS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1010, 613)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblSystemMessage)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "frmScheduledSMS"
        Me.Text = "Scheduled SMS"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.Panel2.PerformLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.dgReminders, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.nudTextLogs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        CType(Me.nudSendMinute, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.nudMinutesToSend, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        CType(Me.nudMinutes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.nudMaxGridRows, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgLogs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
