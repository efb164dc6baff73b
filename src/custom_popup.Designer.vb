<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class custom_popup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(custom_popup))
        Me.popupBtnSkip = New System.Windows.Forms.Button()
        Me.popupBtnOK = New System.Windows.Forms.Button()
        Me.userMessage = New System.Windows.Forms.Label()
        Me.StartPosition = FormStartPosition.CenterParent
        Me.SuspendLayout()
        '
        'popupBtnSkip
        '
        Me.popupBtnSkip.Location = New System.Drawing.Point(270, 72)
        Me.popupBtnSkip.Name = "popupBtnSkip"
        Me.popupBtnSkip.Size = New System.Drawing.Size(120, 37)
        Me.popupBtnSkip.TabIndex = 0
        Me.popupBtnSkip.Text = "Skip Test"
        Me.popupBtnSkip.UseVisualStyleBackColor = True
        '
        'popupBtnOK
        '
        Me.popupBtnOK.Location = New System.Drawing.Point(119, 72)
        Me.popupBtnOK.Name = "popupBtnOK"
        Me.popupBtnOK.Size = New System.Drawing.Size(120, 37)
        Me.popupBtnOK.TabIndex = 1
        Me.popupBtnOK.Text = "OK"
        Me.popupBtnOK.UseVisualStyleBackColor = True
        '
        'userMessage
        '
        Me.userMessage.Location = New System.Drawing.Point(92, 16)
        Me.userMessage.Name = "userMessage"
        Me.userMessage.Size = New System.Drawing.Size(320, 53)
        Me.userMessage.TabIndex = 2
        Me.userMessage.Text = "New Email settings have not passed testing. Press 'OK' to return, or 'Skip' to sa" & _
    "ve the unverified settings."
        Me.userMessage.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'custom_popup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(471, 121)
        Me.Controls.Add(Me.userMessage)
        Me.Controls.Add(Me.popupBtnOK)
        Me.Controls.Add(Me.popupBtnSkip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "custom_popup"
        Me.Text = "Test Email Settings"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents popupBtnSkip As Button
    Friend WithEvents popupBtnOK As Button
    Friend WithEvents userMessage As Label
End Class
