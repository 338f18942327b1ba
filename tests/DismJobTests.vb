' These tests drive the main window's DISM jobs end to end against the dism.exe in the test output
' folder, on a zip archive named boot.wim that each test instance builds in its own temporary
' folder. The constructor first calls StartAfterFirstRun, which deletes the app data folder and
' the DISM program's mount record, so every test starts with nothing mounted. It then builds the
' image and shows a fresh window, and Dispose closes that window and deletes the temporary folder.
' Failure cases go through CloseMessageBoxes, whose returned captions show which message boxes a
' job opened and in what order.
Imports DALDETOR

''' <summary>The main window's DISM jobs, run through the DISM stand-in on zip images made here.</summary>
Public Class DismJobTests
    Implements IDisposable

    Private ReadOnly Main As console_MAIN
    ''' <summary>
    ''' A random folder name keeps each instance's image and driver folders apart from other runs.
    ''' </summary>
    Private ReadOnly Work As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly Image As String = Path.Combine(Work, "boot.wim")

    Public Sub New()
        ' This must run before the window is created and shown, so that nothing is recorded as
        ' mounted and the Mount folder is empty.
        StartAfterFirstRun()
        Directory.CreateDirectory(Work)
        ' The archive holds setup.txt at its root and Windows/System32/boot.ini, and the mount
        ' test reads both back from the Mount folder.
        Using archive = ZipFile.Open(Image, ZipArchiveMode.Create)
            Using writer As New StreamWriter(archive.CreateEntry("setup.txt").Open())
                writer.Write("setup")
            End Using
            Using writer As New StreamWriter(archive.CreateEntry("Windows/System32/boot.ini").Open())
                writer.Write("boot")
            End Using
        End Using
        Main = New console_MAIN
        Main.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Main.Close()
        Directory.Delete(Work, True)
    End Sub

    Private ReadOnly Property MountFolder As String
        Get
            Return Settings.AppData & "\Mount"
        End Get
    End Property

    ''' <summary>
    ''' For example, ("drivers", "net/net.inf", "storage/raid/readme.txt") creates Work/drivers/net
    ''' and Work/drivers/storage/raid, writes each file with its own relative path as its text, and
    ''' returns Work/drivers.
    ''' </summary>
    Private Function DriverFolder(name As String, ParamArray infs As String()) As String
        Dim folder = Path.Combine(Work, name)
        Directory.CreateDirectory(folder)
        For Each inf In infs
            ' WriteAllText does not create folders, so each file's parent folder is made first.
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(folder, inf)))
            File.WriteAllText(Path.Combine(folder, inf), inf)
        Next
        Return folder
    End Function

    Private Function ImageEntries() As String()
        Using archive = ZipFile.OpenRead(Image)
            Return archive.Entries.Select(Function(e) e.FullName).ToArray()
        End Using
    End Function

    <Fact>
    Public Sub StartUpCheckRemovesStrayFilesOrShowsTheMountedImage()
        Directory.CreateDirectory(MountFolder & "\stray folder\Windows")
        File.WriteAllText(MountFolder & "\stray folder\Windows\a.txt", "left over")
        File.WriteAllText(MountFolder & "\stray.txt", "stray")
        ' The stray folder and stray.txt are the two top-level entries, which matches the count of
        ' 2 expected in the console.
        Assert.Equal({"Rogue Files Found!", "Rogue items deleted"}, CloseMessageBoxes(Sub() Main.MountCheck()))
        Assert.Empty(Directory.EnumerateFileSystemEntries(MountFolder))
        Assert.Contains("2 rogue files were deleted.", Main.ListBox_ConsoleOutput.Items.Cast(Of String))
        Assert.True(Main.RadioButton_MountNo.Checked)

        Main.MountWIM(Image)
        ' A second window must work out the mounted state on its own, from what was recorded when
        ' the first window mounted.
        Dim restarted As New console_MAIN
        restarted.Show()
        Assert.True(restarted.WIMMounted)
        Assert.True(restarted.RadioButton_MountYes.Checked)
        Assert.Equal(Image, restarted.TextBox_LoadedImage.Text)
        restarted.Close()

        ' A DISM that fails to list the mounts leaves the mounted image's files alone.
        Settings.ADKPath = "/bin/false"
        ' /bin/false prints nothing and exits with 1, so no mount can be listed, and the check
        ' must then neither warn nor delete.
        Assert.Empty(CloseMessageBoxes(Sub() Main.MountCheck()))
        Assert.Equal("setup", File.ReadAllText(MountFolder & "\setup.txt"))
    End Sub

    <Fact>
    Public Sub LoadMountsTheImageIntoTheMountFolder()
        Main.MountWIM(Image)
        Assert.True(Main.WIMMounted)
        Assert.Equal(100, Main.ProgressBar1.Value)
        Assert.Equal("setup", File.ReadAllText(MountFolder & "\setup.txt"))
        Assert.Equal("boot", File.ReadAllText(MountFolder & "\Windows\System32\boot.ini"))
    End Sub

    <Fact>
    Public Sub AddDriversInstallsEveryInfOrReportsWhyNot()
        Main.MountWIM(Image)
        ' Two of the three files are .inf, and they sit at different depths, so exactly two
        ' oemN.inf copies are expected in Windows\INF.
        Main.AddDriversToWIM(Image, DriverFolder("drivers", "net/net.inf", "storage/raid/raid.inf", "storage/raid/readme.txt"))
        Assert.Equal(100, Main.ProgressBar1.Value)
        Assert.Equal("Finished adding the selected drivers to the image.", Main.ListBox_ConsoleOutput.Items.Cast(Of String).Last())
        Assert.Equal(2, Directory.GetFiles(MountFolder & "\Windows\INF").Length)

        ' A driver folder that does not exist and one that holds no .inf files must each give one
        ' message box and a matching last console line.
        Assert.Equal({"Source not found!"}, CloseMessageBoxes(Sub() Main.AddDriversToWIM(Image, Path.Combine(Work, "missing"))))
        Assert.Equal("Cannot find source path.", Main.ListBox_ConsoleOutput.Items.Cast(Of String).Last())
        Dim empty = DriverFolder("empty", "readme.txt")
        Assert.Equal({"No drivers found!"}, CloseMessageBoxes(Sub() Main.AddDriversToWIM(Image, empty)))
        Assert.Equal("No inf files were located in the supplied driver source directory.", Main.ListBox_ConsoleOutput.Items.Cast(Of String).Last())
    End Sub

    <Fact>
    Public Sub SaveWritesTheChangesIntoTheImageAndUnmounts()
        Main.MountWIM(Image)
        Main.AddDriversToWIM(Image, DriverFolder("drivers", "net/net.inf"))
        Main.UnMountWIM(Image)
        Assert.False(Main.WIMMounted)
        ' The INF folder was empty before, so the single driver became oem0.inf, and committing
        ' zips the Mount folder back into the image.
        Assert.Contains("Windows/INF/oem0.inf", ImageEntries())
        Assert.Empty(Directory.EnumerateFileSystemEntries(MountFolder))
        ' A second unmount, with nothing mounted, must only report that state.
        Main.UnMountWIM(Image)
        Assert.Equal("No WIM mounted.", Main.Label_CurrentAction.Text)
    End Sub

    <Fact>
    Public Sub SaveRunsOnItsOwnThreadWhileTheConsoleScrollsToItsLastLine()
        Settings.DISMOutput = True
        Main.MountWIM(Image)
        Main.SaveImageCheck()
        Dim deadline = Date.Now.AddSeconds(30)
        Dim items = Main.ListBox_ConsoleOutput.Items
        ' The loop pumps messages with DoEvents so that selection changes queued from the worker
        ' thread can run, and it gives up after 30 seconds.
        Do While CStr(items(items.Count - 1)) <> "No images currently mounted by application." AndAlso Date.Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        ' One more pump runs any selection that was queued after the last line arrived.
        Application.DoEvents()
        Assert.False(Main.WIMMounted)
        Assert.Equal(items.Count - 1, Main.ListBox_ConsoleOutput.SelectedIndex)
    End Sub

    <Fact>
    Public Sub DiscardUnmountsAndLeavesTheImageAsItWas()
        ' The bytes are taken before mounting, so the later comparison proves that discarding
        ' wrote nothing back, even though added.txt had been added.
        Dim before = File.ReadAllBytes(Image)
        Main.MountWIM(Image)
        File.WriteAllText(MountFolder & "\added.txt", "added")
        Main.DiscardUnMountWIM(Image)
        Assert.False(Main.WIMMounted)
        Assert.Equal("", Main.TextBox_LoadedImage.Text)
        Assert.Equal(before, File.ReadAllBytes(Image))
        Assert.Empty(Directory.EnumerateFileSystemEntries(MountFolder))
    End Sub

    <Fact>
    Public Sub EachJobWaitsForTheRightMountState()
        ' A job that is refused must add no console lines, so the line count before and after is
        ' compared.
        Dim lines = Main.ListBox_ConsoleOutput.Items.Count
        Assert.Equal({"Nothing to save!"}, CloseMessageBoxes(Sub() Main.SaveImageCheck()))
        Assert.Equal({"Nothing to discard!"}, CloseMessageBoxes(Sub() Main.DiscardChangesCheck()))
        Assert.Equal({"No WIM mounted!"}, CloseMessageBoxes(Sub() Main.AddDriversCheck()))
        Assert.Equal(lines, Main.ListBox_ConsoleOutput.Items.Count)

        Main.MountWIM(Image)
        lines = Main.ListBox_ConsoleOutput.Items.Count
        Assert.Equal({"An Image is Already Open!"}, CloseMessageBoxes(Sub() Main.LoadImageCheck()))
        Assert.Equal(lines, Main.ListBox_ConsoleOutput.Items.Count)
        Assert.Equal(Image, Main.TextBox_LoadedImage.Text)
    End Sub
End Class
