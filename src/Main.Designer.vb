Partial Class Main
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.cmdRun = New System.Windows.Forms.Button()
        Me.cmdStop = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileViewDataFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileViewLogFiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsUnitsetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsPollingsetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsProgram = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsDiagnostics = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpInstructions = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.TmrID1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.fraUnits = New System.Windows.Forms.GroupBox()
        Me.DGVUnits = New System.Windows.Forms.DataGridView()
        Me.fraResults = New System.Windows.Forms.GroupBox()
        Me.DGVStatus = New System.Windows.Forms.DataGridView()
        Me.lstResults = New System.Windows.Forms.ListBox()
        Me.cmdPollNow = New System.Windows.Forms.Button()
        Me.Tmr1Min = New System.Windows.Forms.Timer(Me.components)
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.TmrCOM1 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrCallProgress1 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrDialing1 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrCPC1 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrStar1 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrJ1 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrErr = New System.Windows.Forms.Timer(Me.components)
        Me.TmrNote = New System.Windows.Forms.Timer(Me.components)
        Me.SerialPort2 = New System.IO.Ports.SerialPort(Me.components)
        Me.SerialPort3 = New System.IO.Ports.SerialPort(Me.components)
        Me.SerialPort4 = New System.IO.Ports.SerialPort(Me.components)
        Me.SerialPort5 = New System.IO.Ports.SerialPort(Me.components)
        Me.SerialPort6 = New System.IO.Ports.SerialPort(Me.components)
        Me.SerialPort7 = New System.IO.Ports.SerialPort(Me.components)
        Me.SerialPort8 = New System.IO.Ports.SerialPort(Me.components)
        Me.SerialPort9 = New System.IO.Ports.SerialPort(Me.components)
        Me.SerialPort10 = New System.IO.Ports.SerialPort(Me.components)
        Me.TmrDialing2 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrDialing3 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrDialing4 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrDialing5 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrDialing6 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrDialing7 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrDialing8 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrDialing9 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrDialing10 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrCallProgress2 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrCallProgress3 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrCallProgress4 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrCallProgress5 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrCallProgress6 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrCallProgress7 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrCallProgress8 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrCallProgress9 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrCallProgress10 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrCOM2 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrCOM3 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrCOM4 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrCOM5 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrCOM6 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrCOM7 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrCOM8 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrCOM9 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrCOM10 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrStar2 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrStar3 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrStar4 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrStar5 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrStar6 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrStar7 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrStar8 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrStar9 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrStar10 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrID2 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrID3 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrID4 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrID5 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrID6 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrID7 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrID8 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrID9 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrID10 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrCPC2 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrCPC3 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrCPC4 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrCPC5 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrCPC6 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrCPC7 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrCPC8 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrCPC9 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrCPC10 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrJ2 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrJ3 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrJ4 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrJ5 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrJ6 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrJ7 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrJ8 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrJ9 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrJ10 = New System.Windows.Forms.Timer(Me.components)
        Me.CBPB1 = New System.Windows.Forms.CheckBox()
        Me.CBPB2 = New System.Windows.Forms.CheckBox()
        Me.CBPB3 = New System.Windows.Forms.CheckBox()
        Me.CBPB4 = New System.Windows.Forms.CheckBox()
        Me.CBPB5 = New System.Windows.Forms.CheckBox()
        Me.CBPB6 = New System.Windows.Forms.CheckBox()
        Me.CBPB7 = New System.Windows.Forms.CheckBox()
        Me.CBPB8 = New System.Windows.Forms.CheckBox()
        Me.CBPB9 = New System.Windows.Forms.CheckBox()
        Me.CBPB10 = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TmrUpdatePBStat = New System.Windows.Forms.Timer(Me.components)
        Me.TmrRecov1 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrRecov2 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrRecov3 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrRecov4 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrRecov5 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrRecov6 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrRecov7 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrRecov8 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrRecov9 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrRecov10 = New System.Windows.Forms.Timer(Me.components)
        Me.TmrEmail = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.fraUnits.SuspendLayout()
        CType(Me.DGVUnits, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraResults.SuspendLayout()
        CType(Me.DGVStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdRun
        '
        Me.cmdRun.Location = New System.Drawing.Point(21, 349)
        Me.cmdRun.Name = "cmdRun"
        Me.cmdRun.Size = New System.Drawing.Size(90, 30)
        Me.cmdRun.TabIndex = 2
        Me.cmdRun.Text = "Run"
        Me.cmdRun.UseVisualStyleBackColor = True
        '
        'cmdStop
        '
        Me.cmdStop.Enabled = False
        Me.cmdStop.Location = New System.Drawing.Point(231, 349)
        Me.cmdStop.Name = "cmdStop"
        Me.cmdStop.Size = New System.Drawing.Size(90, 30)
        Me.cmdStop.TabIndex = 4
        Me.cmdStop.Text = "Stop"
        Me.cmdStop.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuTools, Me.mnuHelp})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(988, 24)
        Me.MenuStrip1.TabIndex = 3
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileImport, Me.mnuFileExport, Me.mnuFileViewDataFolder, Me.mnuFileViewLogFiles, Me.ToolStripSeparator1, Me.mnuFileExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "File"
        '
        'mnuFileImport
        '
        Me.mnuFileImport.Name = "mnuFileImport"
        Me.mnuFileImport.Size = New System.Drawing.Size(162, 22)
        Me.mnuFileImport.Text = "Import"
        '
        'mnuFileExport
        '
        Me.mnuFileExport.Name = "mnuFileExport"
        Me.mnuFileExport.Size = New System.Drawing.Size(162, 22)
        Me.mnuFileExport.Text = "Export"
        '
        'mnuFileViewDataFolder
        '
        Me.mnuFileViewDataFolder.Name = "mnuFileViewDataFolder"
        Me.mnuFileViewDataFolder.Size = New System.Drawing.Size(162, 22)
        Me.mnuFileViewDataFolder.Text = "View Data Folder"
        '
        'mnuFileViewLogFiles
        '
        Me.mnuFileViewLogFiles.Name = "mnuFileViewLogFiles"
        Me.mnuFileViewLogFiles.Size = New System.Drawing.Size(162, 22)
        Me.mnuFileViewLogFiles.Text = "View Log Files"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(159, 6)
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Name = "mnuFileExit"
        Me.mnuFileExit.Size = New System.Drawing.Size(162, 22)
        Me.mnuFileExit.Text = "Exit"
        '
        'mnuTools
        '
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsUnitsetup, Me.mnuToolsPollingsetup, Me.mnuToolsProgram, Me.mnuToolsDiagnostics})
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Size = New System.Drawing.Size(46, 20)
        Me.mnuTools.Text = "Tools"
        '
        'mnuToolsUnitsetup
        '
        Me.mnuToolsUnitsetup.Name = "mnuToolsUnitsetup"
        Me.mnuToolsUnitsetup.Size = New System.Drawing.Size(180, 22)
        Me.mnuToolsUnitsetup.Text = "Unit Setup"
        '
        'mnuToolsPollingsetup
        '
        Me.mnuToolsPollingsetup.Name = "mnuToolsPollingsetup"
        Me.mnuToolsPollingsetup.Size = New System.Drawing.Size(180, 22)
        Me.mnuToolsPollingsetup.Text = "Polling Setup"
        '
        'mnuToolsProgram
        '
        Me.mnuToolsProgram.Name = "mnuToolsProgram"
        Me.mnuToolsProgram.Size = New System.Drawing.Size(180, 22)
        Me.mnuToolsProgram.Text = "Auto Program"
        '
        'mnuToolsDiagnostics
        '
        Me.mnuToolsDiagnostics.Name = "mnuToolsDiagnostics"
        Me.mnuToolsDiagnostics.Size = New System.Drawing.Size(180, 22)
        Me.mnuToolsDiagnostics.Text = "Diagnostics"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpAbout, Me.mnuHelpInstructions})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuHelp.Text = "Help"
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Name = "mnuHelpAbout"
        Me.mnuHelpAbout.Size = New System.Drawing.Size(159, 22)
        Me.mnuHelpAbout.Text = "About"
        '
        'mnuHelpInstructions
        '
        Me.mnuHelpInstructions.Name = "mnuHelpInstructions"
        Me.mnuHelpInstructions.Size = New System.Drawing.Size(159, 22)
        Me.mnuHelpInstructions.Text = "Instructions (F1)"
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(817, 349)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(90, 30)
        Me.cmdExit.TabIndex = 5
        Me.cmdExit.Text = "Exit"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'TmrID1
        '
        Me.TmrID1.Interval = 2000
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(327, 358)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(350, 13)
        Me.lblStatus.TabIndex = 5
        Me.lblStatus.Text = "Click Run to activate scheduled polling"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'fraUnits
        '
        Me.fraUnits.Controls.Add(Me.DGVUnits)
        Me.fraUnits.Location = New System.Drawing.Point(21, 40)
        Me.fraUnits.Name = "fraUnits"
        Me.fraUnits.Size = New System.Drawing.Size(300, 284)
        Me.fraUnits.TabIndex = 0
        Me.fraUnits.TabStop = False
        Me.fraUnits.Text = "Units"
        '
        'DGVUnits
        '
        Me.DGVUnits.AllowUserToAddRows = False
        Me.DGVUnits.AllowUserToDeleteRows = False
        Me.DGVUnits.AllowUserToOrderColumns = True
        Me.DGVUnits.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DGVUnits.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DGVUnits.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVUnits.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DGVUnits.Location = New System.Drawing.Point(6, 16)
        Me.DGVUnits.Name = "DGVUnits"
        Me.DGVUnits.ReadOnly = True
        Me.DGVUnits.RowHeadersVisible = False
        Me.DGVUnits.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGVUnits.Size = New System.Drawing.Size(288, 262)
        Me.DGVUnits.TabIndex = 3
        '
        'fraResults
        '
        Me.fraResults.Controls.Add(Me.DGVStatus)
        Me.fraResults.Location = New System.Drawing.Point(355, 40)
        Me.fraResults.Name = "fraResults"
        Me.fraResults.Size = New System.Drawing.Size(607, 284)
        Me.fraResults.TabIndex = 1
        Me.fraResults.TabStop = False
        Me.fraResults.Text = "Results"
        '
        'DGVStatus
        '
        Me.DGVStatus.AllowUserToAddRows = False
        Me.DGVStatus.AllowUserToDeleteRows = False
        Me.DGVStatus.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DGVStatus.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DGVStatus.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DGVStatus.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGVStatus.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVStatus.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DGVStatus.Location = New System.Drawing.Point(3, 16)
        Me.DGVStatus.Name = "DGVStatus"
        Me.DGVStatus.ReadOnly = True
        Me.DGVStatus.RowHeadersVisible = False
        Me.DGVStatus.Size = New System.Drawing.Size(601, 265)
        Me.DGVStatus.TabIndex = 1
        '
        'lstResults
        '
        Me.lstResults.FormattingEnabled = True
        Me.lstResults.HorizontalExtent = 500
        Me.lstResults.HorizontalScrollbar = True
        Me.lstResults.Location = New System.Drawing.Point(1008, 28)
        Me.lstResults.Name = "lstResults"
        Me.lstResults.Size = New System.Drawing.Size(196, 303)
        Me.lstResults.TabIndex = 100
        Me.lstResults.TabStop = False
        '
        'cmdPollNow
        '
        Me.cmdPollNow.Location = New System.Drawing.Point(126, 349)
        Me.cmdPollNow.Name = "cmdPollNow"
        Me.cmdPollNow.Size = New System.Drawing.Size(90, 30)
        Me.cmdPollNow.TabIndex = 3
        Me.cmdPollNow.Text = "Poll Now"
        Me.cmdPollNow.UseVisualStyleBackColor = True
        '
        'Tmr1Min
        '
        Me.Tmr1Min.Interval = 60000
        '
        'TmrCOM1
        '
        Me.TmrCOM1.Interval = 500
        '
        'TmrCallProgress1
        '
        Me.TmrCallProgress1.Interval = 500
        '
        'TmrDialing1
        '
        Me.TmrDialing1.Interval = 1000
        '
        'TmrCPC1
        '
        Me.TmrCPC1.Interval = 2000
        '
        'TmrStar1
        '
        Me.TmrStar1.Interval = 3000
        '
        'TmrJ1
        '
        Me.TmrJ1.Interval = 1000
        '
        'TmrErr
        '
        Me.TmrErr.Interval = 3000
        '
        'TmrNote
        '
        Me.TmrNote.Interval = 5000
        '
        'TmrDialing2
        '
        Me.TmrDialing2.Interval = 1000
        '
        'TmrDialing3
        '
        Me.TmrDialing3.Interval = 1000
        '
        'TmrDialing4
        '
        Me.TmrDialing4.Interval = 1000
        '
        'TmrDialing5
        '
        Me.TmrDialing5.Interval = 1000
        '
        'TmrDialing6
        '
        Me.TmrDialing6.Interval = 1000
        '
        'TmrDialing7
        '
        Me.TmrDialing7.Interval = 1000
        '
        'TmrDialing8
        '
        Me.TmrDialing8.Interval = 1000
        '
        'TmrDialing9
        '
        Me.TmrDialing9.Interval = 1000
        '
        'TmrDialing10
        '
        Me.TmrDialing10.Interval = 1000
        '
        'TmrCallProgress2
        '
        Me.TmrCallProgress2.Interval = 500
        '
        'TmrCallProgress3
        '
        Me.TmrCallProgress3.Interval = 500
        '
        'TmrCallProgress4
        '
        Me.TmrCallProgress4.Interval = 500
        '
        'TmrCallProgress5
        '
        Me.TmrCallProgress5.Interval = 500
        '
        'TmrCallProgress6
        '
        Me.TmrCallProgress6.Interval = 500
        '
        'TmrCallProgress7
        '
        Me.TmrCallProgress7.Interval = 500
        '
        'TmrCallProgress8
        '
        Me.TmrCallProgress8.Interval = 500
        '
        'TmrCallProgress9
        '
        Me.TmrCallProgress9.Interval = 500
        '
        'TmrCallProgress10
        '
        Me.TmrCallProgress10.Interval = 500
        '
        'TmrCOM2
        '
        Me.TmrCOM2.Interval = 500
        '
        'TmrCOM3
        '
        Me.TmrCOM3.Interval = 500
        '
        'TmrCOM4
        '
        Me.TmrCOM4.Interval = 500
        '
        'TmrCOM5
        '
        Me.TmrCOM5.Interval = 500
        '
        'TmrCOM6
        '
        Me.TmrCOM6.Interval = 500
        '
        'TmrCOM7
        '
        Me.TmrCOM7.Interval = 500
        '
        'TmrCOM8
        '
        Me.TmrCOM8.Interval = 500
        '
        'TmrCOM9
        '
        Me.TmrCOM9.Interval = 500
        '
        'TmrCOM10
        '
        Me.TmrCOM10.Interval = 500
        '
        'TmrStar2
        '
        Me.TmrStar2.Interval = 3000
        '
        'TmrStar3
        '
        Me.TmrStar3.Interval = 3000
        '
        'TmrStar4
        '
        Me.TmrStar4.Interval = 3000
        '
        'TmrStar5
        '
        Me.TmrStar5.Interval = 3000
        '
        'TmrStar6
        '
        Me.TmrStar6.Interval = 3000
        '
        'TmrStar7
        '
        Me.TmrStar7.Interval = 3000
        '
        'TmrStar8
        '
        Me.TmrStar8.Interval = 3000
        '
        'TmrStar9
        '
        Me.TmrStar9.Interval = 3000
        '
        'TmrStar10
        '
        Me.TmrStar10.Interval = 3000
        '
        'TmrID2
        '
        Me.TmrID2.Interval = 2000
        '
        'TmrID3
        '
        Me.TmrID3.Interval = 2000
        '
        'TmrID4
        '
        Me.TmrID4.Interval = 2000
        '
        'TmrID5
        '
        Me.TmrID5.Interval = 2000
        '
        'TmrID6
        '
        Me.TmrID6.Interval = 2000
        '
        'TmrID7
        '
        Me.TmrID7.Interval = 2000
        '
        'TmrID8
        '
        Me.TmrID8.Interval = 2000
        '
        'TmrID9
        '
        Me.TmrID9.Interval = 2000
        '
        'TmrID10
        '
        Me.TmrID10.Interval = 2000
        '
        'TmrCPC2
        '
        Me.TmrCPC2.Interval = 2000
        '
        'TmrCPC3
        '
        Me.TmrCPC3.Interval = 2000
        '
        'TmrCPC4
        '
        Me.TmrCPC4.Interval = 2000
        '
        'TmrCPC5
        '
        Me.TmrCPC5.Interval = 2000
        '
        'TmrCPC6
        '
        Me.TmrCPC6.Interval = 2000
        '
        'TmrCPC7
        '
        Me.TmrCPC7.Interval = 2000
        '
        'TmrCPC8
        '
        Me.TmrCPC8.Interval = 2000
        '
        'TmrCPC9
        '
        Me.TmrCPC9.Interval = 2000
        '
        'TmrCPC10
        '
        Me.TmrCPC10.Interval = 2000
        '
        'TmrJ2
        '
        Me.TmrJ2.Interval = 1000
        '
        'TmrJ3
        '
        Me.TmrJ3.Interval = 1000
        '
        'TmrJ4
        '
        Me.TmrJ4.Interval = 1000
        '
        'TmrJ5
        '
        Me.TmrJ5.Interval = 1000
        '
        'TmrJ6
        '
        Me.TmrJ6.Interval = 1000
        '
        'TmrJ7
        '
        Me.TmrJ7.Interval = 1000
        '
        'TmrJ8
        '
        Me.TmrJ8.Interval = 1000
        '
        'TmrJ9
        '
        Me.TmrJ9.Interval = 1000
        '
        'TmrJ10
        '
        Me.TmrJ10.Interval = 1000
        '
        'CBPB1
        '
        Me.CBPB1.AutoSize = True
        Me.CBPB1.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CBPB1.Location = New System.Drawing.Point(1091, 342)
        Me.CBPB1.Name = "CBPB1"
        Me.CBPB1.Size = New System.Drawing.Size(17, 17)
        Me.CBPB1.TabIndex = 101
        Me.CBPB1.TabStop = False
        Me.CBPB1.Text = "1"
        Me.CBPB1.UseVisualStyleBackColor = True
        '
        'CBPB2
        '
        Me.CBPB2.AutoSize = True
        Me.CBPB2.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CBPB2.Location = New System.Drawing.Point(1113, 342)
        Me.CBPB2.Name = "CBPB2"
        Me.CBPB2.Size = New System.Drawing.Size(17, 17)
        Me.CBPB2.TabIndex = 102
        Me.CBPB2.TabStop = False
        Me.CBPB2.Text = "2"
        Me.CBPB2.UseVisualStyleBackColor = True
        '
        'CBPB3
        '
        Me.CBPB3.AutoSize = True
        Me.CBPB3.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CBPB3.Location = New System.Drawing.Point(1136, 342)
        Me.CBPB3.Name = "CBPB3"
        Me.CBPB3.Size = New System.Drawing.Size(17, 17)
        Me.CBPB3.TabIndex = 103
        Me.CBPB3.TabStop = False
        Me.CBPB3.Text = "3"
        Me.CBPB3.UseVisualStyleBackColor = True
        '
        'CBPB4
        '
        Me.CBPB4.AutoSize = True
        Me.CBPB4.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CBPB4.Location = New System.Drawing.Point(1158, 342)
        Me.CBPB4.Name = "CBPB4"
        Me.CBPB4.Size = New System.Drawing.Size(17, 17)
        Me.CBPB4.TabIndex = 104
        Me.CBPB4.TabStop = False
        Me.CBPB4.Text = "4"
        Me.CBPB4.UseVisualStyleBackColor = True
        '
        'CBPB5
        '
        Me.CBPB5.AutoSize = True
        Me.CBPB5.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CBPB5.Location = New System.Drawing.Point(1180, 342)
        Me.CBPB5.Name = "CBPB5"
        Me.CBPB5.Size = New System.Drawing.Size(17, 17)
        Me.CBPB5.TabIndex = 105
        Me.CBPB5.TabStop = False
        Me.CBPB5.Text = "5"
        Me.CBPB5.UseVisualStyleBackColor = True
        '
        'CBPB6
        '
        Me.CBPB6.AutoSize = True
        Me.CBPB6.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CBPB6.Location = New System.Drawing.Point(1091, 362)
        Me.CBPB6.Name = "CBPB6"
        Me.CBPB6.Size = New System.Drawing.Size(17, 17)
        Me.CBPB6.TabIndex = 106
        Me.CBPB6.TabStop = False
        Me.CBPB6.Text = "6"
        Me.CBPB6.UseVisualStyleBackColor = True
        '
        'CBPB7
        '
        Me.CBPB7.AutoSize = True
        Me.CBPB7.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CBPB7.Location = New System.Drawing.Point(1113, 362)
        Me.CBPB7.Name = "CBPB7"
        Me.CBPB7.Size = New System.Drawing.Size(17, 17)
        Me.CBPB7.TabIndex = 107
        Me.CBPB7.TabStop = False
        Me.CBPB7.Text = "7"
        Me.CBPB7.UseVisualStyleBackColor = True
        '
        'CBPB8
        '
        Me.CBPB8.AutoSize = True
        Me.CBPB8.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CBPB8.Location = New System.Drawing.Point(1136, 362)
        Me.CBPB8.Name = "CBPB8"
        Me.CBPB8.Size = New System.Drawing.Size(17, 17)
        Me.CBPB8.TabIndex = 108
        Me.CBPB8.TabStop = False
        Me.CBPB8.Text = "8"
        Me.CBPB8.UseVisualStyleBackColor = True
        '
        'CBPB9
        '
        Me.CBPB9.AutoSize = True
        Me.CBPB9.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CBPB9.Location = New System.Drawing.Point(1158, 362)
        Me.CBPB9.Name = "CBPB9"
        Me.CBPB9.Size = New System.Drawing.Size(17, 17)
        Me.CBPB9.TabIndex = 109
        Me.CBPB9.TabStop = False
        Me.CBPB9.Text = "9"
        Me.CBPB9.UseVisualStyleBackColor = True
        '
        'CBPB10
        '
        Me.CBPB10.AutoSize = True
        Me.CBPB10.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CBPB10.Location = New System.Drawing.Point(1177, 362)
        Me.CBPB10.Name = "CBPB10"
        Me.CBPB10.Size = New System.Drawing.Size(23, 17)
        Me.CBPB10.TabIndex = 110
        Me.CBPB10.TabStop = False
        Me.CBPB10.Text = "10"
        Me.CBPB10.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(1011, 340)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 39)
        Me.Label1.TabIndex = 111
        Me.Label1.Text = "Enabled = En" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Disabled = Dis" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Working = Chk"
        '
        'TmrUpdatePBStat
        '
        Me.TmrUpdatePBStat.Enabled = True
        Me.TmrUpdatePBStat.Interval = 500
        '
        'TmrRecov1
        '
        Me.TmrRecov1.Interval = 30000
        '
        'TmrRecov2
        '
        Me.TmrRecov2.Interval = 30000
        '
        'TmrRecov3
        '
        Me.TmrRecov3.Interval = 30000
        '
        'TmrRecov4
        '
        Me.TmrRecov4.Interval = 30000
        '
        'TmrRecov5
        '
        Me.TmrRecov5.Interval = 30000
        '
        'TmrRecov6
        '
        Me.TmrRecov6.Interval = 30000
        '
        'TmrRecov7
        '
        Me.TmrRecov7.Interval = 30000
        '
        'TmrRecov8
        '
        Me.TmrRecov8.Interval = 30000
        '
        'TmrRecov9
        '
        Me.TmrRecov9.Interval = 30000
        '
        'TmrRecov10
        '
        Me.TmrRecov10.Interval = 30000
        '
        'TmrEmail
        '
        Me.TmrEmail.Interval = 30000
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(988, 395)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CBPB10)
        Me.Controls.Add(Me.CBPB9)
        Me.Controls.Add(Me.CBPB8)
        Me.Controls.Add(Me.CBPB7)
        Me.Controls.Add(Me.CBPB6)
        Me.Controls.Add(Me.CBPB5)
        Me.Controls.Add(Me.CBPB4)
        Me.Controls.Add(Me.CBPB3)
        Me.Controls.Add(Me.CBPB2)
        Me.Controls.Add(Me.CBPB1)
        Me.Controls.Add(Me.lstResults)
        Me.Controls.Add(Me.cmdPollNow)
        Me.Controls.Add(Me.fraResults)
        Me.Controls.Add(Me.fraUnits)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdStop)
        Me.Controls.Add(Me.cmdRun)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "Main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "E1600 Polling"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.fraUnits.ResumeLayout(False)
        CType(Me.DGVUnits, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraResults.ResumeLayout(False)
        CType(Me.DGVStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdRun As System.Windows.Forms.Button
    Friend WithEvents cmdStop As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem

End Class
