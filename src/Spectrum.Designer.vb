<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Spectrum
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.MarkerLabel = New System.Windows.Forms.Label
        Me.KHZperFreq = New System.Windows.Forms.Label
        Me.KHZperDiv = New System.Windows.Forms.Label
        Me.VertScale = New System.Windows.Forms.Label
        Me.MinLabel = New System.Windows.Forms.Label
        Me.MaxLabel = New System.Windows.Forms.Label
        Me.Display = New System.Windows.Forms.Panel
        Me.StartButton = New System.Windows.Forms.Button
        Me.NumberOfFreq = New System.Windows.Forms.NumericUpDown
        Me.Label1 = New System.Windows.Forms.Label
        Me.CenterFreq = New System.Windows.Forms.MaskedTextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Span = New System.Windows.Forms.NumericUpDown
        Me.SpanLabel = New System.Windows.Forms.Label
        Me.ResetMax = New System.Windows.Forms.Button
        Me.SAtimer = New System.Windows.Forms.Timer(Me.components)
        Me.SAstatus = New System.Windows.Forms.Label
        Me.ExitButton = New System.Windows.Forms.Button
        Me.DiskLogCheck = New System.Windows.Forms.CheckBox
        Me.Channelized = New System.Windows.Forms.CheckBox
        Me.FileLabel = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        CType(Me.NumberOfFreq, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Span, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.MarkerLabel)
        Me.GroupBox1.Controls.Add(Me.KHZperFreq)
        Me.GroupBox1.Controls.Add(Me.KHZperDiv)
        Me.GroupBox1.Controls.Add(Me.VertScale)
        Me.GroupBox1.Controls.Add(Me.MinLabel)
        Me.GroupBox1.Controls.Add(Me.MaxLabel)
        Me.GroupBox1.Controls.Add(Me.Display)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 3, 20, 20)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(343, 210)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Band Scope"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(127, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 12)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Marker:"
        '
        'MarkerLabel
        '
        Me.MarkerLabel.AutoSize = True
        Me.MarkerLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MarkerLabel.Location = New System.Drawing.Point(165, 10)
        Me.MarkerLabel.Name = "MarkerLabel"
        Me.MarkerLabel.Size = New System.Drawing.Size(32, 12)
        Me.MarkerLabel.TabIndex = 6
        Me.MarkerLabel.Text = "Label3"
        '
        'KHZperFreq
        '
        Me.KHZperFreq.AutoSize = True
        Me.KHZperFreq.Location = New System.Drawing.Point(12, 194)
        Me.KHZperFreq.Name = "KHZperFreq"
        Me.KHZperFreq.Size = New System.Drawing.Size(39, 13)
        Me.KHZperFreq.TabIndex = 5
        Me.KHZperFreq.Text = "Label3"
        '
        'KHZperDiv
        '
        Me.KHZperDiv.AutoSize = True
        Me.KHZperDiv.Location = New System.Drawing.Point(208, 194)
        Me.KHZperDiv.Name = "KHZperDiv"
        Me.KHZperDiv.Size = New System.Drawing.Size(39, 13)
        Me.KHZperDiv.TabIndex = 4
        Me.KHZperDiv.Text = "Label3"
        '
        'VertScale
        '
        Me.VertScale.AutoSize = True
        Me.VertScale.Location = New System.Drawing.Point(297, 101)
        Me.VertScale.Name = "VertScale"
        Me.VertScale.Size = New System.Drawing.Size(37, 13)
        Me.VertScale.TabIndex = 3
        Me.VertScale.Text = "10dB/"
        '
        'MinLabel
        '
        Me.MinLabel.AutoSize = True
        Me.MinLabel.Font = New System.Drawing.Font("Century", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MinLabel.Location = New System.Drawing.Point(274, 180)
        Me.MinLabel.Name = "MinLabel"
        Me.MinLabel.Size = New System.Drawing.Size(60, 16)
        Me.MinLabel.TabIndex = 2
        Me.MinLabel.Text = "-130dBm"
        '
        'MaxLabel
        '
        Me.MaxLabel.AutoSize = True
        Me.MaxLabel.Font = New System.Drawing.Font("Century", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaxLabel.Location = New System.Drawing.Point(274, 16)
        Me.MaxLabel.Name = "MaxLabel"
        Me.MaxLabel.Size = New System.Drawing.Size(53, 16)
        Me.MaxLabel.TabIndex = 1
        Me.MaxLabel.Text = "-50dBm"
        '
        'Display
        '
        Me.Display.BackColor = System.Drawing.Color.GreenYellow
        Me.Display.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Display.Location = New System.Drawing.Point(15, 24)
        Me.Display.Margin = New System.Windows.Forms.Padding(20)
        Me.Display.Name = "Display"
        Me.Display.Size = New System.Drawing.Size(259, 163)
        Me.Display.TabIndex = 0
        '
        'StartButton
        '
        Me.StartButton.Location = New System.Drawing.Point(247, 245)
        Me.StartButton.Name = "StartButton"
        Me.StartButton.Size = New System.Drawing.Size(100, 45)
        Me.StartButton.TabIndex = 2
        Me.StartButton.Text = "Start"
        Me.StartButton.UseVisualStyleBackColor = True
        '
        'NumberOfFreq
        '
        Me.NumberOfFreq.Location = New System.Drawing.Point(15, 302)
        Me.NumberOfFreq.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.NumberOfFreq.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumberOfFreq.Name = "NumberOfFreq"
        Me.NumberOfFreq.Size = New System.Drawing.Size(37, 20)
        Me.NumberOfFreq.TabIndex = 4
        Me.NumberOfFreq.Value = New Decimal(New Integer() {7, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(58, 304)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(117, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Number of Frequencies"
        '
        'CenterFreq
        '
        Me.CenterFreq.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CenterFreq.Location = New System.Drawing.Point(15, 243)
        Me.CenterFreq.Mask = "000.0##"
        Me.CenterFreq.Name = "CenterFreq"
        Me.CenterFreq.Size = New System.Drawing.Size(109, 22)
        Me.CenterFreq.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(127, 250)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Center Freq"
        '
        'Span
        '
        Me.Span.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.Span.Location = New System.Drawing.Point(15, 273)
        Me.Span.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.Span.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.Span.Name = "Span"
        Me.Span.Size = New System.Drawing.Size(62, 20)
        Me.Span.TabIndex = 8
        Me.Span.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'SpanLabel
        '
        Me.SpanLabel.AutoSize = True
        Me.SpanLabel.Location = New System.Drawing.Point(83, 277)
        Me.SpanLabel.Name = "SpanLabel"
        Me.SpanLabel.Size = New System.Drawing.Size(60, 13)
        Me.SpanLabel.TabIndex = 9
        Me.SpanLabel.Text = "Span (kHz)"
        '
        'ResetMax
        '
        Me.ResetMax.Location = New System.Drawing.Point(247, 297)
        Me.ResetMax.Name = "ResetMax"
        Me.ResetMax.Size = New System.Drawing.Size(101, 20)
        Me.ResetMax.TabIndex = 11
        Me.ResetMax.Text = "Reset Max Hold"
        Me.ResetMax.UseVisualStyleBackColor = True
        '
        'SAtimer
        '
        Me.SAtimer.Interval = 3
        '
        'SAstatus
        '
        Me.SAstatus.AutoSize = True
        Me.SAstatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SAstatus.Location = New System.Drawing.Point(316, 230)
        Me.SAstatus.Name = "SAstatus"
        Me.SAstatus.Size = New System.Drawing.Size(32, 12)
        Me.SAstatus.TabIndex = 12
        Me.SAstatus.Text = "Label3"
        '
        'ExitButton
        '
        Me.ExitButton.Location = New System.Drawing.Point(247, 330)
        Me.ExitButton.Name = "ExitButton"
        Me.ExitButton.Size = New System.Drawing.Size(100, 29)
        Me.ExitButton.TabIndex = 13
        Me.ExitButton.Text = "Exit"
        Me.ExitButton.UseVisualStyleBackColor = True
        '
        'DiskLogCheck
        '
        Me.DiskLogCheck.AutoSize = True
        Me.DiskLogCheck.Location = New System.Drawing.Point(14, 330)
        Me.DiskLogCheck.Name = "DiskLogCheck"
        Me.DiskLogCheck.Size = New System.Drawing.Size(80, 17)
        Me.DiskLogCheck.TabIndex = 14
        Me.DiskLogCheck.Text = "Log to Disk"
        Me.DiskLogCheck.UseVisualStyleBackColor = True
        '
        'Channelized
        '
        Me.Channelized.AutoSize = True
        Me.Channelized.Location = New System.Drawing.Point(102, 330)
        Me.Channelized.Name = "Channelized"
        Me.Channelized.Size = New System.Drawing.Size(130, 17)
        Me.Channelized.TabIndex = 15
        Me.Channelized.Text = "Use Radio's Channels"
        Me.Channelized.UseVisualStyleBackColor = True
        '
        'FileLabel
        '
        Me.FileLabel.AutoSize = True
        Me.FileLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FileLabel.Location = New System.Drawing.Point(19, 354)
        Me.FileLabel.Name = "FileLabel"
        Me.FileLabel.Size = New System.Drawing.Size(0, 9)
        Me.FileLabel.TabIndex = 16
        '
        'Spectrum
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(360, 368)
        Me.Controls.Add(Me.FileLabel)
        Me.Controls.Add(Me.Channelized)
        Me.Controls.Add(Me.DiskLogCheck)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.SAstatus)
        Me.Controls.Add(Me.ResetMax)
        Me.Controls.Add(Me.SpanLabel)
        Me.Controls.Add(Me.Span)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CenterFreq)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.NumberOfFreq)
        Me.Controls.Add(Me.StartButton)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "Spectrum"
        Me.Text = "Band Scope"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.NumberOfFreq, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Span, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Display As System.Windows.Forms.Panel
    Friend WithEvents StartButton As System.Windows.Forms.Button
    Friend WithEvents NumberOfFreq As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MinLabel As System.Windows.Forms.Label
    Friend WithEvents MaxLabel As System.Windows.Forms.Label
    Friend WithEvents CenterFreq As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Span As System.Windows.Forms.NumericUpDown
    Friend WithEvents SpanLabel As System.Windows.Forms.Label
    Friend WithEvents VertScale As System.Windows.Forms.Label
    Friend WithEvents ResetMax As System.Windows.Forms.Button
    Friend WithEvents SAtimer As System.Windows.Forms.Timer
    Friend WithEvents SAstatus As System.Windows.Forms.Label
    Friend WithEvents KHZperDiv As System.Windows.Forms.Label
    Friend WithEvents KHZperFreq As System.Windows.Forms.Label
    Friend WithEvents MarkerLabel As System.Windows.Forms.Label
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DiskLogCheck As System.Windows.Forms.CheckBox
    Friend WithEvents Channelized As System.Windows.Forms.CheckBox
    Friend WithEvents FileLabel As System.Windows.Forms.Label
End Class
