<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Program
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Program))
        Me.fraUnits = New System.Windows.Forms.GroupBox()
        Me.DGVUnits = New System.Windows.Forms.DataGridView()
        Me.fraResults = New System.Windows.Forms.GroupBox()
        Me.DGVStatus = New System.Windows.Forms.DataGridView()
        Me.lstResults = New System.Windows.Forms.ListBox()
        Me.cmdSend = New System.Windows.Forms.Button()
        Me.cmdSendAll = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.TmrDialing = New System.Windows.Forms.Timer(Me.components)
        Me.TmrCOM = New System.Windows.Forms.Timer(Me.components)
        Me.TmrCallProgress = New System.Windows.Forms.Timer(Me.components)
        Me.TmrBeeps = New System.Windows.Forms.Timer(Me.components)
        Me.TmrCPC = New System.Windows.Forms.Timer(Me.components)
        Me.TmrPhase = New System.Windows.Forms.Timer(Me.components)
        Me.cmdFilter = New System.Windows.Forms.Button()
        Me.cmdStop = New System.Windows.Forms.Button()
        Me.TmrJ = New System.Windows.Forms.Timer(Me.components)
        Me.fraUnits.SuspendLayout()
        CType(Me.DGVUnits, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraResults.SuspendLayout()
        CType(Me.DGVStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fraUnits
        '
        Me.fraUnits.Controls.Add(Me.DGVUnits)
        Me.fraUnits.Location = New System.Drawing.Point(24, 12)
        Me.fraUnits.Name = "fraUnits"
        Me.fraUnits.Size = New System.Drawing.Size(199, 286)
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
        Me.DGVUnits.RowHeadersWidth = 51
        Me.DGVUnits.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGVUnits.Size = New System.Drawing.Size(187, 264)
        Me.DGVUnits.TabIndex = 4
        '
        'fraResults
        '
        Me.fraResults.Controls.Add(Me.DGVStatus)
        Me.fraResults.Location = New System.Drawing.Point(242, 12)
        Me.fraResults.Name = "fraResults"
        Me.fraResults.Size = New System.Drawing.Size(529, 286)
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
        Me.DGVStatus.Location = New System.Drawing.Point(3, 16)
        Me.DGVStatus.Name = "DGVStatus"
        Me.DGVStatus.ReadOnly = True
        Me.DGVStatus.RowHeadersVisible = False
        Me.DGVStatus.RowHeadersWidth = 51
        Me.DGVStatus.Size = New System.Drawing.Size(523, 267)
        Me.DGVStatus.TabIndex = 2
        '
        'lstResults
        '
        Me.lstResults.FormattingEnabled = True
        Me.lstResults.HorizontalExtent = 500
        Me.lstResults.HorizontalScrollbar = True
        Me.lstResults.Location = New System.Drawing.Point(815, 10)
        Me.lstResults.Name = "lstResults"
        Me.lstResults.Size = New System.Drawing.Size(178, 342)
        Me.lstResults.TabIndex = 100
        Me.lstResults.TabStop = False
        '
        'cmdSend
        '
        Me.cmdSend.Location = New System.Drawing.Point(133, 314)
        Me.cmdSend.Name = "cmdSend"
        Me.cmdSend.Size = New System.Drawing.Size(90, 30)
        Me.cmdSend.TabIndex = 4
        Me.cmdSend.Text = "Send"
        Me.cmdSend.UseVisualStyleBackColor = True
        '
        'cmdSendAll
        '
        Me.cmdSendAll.Location = New System.Drawing.Point(242, 314)
        Me.cmdSendAll.Name = "cmdSendAll"
        Me.cmdSendAll.Size = New System.Drawing.Size(90, 30)
        Me.cmdSendAll.TabIndex = 5
        Me.cmdSendAll.Text = "Send All"
        Me.cmdSendAll.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(681, 314)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(90, 30)
        Me.cmdClose.TabIndex = 7
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(447, 323)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(228, 13)
        Me.lblStatus.TabIndex = 100
        Me.lblStatus.Text = "Ready"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TmrDialing
        '
        Me.TmrDialing.Interval = 1000
        '
        'TmrCOM
        '
        Me.TmrCOM.Interval = 60000
        '
        'TmrCallProgress
        '
        Me.TmrCallProgress.Interval = 1000
        '
        'TmrBeeps
        '
        Me.TmrBeeps.Interval = 1200
        '
        'TmrCPC
        '
        Me.TmrCPC.Interval = 2000
        '
        'TmrPhase
        '
        Me.TmrPhase.Interval = 1
        '
        'cmdFilter
        '
        Me.cmdFilter.Location = New System.Drawing.Point(24, 314)
        Me.cmdFilter.Name = "cmdFilter"
        Me.cmdFilter.Size = New System.Drawing.Size(90, 30)
        Me.cmdFilter.TabIndex = 3
        Me.cmdFilter.Text = "Send Filter"
        Me.cmdFilter.UseVisualStyleBackColor = True
        '
        'cmdStop
        '
        Me.cmdStop.Enabled = False
        Me.cmdStop.Location = New System.Drawing.Point(351, 314)
        Me.cmdStop.Name = "cmdStop"
        Me.cmdStop.Size = New System.Drawing.Size(90, 30)
        Me.cmdStop.TabIndex = 6
        Me.cmdStop.Text = "Stop"
        Me.cmdStop.UseVisualStyleBackColor = True
        '
        'TmrJ
        '
        Me.TmrJ.Interval = 1000
        '
        'Program
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(794, 411)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdFilter)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.lstResults)
        Me.Controls.Add(Me.cmdStop)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdSendAll)
        Me.Controls.Add(Me.cmdSend)
        Me.Controls.Add(Me.fraResults)
        Me.Controls.Add(Me.fraUnits)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Program"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Auto Programming"
        Me.fraUnits.ResumeLayout(False)
        CType(Me.DGVUnits, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraResults.ResumeLayout(False)
        CType(Me.DGVStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fraUnits As System.Windows.Forms.GroupBox
    Friend WithEvents fraResults As System.Windows.Forms.GroupBox
    Friend WithEvents lstResults As System.Windows.Forms.ListBox
    Friend WithEvents cmdSend As System.Windows.Forms.Button
    Friend WithEvents cmdSendAll As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents TmrDialing As System.Windows.Forms.Timer
    Friend WithEvents TmrCOM As System.Windows.Forms.Timer
    Friend WithEvents TmrCallProgress As Timer
    Friend WithEvents TmrBeeps As Timer
    Friend WithEvents TmrCPC As Timer
    Friend WithEvents TmrPhase As Timer
    Friend WithEvents cmdFilter As Button
    Friend WithEvents cmdStop As Button
    Friend WithEvents DGVStatus As DataGridView
    Friend WithEvents TmrJ As Timer
    Friend WithEvents DGVUnits As DataGridView
End Class
