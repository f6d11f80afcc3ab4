<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SerialViewer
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TXbox = New System.Windows.Forms.GroupBox()
        Me.DataGridViewTX = New System.Windows.Forms.DataGridView()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DataGridViewRX = New System.Windows.Forms.DataGridView()
        Me.ClearButton = New System.Windows.Forms.Button()
        Me.PauseButton = New System.Windows.Forms.Button()
        Me.PausedLabel = New System.Windows.Forms.Label()
        Me.TXbox.SuspendLayout()
        CType(Me.DataGridViewTX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridViewRX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TXbox
        '
        Me.TXbox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TXbox.Controls.Add(Me.DataGridViewTX)
        Me.TXbox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXbox.Location = New System.Drawing.Point(5, 7)
        Me.TXbox.Name = "TXbox"
        Me.TXbox.Size = New System.Drawing.Size(740, 110)
        Me.TXbox.TabIndex = 0
        Me.TXbox.TabStop = False
        Me.TXbox.Text = "Transmit data out of PC"
        '
        'DataGridViewTX
        '
        Me.DataGridViewTX.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTX.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewTX.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewTX.Location = New System.Drawing.Point(3, 16)
        Me.DataGridViewTX.Name = "DataGridViewTX"
        Me.DataGridViewTX.Size = New System.Drawing.Size(734, 91)
        Me.DataGridViewTX.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.DataGridViewRX)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 123)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(740, 104)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Receive data into PC"
        '
        'DataGridViewRX
        '
        Me.DataGridViewRX.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewRX.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewRX.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewRX.Location = New System.Drawing.Point(3, 16)
        Me.DataGridViewRX.Name = "DataGridViewRX"
        Me.DataGridViewRX.Size = New System.Drawing.Size(734, 85)
        Me.DataGridViewRX.TabIndex = 0
        '
        'ClearButton
        '
        Me.ClearButton.Location = New System.Drawing.Point(8, 233)
        Me.ClearButton.Name = "ClearButton"
        Me.ClearButton.Size = New System.Drawing.Size(115, 30)
        Me.ClearButton.TabIndex = 2
        Me.ClearButton.Text = "Clear Data"
        Me.ClearButton.UseVisualStyleBackColor = True
        '
        'PauseButton
        '
        Me.PauseButton.Location = New System.Drawing.Point(155, 234)
        Me.PauseButton.Name = "PauseButton"
        Me.PauseButton.Size = New System.Drawing.Size(122, 29)
        Me.PauseButton.TabIndex = 3
        Me.PauseButton.Text = "Pause Data Viewer"
        Me.PauseButton.UseVisualStyleBackColor = True
        '
        'PausedLabel
        '
        Me.PausedLabel.AutoSize = True
        Me.PausedLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PausedLabel.Location = New System.Drawing.Point(310, 242)
        Me.PausedLabel.Name = "PausedLabel"
        Me.PausedLabel.Size = New System.Drawing.Size(128, 20)
        Me.PausedLabel.TabIndex = 4
        Me.PausedLabel.Text = "Viewer Paused"
        '
        'SerialViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(752, 275)
        Me.Controls.Add(Me.PausedLabel)
        Me.Controls.Add(Me.PauseButton)
        Me.Controls.Add(Me.ClearButton)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.TXbox)
        Me.Name = "SerialViewer"
        Me.Text = "Serial Port Data Viewer"
        Me.TXbox.ResumeLayout(False)
        CType(Me.DataGridViewTX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DataGridViewRX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TXbox As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridViewTX As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridViewRX As System.Windows.Forms.DataGridView
    Friend WithEvents ClearButton As System.Windows.Forms.Button
    Friend WithEvents PauseButton As System.Windows.Forms.Button
    Friend WithEvents PausedLabel As System.Windows.Forms.Label
End Class
