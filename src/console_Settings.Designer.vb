<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class console_Settings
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
        Me.CheckBox_DISMOutput = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'CheckBox_DISMOutput
        '
        Me.CheckBox_DISMOutput.AutoSize = True
        Me.CheckBox_DISMOutput.Location = New System.Drawing.Point(12, 12)
        Me.CheckBox_DISMOutput.Name = "CheckBox_DISMOutput"
        Me.CheckBox_DISMOutput.Size = New System.Drawing.Size(226, 17)
        Me.CheckBox_DISMOutput.TabIndex = 0
        Me.CheckBox_DISMOutput.Text = "Show DISM output in the console window"
        Me.CheckBox_DISMOutput.UseVisualStyleBackColor = True
        '
        'console_Settings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 41)
        Me.Controls.Add(Me.CheckBox_DISMOutput)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "console_Settings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Settings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CheckBox_DISMOutput As System.Windows.Forms.CheckBox
End Class
