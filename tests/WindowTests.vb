' These tests open the first-run wizard, the Settings and About windows, and a tile of a fresh
' main window, and check them through the My.Forms instances and the shared settings. The wizard
' test sets FirstRun so that showing the main window brings up the wizard. It then checks that
' Next rejects a path that does not end in dism.exe, and that it saves a trimmed path and unlocks
' the tile panel. The tile test drives mouse events through Control's protected handlers and
' resets the settings at the end, so its colours do not reach later tests.
Imports System.Reflection
Imports DALDETOR

''' <summary>The first-run wizard, the Settings and About windows, and the tiles' colours.</summary>
Public Class WindowTests

    <Fact>
    Public Sub FirstRunWizardNeedsDismThenUnlocksTheMainWindow()
        StartAfterFirstRun()
        Settings.FirstRun = True
        Dim main = Forms.console_MAIN
        main.Show()
        Dim wizard = Forms.console_FirstRun1
        Assert.True(wizard.Visible)
        Assert.False(main.Panel_TileField.Enabled)

        wizard.TextBox_ADKPath.Text = "/opt/kits/imagex.exe"
        ' Next is enabled by hand, so the click reaches the check on the path rather than
        ' depending on how the box enables the button.
        wizard.Button_Next.Enabled = True
        Assert.Equal({"Must Supply ADK"}, CloseMessageBoxes(Sub() wizard.Button_Next.PerformClick()))
        Assert.True(Settings.FirstRun)

        ' Browse stored one file, then the path in the box was changed to another.
        Settings.ADKPath = "/opt/kits/old/dism.exe"
        ' The box text, trimmed, must replace the path stored earlier, and Reload proves that it
        ' was saved rather than only held in memory.
        wizard.TextBox_ADKPath.Text = " /opt/kits/dism.exe "
        wizard.Button_Next.PerformClick()
        Settings.Reload()
        Assert.False(Settings.FirstRun)
        Assert.Equal("/opt/kits/dism.exe", Settings.ADKPath)
        Assert.True(main.Panel_TileField.Enabled AndAlso main.MenuStrip1.Enabled AndAlso main.ListBox_ConsoleOutput.Enabled)
        Assert.False(main.TextBox_DriverSourceDir.Enabled Or main.TextBox_LoadedImage.Enabled Or main.RadioButton_MountNo.Enabled Or main.RadioButton_MountYes.Enabled)
        Assert.True(Forms.console_FirstRun2.Visible)
        Forms.console_FirstRun2.Button_Continue.PerformClick()
        main.Close()
    End Sub

    <Fact>
    Public Sub SettingsWindowSavesTheDismOutputSetting()
        Settings.DISMOutput = False
        Settings.Save()
        Dim window = Forms.console_Settings
        window.Show()
        Assert.False(window.CheckBox_DISMOutput.Checked)
        ' Checking the box saves at once, so the value is still there after Close and Reload, and
        ' reopening the window loads it back into the box.
        window.CheckBox_DISMOutput.Checked = True
        window.Close()
        Settings.Reload()
        Assert.True(Settings.DISMOutput)
        Forms.console_Settings.Show()
        Assert.True(Forms.console_Settings.CheckBox_DISMOutput.Checked)
        Forms.console_Settings.Close()
    End Sub

    <Fact>
    Public Sub AboutWindowShowsTheAssemblyInformation()
        Dim about = Forms.console_About
        about.Show()
        Assert.Equal("About DALDETOR", about.Text)
        Assert.Equal("DALDETOR", about.LabelProductName.Text)
        Assert.Equal("Version 1.0.0.0", about.LabelVersion.Text)
        Assert.Equal("Copyright © 2016", about.LabelCopyright.Text)
        Assert.Equal("Alex Carter", about.LabelCompanyName.Text)
        Assert.StartsWith("Boot image driver servicing tool", about.TextBoxDescription.Text)
        about.OKButton.PerformClick()
        Assert.False(about.Visible)
    End Sub

    <Fact>
    Public Sub TilesTakeTheirHoverAndClickColoursFromTheSettings()
        StartAfterFirstRun()
        Settings.Colors_Tiles_Red_Hover = 1
        Settings.Colors_Tiles_Green_Hover = 2
        Settings.Colors_Tiles_Blue_Hover = 3
        Settings.Colors_Tiles_Red_Click = 4
        Settings.Colors_Tiles_Green_Click = 5
        Settings.Colors_Tiles_Blue_Click = 6
        Dim main As New console_MAIN
        main.Show()
        Dim tile = main.Tile_SaveImage
        ' This calls Control's non-public OnMouseEnter and related methods on the tile by
        ' reflection, which raises the tile's mouse handling without a real pointer.
        Dim raise = Sub(name As String, args As EventArgs) GetType(Control).GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(tile, {args})
        Dim press As New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)
        Dim normal = Color.FromArgb(Settings.Colors_Tiles_Red, Settings.Colors_Tiles_Green, Settings.Colors_Tiles_Blue)
        Assert.Equal(normal, tile.BackColor)
        raise("OnMouseEnter", EventArgs.Empty)
        ' Hover takes the three hover settings, 1, 2, 3, and moves the image to the bottom;
        ' pressing switches to 4, 5, 6, and releasing returns to the hover colour.
        Assert.Equal(Color.FromArgb(1, 2, 3), tile.BackColor)
        Assert.Equal(ContentAlignment.BottomCenter, tile.ImageAlign)
        raise("OnMouseDown", press)
        Assert.Equal(Color.FromArgb(4, 5, 6), tile.BackColor)
        raise("OnMouseUp", press)
        Assert.Equal(Color.FromArgb(1, 2, 3), tile.BackColor)
        raise("OnMouseLeave", EventArgs.Empty)
        Assert.Equal(normal, tile.BackColor)
        Assert.Equal(ContentAlignment.MiddleCenter, tile.ImageAlign)
        main.Close()
        ' Reset puts back the default colours changed above.
        Settings.Reset()
    End Sub
End Class
