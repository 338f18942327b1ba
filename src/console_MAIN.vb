' Drives the main window of the boot image tool by turning tile and menu clicks into DISM runs on
' worker threads. Each *Check method tests the shared WIMMounted flag, asks for a file or folder
' if needed, and starts a new thread that runs one DISM command from My.Settings.ADKPath against
' the fixed Mount folder under My.Settings.AppData. Every worker reads DISM's standard output line
' by line, turns known phrases into status text, progress bar steps and console messages, and
' echoes each raw line when My.Settings.DISMOutput is on. The mount and both unmount workers
' finish by calling MountCheck, which asks DISM what is mounted and rebuilds WIMMounted,
' WIMMountedPath and the Yes/No indicator from that answer rather than from the command's own
' result. On load, SetUpEnvironment has to run before MountCheck because every path is built from
' the AppData setting it fills in.
Imports System.IO
Imports System.Threading

''' <summary>
''' Second part of the partial form class whose controls are laid out in the designer part; the
''' three public fields below are read and written by both the UI thread and the worker threads.
''' </summary>
Public Class console_MAIN

    ''' <summary>
    ''' Set only by LoadImageCheck from the chosen file and handed to the workers; the DISM commands
    ''' below reach the image through the Mount folder, and MountCheck never refills this field.
    ''' </summary>
    Public CurrentWIM As String = ""
    ''' <summary>
    ''' Gate for every *Check method. Only MountCheck writes it: it resets to False on entry and
    ''' becomes True only when DISM lists an image mounted at this application's Mount folder.
    ''' </summary>
    Public WIMMounted As Boolean = False
    ''' <summary>
    ''' Image path as DISM reports it for this application's Mount folder; MountCheck overwrites it
    ''' when it finds a mount but does not clear it when none is found.
    ''' </summary>
    Public WIMMountedPath As String = ""


    '############################################################################
    '############################################################################
    'Sub To Set Up Form
    '############################################################################


    Private Sub console_MAIN_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The worker threads started below set label, list box, progress bar and radio button
        ' properties directly, and this switch stops WinForms from raising an exception when they
        ' do.
        CheckForIllegalCrossThreadCalls = False
        ' Runs first so that MountCheck, which writes to the console list box and the loaded image
        ' box, sees the styled controls and empty text fields.
        SetUpForm()
        ArchitectureCheck()
        ' Must come before MountCheck, which builds the Mount folder path from
        ' My.Settings.AppData.
        SetUpEnvironment()
        ' On a normal start the real mount state is read from DISM; on first run the check is
        ' skipped and the form is locked while the first-run window is shown.
        If My.Settings.FirstRun = False Then
            MountCheck()
        Else
            ' Only the form's top-level controls are disabled, but that includes the menu strip
            ' and both panels, so the tiles and radio buttons inside them stop responding too.
            For Each myControl As Control In Me.Controls
                myControl.Enabled = False
            Next
            console_FirstRun1.Show()
        End If
    End Sub

    ''' <summary>
    ''' Applies the colour settings and icons to the tiles and the console. Each Color.FromArgb call
    ''' needs its red, green and blue settings to lie between 0 and 255, or it throws during Load.
    ''' </summary>
    Public Sub SetUpForm()


        '#############
        'Panel Tiles:

        Tile_LoadImage.BackColor = Color.FromArgb(My.Settings.Colors_Tiles_Red, My.Settings.Colors_Tiles_Green, My.Settings.Colors_Tiles_Blue)
        ' With the image centred here, the hover handlers move it to the bottom and the leave
        ' handlers move it back.
        Tile_LoadImage.Image = My.Resources.DALDETOR_Load_Icon
        Tile_LoadImage.ImageAlign = ContentAlignment.MiddleCenter

        Tile_SaveImage.BackColor = Color.FromArgb(My.Settings.Colors_Tiles_Red, My.Settings.Colors_Tiles_Green, My.Settings.Colors_Tiles_Blue)
        Tile_SaveImage.Image = My.Resources.DALDETOR_Save_Icon
        Tile_SaveImage.ImageAlign = ContentAlignment.MiddleCenter

        Tile_AddDrivers.BackColor = Color.FromArgb(My.Settings.Colors_Tiles_Red, My.Settings.Colors_Tiles_Green, My.Settings.Colors_Tiles_Blue)
        Tile_AddDrivers.Image = My.Resources.DALDETOR_AddDrivers_Icon
        Tile_AddDrivers.ImageAlign = ContentAlignment.MiddleCenter

        Tile_DiscardChanges.BackColor = Color.FromArgb(My.Settings.Colors_Tiles_Red, My.Settings.Colors_Tiles_Green, My.Settings.Colors_Tiles_Blue)
        Tile_DiscardChanges.Image = My.Resources.DALDETOR_Discard_Icon
        Tile_DiscardChanges.ImageAlign = ContentAlignment.MiddleCenter

        ' Uses the setting names exactly as they are defined, including Colors_BackGroun_Green.
        Panel_TileField.BackColor = Color.FromArgb(My.Settings.Colors_BackGround_Red, My.Settings.Colors_BackGroun_Green, My.Settings.Colors_BackGround_Blue)

        '################
        'Console Output:
        ListBox_ConsoleOutput.BackColor = Color.FromArgb(My.Settings.Colors_Tiles_Red, My.Settings.Colors_Tiles_Green, My.Settings.Colors_Tiles_Blue)
        ' The console background takes the tile colour, so the text colour is fixed to near white,
        ' 250 in each channel, rather than read from settings.
        ListBox_ConsoleOutput.ForeColor = Color.FromArgb(250, 250, 250)
        ' DISM output lines and long status messages can be wider than the 542 pixel list box.
        ListBox_ConsoleOutput.HorizontalScrollbar = True

        '################
        'Meta-Data Fields:

        TextBox_LoadedImage.Text = ""
        TextBox_DriverSourceDir.Text = ""

        ' These boxes and radio buttons are read-only indicators: only the code fills them, from
        ' MountCheck and the pickers.
        TextBox_DriverSourceDir.Enabled = False
        TextBox_LoadedImage.Enabled = False
        RadioButton_MountNo.Enabled = False
        RadioButton_MountYes.Enabled = False
    End Sub

    Public Sub ArchitectureCheck()

        ' Stores the result in My.Settings.OSIs64Bit for any code that reads the setting.
        If Environment.Is64BitOperatingSystem Then
            My.Settings.OSIs64Bit = True
        Else
            My.Settings.OSIs64Bit = False
        End If

    End Sub

    ''' <summary>
    ''' Creates the working folders under the user's local application data.
    ''' Directory.CreateDirectory does nothing if a folder already exists, so this is repeated on
    ''' every start.
    ''' </summary>
    Public Sub SetUpEnvironment()
        My.Settings.AppData = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\DALDETOR"
        Directory.CreateDirectory(My.Settings.AppData & "\Drivers")
        Directory.CreateDirectory(My.Settings.AppData & "\Source")
        Directory.CreateDirectory(My.Settings.AppData & "\Mount")
    End Sub

    '############################################################################
    '############################################################################


    '############################################################################
    '############################################################################
    'Background Checks and Functions


    Public Sub MountCheck()
        ' Reset first so that a run that finds nothing, or that fails inside the Try, leaves the
        ' flag False.
        WIMMounted = False
        Dim MountedWIM As New Process
        Dim psiMountedWIM As New ProcessStartInfo
        psiMountedWIM.FileName = My.Settings.ADKPath
        ' Lists every image DISM has mounted on the machine; the loop below keeps only the one
        ' whose mount folder is this application's.
        psiMountedWIM.Arguments = "/Get-MountedImageInfo"
        psiMountedWIM.UseShellExecute = False
        psiMountedWIM.RedirectStandardOutput = True
        ' Output is redirected so it can be parsed; no console window appears while DISM runs.
        psiMountedWIM.CreateNoWindow = True
        MountedWIM.StartInfo = psiMountedWIM

        Try
            MountedWIM.Start()
            Dim CorrectPathBeingParsed As Boolean = False
            Dim Line As String
            ' Reads until DISM closes its output, which also means this call blocks its thread
            ' until DISM exits.
            While Not MountedWIM.StandardOutput.EndOfStream
                Line = MountedWIM.StandardOutput.ReadLine()
                ' The output comes in blocks, each with a Mount Dir line followed by an Image File
                ' line. The flag remembers whether the most recent Mount Dir belonged to this
                ' application, so only that block's Image File line is used.
                If Line.Contains("Mount Dir :") Then
                    ' A plain substring test: for a mount folder of C:\A\DALDETOR\Mount, a line
                    ' reading "Mount Dir : C:\A\DALDETOR\Mount" sets the flag and a line for any
                    ' other folder clears it.
                    If Line.Contains("Mount Dir : " & My.Settings.AppData & "\Mount") Then
                        CorrectPathBeingParsed = True
                    Else
                        CorrectPathBeingParsed = False
                    End If
                ElseIf Line.Contains("Image File :") Then
                    ' The flag is cleared after one use so that a later block for another folder
                    ' cannot be taken as this application's.
                    If CorrectPathBeingParsed Then
                        CorrectPathBeingParsed = False
                        WIMMounted = True
                        ' The path is whatever is left of the line once the "Image File : " label
                        ' is removed.
                        WIMMountedPath = Line.Replace("Image File : ", "")
                        TextBox_LoadedImage.Text = WIMMountedPath
                    Else
                        CorrectPathBeingParsed = False
                    End If
                End If

                ' When the setting is on, every DISM line is echoed after any parsing, and the
                ' selection is moved to the new last item so the list scrolls to it.
                If My.Settings.DISMOutput = True Then
                    ListBox_ConsoleOutput.Items.Add(Line)
                    ListBox_ConsoleOutput.SelectedIndex = ListBox_ConsoleOutput.Items.Count - 1
                End If

            End While
            MountedWIM.WaitForExit()

            ' The cleanup runs only when DISM reports no mount at this folder, because a mounted
            ' image's contents would otherwise be taken for stray files; a DISM run that failed
            ' reported nothing, so the folder is then left alone.
            If Not WIMMounted Then
                ' Count here is the LINQ extension over the enumerated entries; any file or
                ' subfolder at the top level of the Mount folder triggers the cleanup.
                If MountedWIM.ExitCode = 0 AndAlso Directory.EnumerateFileSystemEntries(My.Settings.AppData & "\Mount").Count > 0 Then
                    ListBox_ConsoleOutput.Items.Add("Rogue files are present in application WIM mounting directory.  Waiting for user interaction.")
                    ListBox_ConsoleOutput.SelectedIndex = ListBox_ConsoleOutput.Items.Count - 1

                    ' The user can only acknowledge; deletion follows as soon as the box is
                    ' closed.
                    MessageBox.Show("Rogue files have been found in the Mount directory this application uses.  When OK is pressed, this application will attempt to delete this files.  If you placed them there on purpose, you should save what you need and copy them into a mounted WIM after one has been mounted with this application.", "Rogue Files Found!")
                    Dim NumberOfItemsRemoved As Integer = 0
                    Try
                        ' Each folder is deleted together with its content, as leftovers of an
                        ' interrupted mount are folders that still hold files.
                        For Each Folder As String In Directory.GetDirectories(My.Settings.AppData & "\Mount")
                            Directory.Delete(Folder, True)
                            ListBox_ConsoleOutput.Items.Add("Directory: " & Folder & " deleted.")
                            ListBox_ConsoleOutput.SelectedIndex = ListBox_ConsoleOutput.Items.Count - 1
                            NumberOfItemsRemoved += 1
                        Next
                        ' Files are removed after the folders. Both loops add to the same counter,
                        ' so the total mixes folders and files.
                        For Each Files As String In Directory.GetFiles(My.Settings.AppData & "\Mount")
                            File.Delete(Files)
                            ListBox_ConsoleOutput.Items.Add("File: " & Files & " deleted.")
                            ListBox_ConsoleOutput.SelectedIndex = ListBox_ConsoleOutput.Items.Count - 1
                            NumberOfItemsRemoved += 1
                        Next
                        ListBox_ConsoleOutput.Items.Add(NumberOfItemsRemoved.ToString & " rogue files were deleted.")
                        ListBox_ConsoleOutput.SelectedIndex = ListBox_ConsoleOutput.Items.Count - 1
                        MessageBox.Show(NumberOfItemsRemoved.ToString & " items were removed.", "Rogue items deleted")
                    Catch ex As Exception
                        ' Any failed delete lands here; the entries removed before the failure
                        ' stay deleted and the count message is not shown.
                        MessageBox.Show("Unable to delete the files in """ & My.Settings.AppData & "\Mount""\.  You should close any processes that are accessing this location and manually delete anything in that directory.")
                    End Try
                End If
                ' Both radio buttons are set explicitly because they are disabled and only show
                ' the state; the same is done in the mounted branch. No image is loaded any more.
                RadioButton_MountNo.Checked = True
                RadioButton_MountYes.Checked = False
                TextBox_LoadedImage.Text = ""
                ListBox_ConsoleOutput.Items.Add("No images currently mounted by application.")
                ListBox_ConsoleOutput.SelectedIndex = ListBox_ConsoleOutput.Items.Count - 1
            Else
                RadioButton_MountNo.Checked = False
                RadioButton_MountYes.Checked = True
                ListBox_ConsoleOutput.Items.Add("WIM file currently mounted: " & WIMMountedPath)
                ListBox_ConsoleOutput.SelectedIndex = ListBox_ConsoleOutput.Items.Count - 1
            End If

        Catch ex As Exception
            ' Covers DISM failing to start, for example when My.Settings.ADKPath does not point to
            ' an executable, as well as read and delete errors that escape the inner Try.
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the UI thread: it picks the driver folder there, then leaves the DISM run to a
    ''' worker thread so the window keeps updating.
    ''' </summary>
    Public Sub AddDriversCheck()
        If WIMMounted = True Then
            Dim DriverFolderBrowser As New FolderBrowserDialog
            DriverFolderBrowser.Description = "Select Driver Source Directory"
            ' The folder path is read after the dialog closes; a cancelled dialog leaves
            ' SelectedPath empty, which the test below treats as a cancel.
            DriverFolderBrowser.ShowDialog()

            ' The dialog opens from inside the click handler, so the tile's pressed or hover
            ' colour would otherwise stay after it closes; this puts back the normal tile colour.
            Tile_AddDrivers.BackColor = Color.FromArgb(My.Settings.Colors_Tiles_Red, My.Settings.Colors_Tiles_Green, My.Settings.Colors_Tiles_Blue)

            If Not DriverFolderBrowser.SelectedPath = "" Then
                Dim Path = DriverFolderBrowser.SelectedPath

                TextBox_DriverSourceDir.Text = Path

                ' The path is copied to a local first, so the thread's lambda captures that value
                ' rather than reading the dialog later. A new Thread is a foreground thread, so
                ' the process keeps running until DISM finishes even if the window closes.
                Dim AddDrivers As New Thread(Sub() AddDriversToWIM(CurrentWIM, Path))
                AddDrivers.Start()

            Else
                ListBox_ConsoleOutput.Items.Add("Driver Selection Canceled by User.")
                ListBox_ConsoleOutput.SelectedIndex = ListBox_ConsoleOutput.Items.Count - 1
            End If


        Else
            MessageBox.Show("You must mount a WIM in order to add drivers to it.", "No WIM mounted!")
        End If
    End Sub

    ''' <summary>
    ''' Only one image can be worked on at a time because all commands share the single Mount
    ''' folder, so a new pick is refused while WIMMounted is True.
    ''' </summary>
    Public Sub LoadImageCheck()
        If Not WIMMounted Then
            Dim CurrentWIMPicker As New OpenFileDialog
            CurrentWIMPicker.Title = "Select Source WIM"
            ' The file name is read after the dialog closes; a cancelled dialog leaves FileName
            ' empty, which the test below treats as a cancel.
            CurrentWIMPicker.ShowDialog()

            Tile_LoadImage.BackColor = Color.FromArgb(My.Settings.Colors_Tiles_Red, My.Settings.Colors_Tiles_Green, My.Settings.Colors_Tiles_Blue)

            If Not CurrentWIMPicker.FileName = "" Then
                CurrentWIM = CurrentWIMPicker.FileName

                ' CurrentWIM is stored before the thread starts, and the lambda reads the field
                ' when the thread runs.
                Dim MountingWIMThread As New Thread(Sub() MountWIM(CurrentWIM))
                MountingWIMThread.Start()
            Else
                ListBox_ConsoleOutput.Items.Add("WIM Selection Canceled by User.")
                ListBox_ConsoleOutput.SelectedIndex = ListBox_ConsoleOutput.Items.Count - 1
            End If
        Else
            MessageBox.Show("There is already an image loaded.  Either save the current image or discard its changes before working with a new image.", "An Image is Already Open!")
        End If
    End Sub

    ''' <summary>
    ''' Starts the unmount-with-commit worker only while an image is known to be mounted; WIMMounted
    ''' is reset by that worker's MountCheck, not here.
    ''' </summary>
    Public Sub SaveImageCheck()
        If WIMMounted Then
            Dim SavingWIMThread As New Thread(Sub() UnMountWIM(CurrentWIM))
            SavingWIMThread.Start()
        Else
            MessageBox.Show("No WIM is currently mounted.", "Nothing to save!")
        End If
    End Sub

    ''' <summary>
    ''' Same gate as SaveImageCheck, but starts the unmount that throws away the changes.
    ''' </summary>
    Public Sub DiscardChangesCheck()
        If WIMMounted Then
            Dim UnMountNoSaveThread As New Thread(Sub() DiscardUnMountWIM(CurrentWIM))
            UnMountNoSaveThread.Start()
        Else
            MessageBox.Show("No WIM is currently mounted.", "Nothing to discard!")
        End If
    End Sub

    '############################################################################
    '############################################################################



    '############################################################################
    '############################################################################
    'Backend processes

    Public Sub MountWIM(ByVal CurrentWIM As String)
        ' Mounts the first image of the chosen file into the Mount folder, then calls MountCheck
        ' so the shared state reflects what DISM actually did.
        Dim WIMMountProcess As New Process
        Dim psiMountWIM As New ProcessStartInfo
        psiMountWIM.FileName = My.Settings.ADKPath
        ' Only image index 1 of the file is ever mounted, and the mount target is always this
        ' application's Mount folder. Both paths are wrapped in quotes so that spaces survive.
        psiMountWIM.Arguments = "/Mount-Image /ImageFile:""" & CurrentWIM & """ /index:1 /MountDir:""" & My.Settings.AppData & "\Mount"""
        psiMountWIM.UseShellExecute = False
        psiMountWIM.RedirectStandardOutput = True
        psiMountWIM.CreateNoWindow = True
        WIMMountProcess.StartInfo = psiMountWIM

        ' Runs on a worker thread. Each line takes at most one of the branches below, tried in
        ' order, and the raw echo further down applies to every line.
        Try
            WIMMountProcess.Start()
            Label_CurrentAction.Text = "Mounting WIM..."
            Dim Line As String
            While Not WIMMountProcess.StandardOutput.EndOfStream
                Line = WIMMountProcess.StandardOutput.ReadLine()
                ' DISM's banner line is the first sign it started, so it is used to announce the
                ' mount.
                If Line.Contains("Deployment Image Servicing and Management tool") Then
                    ListBox_ConsoleOutput.Items.Add("Beginning WIM mounting process...")
                    ListBox_ConsoleOutput.SelectedIndex = ListBox_ConsoleOutput.Items.Count - 1
                ElseIf Line.Contains("10.0%") Then
                    ProgressBar1.Value = 10
                ElseIf Line.Contains("20.0%") Then
                    ProgressBar1.Value = 20
                ElseIf Line.Contains("30.0%") Then
                    ProgressBar1.Value = 30
                ElseIf Line.Contains("40.0%") Then
                    ProgressBar1.Value = 40
                ElseIf Line.Contains("50.0%") Then
                    ProgressBar1.Value = 50
                ElseIf Line.Contains("60.0%") Then
                    ProgressBar1.Value = 60
                ElseIf Line.Contains("70.0%") Then
                    ProgressBar1.Value = 70
                ElseIf Line.Contains("80.0%") Then
                    ProgressBar1.Value = 80
                ElseIf Line.Contains("90.0%") Then
                    ProgressBar1.Value = 90
                ElseIf Line.Contains("100.0%") Then
                    ProgressBar1.Value = 100
                ElseIf Line.Contains("completed successfully") Then
                    ListBox_ConsoleOutput.Items.Add("Successfully mounted the WIM to """ & My.Settings.AppData & "\Mount.""" & " You may now add drivers to the WIM using the Add Drivers to Image tile or menu option.")
                    ListBox_ConsoleOutput.SelectedIndex = ListBox_ConsoleOutput.Items.Count - 1
                    Label_CurrentAction.Text = "WIM Mount Success"
                End If

                If My.Settings.DISMOutput = True Then
                    ListBox_ConsoleOutput.Items.Add(Line)
                    ListBox_ConsoleOutput.SelectedIndex = ListBox_ConsoleOutput.Items.Count - 1
                End If
            End While
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        ' Runs whether the mount succeeded, failed or threw, and is what switches WIMMounted to
        ' True and shows the image path.
        MountCheck()

    End Sub

    ''' <summary>
    ''' Saves the changes back into the image and unmounts it from the Mount folder, then refreshes
    ''' the state through MountCheck.
    ''' </summary>
    Public Sub UnMountWIM(ByVal CurrentWIM As String)
        Dim SaveWIM As New Process
        Dim psiSaveWIM As New ProcessStartInfo
        psiSaveWIM.FileName = My.Settings.ADKPath
        ' DISM addresses the mounted image by its folder alone; /commit writes the changes into
        ' the image file before unmounting.
        psiSaveWIM.Arguments = "/Unmount-Image /MountDir:""" & My.Settings.AppData & "\Mount"" /commit"
        psiSaveWIM.UseShellExecute = False
        psiSaveWIM.RedirectStandardOutput = True
        psiSaveWIM.CreateNoWindow = True
        SaveWIM.StartInfo = psiSaveWIM

        Try
            SaveWIM.Start()
            ' Reset because the bar may still show 100 from an earlier run.
            ProgressBar1.Value = 0
            While Not SaveWIM.StandardOutput.EndOfStream
                Dim Line = SaveWIM.StandardOutput.ReadLine()
                If Line.Contains("Deployment Image Servicing and Management tool") Then
                    ' The banner is announced only when an image is believed mounted.
                    If WIMMounted = True Then
                        ListBox_ConsoleOutput.Items.Add("Beginning WIM Unmounting process...")
                        ListBox_ConsoleOutput.SelectedIndex = ListBox_ConsoleOutput.Items.Count - 1
                    End If
                ElseIf Line.Contains("The request is not supported") Then
                    Label_CurrentAction.Text = "No WIM mounted."
                ElseIf Line.Contains("Saving") Then
                    Label_CurrentAction.Text = "Saving WIM..."
                ElseIf Line.Contains("Unmounting image") Then
                    Label_CurrentAction.Text = "Unmounting WIM Image..."
                ElseIf Line.Contains(" 0.0%") Then
                    ProgressBar1.Value = 0
                ElseIf Line.Contains("10.0%") Then
                    ProgressBar1.Value = 10
                ElseIf Line.Contains("20.0%") Then
                    ProgressBar1.Value = 20
                ElseIf Line.Contains("30.0%") Then
                    ProgressBar1.Value = 30
                ElseIf Line.Contains("40.0%") Then
                    ProgressBar1.Value = 40
                ElseIf Line.Contains("50.0%") Then
                    ProgressBar1.Value = 50
                ElseIf Line.Contains("60.0%") Then
                    ProgressBar1.Value = 60
                ElseIf Line.Contains("70.0%") Then
                    ProgressBar1.Value = 70
                ElseIf Line.Contains("80.0%") Then
                    ProgressBar1.Value = 80
                ElseIf Line.Contains("90.0%") Then
                    ProgressBar1.Value = 90
                ElseIf Line.Contains("100.0%") Then
                    ProgressBar1.Value = 100
                ElseIf Line.Contains("completed successfully") Then
                    ListBox_ConsoleOutput.Items.Add("Successfully Unmounted the WIM.")
                    ListBox_ConsoleOutput.SelectedIndex = ListBox_ConsoleOutput.Items.Count - 1
                    Label_CurrentAction.Text = "WIM Unmount Success"
                ElseIf Line.Contains("Error:") Then
                    If Line.Contains("0xc1420117") Then
                        Label_CurrentAction.Text = "WIM Unmount Error, Files Still Open"
                        ListBox_ConsoleOutput.Items.Add("Error 0xc1420117, Files are still open.  Make sure files are not in use and that the mount directory is not open in Explorer, then try again.")
                        ListBox_ConsoleOutput.SelectedIndex = ListBox_ConsoleOutput.Items.Count - 1
                    ElseIf Line.Contains("0xc142011d") Then
                        Label_CurrentAction.Text = "Partial Unmount Completed"
                        ListBox_ConsoleOutput.Items.Add("Error 0xc142011d, launching unmount with discard option, please verify your drivers were successfully added by remounting and checking the WIM.")
                        ListBox_ConsoleOutput.SelectedIndex = ListBox_ConsoleOutput.Items.Count - 1
                        ' Runs the discard unmount on this same worker thread and waits for it,
                        ' then this loop carries on reading the rest of the commit run's output.
                        ' Because DiscardUnMountWIM ends with its own MountCheck, MountCheck then
                        ' runs twice.
                        Call DiscardUnMountWIM(CurrentWIM)
                    End If
                End If


                If My.Settings.DISMOutput = True Then
                    ListBox_ConsoleOutput.Items.Add(Line)
                    ListBox_ConsoleOutput.SelectedIndex = ListBox_ConsoleOutput.Items.Count - 1
                End If
            End While
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        ' Runs after every outcome, so the indicator and WIMMounted follow what DISM reports
        ' rather than which branch was taken.
        MountCheck()

    End Sub

    ''' <summary>
    ''' Unmounts the Mount folder without saving changes. It is called from DiscardChangesCheck on
    ''' its own thread and from UnMountWIM on that worker's thread.
    ''' </summary>
    Public Sub DiscardUnMountWIM(ByVal CurrentWIM As String)
        Dim DiscardWIM As New Process
        Dim psiDiscardWIM As New ProcessStartInfo
        psiDiscardWIM.FileName = My.Settings.ADKPath
        ' /Discard drops every change made since mounting; the image file is left as it was before
        ' mounting.
        psiDiscardWIM.Arguments = "/UnMount-Image /MountDir:""" & My.Settings.AppData & "\Mount"" /Discard"
        psiDiscardWIM.UseShellExecute = False
        psiDiscardWIM.RedirectStandardOutput = True
        psiDiscardWIM.CreateNoWindow = True
        DiscardWIM.StartInfo = psiDiscardWIM

        Try
            DiscardWIM.Start()
            ProgressBar1.Value = 0
            While Not DiscardWIM.StandardOutput.EndOfStream
                Dim Line = DiscardWIM.StandardOutput.ReadLine()
                If Line.Contains("Deployment Image Servicing and Management tool") Then
                    If WIMMounted = True Then
                        ListBox_ConsoleOutput.Items.Add("Beginning WIM Unmounting process (Discard changes selected)...")
                        ListBox_ConsoleOutput.SelectedIndex = ListBox_ConsoleOutput.Items.Count - 1
                    End If
                ElseIf Line.Contains("The request is not supported") Then
                    Label_CurrentAction.Text = "No WIM mounted."
                ElseIf Line.Contains("Saving") Then
                    Label_CurrentAction.Text = "Saving WIM..."
                ElseIf Line.Contains("Unmounting image") Then
                    Label_CurrentAction.Text = "Discarding Changes to WIM Image ..."
                ElseIf Line.Contains(" 0.0%") Then
                    ProgressBar1.Value = 0
                ElseIf Line.Contains("10.0%") Then
                    ProgressBar1.Value = 10
                ElseIf Line.Contains("20.0%") Then
                    ProgressBar1.Value = 20
                ElseIf Line.Contains("30.0%") Then
                    ProgressBar1.Value = 30
                ElseIf Line.Contains("40.0%") Then
                    ProgressBar1.Value = 40
                ElseIf Line.Contains("50.0%") Then
                    ProgressBar1.Value = 50
                ElseIf Line.Contains("60.0%") Then
                    ProgressBar1.Value = 60
                ElseIf Line.Contains("70.0%") Then
                    ProgressBar1.Value = 70
                ElseIf Line.Contains("80.0%") Then
                    ProgressBar1.Value = 80
                ElseIf Line.Contains("90.0%") Then
                    ProgressBar1.Value = 90
                ElseIf Line.Contains("100.0%") Then
                    ProgressBar1.Value = 100
                ElseIf Line.Contains("completed successfully") Then
                    ListBox_ConsoleOutput.Items.Add("Successfully Unmounted the WIM.")
                    ListBox_ConsoleOutput.SelectedIndex = ListBox_ConsoleOutput.Items.Count - 1
                    Label_CurrentAction.Text = "WIM Unmount Success"
                ElseIf Line.Contains("Error:") Then
                    ListBox_ConsoleOutput.Items.Add("Cannot unmount WIM automatically, giving up.")
                    ListBox_ConsoleOutput.SelectedIndex = ListBox_ConsoleOutput.Items.Count - 1
                    Label_CurrentAction.Text = "WIM Unmount Error"
                    MessageBox.Show("There is currently a WIM at least partially mounted that the application is unable to unmount.  This could be due to files in the mount directory that the application does not have rights to remove, or that the mount directory is open in Explorer or some other process.  Close any processes interacting with these directories and try again.  You may want to add the mount directory to your anti-virus exceptions list to prevent scans causing issues.", "Cannot unmount WIM")
                End If


                If My.Settings.DISMOutput = True Then
                    ListBox_ConsoleOutput.Items.Add(Line)
                    ListBox_ConsoleOutput.SelectedIndex = ListBox_ConsoleOutput.Items.Count - 1
                End If
            End While
        Catch ex As Exception
        End Try

        ' Rebuilds the state even after an error, so WIMMounted stays True while DISM still lists
        ' the image and Save or Discard can be tried again.
        MountCheck()

    End Sub

    ''' <summary>
    ''' Adds every driver package DISM finds under the chosen folder to the image mounted in the
    ''' Mount folder. It does not call MountCheck afterwards, because the mount state does not
    ''' change.
    ''' </summary>
    Public Sub AddDriversToWIM(ByVal CurrentWIM As String, ByVal DriverFolderLocation As String)
        Dim DriverAddToWIM As New Process
        Dim psiDriverAddToWIM As New ProcessStartInfo
        psiDriverAddToWIM.FileName = My.Settings.ADKPath
        ' /Image points DISM at the mounted folder rather than the image file, and /Recurse makes
        ' it search subfolders of the driver folder too.
        psiDriverAddToWIM.Arguments = "/Image:""" & My.Settings.AppData & "\Mount"" /Add-Driver /Driver:""" & DriverFolderLocation & """ /Recurse"
        psiDriverAddToWIM.UseShellExecute = False
        psiDriverAddToWIM.RedirectStandardOutput = True
        psiDriverAddToWIM.CreateNoWindow = True
        DriverAddToWIM.StartInfo = psiDriverAddToWIM

        Try
            DriverAddToWIM.Start()
            Label_CurrentAction.Text = "Attempting Driver Add..."
            ' Stays 0 until DISM reports how many packages it found, and is used both as the
            ' divisor for the progress bar and to recognise the per-driver lines.
            Dim NumberOfDrivers As Integer = 0
            While Not DriverAddToWIM.StandardOutput.EndOfStream
                Dim Line = DriverAddToWIM.StandardOutput.ReadLine()
                If Line.Contains("Deployment Image Servicing and Management tool") Then
                    ListBox_ConsoleOutput.Items.Add("Beginning Driver Add Process...")
                    ListBox_ConsoleOutput.SelectedIndex = ListBox_ConsoleOutput.Items.Count - 1
                ElseIf Line.Contains("Searching for driver packages") Then
                    Label_CurrentAction.Text = "Examining given driver source directory"
                    ProgressBar1.Value = 0
                    ListBox_ConsoleOutput.Items.Add("Collecting Drivers From Source...")
                    ListBox_ConsoleOutput.SelectedIndex = ListBox_ConsoleOutput.Items.Count - 1
                ElseIf Line.Contains("driver package(s) to install.") Then
                    ' Takes the second space-separated word as the count, so a line shaped like
                    ' "Found 12 driver package(s) to install." gives 12. A line in another shape
                    ' puts a non-number there and CInt throws into the Catch.
                    Dim DriversLine() As String = Line.Split(" "c)
                    NumberOfDrivers = CInt(DriversLine(1))
                    Label_CurrentAction.Text = "Adding " & NumberOfDrivers & " Drivers to WIM..."
                    ProgressBar1.Value = 0
                    ListBox_ConsoleOutput.Items.Add(Line.TrimEnd("."c) & ", adding them now...")
                    ListBox_ConsoleOutput.SelectedIndex = ListBox_ConsoleOutput.Items.Count - 1
                ElseIf Line.Contains(NumberOfDrivers & " - " & DriverFolderLocation) Then
                    Dim CurrentDriverLine() As String = Line.Split(" "c)
                    ' Takes the second space-separated word as the current driver number. For
                    ' example, with 12 drivers and a matching line whose second word is 3, the bar
                    ' gets CInt(100 / 12 * 3) = 25, and the last driver gives 100.
                    ProgressBar1.Value = CInt((100 / NumberOfDrivers) * CDbl(CurrentDriverLine(1)))
                ElseIf Line.Contains("The operation completed successfully.") Then
                    ProgressBar1.Value = 100
                    Label_CurrentAction.Text = "Completed Adding Drivers to WIM."
                    ListBox_ConsoleOutput.Items.Add("Finished adding the selected drivers to the image.")
                    ListBox_ConsoleOutput.SelectedIndex = ListBox_ConsoleOutput.Items.Count - 1
                ElseIf Line.Contains("Error:") Then
                    Label_CurrentAction.Text = "Error Processing Action"
                    ' A plain substring test, so any error text that starts with "Error: 2" takes
                    ' this branch, for example a code written as "Error: 20".
                    If Line.Contains("Error: 2") Then
                        '"Item was not found"
                        MessageBox.Show("No drivers were found in the supplied source directory.  Make sure that the drivers are available in inf format, exe or other installers cannot be added with this tool.", "No drivers found!")
                        ListBox_ConsoleOutput.Items.Add("No inf files were located in the supplied driver source directory.")
                        ListBox_ConsoleOutput.SelectedIndex = ListBox_ConsoleOutput.Items.Count - 1
                    ElseIf Line.Contains("Error: 3") Then
                        '"The system cannot find the file specified"
                        MessageBox.Show("DALDETOR cannot find the supplied driver source path.", "Source not found!")
                        ListBox_ConsoleOutput.Items.Add("Cannot find source path.")
                        ListBox_ConsoleOutput.SelectedIndex = ListBox_ConsoleOutput.Items.Count - 1
                    ElseIf Line.Contains("Error: 4") Then
                        '"Access denied"
                        MessageBox.Show("Access to the given source directory is denied.  Check permissions on the source and try again.", "Access Denied!")
                        ListBox_ConsoleOutput.Items.Add("Access to supplied source path is denied.")
                        ListBox_ConsoleOutput.SelectedIndex = ListBox_ConsoleOutput.Items.Count - 1
                    Else
                        'Not Listed Error Message
                        MessageBox.Show("Unlisted error, enable dism output in settings to see specific error if you have not already.", "Unlisted Error!")
                        ListBox_ConsoleOutput.Items.Add("The current version of DALDETOR has no information on the current error.  Enable dism output in application settings in order to see specific error information.")
                        ListBox_ConsoleOutput.SelectedIndex = ListBox_ConsoleOutput.Items.Count - 1
                    End If
                End If


                ' Echoed after parsing, so a recognised line shows both the friendly message and
                ' DISM's own text.
                If My.Settings.DISMOutput = True Then
                    ListBox_ConsoleOutput.Items.Add(Line)
                    ListBox_ConsoleOutput.SelectedIndex = ListBox_ConsoleOutput.Items.Count - 1
                End If
            End While
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    '############################################################################
    '############################################################################



    '############################################################################
    '############################################################################
    'UI Button Clicks and Menu Item Clicks

    '################
    'Menu Bar Items

    Private Sub SettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SettingsToolStripMenuItem.Click
        ' Reuses the settings window if it is already open instead of showing it again.
        If console_Settings.Visible Then
            console_Settings.Focus()
        Else
            console_Settings.Show()
        End If
    End Sub

    ''' <summary>
    ''' Same reuse rule for the About window.
    ''' </summary>
    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        If console_About.Visible Then
            console_About.Focus()
        Else
            console_About.Show()
        End If
    End Sub


    '##################################################
    'Tile Hover Effects

    Private Sub Tile_LoadImage_MouseEnter(sender As Object, e As EventArgs) Handles Tile_LoadImage.MouseEnter
        ' Hover colours come from their own settings; the icon drops to the bottom of the tile
        ' while the pointer is over it.
        Tile_LoadImage.BackColor = Color.FromArgb(My.Settings.Colors_Tiles_Red_Hover, My.Settings.Colors_Tiles_Green_Hover, My.Settings.Colors_Tiles_Blue_Hover)
        Tile_LoadImage.ImageAlign = ContentAlignment.BottomCenter
    End Sub

    Private Sub Tile_SaveImage_MouseEnter(sender As Object, e As EventArgs) Handles Tile_SaveImage.MouseEnter
        Tile_SaveImage.BackColor = Color.FromArgb(My.Settings.Colors_Tiles_Red_Hover, My.Settings.Colors_Tiles_Green_Hover, My.Settings.Colors_Tiles_Blue_Hover)
        Tile_SaveImage.ImageAlign = ContentAlignment.BottomCenter
    End Sub

    Private Sub Tile_AddDrivers_MouseEnter(sender As Object, e As EventArgs) Handles Tile_AddDrivers.MouseEnter
        Tile_AddDrivers.BackColor = Color.FromArgb(My.Settings.Colors_Tiles_Red_Hover, My.Settings.Colors_Tiles_Green_Hover, My.Settings.Colors_Tiles_Blue_Hover)
        Tile_AddDrivers.ImageAlign = ContentAlignment.BottomCenter
    End Sub

    Private Sub Tile_DiscardChanges_MouseEnter(sender As Object, e As EventArgs) Handles Tile_DiscardChanges.MouseEnter
        Tile_DiscardChanges.BackColor = Color.FromArgb(My.Settings.Colors_Tiles_Red_Hover, My.Settings.Colors_Tiles_Green_Hover, My.Settings.Colors_Tiles_Blue_Hover)
        Tile_DiscardChanges.ImageAlign = ContentAlignment.BottomCenter
    End Sub

    ''' <summary>
    ''' Returns the tile to its normal colour and centred icon, matching SetUpForm.
    ''' </summary>
    Private Sub Tile_LoadImage_MouseLeave(sender As Object, e As EventArgs) Handles Tile_LoadImage.MouseLeave
        Tile_LoadImage.BackColor = Color.FromArgb(My.Settings.Colors_Tiles_Red, My.Settings.Colors_Tiles_Green, My.Settings.Colors_Tiles_Blue)
        Tile_LoadImage.ImageAlign = ContentAlignment.MiddleCenter
    End Sub

    Private Sub Tile_SaveImage_MouseLeave(sender As Object, e As EventArgs) Handles Tile_SaveImage.MouseLeave
        Tile_SaveImage.BackColor = Color.FromArgb(My.Settings.Colors_Tiles_Red, My.Settings.Colors_Tiles_Green, My.Settings.Colors_Tiles_Blue)
        Tile_SaveImage.ImageAlign = ContentAlignment.MiddleCenter
    End Sub

    Private Sub Tile_AddDrivers_MouseLeave(sender As Object, e As EventArgs) Handles Tile_AddDrivers.MouseLeave
        Tile_AddDrivers.BackColor = Color.FromArgb(My.Settings.Colors_Tiles_Red, My.Settings.Colors_Tiles_Green, My.Settings.Colors_Tiles_Blue)
        Tile_AddDrivers.ImageAlign = ContentAlignment.MiddleCenter
    End Sub

    Private Sub Tile_DiscardChanges_MouseLeave(sender As Object, e As EventArgs) Handles Tile_DiscardChanges.MouseLeave
        Tile_DiscardChanges.BackColor = Color.FromArgb(My.Settings.Colors_Tiles_Red, My.Settings.Colors_Tiles_Green, My.Settings.Colors_Tiles_Blue)
        Tile_DiscardChanges.ImageAlign = ContentAlignment.MiddleCenter
    End Sub

    ''' <summary>
    ''' The click colour shows only while the button is held down; MouseUp replaces it.
    ''' </summary>
    Private Sub Tile_LoadImage_MouseDown(sender As Object, e As MouseEventArgs) Handles Tile_LoadImage.MouseDown
        Tile_LoadImage.BackColor = Color.FromArgb(My.Settings.Colors_Tiles_Red_Click, My.Settings.Colors_Tiles_Green_Click, My.Settings.Colors_Tiles_Blue_Click)
    End Sub

    Private Sub Tile_SaveImage_MouseDown(sender As Object, e As MouseEventArgs) Handles Tile_SaveImage.MouseDown
        Tile_SaveImage.BackColor = Color.FromArgb(My.Settings.Colors_Tiles_Red_Click, My.Settings.Colors_Tiles_Green_Click, My.Settings.Colors_Tiles_Blue_Click)
    End Sub

    Private Sub Tile_AddDrivers_MouseDown(sender As Object, e As MouseEventArgs) Handles Tile_AddDrivers.MouseDown
        Tile_AddDrivers.BackColor = Color.FromArgb(My.Settings.Colors_Tiles_Red_Click, My.Settings.Colors_Tiles_Green_Click, My.Settings.Colors_Tiles_Blue_Click)
    End Sub

    Private Sub Tile_DiscardChanges_MouseDown(sender As Object, e As MouseEventArgs) Handles Tile_DiscardChanges.MouseDown
        Tile_DiscardChanges.BackColor = Color.FromArgb(My.Settings.Colors_Tiles_Red_Click, My.Settings.Colors_Tiles_Green_Click, My.Settings.Colors_Tiles_Blue_Click)
    End Sub

    ''' <summary>
    ''' Goes back to the hover colour rather than the normal one, because the pointer is still over
    ''' the tile when the button is released.
    ''' </summary>
    Private Sub Tile_LoadImage_MouseUp(sender As Object, e As MouseEventArgs) Handles Tile_LoadImage.MouseUp
        Tile_LoadImage.BackColor = Color.FromArgb(My.Settings.Colors_Tiles_Red_Hover, My.Settings.Colors_Tiles_Green_Hover, My.Settings.Colors_Tiles_Blue_Hover)
    End Sub

    Private Sub Tile_SaveImage_MouseUp(sender As Object, e As MouseEventArgs) Handles Tile_SaveImage.MouseUp
        Tile_SaveImage.BackColor = Color.FromArgb(My.Settings.Colors_Tiles_Red_Hover, My.Settings.Colors_Tiles_Green_Hover, My.Settings.Colors_Tiles_Blue_Hover)
    End Sub

    Private Sub Tile_AddDrivers_MouseUp(sender As Object, e As MouseEventArgs) Handles Tile_AddDrivers.MouseUp
        Tile_AddDrivers.BackColor = Color.FromArgb(My.Settings.Colors_Tiles_Red_Hover, My.Settings.Colors_Tiles_Green_Hover, My.Settings.Colors_Tiles_Blue_Hover)
    End Sub

    Private Sub Tile_DiscardChanges_MouseUp(sender As Object, e As MouseEventArgs) Handles Tile_DiscardChanges.MouseUp
        Tile_DiscardChanges.BackColor = Color.FromArgb(My.Settings.Colors_Tiles_Red_Hover, My.Settings.Colors_Tiles_Green_Hover, My.Settings.Colors_Tiles_Blue_Hover)
    End Sub

    '##################################################
    'Tile and Menu Operations.

    Private Sub Tile_LoadImage_Click(sender As Object, e As EventArgs) Handles Tile_LoadImage.Click
        ' Tiles and menu items share the same *Check methods, so both paths apply the same
        ' WIMMounted gate.
        Call LoadImageCheck()
    End Sub

    Private Sub Tile_SaveImage_Click(sender As Object, e As EventArgs) Handles Tile_SaveImage.Click
        Call SaveImageCheck()
    End Sub

    Private Sub Tile_AddDrivers_Click(sender As Object, e As EventArgs) Handles Tile_AddDrivers.Click
        Call AddDriversCheck()
    End Sub

    Private Sub Tile_DiscardChanges_Click(sender As Object, e As EventArgs) Handles Tile_DiscardChanges.Click
        Call DiscardChangesCheck()
    End Sub

    Private Sub LoadBootImageToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LoadBootImageToolStripMenuItem.Click
        Call LoadImageCheck()
    End Sub

    Private Sub SaveBootImageToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveBootImageToolStripMenuItem.Click
        Call SaveImageCheck()
    End Sub

    Private Sub AddDriversToBootImageToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddDriversToBootImageToolStripMenuItem.Click
        Call AddDriversCheck()
    End Sub

    Private Sub DiscardChangesToBootImageToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DiscardChangesToBootImageToolStripMenuItem.Click
        Call DiscardChangesCheck()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        ' Closing the form does not stop a running worker thread or the DISM process it started.
        Me.Close()
    End Sub

    '############################################################################
    '############################################################################

End Class
