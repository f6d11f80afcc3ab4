<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TerminalForm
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
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.TerminalText = New System.Windows.Forms.RichTextBox
        Me.RXcrlfCB = New System.Windows.Forms.CheckBox
        Me.LocalEchoCB = New System.Windows.Forms.CheckBox
        Me.PPPbutton = New System.Windows.Forms.Button
        Me.ClearButton = New System.Windows.Forms.Button
        Me.ByteCountText = New System.Windows.Forms.Label
        Me.Pause = New System.Windows.Forms.Button
        Me.ShowHexBox = New System.Windows.Forms.CheckBox
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TerminalText)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.ShowHexBox)
        Me.SplitContainer1.Panel2.Controls.Add(Me.RXcrlfCB)
        Me.SplitContainer1.Panel2.Controls.Add(Me.LocalEchoCB)
        Me.SplitContainer1.Panel2.Controls.Add(Me.PPPbutton)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ClearButton)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ByteCountText)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Pause)
        Me.SplitContainer1.Size = New System.Drawing.Size(516, 322)
        Me.SplitContainer1.SplitterDistance = 273
        Me.SplitContainer1.TabIndex = 0
        '
        'TerminalText
        '
        Me.TerminalText.BackColor = System.Drawing.Color.LightYellow
        Me.TerminalText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TerminalText.Location = New System.Drawing.Point(0, 0)
        Me.TerminalText.Name = "TerminalText"
        Me.TerminalText.Size = New System.Drawing.Size(516, 273)
        Me.TerminalText.TabIndex = 0
        Me.TerminalText.Text = ""
        '
        'RXcrlfCB
        '
        Me.RXcrlfCB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RXcrlfCB.AutoSize = True
        Me.RXcrlfCB.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RXcrlfCB.Location = New System.Drawing.Point(158, 22)
        Me.RXcrlfCB.Name = "RXcrlfCB"
        Me.RXcrlfCB.Size = New System.Drawing.Size(108, 17)
        Me.RXcrlfCB.TabIndex = 5
        Me.RXcrlfCB.Text = "RX: add LF to CR"
        Me.RXcrlfCB.UseVisualStyleBackColor = True
        '
        'LocalEchoCB
        '
        Me.LocalEchoCB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LocalEchoCB.AutoSize = True
        Me.LocalEchoCB.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LocalEchoCB.Location = New System.Drawing.Point(158, 4)
        Me.LocalEchoCB.Name = "LocalEchoCB"
        Me.LocalEchoCB.Size = New System.Drawing.Size(80, 17)
        Me.LocalEchoCB.TabIndex = 4
        Me.LocalEchoCB.Text = "Echo Chars"
        Me.LocalEchoCB.UseVisualStyleBackColor = True
        '
        'PPPbutton
        '
        Me.PPPbutton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PPPbutton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PPPbutton.Location = New System.Drawing.Point(291, 8)
        Me.PPPbutton.Name = "PPPbutton"
        Me.PPPbutton.Size = New System.Drawing.Size(51, 30)
        Me.PPPbutton.TabIndex = 3
        Me.PPPbutton.Text = "+++"
        Me.PPPbutton.UseVisualStyleBackColor = True
        '
        'ClearButton
        '
        Me.ClearButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ClearButton.Location = New System.Drawing.Point(363, 13)
        Me.ClearButton.Name = "ClearButton"
        Me.ClearButton.Size = New System.Drawing.Size(52, 23)
        Me.ClearButton.TabIndex = 2
        Me.ClearButton.Text = "Clear"
        Me.ClearButton.UseVisualStyleBackColor = True
        '
        'ByteCountText
        '
        Me.ByteCountText.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ByteCountText.AutoSize = True
        Me.ByteCountText.Location = New System.Drawing.Point(12, 4)
        Me.ByteCountText.Name = "ByteCountText"
        Me.ByteCountText.Size = New System.Drawing.Size(39, 13)
        Me.ByteCountText.TabIndex = 1
        Me.ByteCountText.Text = "Label1"
        '
        'Pause
        '
        Me.Pause.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Pause.Location = New System.Drawing.Point(421, 13)
        Me.Pause.Name = "Pause"
        Me.Pause.Size = New System.Drawing.Size(81, 24)
        Me.Pause.TabIndex = 0
        Me.Pause.Text = "PauseButton"
        Me.Pause.UseVisualStyleBackColor = True
        '
        'ShowHexBox
        '
        Me.ShowHexBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ShowHexBox.AutoSize = True
        Me.ShowHexBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowHexBox.Location = New System.Drawing.Point(72, 22)
        Me.ShowHexBox.Name = "ShowHexBox"
        Me.ShowHexBox.Size = New System.Drawing.Size(71, 17)
        Me.ShowHexBox.TabIndex = 6
        Me.ShowHexBox.Text = "ShowHex"
        Me.ShowHexBox.UseVisualStyleBackColor = True
        '
        'TerminalForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(516, 322)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "TerminalForm"
        Me.Text = "Terminal"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TerminalText As System.Windows.Forms.RichTextBox
    Friend WithEvents Pause As System.Windows.Forms.Button
    Friend WithEvents ByteCountText As System.Windows.Forms.Label
    Friend WithEvents ClearButton As System.Windows.Forms.Button
    Friend WithEvents PPPbutton As System.Windows.Forms.Button
    Friend WithEvents LocalEchoCB As System.Windows.Forms.CheckBox
    Friend WithEvents RXcrlfCB As System.Windows.Forms.CheckBox
    Friend WithEvents ShowHexBox As System.Windows.Forms.CheckBox
End Class
