<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txbTitle As System.Windows.Forms.TextBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabRunTime As System.Windows.Forms.TabPage
    Friend WithEvents tabProgramming As System.Windows.Forms.TabPage
    Friend WithEvents rtbCommands As System.Windows.Forms.RichTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnOpenFile As System.Windows.Forms.Button
    Friend WithEvents btnPause As System.Windows.Forms.Button
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents gbxProgOptions As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents rtbExecuted As System.Windows.Forms.RichTextBox
    Friend WithEvents txbCurrentCommand As System.Windows.Forms.TextBox
    Friend WithEvents lblCurrentCommand As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents rtbCommandBuilder As System.Windows.Forms.RichTextBox
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents btnTransfer As System.Windows.Forms.Button
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents rdoSinglePump As System.Windows.Forms.RadioButton
    Friend WithEvents gbxPumps As System.Windows.Forms.GroupBox
    Friend WithEvents rdoDualPump As System.Windows.Forms.RadioButton
    Friend WithEvents rtbBaseCommands As System.Windows.Forms.RichTextBox
    Friend WithEvents txbData As System.Windows.Forms.TextBox
    Friend WithEvents txbNumCommands As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents mnuFile_Save As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCommunications As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents btnContinue As System.Windows.Forms.Button
    Friend WithEvents txbMessages As System.Windows.Forms.TextBox
    Friend WithEvents rdoMultiPump As System.Windows.Forms.RadioButton
    Friend WithEvents lblInstructions As System.Windows.Forms.Label
    Friend WithEvents mnuProgramming As System.Windows.Forms.MenuItem
    Friend WithEvents mnuProgOpenFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuProgSaveFile As System.Windows.Forms.MenuItem
    Friend WithEvents lbxAddress As System.Windows.Forms.ListBox
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUpload As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTransfer As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLoadProg As System.Windows.Forms.MenuItem
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblCommand As System.Windows.Forms.Label
    Friend WithEvents tabImmediate As System.Windows.Forms.TabPage
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents rtbImmedHistory As System.Windows.Forms.RichTextBox
    Friend WithEvents lblImmedCommand As System.Windows.Forms.Label
    Friend WithEvents lblImmedList As System.Windows.Forms.Label
    Friend WithEvents lblImmedAdd As System.Windows.Forms.Label
    Friend WithEvents lsbImmedAddress As System.Windows.Forms.ListBox
    Friend WithEvents txbImmedCom As System.Windows.Forms.TextBox
    Friend WithEvents rtbImmedCommands As System.Windows.Forms.RichTextBox
    Friend WithEvents gbxImmedPumps As System.Windows.Forms.GroupBox
    Friend WithEvents rdoImmedMulti As System.Windows.Forms.RadioButton
    Friend WithEvents rdoImmedDual As System.Windows.Forms.RadioButton
    Friend WithEvents rdoImmedSingle As System.Windows.Forms.RadioButton
    Friend WithEvents lblImmedText As System.Windows.Forms.Label
    Friend WithEvents btnImmedOpenComms As System.Windows.Forms.Button
    Friend WithEvents lblImmedHistory As System.Windows.Forms.Label
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRestartComm As System.Windows.Forms.MenuItem
    Friend WithEvents lblOnOffState As System.Windows.Forms.Label
    Friend WithEvents lsbOnOff As System.Windows.Forms.ListBox
    Friend WithEvents lsbImmedOnOff As System.Windows.Forms.ListBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents lbxOutletNumber As System.Windows.Forms.ListBox
    Friend WithEvents lblOutletNumber As System.Windows.Forms.Label
    Friend WithEvents lblImmedOutletState As System.Windows.Forms.Label
    Friend WithEvents lblImmedOutletNumber As System.Windows.Forms.Label
    Friend WithEvents lbxImmedOutletNumber As System.Windows.Forms.ListBox
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.txbTitle = New System.Windows.Forms.TextBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tabRunTime = New System.Windows.Forms.TabPage
        Me.txbMessages = New System.Windows.Forms.TextBox
        Me.btnContinue = New System.Windows.Forms.Button
        Me.txbNumCommands = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblCurrentCommand = New System.Windows.Forms.Label
        Me.txbCurrentCommand = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.rtbExecuted = New System.Windows.Forms.RichTextBox
        Me.gbxProgOptions = New System.Windows.Forms.GroupBox
        Me.btnOpenFile = New System.Windows.Forms.Button
        Me.btnStart = New System.Windows.Forms.Button
        Me.btnPause = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.rtbCommands = New System.Windows.Forms.RichTextBox
        Me.tabProgramming = New System.Windows.Forms.TabPage
        Me.lblOutletNumber = New System.Windows.Forms.Label
        Me.lbxOutletNumber = New System.Windows.Forms.ListBox
        Me.btnDelete = New System.Windows.Forms.Button
        Me.lblOnOffState = New System.Windows.Forms.Label
        Me.lsbOnOff = New System.Windows.Forms.ListBox
        Me.lblCommand = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblAddress = New System.Windows.Forms.Label
        Me.lbxAddress = New System.Windows.Forms.ListBox
        Me.lblInstructions = New System.Windows.Forms.Label
        Me.txbData = New System.Windows.Forms.TextBox
        Me.rtbBaseCommands = New System.Windows.Forms.RichTextBox
        Me.gbxPumps = New System.Windows.Forms.GroupBox
        Me.rdoMultiPump = New System.Windows.Forms.RadioButton
        Me.rdoDualPump = New System.Windows.Forms.RadioButton
        Me.rdoSinglePump = New System.Windows.Forms.RadioButton
        Me.btnTransfer = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.rtbCommandBuilder = New System.Windows.Forms.RichTextBox
        Me.tabImmediate = New System.Windows.Forms.TabPage
        Me.lblImmedOutletState = New System.Windows.Forms.Label
        Me.lblImmedOutletNumber = New System.Windows.Forms.Label
        Me.lbxImmedOutletNumber = New System.Windows.Forms.ListBox
        Me.lsbImmedOnOff = New System.Windows.Forms.ListBox
        Me.lblImmedHistory = New System.Windows.Forms.Label
        Me.btnImmedOpenComms = New System.Windows.Forms.Button
        Me.lblImmedText = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.rtbImmedHistory = New System.Windows.Forms.RichTextBox
        Me.lblImmedCommand = New System.Windows.Forms.Label
        Me.lblImmedList = New System.Windows.Forms.Label
        Me.lblImmedAdd = New System.Windows.Forms.Label
        Me.lsbImmedAddress = New System.Windows.Forms.ListBox
        Me.txbImmedCom = New System.Windows.Forms.TextBox
        Me.rtbImmedCommands = New System.Windows.Forms.RichTextBox
        Me.gbxImmedPumps = New System.Windows.Forms.GroupBox
        Me.rdoImmedMulti = New System.Windows.Forms.RadioButton
        Me.rdoImmedDual = New System.Windows.Forms.RadioButton
        Me.rdoImmedSingle = New System.Windows.Forms.RadioButton
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuLoadProg = New System.Windows.Forms.MenuItem
        Me.mnuFile_Save = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuCommunications = New System.Windows.Forms.MenuItem
        Me.mnuProgramming = New System.Windows.Forms.MenuItem
        Me.mnuProgOpenFile = New System.Windows.Forms.MenuItem
        Me.mnuProgSaveFile = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.mnuTransfer = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.mnuUpload = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.mnuRestartComm = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.TabControl1.SuspendLayout()
        Me.tabRunTime.SuspendLayout()
        Me.gbxProgOptions.SuspendLayout()
        Me.tabProgramming.SuspendLayout()
        Me.gbxPumps.SuspendLayout()
        Me.tabImmediate.SuspendLayout()
        Me.gbxImmedPumps.SuspendLayout()
        Me.SuspendLayout()
        '
        'txbTitle
        '
        Me.txbTitle.BackColor = System.Drawing.Color.Blue
        Me.txbTitle.Font = New System.Drawing.Font("Times New Roman", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txbTitle.ForeColor = System.Drawing.Color.White
        Me.txbTitle.Location = New System.Drawing.Point(12, 16)
        Me.txbTitle.Name = "txbTitle"
        Me.txbTitle.Size = New System.Drawing.Size(768, 35)
        Me.txbTitle.TabIndex = 0
        Me.txbTitle.Text = "J-GARLENOR Syringe Pump Control   "
        Me.txbTitle.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabRunTime)
        Me.TabControl1.Controls.Add(Me.tabProgramming)
        Me.TabControl1.Controls.Add(Me.tabImmediate)
        Me.TabControl1.Location = New System.Drawing.Point(8, 64)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(772, 550)
        Me.TabControl1.TabIndex = 1
        '
        'tabRunTime
        '
        Me.tabRunTime.Controls.Add(Me.txbMessages)
        Me.tabRunTime.Controls.Add(Me.btnContinue)
        Me.tabRunTime.Controls.Add(Me.txbNumCommands)
        Me.tabRunTime.Controls.Add(Me.Label4)
        Me.tabRunTime.Controls.Add(Me.lblCurrentCommand)
        Me.tabRunTime.Controls.Add(Me.txbCurrentCommand)
        Me.tabRunTime.Controls.Add(Me.Label2)
        Me.tabRunTime.Controls.Add(Me.rtbExecuted)
        Me.tabRunTime.Controls.Add(Me.gbxProgOptions)
        Me.tabRunTime.Controls.Add(Me.Label1)
        Me.tabRunTime.Controls.Add(Me.rtbCommands)
        Me.tabRunTime.Location = New System.Drawing.Point(4, 22)
        Me.tabRunTime.Name = "tabRunTime"
        Me.tabRunTime.Size = New System.Drawing.Size(764, 524)
        Me.tabRunTime.TabIndex = 0
        Me.tabRunTime.Text = "Run Time"
        Me.tabRunTime.UseVisualStyleBackColor = True
        '
        'txbMessages
        '
        Me.txbMessages.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txbMessages.Location = New System.Drawing.Point(260, 362)
        Me.txbMessages.Multiline = True
        Me.txbMessages.Name = "txbMessages"
        Me.txbMessages.ReadOnly = True
        Me.txbMessages.Size = New System.Drawing.Size(236, 110)
        Me.txbMessages.TabIndex = 14
        Me.txbMessages.Visible = False
        '
        'btnContinue
        '
        Me.btnContinue.BackColor = System.Drawing.Color.Lime
        Me.btnContinue.Location = New System.Drawing.Point(324, 478)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.Size = New System.Drawing.Size(114, 26)
        Me.btnContinue.TabIndex = 13
        Me.btnContinue.Text = "Continue"
        Me.btnContinue.UseVisualStyleBackColor = False
        Me.btnContinue.Visible = False
        '
        'txbNumCommands
        '
        Me.txbNumCommands.Location = New System.Drawing.Point(428, 300)
        Me.txbNumCommands.Name = "txbNumCommands"
        Me.txbNumCommands.Size = New System.Drawing.Size(76, 20)
        Me.txbNumCommands.TabIndex = 11
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(248, 304)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(184, 16)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Number of Commands Exectured :"
        '
        'lblCurrentCommand
        '
        Me.lblCurrentCommand.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentCommand.Location = New System.Drawing.Point(321, 249)
        Me.lblCurrentCommand.Name = "lblCurrentCommand"
        Me.lblCurrentCommand.Size = New System.Drawing.Size(111, 16)
        Me.lblCurrentCommand.TabIndex = 10
        Me.lblCurrentCommand.Text = "Current Command"
        Me.lblCurrentCommand.Visible = False
        '
        'txbCurrentCommand
        '
        Me.txbCurrentCommand.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txbCurrentCommand.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txbCurrentCommand.Location = New System.Drawing.Point(260, 268)
        Me.txbCurrentCommand.Name = "txbCurrentCommand"
        Me.txbCurrentCommand.ReadOnly = True
        Me.txbCurrentCommand.Size = New System.Drawing.Size(236, 20)
        Me.txbCurrentCommand.TabIndex = 9
        Me.txbCurrentCommand.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txbCurrentCommand.Visible = False
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(572, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(141, 16)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Executed Commands"
        '
        'rtbExecuted
        '
        Me.rtbExecuted.Location = New System.Drawing.Point(540, 40)
        Me.rtbExecuted.Name = "rtbExecuted"
        Me.rtbExecuted.ReadOnly = True
        Me.rtbExecuted.Size = New System.Drawing.Size(196, 432)
        Me.rtbExecuted.TabIndex = 7
        Me.rtbExecuted.Text = ""
        '
        'gbxProgOptions
        '
        Me.gbxProgOptions.Controls.Add(Me.btnOpenFile)
        Me.gbxProgOptions.Controls.Add(Me.btnStart)
        Me.gbxProgOptions.Controls.Add(Me.btnPause)
        Me.gbxProgOptions.Location = New System.Drawing.Point(300, 40)
        Me.gbxProgOptions.Name = "gbxProgOptions"
        Me.gbxProgOptions.Size = New System.Drawing.Size(155, 136)
        Me.gbxProgOptions.TabIndex = 6
        Me.gbxProgOptions.TabStop = False
        Me.gbxProgOptions.Text = "Program Options"
        '
        'btnOpenFile
        '
        Me.btnOpenFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnOpenFile.Location = New System.Drawing.Point(24, 28)
        Me.btnOpenFile.Name = "btnOpenFile"
        Me.btnOpenFile.Size = New System.Drawing.Size(109, 24)
        Me.btnOpenFile.TabIndex = 2
        Me.btnOpenFile.Text = "Load Program"
        Me.btnOpenFile.UseVisualStyleBackColor = False
        '
        'btnStart
        '
        Me.btnStart.BackColor = System.Drawing.Color.PaleGreen
        Me.btnStart.Enabled = False
        Me.btnStart.Location = New System.Drawing.Point(24, 64)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(109, 24)
        Me.btnStart.TabIndex = 5
        Me.btnStart.Text = "Start"
        Me.btnStart.UseVisualStyleBackColor = False
        '
        'btnPause
        '
        Me.btnPause.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnPause.Enabled = False
        Me.btnPause.Location = New System.Drawing.Point(24, 100)
        Me.btnPause.Name = "btnPause"
        Me.btnPause.Size = New System.Drawing.Size(109, 24)
        Me.btnPause.TabIndex = 4
        Me.btnPause.Text = "Pause"
        Me.btnPause.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(48, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Program Commands"
        '
        'rtbCommands
        '
        Me.rtbCommands.Location = New System.Drawing.Point(12, 40)
        Me.rtbCommands.Name = "rtbCommands"
        Me.rtbCommands.ReadOnly = True
        Me.rtbCommands.Size = New System.Drawing.Size(196, 432)
        Me.rtbCommands.TabIndex = 0
        Me.rtbCommands.Text = ""
        '
        'tabProgramming
        '
        Me.tabProgramming.Controls.Add(Me.lblOutletNumber)
        Me.tabProgramming.Controls.Add(Me.lbxOutletNumber)
        Me.tabProgramming.Controls.Add(Me.btnDelete)
        Me.tabProgramming.Controls.Add(Me.lblOnOffState)
        Me.tabProgramming.Controls.Add(Me.lsbOnOff)
        Me.tabProgramming.Controls.Add(Me.lblCommand)
        Me.tabProgramming.Controls.Add(Me.Label5)
        Me.tabProgramming.Controls.Add(Me.lblAddress)
        Me.tabProgramming.Controls.Add(Me.lbxAddress)
        Me.tabProgramming.Controls.Add(Me.lblInstructions)
        Me.tabProgramming.Controls.Add(Me.txbData)
        Me.tabProgramming.Controls.Add(Me.rtbBaseCommands)
        Me.tabProgramming.Controls.Add(Me.gbxPumps)
        Me.tabProgramming.Controls.Add(Me.btnTransfer)
        Me.tabProgramming.Controls.Add(Me.Label3)
        Me.tabProgramming.Controls.Add(Me.rtbCommandBuilder)
        Me.tabProgramming.Location = New System.Drawing.Point(4, 22)
        Me.tabProgramming.Name = "tabProgramming"
        Me.tabProgramming.Size = New System.Drawing.Size(764, 524)
        Me.tabProgramming.TabIndex = 1
        Me.tabProgramming.Text = "Programming"
        Me.tabProgramming.UseVisualStyleBackColor = True
        '
        'lblOutletNumber
        '
        Me.lblOutletNumber.AutoSize = True
        Me.lblOutletNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOutletNumber.Location = New System.Drawing.Point(284, 384)
        Me.lblOutletNumber.Name = "lblOutletNumber"
        Me.lblOutletNumber.Size = New System.Drawing.Size(88, 13)
        Me.lblOutletNumber.TabIndex = 21
        Me.lblOutletNumber.Text = "Outlet Number"
        Me.lblOutletNumber.Visible = False
        '
        'lbxOutletNumber
        '
        Me.lbxOutletNumber.FormattingEnabled = True
        Me.lbxOutletNumber.Items.AddRange(New Object() {"1", "2", "3"})
        Me.lbxOutletNumber.Location = New System.Drawing.Point(312, 400)
        Me.lbxOutletNumber.Name = "lbxOutletNumber"
        Me.lbxOutletNumber.Size = New System.Drawing.Size(20, 43)
        Me.lbxOutletNumber.TabIndex = 20
        Me.lbxOutletNumber.Visible = False
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Red
        Me.btnDelete.Location = New System.Drawing.Point(424, 104)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(96, 36)
        Me.btnDelete.TabIndex = 19
        Me.btnDelete.Text = "Delete Last Command"
        Me.btnDelete.UseVisualStyleBackColor = False
        '
        'lblOnOffState
        '
        Me.lblOnOffState.AutoSize = True
        Me.lblOnOffState.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOnOffState.Location = New System.Drawing.Point(360, 324)
        Me.lblOnOffState.Name = "lblOnOffState"
        Me.lblOnOffState.Size = New System.Drawing.Size(75, 13)
        Me.lblOnOffState.TabIndex = 18
        Me.lblOnOffState.Text = "Outlet State"
        Me.lblOnOffState.Visible = False
        '
        'lsbOnOff
        '
        Me.lsbOnOff.FormattingEnabled = True
        Me.lsbOnOff.Items.AddRange(New Object() {"ON", "OFF"})
        Me.lsbOnOff.Location = New System.Drawing.Point(384, 344)
        Me.lsbOnOff.Name = "lsbOnOff"
        Me.lsbOnOff.Size = New System.Drawing.Size(32, 43)
        Me.lsbOnOff.TabIndex = 17
        Me.lsbOnOff.Visible = False
        '
        'lblCommand
        '
        Me.lblCommand.AutoSize = True
        Me.lblCommand.Location = New System.Drawing.Point(296, 148)
        Me.lblCommand.Name = "lblCommand"
        Me.lblCommand.Size = New System.Drawing.Size(143, 13)
        Me.lblCommand.TabIndex = 15
        Me.lblCommand.Text = "Command Under Contruction"
        Me.lblCommand.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(40, 144)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(148, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Syringe Pump Commands"
        '
        'lblAddress
        '
        Me.lblAddress.AutoSize = True
        Me.lblAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAddress.Location = New System.Drawing.Point(246, 212)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(87, 13)
        Me.lblAddress.TabIndex = 13
        Me.lblAddress.Text = "Pump Address"
        Me.lblAddress.Visible = False
        '
        'lbxAddress
        '
        Me.lbxAddress.FormattingEnabled = True
        Me.lbxAddress.Location = New System.Drawing.Point(246, 228)
        Me.lbxAddress.Name = "lbxAddress"
        Me.lbxAddress.Size = New System.Drawing.Size(84, 121)
        Me.lbxAddress.TabIndex = 12
        Me.lbxAddress.Visible = False
        '
        'lblInstructions
        '
        Me.lblInstructions.AutoSize = True
        Me.lblInstructions.Location = New System.Drawing.Point(348, 228)
        Me.lblInstructions.MaximumSize = New System.Drawing.Size(160, 0)
        Me.lblInstructions.Name = "lblInstructions"
        Me.lblInstructions.Size = New System.Drawing.Size(33, 13)
        Me.lblInstructions.TabIndex = 10
        Me.lblInstructions.Text = "None"
        Me.lblInstructions.Visible = False
        '
        'txbData
        '
        Me.txbData.Location = New System.Drawing.Point(288, 164)
        Me.txbData.Name = "txbData"
        Me.txbData.ReadOnly = True
        Me.txbData.Size = New System.Drawing.Size(156, 20)
        Me.txbData.TabIndex = 9
        Me.txbData.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txbData.Visible = False
        Me.txbData.WordWrap = False
        '
        'rtbBaseCommands
        '
        Me.rtbBaseCommands.Cursor = System.Windows.Forms.Cursors.Default
        Me.rtbBaseCommands.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbBaseCommands.Location = New System.Drawing.Point(28, 164)
        Me.rtbBaseCommands.Name = "rtbBaseCommands"
        Me.rtbBaseCommands.ReadOnly = True
        Me.rtbBaseCommands.Size = New System.Drawing.Size(168, 316)
        Me.rtbBaseCommands.TabIndex = 8
        Me.rtbBaseCommands.Text = ""
        '
        'gbxPumps
        '
        Me.gbxPumps.Controls.Add(Me.rdoMultiPump)
        Me.gbxPumps.Controls.Add(Me.rdoDualPump)
        Me.gbxPumps.Controls.Add(Me.rdoSinglePump)
        Me.gbxPumps.Location = New System.Drawing.Point(24, 20)
        Me.gbxPumps.Name = "gbxPumps"
        Me.gbxPumps.Size = New System.Drawing.Size(180, 111)
        Me.gbxPumps.TabIndex = 7
        Me.gbxPumps.TabStop = False
        Me.gbxPumps.Text = "Syringe Pump Positions"
        '
        'rdoMultiPump
        '
        Me.rdoMultiPump.Location = New System.Drawing.Point(12, 82)
        Me.rdoMultiPump.Name = "rdoMultiPump"
        Me.rdoMultiPump.Size = New System.Drawing.Size(124, 20)
        Me.rdoMultiPump.TabIndex = 8
        Me.rdoMultiPump.Text = ">2 pump system"
        '
        'rdoDualPump
        '
        Me.rdoDualPump.Location = New System.Drawing.Point(12, 54)
        Me.rdoDualPump.Name = "rdoDualPump"
        Me.rdoDualPump.Size = New System.Drawing.Size(124, 20)
        Me.rdoDualPump.TabIndex = 7
        Me.rdoDualPump.Text = "Dual pump system"
        '
        'rdoSinglePump
        '
        Me.rdoSinglePump.Checked = True
        Me.rdoSinglePump.Location = New System.Drawing.Point(12, 28)
        Me.rdoSinglePump.Name = "rdoSinglePump"
        Me.rdoSinglePump.Size = New System.Drawing.Size(124, 20)
        Me.rdoSinglePump.TabIndex = 6
        Me.rdoSinglePump.TabStop = True
        Me.rdoSinglePump.Text = "Single pump system"
        '
        'btnTransfer
        '
        Me.btnTransfer.BackColor = System.Drawing.Color.Lime
        Me.btnTransfer.Location = New System.Drawing.Point(424, 40)
        Me.btnTransfer.Name = "btnTransfer"
        Me.btnTransfer.Size = New System.Drawing.Size(96, 36)
        Me.btnTransfer.TabIndex = 5
        Me.btnTransfer.Text = "Transfer to Run Time"
        Me.btnTransfer.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(536, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(196, 16)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Program Construction Window"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rtbCommandBuilder
        '
        Me.rtbCommandBuilder.Location = New System.Drawing.Point(536, 40)
        Me.rtbCommandBuilder.Name = "rtbCommandBuilder"
        Me.rtbCommandBuilder.Size = New System.Drawing.Size(196, 413)
        Me.rtbCommandBuilder.TabIndex = 2
        Me.rtbCommandBuilder.Text = ""
        '
        'tabImmediate
        '
        Me.tabImmediate.Controls.Add(Me.lblImmedOutletState)
        Me.tabImmediate.Controls.Add(Me.lblImmedOutletNumber)
        Me.tabImmediate.Controls.Add(Me.lbxImmedOutletNumber)
        Me.tabImmediate.Controls.Add(Me.lsbImmedOnOff)
        Me.tabImmediate.Controls.Add(Me.lblImmedHistory)
        Me.tabImmediate.Controls.Add(Me.btnImmedOpenComms)
        Me.tabImmediate.Controls.Add(Me.lblImmedText)
        Me.tabImmediate.Controls.Add(Me.Label9)
        Me.tabImmediate.Controls.Add(Me.rtbImmedHistory)
        Me.tabImmediate.Controls.Add(Me.lblImmedCommand)
        Me.tabImmediate.Controls.Add(Me.lblImmedList)
        Me.tabImmediate.Controls.Add(Me.lblImmedAdd)
        Me.tabImmediate.Controls.Add(Me.lsbImmedAddress)
        Me.tabImmediate.Controls.Add(Me.txbImmedCom)
        Me.tabImmediate.Controls.Add(Me.rtbImmedCommands)
        Me.tabImmediate.Controls.Add(Me.gbxImmedPumps)
        Me.tabImmediate.Location = New System.Drawing.Point(4, 22)
        Me.tabImmediate.Name = "tabImmediate"
        Me.tabImmediate.Size = New System.Drawing.Size(764, 524)
        Me.tabImmediate.TabIndex = 2
        Me.tabImmediate.Text = "Immediate"
        Me.tabImmediate.UseVisualStyleBackColor = True
        '
        'lblImmedOutletState
        '
        Me.lblImmedOutletState.AutoSize = True
        Me.lblImmedOutletState.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImmedOutletState.Location = New System.Drawing.Point(376, 328)
        Me.lblImmedOutletState.Name = "lblImmedOutletState"
        Me.lblImmedOutletState.Size = New System.Drawing.Size(75, 13)
        Me.lblImmedOutletState.TabIndex = 31
        Me.lblImmedOutletState.Text = "Outlet State"
        Me.lblImmedOutletState.Visible = False
        '
        'lblImmedOutletNumber
        '
        Me.lblImmedOutletNumber.AutoSize = True
        Me.lblImmedOutletNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImmedOutletNumber.Location = New System.Drawing.Point(268, 424)
        Me.lblImmedOutletNumber.Name = "lblImmedOutletNumber"
        Me.lblImmedOutletNumber.Size = New System.Drawing.Size(88, 13)
        Me.lblImmedOutletNumber.TabIndex = 30
        Me.lblImmedOutletNumber.Text = "Outlet Number"
        Me.lblImmedOutletNumber.Visible = False
        '
        'lbxImmedOutletNumber
        '
        Me.lbxImmedOutletNumber.FormattingEnabled = True
        Me.lbxImmedOutletNumber.Items.AddRange(New Object() {"1", "2", "3"})
        Me.lbxImmedOutletNumber.Location = New System.Drawing.Point(296, 440)
        Me.lbxImmedOutletNumber.Name = "lbxImmedOutletNumber"
        Me.lbxImmedOutletNumber.Size = New System.Drawing.Size(20, 43)
        Me.lbxImmedOutletNumber.TabIndex = 29
        Me.lbxImmedOutletNumber.Visible = False
        '
        'lsbImmedOnOff
        '
        Me.lsbImmedOnOff.FormattingEnabled = True
        Me.lsbImmedOnOff.Items.AddRange(New Object() {"ON", "OFF"})
        Me.lsbImmedOnOff.Location = New System.Drawing.Point(392, 352)
        Me.lsbImmedOnOff.Name = "lsbImmedOnOff"
        Me.lsbImmedOnOff.Size = New System.Drawing.Size(36, 43)
        Me.lsbImmedOnOff.TabIndex = 28
        Me.lsbImmedOnOff.Visible = False
        '
        'lblImmedHistory
        '
        Me.lblImmedHistory.AutoSize = True
        Me.lblImmedHistory.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImmedHistory.Location = New System.Drawing.Point(556, 52)
        Me.lblImmedHistory.Name = "lblImmedHistory"
        Me.lblImmedHistory.Size = New System.Drawing.Size(104, 13)
        Me.lblImmedHistory.TabIndex = 27
        Me.lblImmedHistory.Text = "Command History"
        Me.lblImmedHistory.Visible = False
        '
        'btnImmedOpenComms
        '
        Me.btnImmedOpenComms.BackColor = System.Drawing.Color.Red
        Me.btnImmedOpenComms.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImmedOpenComms.Location = New System.Drawing.Point(280, 80)
        Me.btnImmedOpenComms.Name = "btnImmedOpenComms"
        Me.btnImmedOpenComms.Size = New System.Drawing.Size(156, 44)
        Me.btnImmedOpenComms.TabIndex = 26
        Me.btnImmedOpenComms.Text = "Open Communications with Infinity Controller"
        Me.btnImmedOpenComms.UseVisualStyleBackColor = False
        '
        'lblImmedText
        '
        Me.lblImmedText.AutoSize = True
        Me.lblImmedText.Location = New System.Drawing.Point(344, 248)
        Me.lblImmedText.MaximumSize = New System.Drawing.Size(160, 0)
        Me.lblImmedText.Name = "lblImmedText"
        Me.lblImmedText.Size = New System.Drawing.Size(33, 13)
        Me.lblImmedText.TabIndex = 25
        Me.lblImmedText.Text = "None"
        Me.lblImmedText.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(236, 32)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(280, 13)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "Commands on this tab are Executed Immediately"
        '
        'rtbImmedHistory
        '
        Me.rtbImmedHistory.Location = New System.Drawing.Point(512, 68)
        Me.rtbImmedHistory.Name = "rtbImmedHistory"
        Me.rtbImmedHistory.Size = New System.Drawing.Size(196, 413)
        Me.rtbImmedHistory.TabIndex = 22
        Me.rtbImmedHistory.Text = ""
        Me.rtbImmedHistory.Visible = False
        '
        'lblImmedCommand
        '
        Me.lblImmedCommand.AutoSize = True
        Me.lblImmedCommand.Location = New System.Drawing.Point(292, 168)
        Me.lblImmedCommand.Name = "lblImmedCommand"
        Me.lblImmedCommand.Size = New System.Drawing.Size(143, 13)
        Me.lblImmedCommand.TabIndex = 21
        Me.lblImmedCommand.Text = "Command Under Contruction"
        Me.lblImmedCommand.Visible = False
        '
        'lblImmedList
        '
        Me.lblImmedList.AutoSize = True
        Me.lblImmedList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImmedList.Location = New System.Drawing.Point(36, 164)
        Me.lblImmedList.Name = "lblImmedList"
        Me.lblImmedList.Size = New System.Drawing.Size(148, 13)
        Me.lblImmedList.TabIndex = 20
        Me.lblImmedList.Text = "Syringe Pump Commands"
        Me.lblImmedList.Visible = False
        '
        'lblImmedAdd
        '
        Me.lblImmedAdd.AutoSize = True
        Me.lblImmedAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImmedAdd.Location = New System.Drawing.Point(242, 232)
        Me.lblImmedAdd.Name = "lblImmedAdd"
        Me.lblImmedAdd.Size = New System.Drawing.Size(87, 13)
        Me.lblImmedAdd.TabIndex = 19
        Me.lblImmedAdd.Text = "Pump Address"
        Me.lblImmedAdd.Visible = False
        '
        'lsbImmedAddress
        '
        Me.lsbImmedAddress.FormattingEnabled = True
        Me.lsbImmedAddress.Location = New System.Drawing.Point(242, 248)
        Me.lsbImmedAddress.Name = "lsbImmedAddress"
        Me.lsbImmedAddress.Size = New System.Drawing.Size(84, 121)
        Me.lsbImmedAddress.TabIndex = 18
        Me.lsbImmedAddress.Visible = False
        '
        'txbImmedCom
        '
        Me.txbImmedCom.Location = New System.Drawing.Point(284, 184)
        Me.txbImmedCom.Name = "txbImmedCom"
        Me.txbImmedCom.ReadOnly = True
        Me.txbImmedCom.Size = New System.Drawing.Size(156, 20)
        Me.txbImmedCom.TabIndex = 17
        Me.txbImmedCom.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txbImmedCom.Visible = False
        Me.txbImmedCom.WordWrap = False
        '
        'rtbImmedCommands
        '
        Me.rtbImmedCommands.Cursor = System.Windows.Forms.Cursors.Default
        Me.rtbImmedCommands.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbImmedCommands.Location = New System.Drawing.Point(24, 184)
        Me.rtbImmedCommands.Name = "rtbImmedCommands"
        Me.rtbImmedCommands.ReadOnly = True
        Me.rtbImmedCommands.Size = New System.Drawing.Size(168, 286)
        Me.rtbImmedCommands.TabIndex = 16
        Me.rtbImmedCommands.Text = ""
        Me.rtbImmedCommands.Visible = False
        '
        'gbxImmedPumps
        '
        Me.gbxImmedPumps.Controls.Add(Me.rdoImmedMulti)
        Me.gbxImmedPumps.Controls.Add(Me.rdoImmedDual)
        Me.gbxImmedPumps.Controls.Add(Me.rdoImmedSingle)
        Me.gbxImmedPumps.Location = New System.Drawing.Point(20, 24)
        Me.gbxImmedPumps.Name = "gbxImmedPumps"
        Me.gbxImmedPumps.Size = New System.Drawing.Size(180, 111)
        Me.gbxImmedPumps.TabIndex = 8
        Me.gbxImmedPumps.TabStop = False
        Me.gbxImmedPumps.Text = "Syringe Pump Positions"
        Me.gbxImmedPumps.Visible = False
        '
        'rdoImmedMulti
        '
        Me.rdoImmedMulti.Location = New System.Drawing.Point(12, 82)
        Me.rdoImmedMulti.Name = "rdoImmedMulti"
        Me.rdoImmedMulti.Size = New System.Drawing.Size(124, 20)
        Me.rdoImmedMulti.TabIndex = 8
        Me.rdoImmedMulti.Text = ">2 pump system"
        '
        'rdoImmedDual
        '
        Me.rdoImmedDual.Location = New System.Drawing.Point(12, 54)
        Me.rdoImmedDual.Name = "rdoImmedDual"
        Me.rdoImmedDual.Size = New System.Drawing.Size(124, 20)
        Me.rdoImmedDual.TabIndex = 7
        Me.rdoImmedDual.Text = "Dual pump system"
        '
        'rdoImmedSingle
        '
        Me.rdoImmedSingle.Checked = True
        Me.rdoImmedSingle.Location = New System.Drawing.Point(12, 28)
        Me.rdoImmedSingle.Name = "rdoImmedSingle"
        Me.rdoImmedSingle.Size = New System.Drawing.Size(124, 20)
        Me.rdoImmedSingle.TabIndex = 6
        Me.rdoImmedSingle.TabStop = True
        Me.rdoImmedSingle.Text = "Single pump system"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2, Me.mnuProgramming, Me.MenuItem10, Me.MenuItem5})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuLoadProg, Me.mnuFile_Save, Me.MenuItem3, Me.mnuExit})
        Me.MenuItem1.Text = "File"
        '
        'mnuLoadProg
        '
        Me.mnuLoadProg.Index = 0
        Me.mnuLoadProg.Text = "Load Program"
        '
        'mnuFile_Save
        '
        Me.mnuFile_Save.Index = 1
        Me.mnuFile_Save.Text = "Save Program"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 2
        Me.MenuItem3.Text = "-"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 3
        Me.mnuExit.Text = "Exit"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCommunications})
        Me.MenuItem2.Text = "Settings"
        '
        'mnuCommunications
        '
        Me.mnuCommunications.Index = 0
        Me.mnuCommunications.Text = "Communications"
        '
        'mnuProgramming
        '
        Me.mnuProgramming.Enabled = False
        Me.mnuProgramming.Index = 2
        Me.mnuProgramming.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuProgOpenFile, Me.mnuProgSaveFile, Me.MenuItem7, Me.mnuTransfer, Me.MenuItem6, Me.mnuUpload, Me.MenuItem9})
        Me.mnuProgramming.Text = "Programming"
        '
        'mnuProgOpenFile
        '
        Me.mnuProgOpenFile.Index = 0
        Me.mnuProgOpenFile.Text = "Open File"
        '
        'mnuProgSaveFile
        '
        Me.mnuProgSaveFile.Index = 1
        Me.mnuProgSaveFile.Text = "Save File"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 2
        Me.MenuItem7.Text = "-"
        '
        'mnuTransfer
        '
        Me.mnuTransfer.Index = 3
        Me.mnuTransfer.Text = "Transfer Program to Run Time"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 4
        Me.MenuItem6.Text = "-"
        '
        'mnuUpload
        '
        Me.mnuUpload.Index = 5
        Me.mnuUpload.Text = "Upload Program to Infinity Controller"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 6
        Me.MenuItem9.Text = "-"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 3
        Me.MenuItem10.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuRestartComm})
        Me.MenuItem10.Text = "RunTime"
        '
        'mnuRestartComm
        '
        Me.mnuRestartComm.Enabled = False
        Me.mnuRestartComm.Index = 0
        Me.mnuRestartComm.Text = "Restart Communications"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 4
        Me.MenuItem5.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAbout})
        Me.MenuItem5.Text = "About"
        '
        'mnuAbout
        '
        Me.mnuAbout.Index = 0
        Me.mnuAbout.Text = "GARLENOR-Commander"
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(796, 634)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.txbTitle)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "J-GARLENOR Scientific GARLENOR-Commander"
        Me.TabControl1.ResumeLayout(False)
        Me.tabRunTime.ResumeLayout(False)
        Me.tabRunTime.PerformLayout()
        Me.gbxProgOptions.ResumeLayout(False)
        Me.tabProgramming.ResumeLayout(False)
        Me.tabProgramming.PerformLayout()
        Me.gbxPumps.ResumeLayout(False)
        Me.tabImmediate.ResumeLayout(False)
        Me.tabImmediate.PerformLayout()
        Me.gbxImmedPumps.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
