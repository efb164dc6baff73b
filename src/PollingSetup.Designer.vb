Partial Class PollingSetup
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.lblPBX = New System.Windows.Forms.Label()
        Me.txtPBX = New Polling.RestrictedTextBox()
        Me.lblRecalLimit = New System.Windows.Forms.Label()
        Me.cmbRecallLimit = New System.Windows.Forms.ComboBox()
        Me.lblFrequency = New System.Windows.Forms.Label()
        Me.cmbPollingFrequency = New System.Windows.Forms.ComboBox()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.cmbTime = New System.Windows.Forms.ComboBox()
        Me.lblStartDate = New System.Windows.Forms.Label()
        Me.datStartDate = New System.Windows.Forms.DateTimePicker()
        Me.lblResponseTimer = New System.Windows.Forms.Label()
        Me.cmbResponseTimer = New System.Windows.Forms.ComboBox()
        Me.lblDialingDelay = New System.Windows.Forms.Label()
        Me.cmbDialingDelay = New System.Windows.Forms.ComboBox()
        Me.lblType = New System.Windows.Forms.Label()
        Me.CBListType = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CBLogType = New System.Windows.Forms.ComboBox()
        Me.chkAutoStart = New System.Windows.Forms.CheckBox()
        Me.cmdLogFilePath = New System.Windows.Forms.Button()
        Me.lblPB100 = New System.Windows.Forms.Label()
        Me.lblPort = New System.Windows.Forms.Label()
        Me.cmbPort1 = New System.Windows.Forms.ComboBox()
        Me.lblPBStat1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbPort2 = New System.Windows.Forms.ComboBox()
        Me.lblPBStat2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbPort3 = New System.Windows.Forms.ComboBox()
        Me.lblPBStat3 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbPort4 = New System.Windows.Forms.ComboBox()
        Me.lblPBStat4 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmbPort5 = New System.Windows.Forms.ComboBox()
        Me.lblPBStat5 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmbPort6 = New System.Windows.Forms.ComboBox()
        Me.lblPBStat6 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cmbPort7 = New System.Windows.Forms.ComboBox()
        Me.lblPBStat7 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cmbPort8 = New System.Windows.Forms.ComboBox()
        Me.lblPBStat8 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.cmbPort9 = New System.Windows.Forms.ComboBox()
        Me.lblPBStat9 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.cmbPort10 = New System.Windows.Forms.ComboBox()
        Me.lblPBStat10 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkEmailNotify = New System.Windows.Forms.CheckBox()
        Me.rbConcise = New System.Windows.Forms.RadioButton()
        Me.rbIndividual = New System.Windows.Forms.RadioButton()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cmbEmailRetryLimit = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtSendTo = New Polling.RestrictedTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtSMTPServer = New Polling.RestrictedTextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmbSMTPPort = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtUsername = New Polling.RestrictedTextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.btnPassword = New System.Windows.Forms.Button()
        Me.chkSSL = New System.Windows.Forms.CheckBox()
        Me.btnSendTest = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Size = New System.Drawing.Size(530, 350)
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lblPBX)
        Me.TabPage1.Controls.Add(Me.txtPBX)
        Me.TabPage1.Controls.Add(Me.lblRecalLimit)
        Me.TabPage1.Controls.Add(Me.cmbRecallLimit)
        Me.TabPage1.Controls.Add(Me.lblFrequency)
        Me.TabPage1.Controls.Add(Me.cmbPollingFrequency)
        Me.TabPage1.Controls.Add(Me.lblTime)
        Me.TabPage1.Controls.Add(Me.cmbTime)
        Me.TabPage1.Controls.Add(Me.lblStartDate)
        Me.TabPage1.Controls.Add(Me.datStartDate)
        Me.TabPage1.Controls.Add(Me.lblResponseTimer)
        Me.TabPage1.Controls.Add(Me.cmbResponseTimer)
        Me.TabPage1.Controls.Add(Me.lblDialingDelay)
        Me.TabPage1.Controls.Add(Me.cmbDialingDelay)
        Me.TabPage1.Controls.Add(Me.lblType)
        Me.TabPage1.Controls.Add(Me.CBListType)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.CBLogType)
        Me.TabPage1.Controls.Add(Me.chkAutoStart)
        Me.TabPage1.Controls.Add(Me.cmdLogFilePath)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Size = New System.Drawing.Size(522, 324)
        Me.TabPage1.Text = "Polling"
        Me.TabPage1.UseVisualStyleBackColor = True
        Me.TabPage1.Name = "TabPage1"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.lblPB100)
        Me.TabPage2.Controls.Add(Me.lblPort)
        Me.TabPage2.Controls.Add(Me.cmbPort1)
        Me.TabPage2.Controls.Add(Me.lblPBStat1)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.cmbPort2)
        Me.TabPage2.Controls.Add(Me.lblPBStat2)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.cmbPort3)
        Me.TabPage2.Controls.Add(Me.lblPBStat3)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.cmbPort4)
        Me.TabPage2.Controls.Add(Me.lblPBStat4)
        Me.TabPage2.Controls.Add(Me.Label11)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Controls.Add(Me.cmbPort5)
        Me.TabPage2.Controls.Add(Me.lblPBStat5)
        Me.TabPage2.Controls.Add(Me.Label14)
        Me.TabPage2.Controls.Add(Me.Label15)
        Me.TabPage2.Controls.Add(Me.cmbPort6)
        Me.TabPage2.Controls.Add(Me.lblPBStat6)
        Me.TabPage2.Controls.Add(Me.Label17)
        Me.TabPage2.Controls.Add(Me.Label18)
        Me.TabPage2.Controls.Add(Me.cmbPort7)
        Me.TabPage2.Controls.Add(Me.lblPBStat7)
        Me.TabPage2.Controls.Add(Me.Label20)
        Me.TabPage2.Controls.Add(Me.Label21)
        Me.TabPage2.Controls.Add(Me.cmbPort8)
        Me.TabPage2.Controls.Add(Me.lblPBStat8)
        Me.TabPage2.Controls.Add(Me.Label23)
        Me.TabPage2.Controls.Add(Me.Label24)
        Me.TabPage2.Controls.Add(Me.cmbPort9)
        Me.TabPage2.Controls.Add(Me.lblPBStat9)
        Me.TabPage2.Controls.Add(Me.Label26)
        Me.TabPage2.Controls.Add(Me.Label27)
        Me.TabPage2.Controls.Add(Me.cmbPort10)
        Me.TabPage2.Controls.Add(Me.lblPBStat10)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Size = New System.Drawing.Size(522, 324)
        Me.TabPage2.Text = "PB-100 Ports"
        Me.TabPage2.UseVisualStyleBackColor = True
        Me.TabPage2.Name = "TabPage2"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox1)
        Me.TabPage3.Controls.Add(Me.GroupBox2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Size = New System.Drawing.Size(522, 324)
        Me.TabPage3.Text = "E-mail"
        Me.TabPage3.UseVisualStyleBackColor = True
        Me.TabPage3.Name = "TabPage3"
        '
        'lblPBX
        '
        Me.lblPBX.AutoSize = True
        Me.lblPBX.Location = New System.Drawing.Point(20, 21)
        Me.lblPBX.Text = "Dial Prefix:"
        Me.lblPBX.Name = "lblPBX"
        Me.lblPBX.TabIndex = 1
        '
        'txtPBX
        '
        Me.txtPBX.Location = New System.Drawing.Point(160, 18)
        Me.txtPBX.Size = New System.Drawing.Size(160, 20)
        Me.txtPBX.CaseInsensitive = False
        Me.txtPBX.CharactersAllowed = "1234567890*#,"
        Me.txtPBX.Name = "txtPBX"
        Me.txtPBX.TabIndex = 2
        '
        'lblRecalLimit
        '
        Me.lblRecalLimit.AutoSize = True
        Me.lblRecalLimit.Location = New System.Drawing.Point(20, 51)
        Me.lblRecalLimit.Text = "Recall Limit:"
        Me.lblRecalLimit.Name = "lblRecalLimit"
        Me.lblRecalLimit.TabIndex = 3
        '
        'cmbRecallLimit
        '
        Me.cmbRecallLimit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRecallLimit.FormattingEnabled = True
        Me.cmbRecallLimit.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.cmbRecallLimit.Location = New System.Drawing.Point(160, 48)
        Me.cmbRecallLimit.Size = New System.Drawing.Size(160, 21)
        Me.cmbRecallLimit.Name = "cmbRecallLimit"
        Me.cmbRecallLimit.TabIndex = 4
        '
        'lblFrequency
        '
        Me.lblFrequency.AutoSize = True
        Me.lblFrequency.Location = New System.Drawing.Point(20, 81)
        Me.lblFrequency.Text = "Polling Frequency:"
        Me.lblFrequency.Name = "lblFrequency"
        Me.lblFrequency.TabIndex = 5
        '
        'cmbPollingFrequency
        '
        Me.cmbPollingFrequency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPollingFrequency.FormattingEnabled = True
        Me.cmbPollingFrequency.Items.AddRange(New Object() {"Every 2 days", "Every 3 days", "Every 4 days", "Every 5 days", "Every 6 days", "Weekly", "Bi-Monthly", "Monthly"})
        Me.cmbPollingFrequency.Location = New System.Drawing.Point(160, 78)
        Me.cmbPollingFrequency.Size = New System.Drawing.Size(160, 21)
        Me.cmbPollingFrequency.Name = "cmbPollingFrequency"
        Me.cmbPollingFrequency.TabIndex = 6
        '
        'lblTime
        '
        Me.lblTime.AutoSize = True
        Me.lblTime.Location = New System.Drawing.Point(20, 111)
        Me.lblTime.Text = "Polling Time:"
        Me.lblTime.Name = "lblTime"
        Me.lblTime.TabIndex = 7
        '
        'cmbTime
        '
        Me.cmbTime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTime.FormattingEnabled = True
        Me.cmbTime.Items.AddRange(New Object() {"12:00 AM", "1:00 AM", "2:00 AM", "3:00 AM", "4:00 AM", "5:00 AM", "6:00 AM", "7:00 AM", "8:00 AM", "9:00 AM", "10:00 AM", "11:00 AM", "12:00 PM", "1:00 PM", "2:00 PM", "3:00 PM", "4:00 PM", "5:00 PM", "6:00 PM", "7:00 PM", "8:00 PM", "9:00 PM", "10:00 PM", "11:00 PM"})
        Me.cmbTime.Location = New System.Drawing.Point(160, 108)
        Me.cmbTime.Size = New System.Drawing.Size(160, 21)
        Me.cmbTime.Name = "cmbTime"
        Me.cmbTime.TabIndex = 8
        '
        'lblStartDate
        '
        Me.lblStartDate.AutoSize = True
        Me.lblStartDate.Location = New System.Drawing.Point(20, 141)
        Me.lblStartDate.Text = "Start Date:"
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.TabIndex = 9
        '
        'datStartDate
        '
        Me.datStartDate.Location = New System.Drawing.Point(160, 138)
        Me.datStartDate.Size = New System.Drawing.Size(160, 20)
        Me.datStartDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.datStartDate.Name = "datStartDate"
        Me.datStartDate.TabIndex = 10
        '
        'lblResponseTimer
        '
        Me.lblResponseTimer.AutoSize = True
        Me.lblResponseTimer.Location = New System.Drawing.Point(20, 171)
        Me.lblResponseTimer.Text = "Response Time:"
        Me.lblResponseTimer.Name = "lblResponseTimer"
        Me.lblResponseTimer.TabIndex = 11
        '
        'cmbResponseTimer
        '
        Me.cmbResponseTimer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbResponseTimer.FormattingEnabled = True
        Me.cmbResponseTimer.Items.AddRange(New Object() {"30 sec", "45 sec", "60 sec", "90 sec", "120 sec"})
        Me.cmbResponseTimer.Location = New System.Drawing.Point(160, 168)
        Me.cmbResponseTimer.Size = New System.Drawing.Size(160, 21)
        Me.cmbResponseTimer.Name = "cmbResponseTimer"
        Me.cmbResponseTimer.TabIndex = 12
        '
        'lblDialingDelay
        '
        Me.lblDialingDelay.AutoSize = True
        Me.lblDialingDelay.Location = New System.Drawing.Point(20, 201)
        Me.lblDialingDelay.Text = "Dialing Delay:"
        Me.lblDialingDelay.Name = "lblDialingDelay"
        Me.lblDialingDelay.TabIndex = 13
        '
        'cmbDialingDelay
        '
        Me.cmbDialingDelay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDialingDelay.FormattingEnabled = True
        Me.cmbDialingDelay.Items.AddRange(New Object() {"4", "5", "6", "7", "8", "9", "10"})
        Me.cmbDialingDelay.Location = New System.Drawing.Point(160, 198)
        Me.cmbDialingDelay.Size = New System.Drawing.Size(160, 21)
        Me.cmbDialingDelay.Name = "cmbDialingDelay"
        Me.cmbDialingDelay.TabIndex = 14
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.Location = New System.Drawing.Point(20, 231)
        Me.lblType.Text = "List Type:"
        Me.lblType.Name = "lblType"
        Me.lblType.TabIndex = 15
        '
        'CBListType
        '
        Me.CBListType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBListType.FormattingEnabled = True
        Me.CBListType.Items.AddRange(New Object() {"Unit Name", "ID Number", "Phone Number", "Name + ID", "Name + Phone", "ID + Phone"})
        Me.CBListType.Location = New System.Drawing.Point(160, 228)
        Me.CBListType.Size = New System.Drawing.Size(160, 21)
        Me.CBListType.Name = "CBListType"
        Me.CBListType.TabIndex = 16
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 261)
        Me.Label1.Text = "Log Type:"
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 17
        '
        'CBLogType
        '
        Me.CBLogType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBLogType.FormattingEnabled = True
        Me.CBLogType.Items.AddRange(New Object() {"Month", "Week"})
        Me.CBLogType.Location = New System.Drawing.Point(160, 258)
        Me.CBLogType.Size = New System.Drawing.Size(160, 21)
        Me.CBLogType.Name = "CBLogType"
        Me.CBLogType.TabIndex = 18
        '
        'chkAutoStart
        '
        Me.chkAutoStart.AutoSize = True
        Me.chkAutoStart.Location = New System.Drawing.Point(20, 291)
        Me.chkAutoStart.Text = "Start scheduled polling when the program opens"
        Me.chkAutoStart.UseVisualStyleBackColor = True
        Me.chkAutoStart.Name = "chkAutoStart"
        Me.chkAutoStart.TabIndex = 19
        '
        'cmdLogFilePath
        '
        Me.cmdLogFilePath.Location = New System.Drawing.Point(350, 18)
        Me.cmdLogFilePath.Size = New System.Drawing.Size(150, 30)
        Me.cmdLogFilePath.Text = "Log File Folder..."
        Me.cmdLogFilePath.UseVisualStyleBackColor = True
        Me.cmdLogFilePath.Name = "cmdLogFilePath"
        Me.cmdLogFilePath.TabIndex = 20
        '
        'lblPB100
        '
        Me.lblPB100.AutoSize = True
        Me.lblPB100.Location = New System.Drawing.Point(20, 19)
        Me.lblPB100.Text = "PB-100 #1"
        Me.lblPB100.Name = "lblPB100"
        Me.lblPB100.TabIndex = 21
        '
        'lblPort
        '
        Me.lblPort.AutoSize = True
        Me.lblPort.Location = New System.Drawing.Point(110, 19)
        Me.lblPort.Text = "Port:"
        Me.lblPort.Name = "lblPort"
        Me.lblPort.TabIndex = 22
        '
        'cmbPort1
        '
        Me.cmbPort1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPort1.FormattingEnabled = True
        Me.cmbPort1.Location = New System.Drawing.Point(150, 16)
        Me.cmbPort1.Size = New System.Drawing.Size(160, 21)
        Me.cmbPort1.Name = "cmbPort1"
        Me.cmbPort1.TabIndex = 23
        '
        'lblPBStat1
        '
        Me.lblPBStat1.Location = New System.Drawing.Point(330, 19)
        Me.lblPBStat1.Size = New System.Drawing.Size(120, 13)
        Me.lblPBStat1.Name = "lblPBStat1"
        Me.lblPBStat1.TabIndex = 24
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 49)
        Me.Label2.Text = "PB-100 #2"
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 25
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(110, 49)
        Me.Label3.Text = "Port:"
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 26
        '
        'cmbPort2
        '
        Me.cmbPort2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPort2.FormattingEnabled = True
        Me.cmbPort2.Location = New System.Drawing.Point(150, 46)
        Me.cmbPort2.Size = New System.Drawing.Size(160, 21)
        Me.cmbPort2.Name = "cmbPort2"
        Me.cmbPort2.TabIndex = 27
        '
        'lblPBStat2
        '
        Me.lblPBStat2.Location = New System.Drawing.Point(330, 49)
        Me.lblPBStat2.Size = New System.Drawing.Size(120, 13)
        Me.lblPBStat2.Name = "lblPBStat2"
        Me.lblPBStat2.TabIndex = 28
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(20, 79)
        Me.Label5.Text = "PB-100 #3"
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 29
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(110, 79)
        Me.Label6.Text = "Port:"
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 30
        '
        'cmbPort3
        '
        Me.cmbPort3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPort3.FormattingEnabled = True
        Me.cmbPort3.Location = New System.Drawing.Point(150, 76)
        Me.cmbPort3.Size = New System.Drawing.Size(160, 21)
        Me.cmbPort3.Name = "cmbPort3"
        Me.cmbPort3.TabIndex = 31
        '
        'lblPBStat3
        '
        Me.lblPBStat3.Location = New System.Drawing.Point(330, 79)
        Me.lblPBStat3.Size = New System.Drawing.Size(120, 13)
        Me.lblPBStat3.Name = "lblPBStat3"
        Me.lblPBStat3.TabIndex = 32
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(20, 109)
        Me.Label8.Text = "PB-100 #4"
        Me.Label8.Name = "Label8"
        Me.Label8.TabIndex = 33
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(110, 109)
        Me.Label9.Text = "Port:"
        Me.Label9.Name = "Label9"
        Me.Label9.TabIndex = 34
        '
        'cmbPort4
        '
        Me.cmbPort4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPort4.FormattingEnabled = True
        Me.cmbPort4.Location = New System.Drawing.Point(150, 106)
        Me.cmbPort4.Size = New System.Drawing.Size(160, 21)
        Me.cmbPort4.Name = "cmbPort4"
        Me.cmbPort4.TabIndex = 35
        '
        'lblPBStat4
        '
        Me.lblPBStat4.Location = New System.Drawing.Point(330, 109)
        Me.lblPBStat4.Size = New System.Drawing.Size(120, 13)
        Me.lblPBStat4.Name = "lblPBStat4"
        Me.lblPBStat4.TabIndex = 36
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(20, 139)
        Me.Label11.Text = "PB-100 #5"
        Me.Label11.Name = "Label11"
        Me.Label11.TabIndex = 37
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(110, 139)
        Me.Label12.Text = "Port:"
        Me.Label12.Name = "Label12"
        Me.Label12.TabIndex = 38
        '
        'cmbPort5
        '
        Me.cmbPort5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPort5.FormattingEnabled = True
        Me.cmbPort5.Location = New System.Drawing.Point(150, 136)
        Me.cmbPort5.Size = New System.Drawing.Size(160, 21)
        Me.cmbPort5.Name = "cmbPort5"
        Me.cmbPort5.TabIndex = 39
        '
        'lblPBStat5
        '
        Me.lblPBStat5.Location = New System.Drawing.Point(330, 139)
        Me.lblPBStat5.Size = New System.Drawing.Size(120, 13)
        Me.lblPBStat5.Name = "lblPBStat5"
        Me.lblPBStat5.TabIndex = 40
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(20, 169)
        Me.Label14.Text = "PB-100 #6"
        Me.Label14.Name = "Label14"
        Me.Label14.TabIndex = 41
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(110, 169)
        Me.Label15.Text = "Port:"
        Me.Label15.Name = "Label15"
        Me.Label15.TabIndex = 42
        '
        'cmbPort6
        '
        Me.cmbPort6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPort6.FormattingEnabled = True
        Me.cmbPort6.Location = New System.Drawing.Point(150, 166)
        Me.cmbPort6.Size = New System.Drawing.Size(160, 21)
        Me.cmbPort6.Name = "cmbPort6"
        Me.cmbPort6.TabIndex = 43
        '
        'lblPBStat6
        '
        Me.lblPBStat6.Location = New System.Drawing.Point(330, 169)
        Me.lblPBStat6.Size = New System.Drawing.Size(120, 13)
        Me.lblPBStat6.Name = "lblPBStat6"
        Me.lblPBStat6.TabIndex = 44
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(20, 199)
        Me.Label17.Text = "PB-100 #7"
        Me.Label17.Name = "Label17"
        Me.Label17.TabIndex = 45
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(110, 199)
        Me.Label18.Text = "Port:"
        Me.Label18.Name = "Label18"
        Me.Label18.TabIndex = 46
        '
        'cmbPort7
        '
        Me.cmbPort7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPort7.FormattingEnabled = True
        Me.cmbPort7.Location = New System.Drawing.Point(150, 196)
        Me.cmbPort7.Size = New System.Drawing.Size(160, 21)
        Me.cmbPort7.Name = "cmbPort7"
        Me.cmbPort7.TabIndex = 47
        '
        'lblPBStat7
        '
        Me.lblPBStat7.Location = New System.Drawing.Point(330, 199)
        Me.lblPBStat7.Size = New System.Drawing.Size(120, 13)
        Me.lblPBStat7.Name = "lblPBStat7"
        Me.lblPBStat7.TabIndex = 48
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(20, 229)
        Me.Label20.Text = "PB-100 #8"
        Me.Label20.Name = "Label20"
        Me.Label20.TabIndex = 49
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(110, 229)
        Me.Label21.Text = "Port:"
        Me.Label21.Name = "Label21"
        Me.Label21.TabIndex = 50
        '
        'cmbPort8
        '
        Me.cmbPort8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPort8.FormattingEnabled = True
        Me.cmbPort8.Location = New System.Drawing.Point(150, 226)
        Me.cmbPort8.Size = New System.Drawing.Size(160, 21)
        Me.cmbPort8.Name = "cmbPort8"
        Me.cmbPort8.TabIndex = 51
        '
        'lblPBStat8
        '
        Me.lblPBStat8.Location = New System.Drawing.Point(330, 229)
        Me.lblPBStat8.Size = New System.Drawing.Size(120, 13)
        Me.lblPBStat8.Name = "lblPBStat8"
        Me.lblPBStat8.TabIndex = 52
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(20, 259)
        Me.Label23.Text = "PB-100 #9"
        Me.Label23.Name = "Label23"
        Me.Label23.TabIndex = 53
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(110, 259)
        Me.Label24.Text = "Port:"
        Me.Label24.Name = "Label24"
        Me.Label24.TabIndex = 54
        '
        'cmbPort9
        '
        Me.cmbPort9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPort9.FormattingEnabled = True
        Me.cmbPort9.Location = New System.Drawing.Point(150, 256)
        Me.cmbPort9.Size = New System.Drawing.Size(160, 21)
        Me.cmbPort9.Name = "cmbPort9"
        Me.cmbPort9.TabIndex = 55
        '
        'lblPBStat9
        '
        Me.lblPBStat9.Location = New System.Drawing.Point(330, 259)
        Me.lblPBStat9.Size = New System.Drawing.Size(120, 13)
        Me.lblPBStat9.Name = "lblPBStat9"
        Me.lblPBStat9.TabIndex = 56
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(20, 289)
        Me.Label26.Text = "PB-100 #10"
        Me.Label26.Name = "Label26"
        Me.Label26.TabIndex = 57
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(110, 289)
        Me.Label27.Text = "Port:"
        Me.Label27.Name = "Label27"
        Me.Label27.TabIndex = 58
        '
        'cmbPort10
        '
        Me.cmbPort10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPort10.FormattingEnabled = True
        Me.cmbPort10.Location = New System.Drawing.Point(150, 286)
        Me.cmbPort10.Size = New System.Drawing.Size(160, 21)
        Me.cmbPort10.Name = "cmbPort10"
        Me.cmbPort10.TabIndex = 59
        '
        'lblPBStat10
        '
        Me.lblPBStat10.Location = New System.Drawing.Point(330, 289)
        Me.lblPBStat10.Size = New System.Drawing.Size(120, 13)
        Me.lblPBStat10.Name = "lblPBStat10"
        Me.lblPBStat10.TabIndex = 60
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkEmailNotify)
        Me.GroupBox1.Controls.Add(Me.rbConcise)
        Me.GroupBox1.Controls.Add(Me.rbIndividual)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.cmbEmailRetryLimit)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 10)
        Me.GroupBox1.Size = New System.Drawing.Size(496, 100)
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Notification"
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabIndex = 61
        '
        'chkEmailNotify
        '
        Me.chkEmailNotify.AutoSize = True
        Me.chkEmailNotify.Location = New System.Drawing.Point(15, 20)
        Me.chkEmailNotify.Text = "E-mail polling failures"
        Me.chkEmailNotify.UseVisualStyleBackColor = True
        Me.chkEmailNotify.Name = "chkEmailNotify"
        Me.chkEmailNotify.TabIndex = 62
        '
        'rbConcise
        '
        Me.rbConcise.AutoSize = True
        Me.rbConcise.Location = New System.Drawing.Point(15, 46)
        Me.rbConcise.Text = "Concise (one message a round)"
        Me.rbConcise.UseVisualStyleBackColor = True
        Me.rbConcise.Name = "rbConcise"
        Me.rbConcise.TabIndex = 63
        '
        'rbIndividual
        '
        Me.rbIndividual.AutoSize = True
        Me.rbIndividual.Location = New System.Drawing.Point(250, 46)
        Me.rbIndividual.Text = "Individual (one message a failure)"
        Me.rbIndividual.UseVisualStyleBackColor = True
        Me.rbIndividual.Name = "rbIndividual"
        Me.rbIndividual.TabIndex = 64
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(15, 74)
        Me.Label16.Text = "Retry Limit:"
        Me.Label16.Name = "Label16"
        Me.Label16.TabIndex = 65
        '
        'cmbEmailRetryLimit
        '
        Me.cmbEmailRetryLimit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEmailRetryLimit.FormattingEnabled = True
        Me.cmbEmailRetryLimit.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbEmailRetryLimit.Location = New System.Drawing.Point(110, 71)
        Me.cmbEmailRetryLimit.Size = New System.Drawing.Size(80, 21)
        Me.cmbEmailRetryLimit.Name = "cmbEmailRetryLimit"
        Me.cmbEmailRetryLimit.TabIndex = 66
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.txtSendTo)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txtSMTPServer)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.cmbSMTPPort)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.txtUsername)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.btnPassword)
        Me.GroupBox2.Controls.Add(Me.chkSSL)
        Me.GroupBox2.Controls.Add(Me.btnSendTest)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 116)
        Me.GroupBox2.Size = New System.Drawing.Size(496, 200)
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Mail Server"
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabIndex = 67
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(15, 25)
        Me.Label10.Text = "Send To:"
        Me.Label10.Name = "Label10"
        Me.Label10.TabIndex = 68
        '
        'txtSendTo
        '
        Me.txtSendTo.Location = New System.Drawing.Point(110, 22)
        Me.txtSendTo.Size = New System.Drawing.Size(360, 20)
        Me.txtSendTo.CaseInsensitive = True
        Me.txtSendTo.CharactersAllowed = "abcdefghijklmnopqrstuvwxyz1234567890@.,-_+ "
        Me.txtSendTo.Name = "txtSendTo"
        Me.txtSendTo.TabIndex = 69
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 55)
        Me.Label4.Text = "SMTP Server:"
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 70
        '
        'txtSMTPServer
        '
        Me.txtSMTPServer.Location = New System.Drawing.Point(110, 52)
        Me.txtSMTPServer.Size = New System.Drawing.Size(200, 20)
        Me.txtSMTPServer.CaseInsensitive = True
        Me.txtSMTPServer.CharactersAllowed = "abcdefghijklmnopqrstuvwxyz1234567890.-"
        Me.txtSMTPServer.Name = "txtSMTPServer"
        Me.txtSMTPServer.TabIndex = 71
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(15, 85)
        Me.Label13.Text = "SMTP Port:"
        Me.Label13.Name = "Label13"
        Me.Label13.TabIndex = 72
        '
        'cmbSMTPPort
        '
        Me.cmbSMTPPort.FormattingEnabled = True
        Me.cmbSMTPPort.Items.AddRange(New Object() {"25", "465", "587", "2525"})
        Me.cmbSMTPPort.Location = New System.Drawing.Point(110, 82)
        Me.cmbSMTPPort.Size = New System.Drawing.Size(80, 21)
        Me.cmbSMTPPort.Name = "cmbSMTPPort"
        Me.cmbSMTPPort.TabIndex = 73
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(15, 115)
        Me.Label7.Text = "User Name:"
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 74
        '
        'txtUsername
        '
        Me.txtUsername.Location = New System.Drawing.Point(110, 112)
        Me.txtUsername.Size = New System.Drawing.Size(200, 20)
        Me.txtUsername.CaseInsensitive = True
        Me.txtUsername.CharactersAllowed = "abcdefghijklmnopqrstuvwxyz1234567890@.-_+"
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.TabIndex = 75
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(15, 145)
        Me.Label19.Text = "Password:"
        Me.Label19.Name = "Label19"
        Me.Label19.TabIndex = 76
        '
        'btnPassword
        '
        Me.btnPassword.Location = New System.Drawing.Point(110, 139)
        Me.btnPassword.Size = New System.Drawing.Size(120, 26)
        Me.btnPassword.Text = "Set Password..."
        Me.btnPassword.UseVisualStyleBackColor = True
        Me.btnPassword.Name = "btnPassword"
        Me.btnPassword.TabIndex = 77
        '
        'chkSSL
        '
        Me.chkSSL.AutoSize = True
        Me.chkSSL.Location = New System.Drawing.Point(210, 84)
        Me.chkSSL.Text = "Use SSL"
        Me.chkSSL.UseVisualStyleBackColor = True
        Me.chkSSL.Name = "chkSSL"
        Me.chkSSL.TabIndex = 78
        '
        'btnSendTest
        '
        Me.btnSendTest.Location = New System.Drawing.Point(330, 160)
        Me.btnSendTest.Size = New System.Drawing.Size(150, 30)
        Me.btnSendTest.Text = "Send Test Email"
        Me.btnSendTest.UseVisualStyleBackColor = True
        Me.btnSendTest.Name = "btnSendTest"
        Me.btnSendTest.TabIndex = 79
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(352, 372)
        Me.cmdSave.Size = New System.Drawing.Size(90, 30)
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.TabIndex = 80
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(452, 372)
        Me.cmdClose.Size = New System.Drawing.Size(90, 30)
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.TabIndex = 81
        '
        'PollingSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(554, 414)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "PollingSetup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Polling Setup"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cmbPort1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblPort As System.Windows.Forms.Label
    Friend WithEvents lblPBX As System.Windows.Forms.Label
    Friend WithEvents cmbRecallLimit As System.Windows.Forms.ComboBox
    Friend WithEvents lblRecalLimit As System.Windows.Forms.Label
    Friend WithEvents cmbPollingFrequency As System.Windows.Forms.ComboBox
    Friend WithEvents lblFrequency As System.Windows.Forms.Label
    Friend WithEvents lblResponseTimer As System.Windows.Forms.Label
    Friend WithEvents cmbResponseTimer As System.Windows.Forms.ComboBox
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents cmbTime As System.Windows.Forms.ComboBox
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents lblStartDate As System.Windows.Forms.Label
    Friend WithEvents datStartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtPBX As RestrictedTextBox
    Friend WithEvents cmdLogFilePath As System.Windows.Forms.Button
    Friend WithEvents chkAutoStart As System.Windows.Forms.CheckBox
    Friend WithEvents lblPBStat1 As System.Windows.Forms.Label
    Friend WithEvents lblPB100 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents CBListType As System.Windows.Forms.ComboBox
    Friend WithEvents lblPBStat10 As System.Windows.Forms.Label
    Friend WithEvents cmbPort10 As System.Windows.Forms.ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents lblPBStat9 As System.Windows.Forms.Label
    Friend WithEvents cmbPort9 As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents lblPBStat8 As System.Windows.Forms.Label
    Friend WithEvents cmbPort8 As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents lblPBStat7 As System.Windows.Forms.Label
    Friend WithEvents cmbPort7 As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblPBStat6 As System.Windows.Forms.Label
    Friend WithEvents cmbPort6 As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblPBStat5 As System.Windows.Forms.Label
    Friend WithEvents cmbPort5 As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblPBStat4 As System.Windows.Forms.Label
    Friend WithEvents cmbPort4 As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblPBStat3 As System.Windows.Forms.Label
    Friend WithEvents cmbPort3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblPBStat2 As System.Windows.Forms.Label
    Friend WithEvents cmbPort2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
