<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SendFilter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SendFilter))
        Me.fraPhoneNumbers = New System.Windows.Forms.GroupBox()
        Me.chkPhone5 = New System.Windows.Forms.CheckBox()
        Me.chkPhone4 = New System.Windows.Forms.CheckBox()
        Me.chkPhone3 = New System.Windows.Forms.CheckBox()
        Me.chkPhone2 = New System.Windows.Forms.CheckBox()
        Me.chkPhone1 = New System.Windows.Forms.CheckBox()
        Me.cmdClearAll = New System.Windows.Forms.Button()
        Me.cmdSelectAll = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.fraButton2 = New System.Windows.Forms.GroupBox()
        Me.chkPhone8 = New System.Windows.Forms.CheckBox()
        Me.chkPhone7 = New System.Windows.Forms.CheckBox()
        Me.chkPhone6 = New System.Windows.Forms.CheckBox()
        Me.fraUnitInfo = New System.Windows.Forms.GroupBox()
        Me.chkID1 = New System.Windows.Forms.CheckBox()
        Me.chkSecurity = New System.Windows.Forms.CheckBox()
        Me.fraCentralStation = New System.Windows.Forms.GroupBox()
        Me.chkCSVoice = New System.Windows.Forms.CheckBox()
        Me.chkCSID2 = New System.Windows.Forms.CheckBox()
        Me.chkCSID1 = New System.Windows.Forms.CheckBox()
        Me.chkCSRecv = New System.Windows.Forms.CheckBox()
        Me.fraCallingParams = New System.Windows.Forms.GroupBox()
        Me.chkHangUponDialTone = New System.Windows.Forms.CheckBox()
        Me.chkRepeatAnnc = New System.Windows.Forms.CheckBox()
        Me.chkAnncDelay = New System.Windows.Forms.CheckBox()
        Me.chkLapCounter = New System.Windows.Forms.CheckBox()
        Me.chkPulseDial = New System.Windows.Forms.CheckBox()
        Me.chkBusy = New System.Windows.Forms.CheckBox()
        Me.chkPanasonic = New System.Windows.Forms.CheckBox()
        Me.chkRNA = New System.Windows.Forms.CheckBox()
        Me.chkSilence = New System.Windows.Forms.CheckBox()
        Me.chkCallLength = New System.Windows.Forms.CheckBox()
        Me.chkTalkListen = New System.Windows.Forms.CheckBox()
        Me.chkReset = New System.Windows.Forms.CheckBox()
        Me.fraPhoneNumbers.SuspendLayout()
        Me.fraButton2.SuspendLayout()
        Me.fraUnitInfo.SuspendLayout()
        Me.fraCentralStation.SuspendLayout()
        Me.fraCallingParams.SuspendLayout()
        Me.SuspendLayout()
        '
        'fraPhoneNumbers
        '
        Me.fraPhoneNumbers.Controls.Add(Me.chkPhone5)
        Me.fraPhoneNumbers.Controls.Add(Me.chkPhone4)
        Me.fraPhoneNumbers.Controls.Add(Me.chkPhone3)
        Me.fraPhoneNumbers.Controls.Add(Me.chkPhone2)
        Me.fraPhoneNumbers.Controls.Add(Me.chkPhone1)
        Me.fraPhoneNumbers.Location = New System.Drawing.Point(27, 111)
        Me.fraPhoneNumbers.Name = "fraPhoneNumbers"
        Me.fraPhoneNumbers.Size = New System.Drawing.Size(152, 153)
        Me.fraPhoneNumbers.TabIndex = 1
        Me.fraPhoneNumbers.TabStop = False
        Me.fraPhoneNumbers.Text = "Call Button 1"
        '
        'chkPhone5
        '
        Me.chkPhone5.AutoSize = True
        Me.chkPhone5.Location = New System.Drawing.Point(25, 123)
        Me.chkPhone5.Name = "chkPhone5"
        Me.chkPhone5.Size = New System.Drawing.Size(106, 17)
        Me.chkPhone5.TabIndex = 7
        Me.chkPhone5.Text = "Phone Number 5"
        Me.chkPhone5.UseVisualStyleBackColor = True
        '
        'chkPhone4
        '
        Me.chkPhone4.AutoSize = True
        Me.chkPhone4.Location = New System.Drawing.Point(25, 98)
        Me.chkPhone4.Name = "chkPhone4"
        Me.chkPhone4.Size = New System.Drawing.Size(106, 17)
        Me.chkPhone4.TabIndex = 6
        Me.chkPhone4.Text = "Phone Number 4"
        Me.chkPhone4.UseVisualStyleBackColor = True
        '
        'chkPhone3
        '
        Me.chkPhone3.AutoSize = True
        Me.chkPhone3.Location = New System.Drawing.Point(25, 73)
        Me.chkPhone3.Name = "chkPhone3"
        Me.chkPhone3.Size = New System.Drawing.Size(106, 17)
        Me.chkPhone3.TabIndex = 5
        Me.chkPhone3.Text = "Phone Number 3"
        Me.chkPhone3.UseVisualStyleBackColor = True
        '
        'chkPhone2
        '
        Me.chkPhone2.AutoSize = True
        Me.chkPhone2.Location = New System.Drawing.Point(25, 48)
        Me.chkPhone2.Name = "chkPhone2"
        Me.chkPhone2.Size = New System.Drawing.Size(106, 17)
        Me.chkPhone2.TabIndex = 4
        Me.chkPhone2.Text = "Phone Number 2"
        Me.chkPhone2.UseVisualStyleBackColor = True
        '
        'chkPhone1
        '
        Me.chkPhone1.AutoSize = True
        Me.chkPhone1.Location = New System.Drawing.Point(25, 23)
        Me.chkPhone1.Name = "chkPhone1"
        Me.chkPhone1.Size = New System.Drawing.Size(106, 17)
        Me.chkPhone1.TabIndex = 3
        Me.chkPhone1.Text = "Phone Number 1"
        Me.chkPhone1.UseVisualStyleBackColor = True
        '
        'cmdClearAll
        '
        Me.cmdClearAll.Location = New System.Drawing.Point(450, 285)
        Me.cmdClearAll.Name = "cmdClearAll"
        Me.cmdClearAll.Size = New System.Drawing.Size(90, 30)
        Me.cmdClearAll.TabIndex = 26
        Me.cmdClearAll.Text = "Clear All"
        Me.cmdClearAll.UseVisualStyleBackColor = True
        '
        'cmdSelectAll
        '
        Me.cmdSelectAll.Location = New System.Drawing.Point(450, 249)
        Me.cmdSelectAll.Name = "cmdSelectAll"
        Me.cmdSelectAll.Size = New System.Drawing.Size(90, 30)
        Me.cmdSelectAll.TabIndex = 27
        Me.cmdSelectAll.Text = "Select All"
        Me.cmdSelectAll.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(450, 357)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(90, 30)
        Me.cmdClose.TabIndex = 28
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'fraButton2
        '
        Me.fraButton2.Controls.Add(Me.chkPhone8)
        Me.fraButton2.Controls.Add(Me.chkPhone7)
        Me.fraButton2.Controls.Add(Me.chkPhone6)
        Me.fraButton2.Location = New System.Drawing.Point(27, 278)
        Me.fraButton2.Name = "fraButton2"
        Me.fraButton2.Size = New System.Drawing.Size(152, 109)
        Me.fraButton2.TabIndex = 2
        Me.fraButton2.TabStop = False
        Me.fraButton2.Text = "Call Button 2"
        '
        'chkPhone8
        '
        Me.chkPhone8.AutoSize = True
        Me.chkPhone8.Location = New System.Drawing.Point(25, 75)
        Me.chkPhone8.Name = "chkPhone8"
        Me.chkPhone8.Size = New System.Drawing.Size(106, 17)
        Me.chkPhone8.TabIndex = 10
        Me.chkPhone8.Text = "Phone Number 3"
        Me.chkPhone8.UseVisualStyleBackColor = True
        '
        'chkPhone7
        '
        Me.chkPhone7.AutoSize = True
        Me.chkPhone7.Location = New System.Drawing.Point(25, 50)
        Me.chkPhone7.Name = "chkPhone7"
        Me.chkPhone7.Size = New System.Drawing.Size(106, 17)
        Me.chkPhone7.TabIndex = 9
        Me.chkPhone7.Text = "Phone Number 2"
        Me.chkPhone7.UseVisualStyleBackColor = True
        '
        'chkPhone6
        '
        Me.chkPhone6.AutoSize = True
        Me.chkPhone6.Location = New System.Drawing.Point(25, 25)
        Me.chkPhone6.Name = "chkPhone6"
        Me.chkPhone6.Size = New System.Drawing.Size(106, 17)
        Me.chkPhone6.TabIndex = 8
        Me.chkPhone6.Text = "Phone Number 1"
        Me.chkPhone6.UseVisualStyleBackColor = True
        '
        'fraUnitInfo
        '
        Me.fraUnitInfo.Controls.Add(Me.chkID1)
        Me.fraUnitInfo.Controls.Add(Me.chkSecurity)
        Me.fraUnitInfo.Location = New System.Drawing.Point(27, 12)
        Me.fraUnitInfo.Name = "fraUnitInfo"
        Me.fraUnitInfo.Size = New System.Drawing.Size(152, 85)
        Me.fraUnitInfo.TabIndex = 0
        Me.fraUnitInfo.TabStop = False
        Me.fraUnitInfo.Text = "Unit Information"
        '
        'chkID1
        '
        Me.chkID1.AutoSize = True
        Me.chkID1.Location = New System.Drawing.Point(25, 50)
        Me.chkID1.Name = "chkID1"
        Me.chkID1.Size = New System.Drawing.Size(65, 17)
        Me.chkID1.TabIndex = 2
        Me.chkID1.Text = "ID Code"
        Me.chkID1.UseVisualStyleBackColor = True
        '
        'chkSecurity
        '
        Me.chkSecurity.AutoSize = True
        Me.chkSecurity.Location = New System.Drawing.Point(25, 25)
        Me.chkSecurity.Name = "chkSecurity"
        Me.chkSecurity.Size = New System.Drawing.Size(92, 17)
        Me.chkSecurity.TabIndex = 1
        Me.chkSecurity.Text = "Security Code"
        Me.chkSecurity.UseVisualStyleBackColor = True
        '
        'fraCentralStation
        '
        Me.fraCentralStation.Controls.Add(Me.chkCSVoice)
        Me.fraCentralStation.Controls.Add(Me.chkCSID2)
        Me.fraCentralStation.Controls.Add(Me.chkCSID1)
        Me.fraCentralStation.Controls.Add(Me.chkCSRecv)
        Me.fraCentralStation.Location = New System.Drawing.Point(210, 216)
        Me.fraCentralStation.Name = "fraCentralStation"
        Me.fraCentralStation.Size = New System.Drawing.Size(182, 134)
        Me.fraCentralStation.TabIndex = 4
        Me.fraCentralStation.TabStop = False
        Me.fraCentralStation.Text = "Central Station"
        '
        'chkCSVoice
        '
        Me.chkCSVoice.AutoSize = True
        Me.chkCSVoice.Location = New System.Drawing.Point(25, 100)
        Me.chkCSVoice.Name = "chkCSVoice"
        Me.chkCSVoice.Size = New System.Drawing.Size(127, 17)
        Me.chkCSVoice.TabIndex = 25
        Me.chkCSVoice.Text = "Voice Phone Number"
        Me.chkCSVoice.UseVisualStyleBackColor = True
        '
        'chkCSID2
        '
        Me.chkCSID2.AutoSize = True
        Me.chkCSID2.Location = New System.Drawing.Point(25, 75)
        Me.chkCSID2.Name = "chkCSID2"
        Me.chkCSID2.Size = New System.Drawing.Size(89, 17)
        Me.chkCSID2.TabIndex = 24
        Me.chkCSID2.Text = "Alarm Code 2"
        Me.chkCSID2.UseVisualStyleBackColor = True
        '
        'chkCSID1
        '
        Me.chkCSID1.AutoSize = True
        Me.chkCSID1.Location = New System.Drawing.Point(25, 50)
        Me.chkCSID1.Name = "chkCSID1"
        Me.chkCSID1.Size = New System.Drawing.Size(89, 17)
        Me.chkCSID1.TabIndex = 23
        Me.chkCSID1.Text = "Alarm Code 1"
        Me.chkCSID1.UseVisualStyleBackColor = True
        '
        'chkCSRecv
        '
        Me.chkCSRecv.AutoSize = True
        Me.chkCSRecv.Location = New System.Drawing.Point(25, 25)
        Me.chkCSRecv.Name = "chkCSRecv"
        Me.chkCSRecv.Size = New System.Drawing.Size(143, 17)
        Me.chkCSRecv.TabIndex = 22
        Me.chkCSRecv.Text = "Receiver Phone Number"
        Me.chkCSRecv.UseVisualStyleBackColor = True
        '
        'fraCallingParams
        '
        Me.fraCallingParams.Controls.Add(Me.chkHangUponDialTone)
        Me.fraCallingParams.Controls.Add(Me.chkRepeatAnnc)
        Me.fraCallingParams.Controls.Add(Me.chkAnncDelay)
        Me.fraCallingParams.Controls.Add(Me.chkLapCounter)
        Me.fraCallingParams.Controls.Add(Me.chkPulseDial)
        Me.fraCallingParams.Controls.Add(Me.chkBusy)
        Me.fraCallingParams.Controls.Add(Me.chkPanasonic)
        Me.fraCallingParams.Controls.Add(Me.chkRNA)
        Me.fraCallingParams.Controls.Add(Me.chkSilence)
        Me.fraCallingParams.Controls.Add(Me.chkCallLength)
        Me.fraCallingParams.Controls.Add(Me.chkTalkListen)
        Me.fraCallingParams.Location = New System.Drawing.Point(210, 12)
        Me.fraCallingParams.Name = "fraCallingParams"
        Me.fraCallingParams.Size = New System.Drawing.Size(330, 189)
        Me.fraCallingParams.TabIndex = 3
        Me.fraCallingParams.TabStop = False
        Me.fraCallingParams.Text = "Calling Parameters"
        '
        'chkHangUponDialTone
        '
        Me.chkHangUponDialTone.AutoSize = True
        Me.chkHangUponDialTone.Location = New System.Drawing.Point(25, 150)
        Me.chkHangUponDialTone.Name = "chkHangUponDialTone"
        Me.chkHangUponDialTone.Size = New System.Drawing.Size(173, 17)
        Me.chkHangUponDialTone.TabIndex = 21
        Me.chkHangUponDialTone.Text = "Hang up on return to Dial Tone"
        Me.chkHangUponDialTone.UseVisualStyleBackColor = True
        '
        'chkRepeatAnnc
        '
        Me.chkRepeatAnnc.AutoSize = True
        Me.chkRepeatAnnc.Location = New System.Drawing.Point(175, 125)
        Me.chkRepeatAnnc.Name = "chkRepeatAnnc"
        Me.chkRepeatAnnc.Size = New System.Drawing.Size(136, 17)
        Me.chkRepeatAnnc.TabIndex = 20
        Me.chkRepeatAnnc.Text = "Repeat Announcement"
        Me.chkRepeatAnnc.UseVisualStyleBackColor = True
        '
        'chkAnncDelay
        '
        Me.chkAnncDelay.AutoSize = True
        Me.chkAnncDelay.Location = New System.Drawing.Point(175, 100)
        Me.chkAnncDelay.Name = "chkAnncDelay"
        Me.chkAnncDelay.Size = New System.Drawing.Size(128, 17)
        Me.chkAnncDelay.TabIndex = 19
        Me.chkAnncDelay.Text = "Announcement Delay"
        Me.chkAnncDelay.UseVisualStyleBackColor = True
        '
        'chkLapCounter
        '
        Me.chkLapCounter.AutoSize = True
        Me.chkLapCounter.Location = New System.Drawing.Point(175, 75)
        Me.chkLapCounter.Name = "chkLapCounter"
        Me.chkLapCounter.Size = New System.Drawing.Size(84, 17)
        Me.chkLapCounter.TabIndex = 18
        Me.chkLapCounter.Text = "Lap Counter"
        Me.chkLapCounter.UseVisualStyleBackColor = True
        '
        'chkPulseDial
        '
        Me.chkPulseDial.AutoSize = True
        Me.chkPulseDial.Location = New System.Drawing.Point(175, 50)
        Me.chkPulseDial.Name = "chkPulseDial"
        Me.chkPulseDial.Size = New System.Drawing.Size(113, 17)
        Me.chkPulseDial.TabIndex = 17
        Me.chkPulseDial.Text = "Pulse Dialing Rate"
        Me.chkPulseDial.UseVisualStyleBackColor = True
        '
        'chkBusy
        '
        Me.chkBusy.AutoSize = True
        Me.chkBusy.Location = New System.Drawing.Point(175, 25)
        Me.chkBusy.Name = "chkBusy"
        Me.chkBusy.Size = New System.Drawing.Size(109, 17)
        Me.chkBusy.TabIndex = 16
        Me.chkBusy.Text = "Call Next on Busy"
        Me.chkBusy.UseVisualStyleBackColor = True
        '
        'chkPanasonic
        '
        Me.chkPanasonic.AutoSize = True
        Me.chkPanasonic.Location = New System.Drawing.Point(25, 125)
        Me.chkPanasonic.Name = "chkPanasonic"
        Me.chkPanasonic.Size = New System.Drawing.Size(106, 17)
        Me.chkPanasonic.TabIndex = 15
        Me.chkPanasonic.Text = "Panasonic Mode"
        Me.chkPanasonic.UseVisualStyleBackColor = True
        '
        'chkRNA
        '
        Me.chkRNA.AutoSize = True
        Me.chkRNA.Location = New System.Drawing.Point(25, 100)
        Me.chkRNA.Name = "chkRNA"
        Me.chkRNA.Size = New System.Drawing.Size(110, 17)
        Me.chkRNA.TabIndex = 14
        Me.chkRNA.Text = "Dial Next on RNA"
        Me.chkRNA.UseVisualStyleBackColor = True
        '
        'chkSilence
        '
        Me.chkSilence.AutoSize = True
        Me.chkSilence.Location = New System.Drawing.Point(25, 75)
        Me.chkSilence.Name = "chkSilence"
        Me.chkSilence.Size = New System.Drawing.Size(107, 17)
        Me.chkSilence.TabIndex = 13
        Me.chkSilence.Text = "Silence Time Out"
        Me.chkSilence.UseVisualStyleBackColor = True
        '
        'chkCallLength
        '
        Me.chkCallLength.AutoSize = True
        Me.chkCallLength.Location = New System.Drawing.Point(25, 50)
        Me.chkCallLength.Name = "chkCallLength"
        Me.chkCallLength.Size = New System.Drawing.Size(79, 17)
        Me.chkCallLength.TabIndex = 12
        Me.chkCallLength.Text = "Call Length"
        Me.chkCallLength.UseVisualStyleBackColor = True
        '
        'chkTalkListen
        '
        Me.chkTalkListen.AutoSize = True
        Me.chkTalkListen.Location = New System.Drawing.Point(25, 25)
        Me.chkTalkListen.Name = "chkTalkListen"
        Me.chkTalkListen.Size = New System.Drawing.Size(110, 17)
        Me.chkTalkListen.TabIndex = 11
        Me.chkTalkListen.Text = "Talk/Listen Delay"
        Me.chkTalkListen.UseVisualStyleBackColor = True
        '
        'chkReset
        '
        Me.chkReset.AutoSize = True
        Me.chkReset.Enabled = False
        Me.chkReset.Location = New System.Drawing.Point(235, 365)
        Me.chkReset.Name = "chkReset"
        Me.chkReset.Size = New System.Drawing.Size(209, 17)
        Me.chkReset.TabIndex = 22
        Me.chkReset.Text = "Reset Unit before Programming (# # #)"
        Me.chkReset.UseVisualStyleBackColor = True
        Me.chkReset.Visible = False
        '
        'SendFilter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(569, 404)
        Me.ControlBox = False
        Me.Controls.Add(Me.chkReset)
        Me.Controls.Add(Me.fraCallingParams)
        Me.Controls.Add(Me.fraCentralStation)
        Me.Controls.Add(Me.fraUnitInfo)
        Me.Controls.Add(Me.fraButton2)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdSelectAll)
        Me.Controls.Add(Me.cmdClearAll)
        Me.Controls.Add(Me.fraPhoneNumbers)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SendFilter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Send Filter"
        Me.fraPhoneNumbers.ResumeLayout(False)
        Me.fraPhoneNumbers.PerformLayout()
        Me.fraButton2.ResumeLayout(False)
        Me.fraButton2.PerformLayout()
        Me.fraUnitInfo.ResumeLayout(False)
        Me.fraUnitInfo.PerformLayout()
        Me.fraCentralStation.ResumeLayout(False)
        Me.fraCentralStation.PerformLayout()
        Me.fraCallingParams.ResumeLayout(False)
        Me.fraCallingParams.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents fraPhoneNumbers As System.Windows.Forms.GroupBox
    Friend WithEvents chkPhone2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkPhone1 As System.Windows.Forms.CheckBox
    Friend WithEvents cmdClearAll As System.Windows.Forms.Button
    Friend WithEvents cmdSelectAll As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents chkPhone5 As System.Windows.Forms.CheckBox
    Friend WithEvents chkPhone4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkPhone3 As System.Windows.Forms.CheckBox
    Friend WithEvents fraButton2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkPhone8 As System.Windows.Forms.CheckBox
    Friend WithEvents chkPhone7 As System.Windows.Forms.CheckBox
    Friend WithEvents chkPhone6 As System.Windows.Forms.CheckBox
    Friend WithEvents fraUnitInfo As System.Windows.Forms.GroupBox
    Friend WithEvents chkID1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSecurity As System.Windows.Forms.CheckBox
    Friend WithEvents fraCentralStation As System.Windows.Forms.GroupBox
    Friend WithEvents chkCSVoice As System.Windows.Forms.CheckBox
    Friend WithEvents chkCSID2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkCSID1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkCSRecv As System.Windows.Forms.CheckBox
    Friend WithEvents fraCallingParams As System.Windows.Forms.GroupBox
    Friend WithEvents chkRepeatAnnc As System.Windows.Forms.CheckBox
    Friend WithEvents chkAnncDelay As System.Windows.Forms.CheckBox
    Friend WithEvents chkLapCounter As System.Windows.Forms.CheckBox
    Friend WithEvents chkPulseDial As System.Windows.Forms.CheckBox
    Friend WithEvents chkBusy As System.Windows.Forms.CheckBox
    Friend WithEvents chkPanasonic As System.Windows.Forms.CheckBox
    Friend WithEvents chkRNA As System.Windows.Forms.CheckBox
    Friend WithEvents chkSilence As System.Windows.Forms.CheckBox
    Friend WithEvents chkCallLength As System.Windows.Forms.CheckBox
    Friend WithEvents chkTalkListen As System.Windows.Forms.CheckBox
    Friend WithEvents chkHangUponDialTone As System.Windows.Forms.CheckBox
    Friend WithEvents chkReset As System.Windows.Forms.CheckBox
End Class
