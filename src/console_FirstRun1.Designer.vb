<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class console_FirstRun1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(console_FirstRun1))
        Me.Button_Next = New System.Windows.Forms.Button()
        Me.TextBox_ADKPath = New System.Windows.Forms.TextBox()
        Me.Button_ADKBrowser = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Button_Next
        '
        Me.Button_Next.Enabled = False
        Me.Button_Next.Location = New System.Drawing.Point(370, 126)
        Me.Button_Next.Name = "Button_Next"
        Me.Button_Next.Size = New System.Drawing.Size(75, 23)
        Me.Button_Next.TabIndex = 0
        Me.Button_Next.Text = "Next"
        Me.Button_Next.UseVisualStyleBackColor = True
        '
        'TextBox_ADKPath
        '
        Me.TextBox_ADKPath.Location = New System.Drawing.Point(15, 73)
        Me.TextBox_ADKPath.Name = "TextBox_ADKPath"
        Me.TextBox_ADKPath.Size = New System.Drawing.Size(349, 20)
        Me.TextBox_ADKPath.TabIndex = 1
        '
        'Button_ADKBrowser
        '
        Me.Button_ADKBrowser.Location = New System.Drawing.Point(370, 71)
        Me.Button_ADKBrowser.Name = "Button_ADKBrowser"
        Me.Button_ADKBrowser.Size = New System.Drawing.Size(75, 23)
        Me.Button_ADKBrowser.TabIndex = 2
        Me.Button_ADKBrowser.Text = "Browse"
        Me.Button_ADKBrowser.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(430, 43)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "DISM Path:"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(352, 32)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Note: You must use a DISM utility supplied with a Windows ADK.  The native Windows" & _
    " DISM utility will not work."
        '
        'console_FirstRun1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(454, 160)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button_ADKBrowser)
        Me.Controls.Add(Me.TextBox_ADKPath)
        Me.Controls.Add(Me.Button_Next)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "console_FirstRun1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "First Run Wizard"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button_Next As System.Windows.Forms.Button
    Friend WithEvents TextBox_ADKPath As System.Windows.Forms.TextBox
    Friend WithEvents Button_ADKBrowser As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
