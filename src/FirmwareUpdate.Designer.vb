<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FirmwareUpdate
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
        Me.components = New System.ComponentModel.Container
        Me.StopButton = New System.Windows.Forms.Button
        Me.TransferStatusGroup = New System.Windows.Forms.GroupBox
        Me.SkipInitBox = New System.Windows.Forms.CheckBox
        Me.TransferProgressBar = New System.Windows.Forms.ProgressBar
        Me.TransferStatusText = New System.Windows.Forms.TextBox
        Me.BlockErrLabel = New System.Windows.Forms.Label
        Me.BlockErrBox = New System.Windows.Forms.TextBox
        Me.BlockCountLabel = New System.Windows.Forms.Label
        Me.BlockCountBox = New System.Windows.Forms.TextBox
        Me.ProtocolLabel = New System.Windows.Forms.Label
        Me.ProtocolBox = New System.Windows.Forms.TextBox
        Me.BytesSentBox = New System.Windows.Forms.TextBox
        Me.BytesSentLabel = New System.Windows.Forms.Label
        Me.FirmwareFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.CurrentRev = New System.Windows.Forms.TextBox
        Me.CurrentRevLabel = New System.Windows.Forms.Label
        Me.BootloadTypeLabel = New System.Windows.Forms.Label
        Me.BootloadTypeBox = New System.Windows.Forms.TextBox
        Me.FileNameBox = New System.Windows.Forms.TextBox
        Me.FirmwareFileGroup = New System.Windows.Forms.GroupBox
        Me.FileSizeTxt = New System.Windows.Forms.Label
        Me.ChangeFileButton = New System.Windows.Forms.Button
        Me.SendFirmwareButton = New System.Windows.Forms.Button
        Me.BootTimer = New System.Windows.Forms.Timer(Me.components)
        Me.BootStateText = New System.Windows.Forms.Label
        Me.TransferStatusGroup.SuspendLayout()
        Me.FirmwareFileGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'StopButton
        '
        Me.StopButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StopButton.Location = New System.Drawing.Point(225, 351)
        Me.StopButton.Name = "StopButton"
        Me.StopButton.Size = New System.Drawing.Size(56, 23)
        Me.StopButton.TabIndex = 0
        Me.StopButton.Text = "Stop"
        Me.StopButton.UseVisualStyleBackColor = True
        '
        'TransferStatusGroup
        '
        Me.TransferStatusGroup.Controls.Add(Me.SkipInitBox)
        Me.TransferStatusGroup.Controls.Add(Me.TransferProgressBar)
        Me.TransferStatusGroup.Controls.Add(Me.TransferStatusText)
        Me.TransferStatusGroup.Controls.Add(Me.BlockErrLabel)
        Me.TransferStatusGroup.Controls.Add(Me.BlockErrBox)
        Me.TransferStatusGroup.Controls.Add(Me.BlockCountLabel)
        Me.TransferStatusGroup.Controls.Add(Me.BlockCountBox)
        Me.TransferStatusGroup.Controls.Add(Me.ProtocolLabel)
        Me.TransferStatusGroup.Controls.Add(Me.ProtocolBox)
        Me.TransferStatusGroup.Controls.Add(Me.BytesSentBox)
        Me.TransferStatusGroup.Controls.Add(Me.BytesSentLabel)
        Me.TransferStatusGroup.Location = New System.Drawing.Point(1, 184)
        Me.TransferStatusGroup.Name = "TransferStatusGroup"
        Me.TransferStatusGroup.Size = New System.Drawing.Size(290, 149)
        Me.TransferStatusGroup.TabIndex = 1
        Me.TransferStatusGroup.TabStop = False
        Me.TransferStatusGroup.Text = "Transfer Status"
        '
        'SkipInitBox
        '
        Me.SkipInitBox.AutoSize = True
        Me.SkipInitBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SkipInitBox.Location = New System.Drawing.Point(170, 105)
        Me.SkipInitBox.Name = "SkipInitBox"
        Me.SkipInitBox.Size = New System.Drawing.Size(104, 17)
        Me.SkipInitBox.TabIndex = 14
        Me.SkipInitBox.Text = "Skip Initialization"
        Me.SkipInitBox.UseVisualStyleBackColor = True
        '
        'TransferProgressBar
        '
        Me.TransferProgressBar.Location = New System.Drawing.Point(199, 125)
        Me.TransferProgressBar.Name = "TransferProgressBar"
        Me.TransferProgressBar.Size = New System.Drawing.Size(75, 18)
        Me.TransferProgressBar.TabIndex = 16
        '
        'TransferStatusText
        '
        Me.TransferStatusText.Location = New System.Drawing.Point(12, 19)
        Me.TransferStatusText.Name = "TransferStatusText"
        Me.TransferStatusText.ReadOnly = True
        Me.TransferStatusText.Size = New System.Drawing.Size(272, 20)
        Me.TransferStatusText.TabIndex = 15
        '
        'BlockErrLabel
        '
        Me.BlockErrLabel.AutoSize = True
        Me.BlockErrLabel.Location = New System.Drawing.Point(8, 105)
        Me.BlockErrLabel.Name = "BlockErrLabel"
        Me.BlockErrLabel.Size = New System.Drawing.Size(64, 13)
        Me.BlockErrLabel.TabIndex = 14
        Me.BlockErrLabel.Text = "Block Errors"
        '
        'BlockErrBox
        '
        Me.BlockErrBox.Location = New System.Drawing.Point(11, 121)
        Me.BlockErrBox.Name = "BlockErrBox"
        Me.BlockErrBox.ReadOnly = True
        Me.BlockErrBox.Size = New System.Drawing.Size(59, 20)
        Me.BlockErrBox.TabIndex = 13
        '
        'BlockCountLabel
        '
        Me.BlockCountLabel.AutoSize = True
        Me.BlockCountLabel.Location = New System.Drawing.Point(107, 61)
        Me.BlockCountLabel.Name = "BlockCountLabel"
        Me.BlockCountLabel.Size = New System.Drawing.Size(65, 13)
        Me.BlockCountLabel.TabIndex = 12
        Me.BlockCountLabel.Text = "Block Count"
        '
        'BlockCountBox
        '
        Me.BlockCountBox.Location = New System.Drawing.Point(116, 73)
        Me.BlockCountBox.Name = "BlockCountBox"
        Me.BlockCountBox.ReadOnly = True
        Me.BlockCountBox.Size = New System.Drawing.Size(46, 20)
        Me.BlockCountBox.TabIndex = 11
        '
        'ProtocolLabel
        '
        Me.ProtocolLabel.AutoSize = True
        Me.ProtocolLabel.Location = New System.Drawing.Point(205, 58)
        Me.ProtocolLabel.Name = "ProtocolLabel"
        Me.ProtocolLabel.Size = New System.Drawing.Size(46, 13)
        Me.ProtocolLabel.TabIndex = 10
        Me.ProtocolLabel.Text = "Protocol"
        '
        'ProtocolBox
        '
        Me.ProtocolBox.Location = New System.Drawing.Point(178, 73)
        Me.ProtocolBox.Name = "ProtocolBox"
        Me.ProtocolBox.ReadOnly = True
        Me.ProtocolBox.Size = New System.Drawing.Size(106, 20)
        Me.ProtocolBox.TabIndex = 9
        '
        'BytesSentBox
        '
        Me.BytesSentBox.Location = New System.Drawing.Point(12, 73)
        Me.BytesSentBox.Name = "BytesSentBox"
        Me.BytesSentBox.ReadOnly = True
        Me.BytesSentBox.Size = New System.Drawing.Size(92, 20)
        Me.BytesSentBox.TabIndex = 7
        '
        'BytesSentLabel
        '
        Me.BytesSentLabel.AutoSize = True
        Me.BytesSentLabel.Location = New System.Drawing.Point(15, 59)
        Me.BytesSentLabel.Name = "BytesSentLabel"
        Me.BytesSentLabel.Size = New System.Drawing.Size(90, 13)
        Me.BytesSentLabel.TabIndex = 8
        Me.BytesSentLabel.Text = "Bytes Transferred"
        '
        'FirmwareFileDialog
        '
        Me.FirmwareFileDialog.FileName = "OpenFileDialog1"
        '
        'CurrentRev
        '
        Me.CurrentRev.Location = New System.Drawing.Point(166, 13)
        Me.CurrentRev.Name = "CurrentRev"
        Me.CurrentRev.ReadOnly = True
        Me.CurrentRev.Size = New System.Drawing.Size(53, 20)
        Me.CurrentRev.TabIndex = 2
        '
        'CurrentRevLabel
        '
        Me.CurrentRevLabel.AutoSize = True
        Me.CurrentRevLabel.Location = New System.Drawing.Point(6, 16)
        Me.CurrentRevLabel.Name = "CurrentRevLabel"
        Me.CurrentRevLabel.Size = New System.Drawing.Size(153, 13)
        Me.CurrentRevLabel.TabIndex = 3
        Me.CurrentRevLabel.Text = "Device's Current Firmware Rev"
        '
        'BootloadTypeLabel
        '
        Me.BootloadTypeLabel.AutoSize = True
        Me.BootloadTypeLabel.Location = New System.Drawing.Point(28, 42)
        Me.BootloadTypeLabel.Name = "BootloadTypeLabel"
        Me.BootloadTypeLabel.Size = New System.Drawing.Size(85, 13)
        Me.BootloadTypeLabel.TabIndex = 5
        Me.BootloadTypeLabel.Text = "Bootloader Type"
        '
        'BootloadTypeBox
        '
        Me.BootloadTypeBox.Location = New System.Drawing.Point(116, 39)
        Me.BootloadTypeBox.Name = "BootloadTypeBox"
        Me.BootloadTypeBox.ReadOnly = True
        Me.BootloadTypeBox.Size = New System.Drawing.Size(91, 20)
        Me.BootloadTypeBox.TabIndex = 6
        '
        'FileNameBox
        '
        Me.FileNameBox.BackColor = System.Drawing.Color.SkyBlue
        Me.FileNameBox.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FileNameBox.Location = New System.Drawing.Point(3, 44)
        Me.FileNameBox.Multiline = True
        Me.FileNameBox.Name = "FileNameBox"
        Me.FileNameBox.ReadOnly = True
        Me.FileNameBox.Size = New System.Drawing.Size(267, 55)
        Me.FileNameBox.TabIndex = 9
        '
        'FirmwareFileGroup
        '
        Me.FirmwareFileGroup.Controls.Add(Me.FileSizeTxt)
        Me.FirmwareFileGroup.Controls.Add(Me.ChangeFileButton)
        Me.FirmwareFileGroup.Controls.Add(Me.FileNameBox)
        Me.FirmwareFileGroup.Location = New System.Drawing.Point(12, 76)
        Me.FirmwareFileGroup.Name = "FirmwareFileGroup"
        Me.FirmwareFileGroup.Size = New System.Drawing.Size(273, 102)
        Me.FirmwareFileGroup.TabIndex = 11
        Me.FirmwareFileGroup.TabStop = False
        Me.FirmwareFileGroup.Text = "Firmware File"
        '
        'FileSizeTxt
        '
        Me.FileSizeTxt.AutoSize = True
        Me.FileSizeTxt.Location = New System.Drawing.Point(10, 21)
        Me.FileSizeTxt.Name = "FileSizeTxt"
        Me.FileSizeTxt.Size = New System.Drawing.Size(27, 13)
        Me.FileSizeTxt.TabIndex = 11
        Me.FileSizeTxt.Text = "Size"
        '
        'ChangeFileButton
        '
        Me.ChangeFileButton.Location = New System.Drawing.Point(143, 16)
        Me.ChangeFileButton.Name = "ChangeFileButton"
        Me.ChangeFileButton.Size = New System.Drawing.Size(96, 21)
        Me.ChangeFileButton.TabIndex = 10
        Me.ChangeFileButton.Text = "Change File"
        Me.ChangeFileButton.UseVisualStyleBackColor = True
        '
        'SendFirmwareButton
        '
        Me.SendFirmwareButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SendFirmwareButton.Location = New System.Drawing.Point(12, 350)
        Me.SendFirmwareButton.Name = "SendFirmwareButton"
        Me.SendFirmwareButton.Size = New System.Drawing.Size(193, 24)
        Me.SendFirmwareButton.TabIndex = 12
        Me.SendFirmwareButton.Text = "Send New Firmware to Radio"
        Me.SendFirmwareButton.UseVisualStyleBackColor = True
        '
        'BootTimer
        '
        Me.BootTimer.Interval = 10
        '
        'BootStateText
        '
        Me.BootStateText.AutoSize = True
        Me.BootStateText.Location = New System.Drawing.Point(212, 43)
        Me.BootStateText.Name = "BootStateText"
        Me.BootStateText.Size = New System.Drawing.Size(52, 13)
        Me.BootStateText.TabIndex = 13
        Me.BootStateText.Text = "Bootstate"
        '
        'FirmwareUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(293, 386)
        Me.Controls.Add(Me.BootStateText)
        Me.Controls.Add(Me.SendFirmwareButton)
        Me.Controls.Add(Me.FirmwareFileGroup)
        Me.Controls.Add(Me.BootloadTypeBox)
        Me.Controls.Add(Me.BootloadTypeLabel)
        Me.Controls.Add(Me.CurrentRevLabel)
        Me.Controls.Add(Me.CurrentRev)
        Me.Controls.Add(Me.TransferStatusGroup)
        Me.Controls.Add(Me.StopButton)
        Me.Name = "FirmwareUpdate"
        Me.Text = "Firmware Update"
        Me.TransferStatusGroup.ResumeLayout(False)
        Me.TransferStatusGroup.PerformLayout()
        Me.FirmwareFileGroup.ResumeLayout(False)
        Me.FirmwareFileGroup.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StopButton As System.Windows.Forms.Button
    Friend WithEvents TransferStatusGroup As System.Windows.Forms.GroupBox
    Friend WithEvents FirmwareFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents CurrentRev As System.Windows.Forms.TextBox
    Friend WithEvents CurrentRevLabel As System.Windows.Forms.Label
    Friend WithEvents BootloadTypeLabel As System.Windows.Forms.Label
    Friend WithEvents BootloadTypeBox As System.Windows.Forms.TextBox
    Friend WithEvents BytesSentBox As System.Windows.Forms.TextBox
    Friend WithEvents BytesSentLabel As System.Windows.Forms.Label
    Friend WithEvents FileNameBox As System.Windows.Forms.TextBox
    Friend WithEvents FirmwareFileGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ChangeFileButton As System.Windows.Forms.Button
    Friend WithEvents SendFirmwareButton As System.Windows.Forms.Button
    Friend WithEvents ProtocolLabel As System.Windows.Forms.Label
    Friend WithEvents ProtocolBox As System.Windows.Forms.TextBox
    Friend WithEvents BlockCountLabel As System.Windows.Forms.Label
    Friend WithEvents BlockCountBox As System.Windows.Forms.TextBox
    Friend WithEvents BlockErrLabel As System.Windows.Forms.Label
    Friend WithEvents BlockErrBox As System.Windows.Forms.TextBox
    Friend WithEvents TransferStatusText As System.Windows.Forms.TextBox
    Friend WithEvents BootTimer As System.Windows.Forms.Timer
    Friend WithEvents TransferProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents FileSizeTxt As System.Windows.Forms.Label
    Friend WithEvents BootStateText As System.Windows.Forms.Label
    Friend WithEvents SkipInitBox As System.Windows.Forms.CheckBox
End Class
