Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Splash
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Splash))
        Me.ImgZenvizo = New System.Windows.Forms.PictureBox()
        Me.LblTitle = New System.Windows.Forms.Label()
        Me.LblFor = New System.Windows.Forms.Label()
        Me.LblType = New System.Windows.Forms.Label()
        Me.LblCpyright = New System.Windows.Forms.Label()
        Me.LblVersion = New System.Windows.Forms.Label()
        Me.LblZenvizoInc = New System.Windows.Forms.Label()
        CType(Me.ImgZenvizo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImgZenvizo
        '
        Me.ImgZenvizo.Image = CType(resources.GetObject("ImgZenvizo.Image"), System.Drawing.Image)
        Me.ImgZenvizo.Location = New System.Drawing.Point(12, 8)
        Me.ImgZenvizo.Name = "ImgZenvizo"
        Me.ImgZenvizo.Size = New System.Drawing.Size(69, 323)
        Me.ImgZenvizo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.ImgZenvizo.TabIndex = 0
        Me.ImgZenvizo.TabStop = False
        '
        'LblTitle
        '
        Me.LblTitle.Font = New System.Drawing.Font("Times New Roman", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTitle.Location = New System.Drawing.Point(96, 32)
        Me.LblTitle.Name = "LblTitle"
        Me.LblTitle.Size = New System.Drawing.Size(233, 65)
        Me.LblTitle.TabIndex = 1
        Me.LblTitle.Text = "E-1600 Polling"
        Me.LblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblFor
        '
        Me.LblFor.Font = New System.Drawing.Font("Times New Roman", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblFor.Location = New System.Drawing.Point(96, 112)
        Me.LblFor.Name = "LblFor"
        Me.LblFor.Size = New System.Drawing.Size(233, 24)
        Me.LblFor.TabIndex = 2
        Me.LblFor.Text = "for"
        Me.LblFor.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LblType
        '
        Me.LblType.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblType.Location = New System.Drawing.Point(96, 136)
        Me.LblType.Name = "LblType"
        Me.LblType.Size = New System.Drawing.Size(233, 40)
        Me.LblType.TabIndex = 3
        Me.LblType.Text = "PB-100 Polling Bridge"
        Me.LblType.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LblCpyright
        '
        Me.LblCpyright.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCpyright.Location = New System.Drawing.Point(96, 176)
        Me.LblCpyright.Name = "LblCpyright"
        Me.LblCpyright.Size = New System.Drawing.Size(233, 32)
        Me.LblCpyright.TabIndex = 4
        Me.LblCpyright.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LblVersion
        '
        Me.LblVersion.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblVersion.Location = New System.Drawing.Point(96, 208)
        Me.LblVersion.Name = "LblVersion"
        Me.LblVersion.Size = New System.Drawing.Size(233, 32)
        Me.LblVersion.TabIndex = 4
        Me.LblVersion.Text = "Version x.x.x"
        Me.LblVersion.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LblZenvizoInc
        '
        Me.LblZenvizoInc.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblZenvizoInc.Location = New System.Drawing.Point(96, 283)
        Me.LblZenvizoInc.Name = "LblZenvizoInc"
        Me.LblZenvizoInc.Size = New System.Drawing.Size(233, 51)
        Me.LblZenvizoInc.TabIndex = 3
        Me.LblZenvizoInc.Text = "Zenvizo Electronics Inc."
        Me.LblZenvizoInc.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Splash
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(349, 343)
        Me.ControlBox = False
        Me.Controls.Add(Me.LblVersion)
        Me.Controls.Add(Me.LblCpyright)
        Me.Controls.Add(Me.LblZenvizoInc)
        Me.Controls.Add(Me.LblType)
        Me.Controls.Add(Me.LblFor)
        Me.Controls.Add(Me.LblTitle)
        Me.Controls.Add(Me.ImgZenvizo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Splash"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "E1600 Polling"
        CType(Me.ImgZenvizo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImgZenvizo As System.Windows.Forms.PictureBox
    Friend WithEvents LblTitle As System.Windows.Forms.Label
    Friend WithEvents LblFor As System.Windows.Forms.Label
    Friend WithEvents LblType As System.Windows.Forms.Label
    Friend WithEvents LblCpyright As System.Windows.Forms.Label
    Friend WithEvents LblVersion As System.Windows.Forms.Label
    Friend WithEvents LblZenvizoInc As System.Windows.Forms.Label
End Class
