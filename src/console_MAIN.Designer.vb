<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class console_MAIN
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(console_MAIN))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadBootImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveBootImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BootImageOptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddDriversToBootImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DiscardChangesToBootImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Tile_LoadImage = New System.Windows.Forms.Label()
        Me.Tile_SaveImage = New System.Windows.Forms.Label()
        Me.Tile_AddDrivers = New System.Windows.Forms.Label()
        Me.Panel_TileField = New System.Windows.Forms.Panel()
        Me.Tile_DiscardChanges = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox_LoadedImage = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox_DriverSourceDir = New System.Windows.Forms.TextBox()
        Me.ListBox_ConsoleOutput = New ConsoleListBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Label_CurrentAction = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.RadioButton_MountYes = New System.Windows.Forms.RadioButton()
        Me.RadioButton_MountNo = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.MenuStrip1.SuspendLayout()
        Me.Panel_TileField.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(574, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoadBootImageToolStripMenuItem, Me.SaveBootImageToolStripMenuItem, Me.BootImageOptionsToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'LoadBootImageToolStripMenuItem
        '
        Me.LoadBootImageToolStripMenuItem.Name = "LoadBootImageToolStripMenuItem"
        Me.LoadBootImageToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.LoadBootImageToolStripMenuItem.Text = "Load Boot Image"
        '
        'SaveBootImageToolStripMenuItem
        '
        Me.SaveBootImageToolStripMenuItem.Name = "SaveBootImageToolStripMenuItem"
        Me.SaveBootImageToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.SaveBootImageToolStripMenuItem.Text = "Save Boot Image"
        '
        'BootImageOptionsToolStripMenuItem
        '
        Me.BootImageOptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddDriversToBootImageToolStripMenuItem, Me.DiscardChangesToBootImageToolStripMenuItem})
        Me.BootImageOptionsToolStripMenuItem.Name = "BootImageOptionsToolStripMenuItem"
        Me.BootImageOptionsToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.BootImageOptionsToolStripMenuItem.Text = "Boot Image Options"
        '
        'AddDriversToBootImageToolStripMenuItem
        '
        Me.AddDriversToBootImageToolStripMenuItem.Name = "AddDriversToBootImageToolStripMenuItem"
        Me.AddDriversToBootImageToolStripMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.AddDriversToBootImageToolStripMenuItem.Text = "Add Drivers to Boot Image"
        '
        'DiscardChangesToBootImageToolStripMenuItem
        '
        Me.DiscardChangesToBootImageToolStripMenuItem.Name = "DiscardChangesToBootImageToolStripMenuItem"
        Me.DiscardChangesToBootImageToolStripMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.DiscardChangesToBootImageToolStripMenuItem.Text = "Discard Changes to Boot Image"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SettingsToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(47, 20)
        Me.ToolsToolStripMenuItem.Text = "Tools"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.SettingsToolStripMenuItem.Text = "Settings"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'Tile_LoadImage
        '
        Me.Tile_LoadImage.BackColor = System.Drawing.Color.DodgerBlue
        Me.Tile_LoadImage.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Tile_LoadImage.Location = New System.Drawing.Point(5, 5)
        Me.Tile_LoadImage.Name = "Tile_LoadImage"
        Me.Tile_LoadImage.Padding = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.Tile_LoadImage.Size = New System.Drawing.Size(128, 128)
        Me.Tile_LoadImage.TabIndex = 1
        Me.Tile_LoadImage.Text = "Load Boot Image"
        Me.Tile_LoadImage.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Tile_SaveImage
        '
        Me.Tile_SaveImage.BackColor = System.Drawing.Color.DodgerBlue
        Me.Tile_SaveImage.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Tile_SaveImage.Location = New System.Drawing.Point(273, 5)
        Me.Tile_SaveImage.Name = "Tile_SaveImage"
        Me.Tile_SaveImage.Padding = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.Tile_SaveImage.Size = New System.Drawing.Size(128, 128)
        Me.Tile_SaveImage.TabIndex = 2
        Me.Tile_SaveImage.Text = "Save Boot Image"
        Me.Tile_SaveImage.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Tile_AddDrivers
        '
        Me.Tile_AddDrivers.BackColor = System.Drawing.Color.DodgerBlue
        Me.Tile_AddDrivers.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Tile_AddDrivers.Location = New System.Drawing.Point(139, 5)
        Me.Tile_AddDrivers.Name = "Tile_AddDrivers"
        Me.Tile_AddDrivers.Padding = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.Tile_AddDrivers.Size = New System.Drawing.Size(128, 128)
        Me.Tile_AddDrivers.TabIndex = 3
        Me.Tile_AddDrivers.Text = "Add Drivers to Image"
        Me.Tile_AddDrivers.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel_TileField
        '
        Me.Panel_TileField.BackColor = System.Drawing.Color.DarkGray
        Me.Panel_TileField.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel_TileField.Controls.Add(Me.Tile_DiscardChanges)
        Me.Panel_TileField.Controls.Add(Me.Tile_LoadImage)
        Me.Panel_TileField.Controls.Add(Me.Tile_AddDrivers)
        Me.Panel_TileField.Controls.Add(Me.Tile_SaveImage)
        Me.Panel_TileField.Location = New System.Drawing.Point(15, 95)
        Me.Panel_TileField.Name = "Panel_TileField"
        Me.Panel_TileField.Size = New System.Drawing.Size(542, 140)
        Me.Panel_TileField.TabIndex = 4
        '
        'Tile_DiscardChanges
        '
        Me.Tile_DiscardChanges.BackColor = System.Drawing.Color.DodgerBlue
        Me.Tile_DiscardChanges.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Tile_DiscardChanges.Location = New System.Drawing.Point(407, 5)
        Me.Tile_DiscardChanges.Name = "Tile_DiscardChanges"
        Me.Tile_DiscardChanges.Padding = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.Tile_DiscardChanges.Size = New System.Drawing.Size(128, 128)
        Me.Tile_DiscardChanges.TabIndex = 4
        Me.Tile_DiscardChanges.Text = "Discard Changes"
        Me.Tile_DiscardChanges.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 79)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Boot Image Tools"
        '
        'TextBox_LoadedImage
        '
        Me.TextBox_LoadedImage.Location = New System.Drawing.Point(15, 49)
        Me.TextBox_LoadedImage.Name = "TextBox_LoadedImage"
        Me.TextBox_LoadedImage.Size = New System.Drawing.Size(542, 20)
        Me.TextBox_LoadedImage.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(122, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Currently Loaded Image:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 249)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Driver Source Directory:"
        '
        'TextBox_DriverSourceDir
        '
        Me.TextBox_DriverSourceDir.Location = New System.Drawing.Point(15, 265)
        Me.TextBox_DriverSourceDir.Name = "TextBox_DriverSourceDir"
        Me.TextBox_DriverSourceDir.Size = New System.Drawing.Size(542, 20)
        Me.TextBox_DriverSourceDir.TabIndex = 8
        '
        'ListBox_ConsoleOutput
        '
        Me.ListBox_ConsoleOutput.BackColor = System.Drawing.Color.Black
        Me.ListBox_ConsoleOutput.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListBox_ConsoleOutput.ForeColor = System.Drawing.Color.LimeGreen
        Me.ListBox_ConsoleOutput.FormattingEnabled = True
        Me.ListBox_ConsoleOutput.Location = New System.Drawing.Point(15, 320)
        Me.ListBox_ConsoleOutput.Name = "ListBox_ConsoleOutput"
        Me.ListBox_ConsoleOutput.Size = New System.Drawing.Size(542, 158)
        Me.ListBox_ConsoleOutput.TabIndex = 10
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(331, 291)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(226, 23)
        Me.ProgressBar1.TabIndex = 11
        '
        'Label_CurrentAction
        '
        Me.Label_CurrentAction.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_CurrentAction.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_CurrentAction.Location = New System.Drawing.Point(15, 291)
        Me.Label_CurrentAction.Name = "Label_CurrentAction"
        Me.Label_CurrentAction.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label_CurrentAction.Size = New System.Drawing.Size(310, 23)
        Me.Label_CurrentAction.TabIndex = 12
        Me.Label_CurrentAction.Text = "No Current Action."
        Me.Label_CurrentAction.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(7, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(122, 13)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "WIM Currently Mounted:"
        '
        'RadioButton_MountYes
        '
        Me.RadioButton_MountYes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButton_MountYes.AutoSize = True
        Me.RadioButton_MountYes.Location = New System.Drawing.Point(135, 1)
        Me.RadioButton_MountYes.Name = "RadioButton_MountYes"
        Me.RadioButton_MountYes.Size = New System.Drawing.Size(43, 17)
        Me.RadioButton_MountYes.TabIndex = 14
        Me.RadioButton_MountYes.Text = "Yes"
        Me.RadioButton_MountYes.UseVisualStyleBackColor = True
        '
        'RadioButton_MountNo
        '
        Me.RadioButton_MountNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButton_MountNo.AutoSize = True
        Me.RadioButton_MountNo.Checked = True
        Me.RadioButton_MountNo.Location = New System.Drawing.Point(178, 1)
        Me.RadioButton_MountNo.Name = "RadioButton_MountNo"
        Me.RadioButton_MountNo.Size = New System.Drawing.Size(39, 17)
        Me.RadioButton_MountNo.TabIndex = 15
        Me.RadioButton_MountNo.TabStop = True
        Me.RadioButton_MountNo.Text = "No"
        Me.RadioButton_MountNo.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.RadioButton_MountNo)
        Me.Panel1.Controls.Add(Me.RadioButton_MountYes)
        Me.Panel1.Location = New System.Drawing.Point(331, 27)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(226, 20)
        Me.Panel1.TabIndex = 16
        '
        'console_MAIN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(574, 495)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label_CurrentAction)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.ListBox_ConsoleOutput)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBox_DriverSourceDir)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox_LoadedImage)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel_TileField)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "console_MAIN"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Boot Image Driver Servicing Tool"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Panel_TileField.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadBootImageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveBootImageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Tile_LoadImage As System.Windows.Forms.Label
    Friend WithEvents Tile_SaveImage As System.Windows.Forms.Label
    Friend WithEvents Tile_AddDrivers As System.Windows.Forms.Label
    Friend WithEvents Panel_TileField As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox_LoadedImage As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox_DriverSourceDir As System.Windows.Forms.TextBox
    Friend WithEvents ListBox_ConsoleOutput As System.Windows.Forms.ListBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label_CurrentAction As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents RadioButton_MountYes As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_MountNo As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Tile_DiscardChanges As System.Windows.Forms.Label
    Friend WithEvents BootImageOptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DiscardChangesToBootImageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddDriversToBootImageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
