<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DlgUserInput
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
        Me.descriptionTextBox = New System.Windows.Forms.TextBox
        Me.str2Label = New System.Windows.Forms.Label
        Me.str1Label = New System.Windows.Forms.Label
        Me.str2TextBox = New System.Windows.Forms.TextBox
        Me.str1TextBox = New System.Windows.Forms.TextBox
        Me.cancelButton = New System.Windows.Forms.Button
        Me.okButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'descriptionTextBox
        '
        Me.descriptionTextBox.Location = New System.Drawing.Point(12, 12)
        Me.descriptionTextBox.Multiline = True
        Me.descriptionTextBox.Name = "descriptionTextBox"
        Me.descriptionTextBox.ReadOnly = True
        Me.descriptionTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.descriptionTextBox.Size = New System.Drawing.Size(340, 70)
        Me.descriptionTextBox.TabIndex = 15
        '
        'str2Label
        '
        Me.str2Label.AutoSize = True
        Me.str2Label.Location = New System.Drawing.Point(12, 140)
        Me.str2Label.Name = "str2Label"
        Me.str2Label.Size = New System.Drawing.Size(43, 13)
        Me.str2Label.TabIndex = 14
        Me.str2Label.Text = "String 2"
        '
        'str1Label
        '
        Me.str1Label.AutoSize = True
        Me.str1Label.Location = New System.Drawing.Point(12, 93)
        Me.str1Label.Name = "str1Label"
        Me.str1Label.Size = New System.Drawing.Size(43, 13)
        Me.str1Label.TabIndex = 13
        Me.str1Label.Text = "String 1"
        '
        'str2TextBox
        '
        Me.str2TextBox.Location = New System.Drawing.Point(12, 156)
        Me.str2TextBox.Name = "str2TextBox"
        Me.str2TextBox.Size = New System.Drawing.Size(340, 20)
        Me.str2TextBox.TabIndex = 10
        '
        'str1TextBox
        '
        Me.str1TextBox.Location = New System.Drawing.Point(12, 109)
        Me.str1TextBox.Name = "str1TextBox"
        Me.str1TextBox.Size = New System.Drawing.Size(340, 20)
        Me.str1TextBox.TabIndex = 9
        '
        'cancelButton
        '
        Me.cancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cancelButton.Location = New System.Drawing.Point(104, 192)
        Me.cancelButton.Name = "cancelButton"
        Me.cancelButton.Size = New System.Drawing.Size(75, 23)
        Me.cancelButton.TabIndex = 11
        Me.cancelButton.Text = "Cancel"
        Me.cancelButton.UseVisualStyleBackColor = True
        '
        'okButton
        '
        Me.okButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.okButton.Location = New System.Drawing.Point(185, 192)
        Me.okButton.Name = "okButton"
        Me.okButton.Size = New System.Drawing.Size(75, 23)
        Me.okButton.TabIndex = 12
        Me.okButton.Text = "OK"
        Me.okButton.UseVisualStyleBackColor = True
        '
        'DlgUserInput
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(364, 232)
        Me.Controls.Add(Me.descriptionTextBox)
        Me.Controls.Add(Me.str2Label)
        Me.Controls.Add(Me.str1Label)
        Me.Controls.Add(Me.str2TextBox)
        Me.Controls.Add(Me.str1TextBox)
        Me.Controls.Add(Me.cancelButton)
        Me.Controls.Add(Me.okButton)
        Me.Name = "DlgUserInput"
        Me.Text = "Get User Input"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents descriptionTextBox As System.Windows.Forms.TextBox
    Public WithEvents str2Label As System.Windows.Forms.Label
    Private WithEvents str1Label As System.Windows.Forms.Label
    Public WithEvents str2TextBox As System.Windows.Forms.TextBox
    Public WithEvents str1TextBox As System.Windows.Forms.TextBox
    Private WithEvents cancelButton As System.Windows.Forms.Button
    Private WithEvents okButton As System.Windows.Forms.Button
End Class
