<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LogView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LogView))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DGVFailure = New System.Windows.Forms.DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.DGVSuccess = New System.Windows.Forms.DataGridView()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.BtnAddMonth = New System.Windows.Forms.Button()
        Me.BtnMinusMonth = New System.Windows.Forms.Button()
        Me.BtnView = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TmrUpdate = New System.Windows.Forms.Timer(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DGVFailure, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DGVSuccess, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 5
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 115.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 115.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.BtnClose, 4, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.BtnAddMonth, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.BtnMinusMonth, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.BtnView, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBox1, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(742, 494)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'GroupBox2
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.GroupBox2, 5)
        Me.GroupBox2.Controls.Add(Me.DGVFailure)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(3, 235)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(736, 226)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Failure"
        '
        'DGVFailure
        '
        Me.DGVFailure.AllowUserToAddRows = False
        Me.DGVFailure.AllowUserToDeleteRows = False
        Me.DGVFailure.AllowUserToOrderColumns = True
        Me.DGVFailure.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DGVFailure.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DGVFailure.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGVFailure.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVFailure.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVFailure.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DGVFailure.Location = New System.Drawing.Point(3, 16)
        Me.DGVFailure.Name = "DGVFailure"
        Me.DGVFailure.ReadOnly = True
        Me.DGVFailure.RowHeadersVisible = False
        Me.DGVFailure.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DGVFailure.Size = New System.Drawing.Size(730, 207)
        Me.DGVFailure.TabIndex = 1
        '
        'GroupBox1
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.GroupBox1, 5)
        Me.GroupBox1.Controls.Add(Me.DGVSuccess)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(736, 226)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Success"
        '
        'DGVSuccess
        '
        Me.DGVSuccess.AllowUserToAddRows = False
        Me.DGVSuccess.AllowUserToDeleteRows = False
        Me.DGVSuccess.AllowUserToOrderColumns = True
        Me.DGVSuccess.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DGVSuccess.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DGVSuccess.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGVSuccess.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVSuccess.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVSuccess.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DGVSuccess.Location = New System.Drawing.Point(3, 16)
        Me.DGVSuccess.Name = "DGVSuccess"
        Me.DGVSuccess.ReadOnly = True
        Me.DGVSuccess.RowHeadersVisible = False
        Me.DGVSuccess.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DGVSuccess.Size = New System.Drawing.Size(730, 207)
        Me.DGVSuccess.TabIndex = 0
        '
        'BtnClose
        '
        Me.BtnClose.Location = New System.Drawing.Point(630, 467)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(109, 24)
        Me.BtnClose.TabIndex = 5
        Me.BtnClose.Text = "Close"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'BtnAddMonth
        '
        Me.BtnAddMonth.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnAddMonth.Location = New System.Drawing.Point(600, 467)
        Me.BtnAddMonth.Name = "BtnAddMonth"
        Me.BtnAddMonth.Size = New System.Drawing.Size(24, 24)
        Me.BtnAddMonth.TabIndex = 4
        Me.BtnAddMonth.Text = ">"
        Me.BtnAddMonth.UseVisualStyleBackColor = True
        '
        'BtnMinusMonth
        '
        Me.BtnMinusMonth.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnMinusMonth.Location = New System.Drawing.Point(570, 467)
        Me.BtnMinusMonth.Name = "BtnMinusMonth"
        Me.BtnMinusMonth.Size = New System.Drawing.Size(24, 24)
        Me.BtnMinusMonth.TabIndex = 3
        Me.BtnMinusMonth.Text = "<"
        Me.BtnMinusMonth.UseVisualStyleBackColor = True
        '
        'BtnView
        '
        Me.BtnView.Location = New System.Drawing.Point(455, 467)
        Me.BtnView.Name = "BtnView"
        Me.BtnView.Size = New System.Drawing.Size(109, 24)
        Me.BtnView.TabIndex = 2
        Me.BtnView.Text = "View Programming"
        Me.BtnView.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TextBox1.Location = New System.Drawing.Point(3, 478)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(446, 13)
        Me.TextBox1.TabIndex = 100
        Me.TextBox1.TabStop = False
        '
        'TmrUpdate
        '
        Me.TmrUpdate.Interval = 10000
        '
        'LogView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(742, 494)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "LogView"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Log File View (Polling)"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DGVFailure, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.DGVSuccess, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DGVSuccess As System.Windows.Forms.DataGridView
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents BtnAddMonth As System.Windows.Forms.Button
    Friend WithEvents BtnMinusMonth As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TmrUpdate As System.Windows.Forms.Timer
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DGVFailure As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents BtnView As System.Windows.Forms.Button
End Class
