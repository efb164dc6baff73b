<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Setup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Setup))
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.fraUnits = New System.Windows.Forms.GroupBox()
        Me.DGVUnits = New System.Windows.Forms.DataGridView()
        Me.cmdPaste = New System.Windows.Forms.Button()
        Me.cmdCopy = New System.Windows.Forms.Button()
        Me.cmdRemove = New System.Windows.Forms.Button()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.txtID1 = New Polling.RestrictedTextBox()
        Me.txtNewSecurityCode = New Polling.RestrictedTextBox()
        Me.txtSecurityCode = New Polling.RestrictedTextBox()
        Me.txtPhoneNo = New Polling.RestrictedTextBox()
        Me.txtName = New Polling.RestrictedTextBox()
        Me.chkDiag = New System.Windows.Forms.CheckBox()
        Me.lblNewCode = New System.Windows.Forms.Label()
        Me.lblNewSecurityShort = New System.Windows.Forms.Label()
        Me.lblSecurityShort = New System.Windows.Forms.Label()
        Me.lblID1Long = New System.Windows.Forms.Label()
        Me.lblID1 = New System.Windows.Forms.Label()
        Me.lblPhone = New System.Windows.Forms.Label()
        Me.lblSecurityCode = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.txtPhone5 = New Polling.RestrictedTextBox()
        Me.txtPhone4 = New Polling.RestrictedTextBox()
        Me.txtPhone3 = New Polling.RestrictedTextBox()
        Me.txtPhone2 = New Polling.RestrictedTextBox()
        Me.txtPhone1 = New Polling.RestrictedTextBox()
        Me.lblPhone5 = New System.Windows.Forms.Label()
        Me.lblPhone4 = New System.Windows.Forms.Label()
        Me.lblPhone3 = New System.Windows.Forms.Label()
        Me.lblPhone2 = New System.Windows.Forms.Label()
        Me.lblPhone1 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.txtPhone8 = New Polling.RestrictedTextBox()
        Me.txtPhone7 = New Polling.RestrictedTextBox()
        Me.txtPhone6 = New Polling.RestrictedTextBox()
        Me.lblPhone8 = New System.Windows.Forms.Label()
        Me.lblPhone7 = New System.Windows.Forms.Label()
        Me.lblPhone6 = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.lblCSID1Long = New System.Windows.Forms.Label()
        Me.lblCSVoice = New System.Windows.Forms.Label()
        Me.lblCentralStationPhone = New System.Windows.Forms.Label()
        Me.lblID3 = New System.Windows.Forms.Label()
        Me.lblID2 = New System.Windows.Forms.Label()
        Me.txtCSVoice = New Polling.RestrictedTextBox()
        Me.txtCSID2 = New Polling.RestrictedTextBox()
        Me.txtCSID1 = New Polling.RestrictedTextBox()
        Me.txtCSRecv = New Polling.RestrictedTextBox()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.lblHangUponDialTone = New System.Windows.Forms.Label()
        Me.cmbHangUponDialTone = New System.Windows.Forms.ComboBox()
        Me.lblRepeatAnnc = New System.Windows.Forms.Label()
        Me.cmbRepeatAnnc = New System.Windows.Forms.ComboBox()
        Me.lblAnncDelay = New System.Windows.Forms.Label()
        Me.cmbAnncDelay = New System.Windows.Forms.ComboBox()
        Me.lblPanasonic = New System.Windows.Forms.Label()
        Me.cmbPanasonic = New System.Windows.Forms.ComboBox()
        Me.lblLapCounter = New System.Windows.Forms.Label()
        Me.cmbLapCounter = New System.Windows.Forms.ComboBox()
        Me.lblPulseDial = New System.Windows.Forms.Label()
        Me.cmbPulseDial = New System.Windows.Forms.ComboBox()
        Me.lblBusy = New System.Windows.Forms.Label()
        Me.cmbBusy = New System.Windows.Forms.ComboBox()
        Me.lblRNA = New System.Windows.Forms.Label()
        Me.cmbRNA = New System.Windows.Forms.ComboBox()
        Me.cmbSilence = New System.Windows.Forms.ComboBox()
        Me.lblSilence = New System.Windows.Forms.Label()
        Me.lblCallLength = New System.Windows.Forms.Label()
        Me.cmbCallLength = New System.Windows.Forms.ComboBox()
        Me.cmbTalkListen = New System.Windows.Forms.ComboBox()
        Me.lblTalkListen = New System.Windows.Forms.Label()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.lblEmails = New System.Windows.Forms.Label()
        Me.txtEmails = New Polling.RestrictedTextBox()
        Me.cmdViewErrors = New System.Windows.Forms.Button()
        Me.cmdSortUnits = New System.Windows.Forms.Button()
        Me.fraUnits.SuspendLayout()
        CType(Me.DGVUnits, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(509, 315)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(90, 30)
        Me.cmdSave.TabIndex = 13
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(617, 315)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(90, 30)
        Me.cmdClose.TabIndex = 14
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'fraUnits
        '
        Me.fraUnits.Controls.Add(Me.DGVUnits)
        Me.fraUnits.Controls.Add(Me.cmdPaste)
        Me.fraUnits.Controls.Add(Me.cmdCopy)
        Me.fraUnits.Controls.Add(Me.cmdRemove)
        Me.fraUnits.Controls.Add(Me.cmdAdd)
        Me.fraUnits.Location = New System.Drawing.Point(28, 12)
        Me.fraUnits.Name = "fraUnits"
        Me.fraUnits.Size = New System.Drawing.Size(233, 334)
        Me.fraUnits.TabIndex = 5
        Me.fraUnits.TabStop = False
        Me.fraUnits.Text = "Units"
        '
        'DGVUnits
        '
        Me.DGVUnits.AllowUserToAddRows = False
        Me.DGVUnits.AllowUserToDeleteRows = False
        Me.DGVUnits.AllowUserToOrderColumns = True
        Me.DGVUnits.AllowUserToResizeRows = False
        Me.DGVUnits.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DGVUnits.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DGVUnits.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVUnits.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DGVUnits.Location = New System.Drawing.Point(6, 19)
        Me.DGVUnits.MultiSelect = False
        Me.DGVUnits.Name = "DGVUnits"
        Me.DGVUnits.ReadOnly = True
        Me.DGVUnits.RowHeadersVisible = False
        Me.DGVUnits.RowHeadersWidth = 51
        Me.DGVUnits.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGVUnits.Size = New System.Drawing.Size(221, 251)
        Me.DGVUnits.TabIndex = 6
        '
        'cmdPaste
        '
        Me.cmdPaste.Enabled = False
        Me.cmdPaste.Location = New System.Drawing.Point(124, 303)
        Me.cmdPaste.Name = "cmdPaste"
        Me.cmdPaste.Size = New System.Drawing.Size(90, 21)
        Me.cmdPaste.TabIndex = 5
        Me.cmdPaste.Text = "Paste"
        Me.cmdPaste.UseVisualStyleBackColor = True
        '
        'cmdCopy
        '
        Me.cmdCopy.Location = New System.Drawing.Point(20, 303)
        Me.cmdCopy.Name = "cmdCopy"
        Me.cmdCopy.Size = New System.Drawing.Size(90, 21)
        Me.cmdCopy.TabIndex = 4
        Me.cmdCopy.Text = "Copy"
        Me.cmdCopy.UseVisualStyleBackColor = True
        '
        'cmdRemove
        '
        Me.cmdRemove.Location = New System.Drawing.Point(124, 276)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(90, 21)
        Me.cmdRemove.TabIndex = 3
        Me.cmdRemove.Text = "Remove"
        Me.cmdRemove.UseVisualStyleBackColor = True
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(20, 276)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(90, 21)
        Me.cmdAdd.TabIndex = 2
        Me.cmdAdd.Text = "Add"
        Me.cmdAdd.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Location = New System.Drawing.Point(291, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(416, 281)
        Me.TabControl1.TabIndex = 12
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.txtID1)
        Me.TabPage1.Controls.Add(Me.txtNewSecurityCode)
        Me.TabPage1.Controls.Add(Me.txtSecurityCode)
        Me.TabPage1.Controls.Add(Me.txtPhoneNo)
        Me.TabPage1.Controls.Add(Me.txtName)
        Me.TabPage1.Controls.Add(Me.chkDiag)
        Me.TabPage1.Controls.Add(Me.lblNewCode)
        Me.TabPage1.Controls.Add(Me.lblNewSecurityShort)
        Me.TabPage1.Controls.Add(Me.lblSecurityShort)
        Me.TabPage1.Controls.Add(Me.lblID1Long)
        Me.TabPage1.Controls.Add(Me.lblID1)
        Me.TabPage1.Controls.Add(Me.lblPhone)
        Me.TabPage1.Controls.Add(Me.lblSecurityCode)
        Me.TabPage1.Controls.Add(Me.lblName)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.TabPage1.Size = New System.Drawing.Size(408, 255)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Unit Info"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'txtID1
        '
        Me.txtID1.CaseInsensitive = True
        Me.txtID1.CharactersAllowed = "1234567890*#"
        Me.txtID1.Location = New System.Drawing.Point(166, 183)
        Me.txtID1.MaxLength = 20
        Me.txtID1.Name = "txtID1"
        Me.txtID1.Size = New System.Drawing.Size(181, 20)
        Me.txtID1.TabIndex = 10
        '
        'txtNewSecurityCode
        '
        Me.txtNewSecurityCode.CaseInsensitive = True
        Me.txtNewSecurityCode.CharactersAllowed = "1234567890"
        Me.txtNewSecurityCode.Location = New System.Drawing.Point(166, 144)
        Me.txtNewSecurityCode.MaxLength = 6
        Me.txtNewSecurityCode.Name = "txtNewSecurityCode"
        Me.txtNewSecurityCode.Size = New System.Drawing.Size(181, 20)
        Me.txtNewSecurityCode.TabIndex = 9
        '
        'txtSecurityCode
        '
        Me.txtSecurityCode.CaseInsensitive = True
        Me.txtSecurityCode.CharactersAllowed = "1234567890"
        Me.txtSecurityCode.Location = New System.Drawing.Point(166, 104)
        Me.txtSecurityCode.MaxLength = 6
        Me.txtSecurityCode.Name = "txtSecurityCode"
        Me.txtSecurityCode.Size = New System.Drawing.Size(181, 20)
        Me.txtSecurityCode.TabIndex = 8
        '
        'txtPhoneNo
        '
        Me.txtPhoneNo.CaseInsensitive = False
        Me.txtPhoneNo.CharactersAllowed = "1234567890*#,"
        Me.txtPhoneNo.Location = New System.Drawing.Point(166, 63)
        Me.txtPhoneNo.MaxLength = 30
        Me.txtPhoneNo.Name = "txtPhoneNo"
        Me.txtPhoneNo.Size = New System.Drawing.Size(181, 20)
        Me.txtPhoneNo.TabIndex = 7
        '
        'txtName
        '
        Me.txtName.CaseInsensitive = True
        Me.txtName.CharactersAllowed = "abcdefghijklmnopqrstuvwxyz1234567890][!@#$%&'()*+,./:;<=>?@^_~\ -"
        Me.txtName.Location = New System.Drawing.Point(166, 20)
        Me.txtName.MaxLength = 64
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(181, 20)
        Me.txtName.TabIndex = 6
        '
        'chkDiag
        '
        Me.chkDiag.AutoSize = True
        Me.chkDiag.Location = New System.Drawing.Point(118, 220)
        Me.chkDiag.Name = "chkDiag"
        Me.chkDiag.Size = New System.Drawing.Size(172, 17)
        Me.chkDiag.TabIndex = 11
        Me.chkDiag.Text = "Enable mic/speaker diagnostic"
        Me.chkDiag.UseVisualStyleBackColor = True
        '
        'lblNewCode
        '
        Me.lblNewCode.AutoSize = True
        Me.lblNewCode.Location = New System.Drawing.Point(62, 147)
        Me.lblNewCode.Name = "lblNewCode"
        Me.lblNewCode.Size = New System.Drawing.Size(98, 13)
        Me.lblNewCode.TabIndex = 15
        Me.lblNewCode.Text = "New Security Code"
        '
        'lblNewSecurityShort
        '
        Me.lblNewSecurityShort.AutoSize = True
        Me.lblNewSecurityShort.Location = New System.Drawing.Point(348, 147)
        Me.lblNewSecurityShort.Name = "lblNewSecurityShort"
        Me.lblNewSecurityShort.Size = New System.Drawing.Size(57, 13)
        Me.lblNewSecurityShort.TabIndex = 13
        Me.lblNewSecurityShort.Text = "Too Short!"
        Me.lblNewSecurityShort.Visible = False
        '
        'lblSecurityShort
        '
        Me.lblSecurityShort.AutoSize = True
        Me.lblSecurityShort.Location = New System.Drawing.Point(348, 107)
        Me.lblSecurityShort.Name = "lblSecurityShort"
        Me.lblSecurityShort.Size = New System.Drawing.Size(57, 13)
        Me.lblSecurityShort.TabIndex = 13
        Me.lblSecurityShort.Text = "Too Short!"
        Me.lblSecurityShort.Visible = False
        '
        'lblID1Long
        '
        Me.lblID1Long.AutoSize = True
        Me.lblID1Long.Location = New System.Drawing.Point(348, 186)
        Me.lblID1Long.Name = "lblID1Long"
        Me.lblID1Long.Size = New System.Drawing.Size(56, 13)
        Me.lblID1Long.TabIndex = 13
        Me.lblID1Long.Text = "Too Long!"
        Me.lblID1Long.Visible = False
        '
        'lblID1
        '
        Me.lblID1.AutoSize = True
        Me.lblID1.Location = New System.Drawing.Point(114, 186)
        Me.lblID1.Name = "lblID1"
        Me.lblID1.Size = New System.Drawing.Size(46, 13)
        Me.lblID1.TabIndex = 13
        Me.lblID1.Text = "ID Code"
        '
        'lblPhone
        '
        Me.lblPhone.AutoSize = True
        Me.lblPhone.Location = New System.Drawing.Point(82, 66)
        Me.lblPhone.Name = "lblPhone"
        Me.lblPhone.Size = New System.Drawing.Size(78, 13)
        Me.lblPhone.TabIndex = 10
        Me.lblPhone.Text = "Phone Number"
        '
        'lblSecurityCode
        '
        Me.lblSecurityCode.AutoSize = True
        Me.lblSecurityCode.Location = New System.Drawing.Point(87, 107)
        Me.lblSecurityCode.Name = "lblSecurityCode"
        Me.lblSecurityCode.Size = New System.Drawing.Size(73, 13)
        Me.lblSecurityCode.TabIndex = 9
        Me.lblSecurityCode.Text = "Security Code"
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(125, 23)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(35, 13)
        Me.lblName.TabIndex = 7
        Me.lblName.Text = "Name"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.txtPhone5)
        Me.TabPage2.Controls.Add(Me.txtPhone4)
        Me.TabPage2.Controls.Add(Me.txtPhone3)
        Me.TabPage2.Controls.Add(Me.txtPhone2)
        Me.TabPage2.Controls.Add(Me.txtPhone1)
        Me.TabPage2.Controls.Add(Me.lblPhone5)
        Me.TabPage2.Controls.Add(Me.lblPhone4)
        Me.TabPage2.Controls.Add(Me.lblPhone3)
        Me.TabPage2.Controls.Add(Me.lblPhone2)
        Me.TabPage2.Controls.Add(Me.lblPhone1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.TabPage2.Size = New System.Drawing.Size(408, 255)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Call Button"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'txtPhone5
        '
        Me.txtPhone5.CaseInsensitive = False
        Me.txtPhone5.CharactersAllowed = "1234567890*#,P"
        Me.txtPhone5.Location = New System.Drawing.Point(162, 192)
        Me.txtPhone5.MaxLength = 20
        Me.txtPhone5.Name = "txtPhone5"
        Me.txtPhone5.Size = New System.Drawing.Size(177, 20)
        Me.txtPhone5.TabIndex = 10
        '
        'txtPhone4
        '
        Me.txtPhone4.CaseInsensitive = False
        Me.txtPhone4.CharactersAllowed = "1234567890*#,P"
        Me.txtPhone4.Location = New System.Drawing.Point(162, 151)
        Me.txtPhone4.MaxLength = 20
        Me.txtPhone4.Name = "txtPhone4"
        Me.txtPhone4.Size = New System.Drawing.Size(177, 20)
        Me.txtPhone4.TabIndex = 9
        '
        'txtPhone3
        '
        Me.txtPhone3.CaseInsensitive = False
        Me.txtPhone3.CharactersAllowed = "1234567890*#,P"
        Me.txtPhone3.Location = New System.Drawing.Point(162, 110)
        Me.txtPhone3.MaxLength = 20
        Me.txtPhone3.Name = "txtPhone3"
        Me.txtPhone3.Size = New System.Drawing.Size(177, 20)
        Me.txtPhone3.TabIndex = 8
        '
        'txtPhone2
        '
        Me.txtPhone2.CaseInsensitive = False
        Me.txtPhone2.CharactersAllowed = "1234567890*#,P"
        Me.txtPhone2.Location = New System.Drawing.Point(162, 69)
        Me.txtPhone2.MaxLength = 20
        Me.txtPhone2.Name = "txtPhone2"
        Me.txtPhone2.Size = New System.Drawing.Size(177, 20)
        Me.txtPhone2.TabIndex = 7
        '
        'txtPhone1
        '
        Me.txtPhone1.CaseInsensitive = False
        Me.txtPhone1.CharactersAllowed = "1234567890*#,P"
        Me.txtPhone1.Location = New System.Drawing.Point(162, 28)
        Me.txtPhone1.MaxLength = 20
        Me.txtPhone1.Name = "txtPhone1"
        Me.txtPhone1.Size = New System.Drawing.Size(177, 20)
        Me.txtPhone1.TabIndex = 6
        '
        'lblPhone5
        '
        Me.lblPhone5.AutoSize = True
        Me.lblPhone5.Location = New System.Drawing.Point(69, 195)
        Me.lblPhone5.Name = "lblPhone5"
        Me.lblPhone5.Size = New System.Drawing.Size(87, 13)
        Me.lblPhone5.TabIndex = 9
        Me.lblPhone5.Text = "Phone Number 5"
        '
        'lblPhone4
        '
        Me.lblPhone4.AutoSize = True
        Me.lblPhone4.Location = New System.Drawing.Point(69, 154)
        Me.lblPhone4.Name = "lblPhone4"
        Me.lblPhone4.Size = New System.Drawing.Size(87, 13)
        Me.lblPhone4.TabIndex = 8
        Me.lblPhone4.Text = "Phone Number 4"
        '
        'lblPhone3
        '
        Me.lblPhone3.AutoSize = True
        Me.lblPhone3.Location = New System.Drawing.Point(69, 113)
        Me.lblPhone3.Name = "lblPhone3"
        Me.lblPhone3.Size = New System.Drawing.Size(87, 13)
        Me.lblPhone3.TabIndex = 7
        Me.lblPhone3.Text = "Phone Number 3"
        '
        'lblPhone2
        '
        Me.lblPhone2.AutoSize = True
        Me.lblPhone2.Location = New System.Drawing.Point(69, 72)
        Me.lblPhone2.Name = "lblPhone2"
        Me.lblPhone2.Size = New System.Drawing.Size(87, 13)
        Me.lblPhone2.TabIndex = 6
        Me.lblPhone2.Text = "Phone Number 2"
        '
        'lblPhone1
        '
        Me.lblPhone1.AutoSize = True
        Me.lblPhone1.Location = New System.Drawing.Point(69, 31)
        Me.lblPhone1.Name = "lblPhone1"
        Me.lblPhone1.Size = New System.Drawing.Size(87, 13)
        Me.lblPhone1.TabIndex = 5
        Me.lblPhone1.Text = "Phone Number 1"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.txtPhone8)
        Me.TabPage3.Controls.Add(Me.txtPhone7)
        Me.TabPage3.Controls.Add(Me.txtPhone6)
        Me.TabPage3.Controls.Add(Me.lblPhone8)
        Me.TabPage3.Controls.Add(Me.lblPhone7)
        Me.TabPage3.Controls.Add(Me.lblPhone6)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.TabPage3.Size = New System.Drawing.Size(408, 255)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Info Button"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'txtPhone8
        '
        Me.txtPhone8.CaseInsensitive = False
        Me.txtPhone8.CharactersAllowed = "1234567890*#,P"
        Me.txtPhone8.Location = New System.Drawing.Point(162, 151)
        Me.txtPhone8.MaxLength = 20
        Me.txtPhone8.Name = "txtPhone8"
        Me.txtPhone8.Size = New System.Drawing.Size(177, 20)
        Me.txtPhone8.TabIndex = 8
        '
        'txtPhone7
        '
        Me.txtPhone7.CaseInsensitive = False
        Me.txtPhone7.CharactersAllowed = "1234567890*#,P"
        Me.txtPhone7.Location = New System.Drawing.Point(162, 110)
        Me.txtPhone7.MaxLength = 20
        Me.txtPhone7.Name = "txtPhone7"
        Me.txtPhone7.Size = New System.Drawing.Size(177, 20)
        Me.txtPhone7.TabIndex = 7
        '
        'txtPhone6
        '
        Me.txtPhone6.CaseInsensitive = False
        Me.txtPhone6.CharactersAllowed = "1234567890*#,P"
        Me.txtPhone6.Location = New System.Drawing.Point(162, 69)
        Me.txtPhone6.MaxLength = 20
        Me.txtPhone6.Name = "txtPhone6"
        Me.txtPhone6.Size = New System.Drawing.Size(177, 20)
        Me.txtPhone6.TabIndex = 6
        '
        'lblPhone8
        '
        Me.lblPhone8.AutoSize = True
        Me.lblPhone8.Location = New System.Drawing.Point(69, 154)
        Me.lblPhone8.Name = "lblPhone8"
        Me.lblPhone8.Size = New System.Drawing.Size(87, 13)
        Me.lblPhone8.TabIndex = 5
        Me.lblPhone8.Text = "Phone Number 3"
        '
        'lblPhone7
        '
        Me.lblPhone7.AutoSize = True
        Me.lblPhone7.Location = New System.Drawing.Point(69, 113)
        Me.lblPhone7.Name = "lblPhone7"
        Me.lblPhone7.Size = New System.Drawing.Size(87, 13)
        Me.lblPhone7.TabIndex = 4
        Me.lblPhone7.Text = "Phone Number 2"
        '
        'lblPhone6
        '
        Me.lblPhone6.AutoSize = True
        Me.lblPhone6.Location = New System.Drawing.Point(69, 72)
        Me.lblPhone6.Name = "lblPhone6"
        Me.lblPhone6.Size = New System.Drawing.Size(87, 13)
        Me.lblPhone6.TabIndex = 3
        Me.lblPhone6.Text = "Phone Number 1"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.lblCSID1Long)
        Me.TabPage4.Controls.Add(Me.lblCSVoice)
        Me.TabPage4.Controls.Add(Me.lblCentralStationPhone)
        Me.TabPage4.Controls.Add(Me.lblID3)
        Me.TabPage4.Controls.Add(Me.lblID2)
        Me.TabPage4.Controls.Add(Me.txtCSVoice)
        Me.TabPage4.Controls.Add(Me.txtCSID2)
        Me.TabPage4.Controls.Add(Me.txtCSID1)
        Me.TabPage4.Controls.Add(Me.txtCSRecv)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.TabPage4.Size = New System.Drawing.Size(408, 255)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Central Station"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'lblCSID1Long
        '
        Me.lblCSID1Long.AutoSize = True
        Me.lblCSID1Long.Location = New System.Drawing.Point(345, 88)
        Me.lblCSID1Long.Name = "lblCSID1Long"
        Me.lblCSID1Long.Size = New System.Drawing.Size(56, 13)
        Me.lblCSID1Long.TabIndex = 21
        Me.lblCSID1Long.Text = "Too Long!"
        Me.lblCSID1Long.Visible = False
        '
        'lblCSVoice
        '
        Me.lblCSVoice.AutoSize = True
        Me.lblCSVoice.Location = New System.Drawing.Point(74, 170)
        Me.lblCSVoice.Name = "lblCSVoice"
        Me.lblCSVoice.Size = New System.Drawing.Size(108, 13)
        Me.lblCSVoice.TabIndex = 20
        Me.lblCSVoice.Text = "Voice Phone Number"
        '
        'lblCentralStationPhone
        '
        Me.lblCentralStationPhone.AutoSize = True
        Me.lblCentralStationPhone.Location = New System.Drawing.Point(58, 47)
        Me.lblCentralStationPhone.Name = "lblCentralStationPhone"
        Me.lblCentralStationPhone.Size = New System.Drawing.Size(124, 13)
        Me.lblCentralStationPhone.TabIndex = 18
        Me.lblCentralStationPhone.Text = "Receiver Phone Number"
        '
        'lblID3
        '
        Me.lblID3.AutoSize = True
        Me.lblID3.Location = New System.Drawing.Point(112, 129)
        Me.lblID3.Name = "lblID3"
        Me.lblID3.Size = New System.Drawing.Size(70, 13)
        Me.lblID3.TabIndex = 16
        Me.lblID3.Text = "Alarm Code 2"
        '
        'lblID2
        '
        Me.lblID2.AutoSize = True
        Me.lblID2.Location = New System.Drawing.Point(112, 88)
        Me.lblID2.Name = "lblID2"
        Me.lblID2.Size = New System.Drawing.Size(70, 13)
        Me.lblID2.TabIndex = 15
        Me.lblID2.Text = "Alarm Code 1"
        '
        'txtCSVoice
        '
        Me.txtCSVoice.CaseInsensitive = False
        Me.txtCSVoice.CharactersAllowed = "1234567890*#,P"
        Me.txtCSVoice.Location = New System.Drawing.Point(188, 167)
        Me.txtCSVoice.MaxLength = 20
        Me.txtCSVoice.Name = "txtCSVoice"
        Me.txtCSVoice.Size = New System.Drawing.Size(151, 20)
        Me.txtCSVoice.TabIndex = 9
        '
        'txtCSID2
        '
        Me.txtCSID2.CaseInsensitive = True
        Me.txtCSID2.CharactersAllowed = "1234567890*#"
        Me.txtCSID2.Location = New System.Drawing.Point(188, 126)
        Me.txtCSID2.MaxLength = 20
        Me.txtCSID2.Name = "txtCSID2"
        Me.txtCSID2.Size = New System.Drawing.Size(151, 20)
        Me.txtCSID2.TabIndex = 8
        '
        'txtCSID1
        '
        Me.txtCSID1.CaseInsensitive = True
        Me.txtCSID1.CharactersAllowed = "1234567890*#"
        Me.txtCSID1.Location = New System.Drawing.Point(188, 85)
        Me.txtCSID1.MaxLength = 20
        Me.txtCSID1.Name = "txtCSID1"
        Me.txtCSID1.Size = New System.Drawing.Size(151, 20)
        Me.txtCSID1.TabIndex = 7
        '
        'txtCSRecv
        '
        Me.txtCSRecv.CaseInsensitive = False
        Me.txtCSRecv.CharactersAllowed = "1234567890*#,P"
        Me.txtCSRecv.Location = New System.Drawing.Point(188, 44)
        Me.txtCSRecv.MaxLength = 20
        Me.txtCSRecv.Name = "txtCSRecv"
        Me.txtCSRecv.Size = New System.Drawing.Size(151, 20)
        Me.txtCSRecv.TabIndex = 6
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.lblHangUponDialTone)
        Me.TabPage5.Controls.Add(Me.cmbHangUponDialTone)
        Me.TabPage5.Controls.Add(Me.lblRepeatAnnc)
        Me.TabPage5.Controls.Add(Me.cmbRepeatAnnc)
        Me.TabPage5.Controls.Add(Me.lblAnncDelay)
        Me.TabPage5.Controls.Add(Me.cmbAnncDelay)
        Me.TabPage5.Controls.Add(Me.lblPanasonic)
        Me.TabPage5.Controls.Add(Me.cmbPanasonic)
        Me.TabPage5.Controls.Add(Me.lblLapCounter)
        Me.TabPage5.Controls.Add(Me.cmbLapCounter)
        Me.TabPage5.Controls.Add(Me.lblPulseDial)
        Me.TabPage5.Controls.Add(Me.cmbPulseDial)
        Me.TabPage5.Controls.Add(Me.lblBusy)
        Me.TabPage5.Controls.Add(Me.cmbBusy)
        Me.TabPage5.Controls.Add(Me.lblRNA)
        Me.TabPage5.Controls.Add(Me.cmbRNA)
        Me.TabPage5.Controls.Add(Me.cmbSilence)
        Me.TabPage5.Controls.Add(Me.lblSilence)
        Me.TabPage5.Controls.Add(Me.lblCallLength)
        Me.TabPage5.Controls.Add(Me.cmbCallLength)
        Me.TabPage5.Controls.Add(Me.cmbTalkListen)
        Me.TabPage5.Controls.Add(Me.lblTalkListen)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.TabPage5.Size = New System.Drawing.Size(408, 255)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Call Parameters"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'lblHangUponDialTone
        '
        Me.lblHangUponDialTone.AutoSize = True
        Me.lblHangUponDialTone.Location = New System.Drawing.Point(13, 210)
        Me.lblHangUponDialTone.Name = "lblHangUponDialTone"
        Me.lblHangUponDialTone.Size = New System.Drawing.Size(93, 26)
        Me.lblHangUponDialTone.TabIndex = 24
        Me.lblHangUponDialTone.Text = "Hang up on return" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "to Dial Tone"
        Me.lblHangUponDialTone.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbHangUponDialTone
        '
        Me.cmbHangUponDialTone.AllowDrop = True
        Me.cmbHangUponDialTone.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHangUponDialTone.FormattingEnabled = True
        Me.cmbHangUponDialTone.Items.AddRange(New Object() {"Disabled", "Enabled"})
        Me.cmbHangUponDialTone.Location = New System.Drawing.Point(112, 210)
        Me.cmbHangUponDialTone.MaxDropDownItems = 2
        Me.cmbHangUponDialTone.Name = "cmbHangUponDialTone"
        Me.cmbHangUponDialTone.Size = New System.Drawing.Size(68, 21)
        Me.cmbHangUponDialTone.TabIndex = 5
        '
        'lblRepeatAnnc
        '
        Me.lblRepeatAnnc.AutoSize = True
        Me.lblRepeatAnnc.Location = New System.Drawing.Point(199, 174)
        Me.lblRepeatAnnc.Name = "lblRepeatAnnc"
        Me.lblRepeatAnnc.Size = New System.Drawing.Size(117, 13)
        Me.lblRepeatAnnc.TabIndex = 22
        Me.lblRepeatAnnc.Text = "Repeat Announcement"
        '
        'cmbRepeatAnnc
        '
        Me.cmbRepeatAnnc.AllowDrop = True
        Me.cmbRepeatAnnc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRepeatAnnc.FormattingEnabled = True
        Me.cmbRepeatAnnc.Items.AddRange(New Object() {"Cont", "1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.cmbRepeatAnnc.Location = New System.Drawing.Point(322, 171)
        Me.cmbRepeatAnnc.MaxDropDownItems = 10
        Me.cmbRepeatAnnc.Name = "cmbRepeatAnnc"
        Me.cmbRepeatAnnc.Size = New System.Drawing.Size(68, 21)
        Me.cmbRepeatAnnc.TabIndex = 10
        '
        'lblAnncDelay
        '
        Me.lblAnncDelay.AutoSize = True
        Me.lblAnncDelay.Location = New System.Drawing.Point(207, 136)
        Me.lblAnncDelay.Name = "lblAnncDelay"
        Me.lblAnncDelay.Size = New System.Drawing.Size(109, 13)
        Me.lblAnncDelay.TabIndex = 20
        Me.lblAnncDelay.Text = "Announcement Delay"
        '
        'cmbAnncDelay
        '
        Me.cmbAnncDelay.AllowDrop = True
        Me.cmbAnncDelay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAnncDelay.FormattingEnabled = True
        Me.cmbAnncDelay.Items.AddRange(New Object() {"Auto", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "15", "20", "25", "30", "35", "40", "45", "50", "55", "60", "65", "70", "75", "80", "85", "90", "95", "99"})
        Me.cmbAnncDelay.Location = New System.Drawing.Point(322, 133)
        Me.cmbAnncDelay.MaxDropDownItems = 10
        Me.cmbAnncDelay.Name = "cmbAnncDelay"
        Me.cmbAnncDelay.Size = New System.Drawing.Size(68, 21)
        Me.cmbAnncDelay.TabIndex = 9
        '
        'lblPanasonic
        '
        Me.lblPanasonic.AutoSize = True
        Me.lblPanasonic.Location = New System.Drawing.Point(19, 174)
        Me.lblPanasonic.Name = "lblPanasonic"
        Me.lblPanasonic.Size = New System.Drawing.Size(87, 13)
        Me.lblPanasonic.TabIndex = 18
        Me.lblPanasonic.Text = "Panasonic Mode"
        '
        'cmbPanasonic
        '
        Me.cmbPanasonic.AllowDrop = True
        Me.cmbPanasonic.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPanasonic.FormattingEnabled = True
        Me.cmbPanasonic.Items.AddRange(New Object() {"Disabled", "Enabled"})
        Me.cmbPanasonic.Location = New System.Drawing.Point(112, 171)
        Me.cmbPanasonic.Name = "cmbPanasonic"
        Me.cmbPanasonic.Size = New System.Drawing.Size(68, 21)
        Me.cmbPanasonic.TabIndex = 4
        '
        'lblLapCounter
        '
        Me.lblLapCounter.AutoSize = True
        Me.lblLapCounter.Location = New System.Drawing.Point(251, 98)
        Me.lblLapCounter.Name = "lblLapCounter"
        Me.lblLapCounter.Size = New System.Drawing.Size(65, 13)
        Me.lblLapCounter.TabIndex = 16
        Me.lblLapCounter.Text = "Lap Counter"
        '
        'cmbLapCounter
        '
        Me.cmbLapCounter.AllowDrop = True
        Me.cmbLapCounter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLapCounter.FormattingEnabled = True
        Me.cmbLapCounter.Items.AddRange(New Object() {"Disabled", "1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.cmbLapCounter.Location = New System.Drawing.Point(322, 95)
        Me.cmbLapCounter.MaxDropDownItems = 10
        Me.cmbLapCounter.Name = "cmbLapCounter"
        Me.cmbLapCounter.Size = New System.Drawing.Size(68, 21)
        Me.cmbLapCounter.TabIndex = 8
        '
        'lblPulseDial
        '
        Me.lblPulseDial.AutoSize = True
        Me.lblPulseDial.Location = New System.Drawing.Point(222, 60)
        Me.lblPulseDial.Name = "lblPulseDial"
        Me.lblPulseDial.Size = New System.Drawing.Size(94, 13)
        Me.lblPulseDial.TabIndex = 14
        Me.lblPulseDial.Text = "Pulse Dialing Rate"
        '
        'cmbPulseDial
        '
        Me.cmbPulseDial.AllowDrop = True
        Me.cmbPulseDial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPulseDial.FormattingEnabled = True
        Me.cmbPulseDial.Items.AddRange(New Object() {"10 PPS", "20 PPS"})
        Me.cmbPulseDial.Location = New System.Drawing.Point(322, 57)
        Me.cmbPulseDial.MaxDropDownItems = 2
        Me.cmbPulseDial.Name = "cmbPulseDial"
        Me.cmbPulseDial.Size = New System.Drawing.Size(68, 21)
        Me.cmbPulseDial.TabIndex = 7
        '
        'lblBusy
        '
        Me.lblBusy.AutoSize = True
        Me.lblBusy.Location = New System.Drawing.Point(226, 22)
        Me.lblBusy.Name = "lblBusy"
        Me.lblBusy.Size = New System.Drawing.Size(90, 13)
        Me.lblBusy.TabIndex = 12
        Me.lblBusy.Text = "Call Next on Busy"
        '
        'cmbBusy
        '
        Me.cmbBusy.AllowDrop = True
        Me.cmbBusy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBusy.FormattingEnabled = True
        Me.cmbBusy.Items.AddRange(New Object() {"Disabled", "Enabled"})
        Me.cmbBusy.Location = New System.Drawing.Point(322, 19)
        Me.cmbBusy.MaxDropDownItems = 2
        Me.cmbBusy.Name = "cmbBusy"
        Me.cmbBusy.Size = New System.Drawing.Size(68, 21)
        Me.cmbBusy.TabIndex = 6
        '
        'lblRNA
        '
        Me.lblRNA.AutoSize = True
        Me.lblRNA.Location = New System.Drawing.Point(15, 136)
        Me.lblRNA.Name = "lblRNA"
        Me.lblRNA.Size = New System.Drawing.Size(91, 13)
        Me.lblRNA.TabIndex = 10
        Me.lblRNA.Text = "Dial Next on RNA"
        '
        'cmbRNA
        '
        Me.cmbRNA.AllowDrop = True
        Me.cmbRNA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRNA.FormattingEnabled = True
        Me.cmbRNA.Items.AddRange(New Object() {"Disabled", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.cmbRNA.Location = New System.Drawing.Point(112, 133)
        Me.cmbRNA.Name = "cmbRNA"
        Me.cmbRNA.Size = New System.Drawing.Size(68, 21)
        Me.cmbRNA.TabIndex = 3
        '
        'cmbSilence
        '
        Me.cmbSilence.AllowDrop = True
        Me.cmbSilence.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSilence.FormattingEnabled = True
        Me.cmbSilence.Items.AddRange(New Object() {"Disabled", "10 sec", "20 sec", "30 sec", "40 sec", "50 sec", "60 sec", "70 sec", "80 sec", "90 sec"})
        Me.cmbSilence.Location = New System.Drawing.Point(112, 95)
        Me.cmbSilence.MaxDropDownItems = 10
        Me.cmbSilence.Name = "cmbSilence"
        Me.cmbSilence.Size = New System.Drawing.Size(68, 21)
        Me.cmbSilence.TabIndex = 2
        '
        'lblSilence
        '
        Me.lblSilence.AutoSize = True
        Me.lblSilence.Location = New System.Drawing.Point(18, 98)
        Me.lblSilence.Name = "lblSilence"
        Me.lblSilence.Size = New System.Drawing.Size(88, 13)
        Me.lblSilence.TabIndex = 6
        Me.lblSilence.Text = "Silence Time Out"
        '
        'lblCallLength
        '
        Me.lblCallLength.AutoSize = True
        Me.lblCallLength.Location = New System.Drawing.Point(23, 60)
        Me.lblCallLength.Name = "lblCallLength"
        Me.lblCallLength.Size = New System.Drawing.Size(83, 13)
        Me.lblCallLength.TabIndex = 4
        Me.lblCallLength.Text = "Max Call Length"
        '
        'cmbCallLength
        '
        Me.cmbCallLength.AllowDrop = True
        Me.cmbCallLength.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCallLength.FormattingEnabled = True
        Me.cmbCallLength.Items.AddRange(New Object() {"Disabled", "1 min", "2 min", "3 min", "4 min", "5 min", "6 min", "7 min", "8 min", "9 min"})
        Me.cmbCallLength.Location = New System.Drawing.Point(112, 57)
        Me.cmbCallLength.MaxDropDownItems = 10
        Me.cmbCallLength.Name = "cmbCallLength"
        Me.cmbCallLength.Size = New System.Drawing.Size(68, 21)
        Me.cmbCallLength.TabIndex = 1
        '
        'cmbTalkListen
        '
        Me.cmbTalkListen.AllowDrop = True
        Me.cmbTalkListen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTalkListen.FormattingEnabled = True
        Me.cmbTalkListen.Items.AddRange(New Object() {".1 sec", ".2 sec", ".3 sec", ".4 sec", ".5 sec", ".6 sec", ".7 sec", ".8 sec", ".9 sec"})
        Me.cmbTalkListen.Location = New System.Drawing.Point(112, 19)
        Me.cmbTalkListen.MaxDropDownItems = 9
        Me.cmbTalkListen.Name = "cmbTalkListen"
        Me.cmbTalkListen.Size = New System.Drawing.Size(68, 21)
        Me.cmbTalkListen.TabIndex = 0
        '
        'lblTalkListen
        '
        Me.lblTalkListen.AutoSize = True
        Me.lblTalkListen.Location = New System.Drawing.Point(15, 22)
        Me.lblTalkListen.Name = "lblTalkListen"
        Me.lblTalkListen.Size = New System.Drawing.Size(91, 13)
        Me.lblTalkListen.TabIndex = 1
        Me.lblTalkListen.Text = "Talk/Listen Delay"
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.lblEmails)
        Me.TabPage6.Controls.Add(Me.txtEmails)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.TabPage6.Size = New System.Drawing.Size(408, 255)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "Notify Email"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'lblEmails
        '
        Me.lblEmails.Location = New System.Drawing.Point(80, 55)
        Me.lblEmails.Name = "lblEmails"
        Me.lblEmails.Size = New System.Drawing.Size(250, 29)
        Me.lblEmails.TabIndex = 10
        Me.lblEmails.Text = "Email addresses to notify upon failure of this unit. Separate addresses with a co" &
    "mma "","""
        Me.lblEmails.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtEmails
        '
        Me.txtEmails.CaseInsensitive = True
        Me.txtEmails.CharactersAllowed = "abcdefghijklmnopqrstuvwxyz0123456789!@#$%&'*+-/=?^_`{|}~,. "
        Me.txtEmails.Location = New System.Drawing.Point(67, 88)
        Me.txtEmails.Multiline = True
        Me.txtEmails.Name = "txtEmails"
        Me.txtEmails.Size = New System.Drawing.Size(277, 95)
        Me.txtEmails.TabIndex = 9
        '
        'cmdViewErrors
        '
        Me.cmdViewErrors.Enabled = False
        Me.cmdViewErrors.Location = New System.Drawing.Point(400, 315)
        Me.cmdViewErrors.Name = "cmdViewErrors"
        Me.cmdViewErrors.Size = New System.Drawing.Size(90, 30)
        Me.cmdViewErrors.TabIndex = 14
        Me.cmdViewErrors.Text = "View Errors"
        Me.cmdViewErrors.UseVisualStyleBackColor = True
        '
        'cmdSortUnits
        '
        Me.cmdSortUnits.Location = New System.Drawing.Point(291, 315)
        Me.cmdSortUnits.Name = "cmdSortUnits"
        Me.cmdSortUnits.Size = New System.Drawing.Size(90, 30)
        Me.cmdSortUnits.TabIndex = 14
        Me.cmdSortUnits.Text = "Sort Units"
        Me.cmdSortUnits.UseVisualStyleBackColor = True
        '
        'Setup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(738, 393)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.fraUnits)
        Me.Controls.Add(Me.cmdSortUnits)
        Me.Controls.Add(Me.cmdViewErrors)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdSave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Setup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Unit Setup"
        Me.fraUnits.ResumeLayout(False)
        CType(Me.DGVUnits, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cmdSave As Button
    Friend WithEvents cmdClose As Button
    Friend WithEvents fraUnits As GroupBox
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents lblPhone As Label
    Friend WithEvents lblSecurityCode As Label
    Friend WithEvents lblName As Label
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents TabPage5 As TabPage
    Friend WithEvents lblID1 As Label
    Friend WithEvents lblCSVoice As Label
    Friend WithEvents lblCentralStationPhone As Label
    Friend WithEvents lblID3 As Label
    Friend WithEvents lblID2 As Label
    Friend WithEvents lblPhone5 As Label
    Friend WithEvents lblPhone4 As Label
    Friend WithEvents lblPhone3 As Label
    Friend WithEvents lblPhone2 As Label
    Friend WithEvents lblPhone1 As Label
    Friend WithEvents lblPhone8 As Label
    Friend WithEvents lblPhone7 As Label
    Friend WithEvents lblPhone6 As Label
    Friend WithEvents lblTalkListen As Label
    Friend WithEvents cmbTalkListen As ComboBox
    Friend WithEvents lblAnncDelay As Label
    Friend WithEvents cmbAnncDelay As ComboBox
    Friend WithEvents lblPanasonic As Label
    Friend WithEvents cmbPanasonic As ComboBox
    Friend WithEvents lblLapCounter As Label
    Friend WithEvents cmbLapCounter As ComboBox
    Friend WithEvents lblPulseDial As Label
    Friend WithEvents cmbPulseDial As ComboBox
    Friend WithEvents lblBusy As Label
    Friend WithEvents cmbBusy As ComboBox
    Friend WithEvents lblRNA As Label
    Friend WithEvents cmbRNA As ComboBox
    Friend WithEvents cmbSilence As ComboBox
    Friend WithEvents lblSilence As Label
    Friend WithEvents lblCallLength As Label
    Friend WithEvents cmbCallLength As ComboBox
    Friend WithEvents cmdPaste As Button
    Friend WithEvents cmdCopy As Button
    Friend WithEvents cmdRemove As Button
    Friend WithEvents cmdAdd As Button
    Friend WithEvents lblRepeatAnnc As Label
    Friend WithEvents cmbRepeatAnnc As ComboBox
    Friend WithEvents lblHangUponDialTone As Label
    Friend WithEvents cmbHangUponDialTone As ComboBox
    Friend WithEvents lblNewCode As Label
    Friend WithEvents chkDiag As CheckBox
    Friend WithEvents txtName As RestrictedTextBox
    Friend WithEvents txtSecurityCode As RestrictedTextBox
    Friend WithEvents txtPhoneNo As RestrictedTextBox
    Friend WithEvents txtID1 As RestrictedTextBox
    Friend WithEvents txtNewSecurityCode As RestrictedTextBox
    Friend WithEvents txtPhone5 As RestrictedTextBox
    Friend WithEvents txtPhone4 As RestrictedTextBox
    Friend WithEvents txtPhone3 As RestrictedTextBox
    Friend WithEvents txtPhone2 As RestrictedTextBox
    Friend WithEvents txtPhone1 As RestrictedTextBox
    Friend WithEvents txtPhone8 As RestrictedTextBox
    Friend WithEvents txtPhone7 As RestrictedTextBox
    Friend WithEvents txtPhone6 As RestrictedTextBox
    Friend WithEvents txtCSVoice As RestrictedTextBox
    Friend WithEvents txtCSID2 As RestrictedTextBox
    Friend WithEvents txtCSID1 As RestrictedTextBox
    Friend WithEvents txtCSRecv As RestrictedTextBox
    Friend WithEvents lblNewSecurityShort As Label
    Friend WithEvents lblSecurityShort As Label
    Friend WithEvents lblID1Long As Label
    Friend WithEvents lblCSID1Long As Label
    Friend WithEvents cmdViewErrors As Button
    Friend WithEvents cmdSortUnits As Button
    Friend WithEvents DGVUnits As DataGridView
    Friend WithEvents TabPage6 As TabPage
    Friend WithEvents lblEmails As Label
    Friend WithEvents txtEmails As RestrictedTextBox
End Class
