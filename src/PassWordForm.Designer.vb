<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PassWordForm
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
        Me.PasswordText = New System.Windows.Forms.TextBox()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.PromptText = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'PasswordText
        '
        Me.PasswordText.Location = New System.Drawing.Point(12, 12)
        Me.PasswordText.Name = "PasswordText"
        Me.PasswordText.Size = New System.Drawing.Size(143, 20)
        Me.PasswordText.TabIndex = 0
        '
        'OKButton
        '
        Me.OKButton.Location = New System.Drawing.Point(107, 82)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(48, 24)
        Me.OKButton.TabIndex = 1
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'PromptText
        '
        Me.PromptText.Location = New System.Drawing.Point(13, 35)
        Me.PromptText.Multiline = True
        Me.PromptText.Name = "PromptText"
        Me.PromptText.ReadOnly = True
        Me.PromptText.Size = New System.Drawing.Size(141, 41)
        Me.PromptText.TabIndex = 2
        Me.PromptText.Text = "Enter the password to use to access this radio's user interface."
        Me.PromptText.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PassWordForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(160, 110)
        Me.Controls.Add(Me.PromptText)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.PasswordText)
        Me.KeyPreview = True
        Me.Name = "PassWordForm"
        Me.Text = "Password"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PasswordText As System.Windows.Forms.TextBox
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents PromptText As System.Windows.Forms.TextBox
End Class
