' Stand-in for the Windows ADK's DISM (Deployment Image Servicing and Management, dism.exe), a
' Windows host program that this machine lacks. It serves the commands DALDETOR sends, on a plain
' image format of its own: an image file is a zip archive. The mounts (mount folder and image file,
' exactly as given) are kept in a state file under the user's local application data, so that a
' later run sees what an earlier one mounted.
Module Dism

    ''' <summary>A failure, printed as "Error: code" and a message.</summary>
    Private Class DismError
        Inherits Exception
        Public ReadOnly Code As String
        Public Sub New(code As String, message As String)
            MyBase.New(message)
            Me.Code = code
        End Sub
    End Class

    Private ReadOnly StateFile As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "dism-stand-in", "mounts.txt")
    Private Options As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Function Main(args As String()) As Integer
        Console.WriteLine()
        Console.WriteLine("Deployment Image Servicing and Management tool")
        Console.WriteLine("Version: stand-in")
        Console.WriteLine()
        ' "/Name:value" options, matched regardless of case; a value keeps any later colons.
        For Each arg In args
            Dim colon = arg.IndexOf(":"c)
            If colon < 0 Then
                Options(arg.TrimStart("/"c)) = ""
            Else
                Options(arg.Substring(0, colon).TrimStart("/"c)) = arg.Substring(colon + 1)
            End If
        Next
        Try
            If Options.ContainsKey("Get-MountedImageInfo") Then
                ListMounts()
            ElseIf Options.ContainsKey("Mount-Image") Then
                Mount(OptionValue("ImageFile"), OptionValue("MountDir"))
            ElseIf Options.ContainsKey("Add-Driver") Then
                AddDrivers(OptionValue("Image"), OptionValue("Driver"))
            ElseIf Options.ContainsKey("Unmount-Image") Then
                ' Without /Commit the image is always discarded here, whereas the real DISM
                ' refuses /Unmount-Image unless /Commit or /Discard is given.
                Unmount(OptionValue("MountDir"), Options.ContainsKey("Commit"))
            Else
                Throw New DismError("87", "The command is not known.")
            End If
        Catch ex As DismError
            Console.WriteLine()
            Console.WriteLine("Error: " & ex.Code)
            Console.WriteLine()
            Console.WriteLine(ex.Message)
            Return 1
        End Try
        Console.WriteLine("The operation completed successfully.")
        Return 0
    End Function

    Private Function OptionValue(name As String) As String
        If Not Options.ContainsKey(name) Then Throw New DismError("87", "The option /" & name & " is missing.")
        Return Options(name)
    End Function

    ''' <summary>The recorded mounts, each a mount folder and its image file.</summary>
    Private Function ReadMounts() As List(Of String())
        If Not File.Exists(StateFile) Then Return New List(Of String())
        Return File.ReadAllLines(StateFile).Where(Function(l) l <> "").Select(Function(l) l.Split(ControlChars.Tab)).ToList()
    End Function

    Private Sub WriteMounts(mounts As List(Of String()))
        Directory.CreateDirectory(Path.GetDirectoryName(StateFile))
        File.WriteAllLines(StateFile, mounts.Select(Function(m) m(0) & ControlChars.Tab & m(1)))
    End Sub

    Private Function FindMount(mounts As List(Of String()), mountDir As String) As String()
        Return mounts.FirstOrDefault(Function(m) String.Equals(m(0), mountDir, StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>Prints a title and progress from 0 to 100 percent around the work.</summary>
    Private Sub Progress(title As String, work As Action)
        Console.WriteLine(title)
        Console.WriteLine(" 0.0%")
        work()
        For percent = 10 To 100 Step 10
            Console.WriteLine(percent & ".0%")
        Next
    End Sub

    Private Sub ListMounts()
        Console.WriteLine("Mounted images:")
        Console.WriteLine()
        For Each m In ReadMounts()
            Console.WriteLine("Mount Dir : " & m(0))
            Console.WriteLine("Image File : " & m(1))
            ' The index is always printed as 1, since Mount never reads /Index; the real DISM
            ' requires /Index or /Name with /Mount-Image and reports the index that was mounted.
            Console.WriteLine("Image Index : 1")
            Console.WriteLine()
        Next
    End Sub

    Private Sub Mount(imageFile As String, mountDir As String)
        Dim mounts = ReadMounts()
        If Not File.Exists(imageFile) Then Throw New DismError("2", "The system cannot find the file specified.")
        If FindMount(mounts, mountDir) IsNot Nothing Then Throw New DismError("0xc1420127", "An image is already mounted in the folder.")
        If Not Directory.Exists(mountDir) Then Throw New DismError("3", "The system cannot find the path specified.")
        If Directory.EnumerateFileSystemEntries(mountDir).Any() Then Throw New DismError("145", "The mount folder is not empty.")
        Try
            Progress("Mounting image", Sub() ZipFile.ExtractToDirectory(imageFile, mountDir))
        Catch ex As InvalidDataException
            Throw New DismError("0xc1420130", "The file is not a valid image file.")
        End Try
        mounts.Add({mountDir, imageFile})
        WriteMounts(mounts)
    End Sub

    ''' <summary>Copies each .inf under the driver folder into the image's Windows\INF folder as oemN.inf.</summary>
    Private Sub AddDrivers(mountDir As String, driverFolder As String)
        If FindMount(ReadMounts(), mountDir) Is Nothing Then Throw New DismError("50", "The folder is not a mounted image.")
        Console.WriteLine("Searching for driver packages to install...")
        If Not Directory.Exists(driverFolder) Then Throw New DismError("3", "The system cannot find the path specified.")
        Dim packages As List(Of String)
        Try
            ' Subfolders are always searched here, even without /Recurse; the real DISM
            ' /Add-Driver only searches below the given folder when /Recurse is passed.
            packages = Directory.GetFiles(driverFolder, "*", SearchOption.AllDirectories).Where(Function(f) Path.GetExtension(f).Equals(".inf", StringComparison.OrdinalIgnoreCase)).ToList()
        Catch ex As UnauthorizedAccessException
            Throw New DismError("4", "Access is denied.")
        End Try
        If packages.Count = 0 Then Throw New DismError("2", "No driver packages were found in the folder.")
        Console.WriteLine("Found " & packages.Count & " driver package(s) to install.")
        Dim infFolder = Path.Combine(mountDir, "Windows", "INF")
        Directory.CreateDirectory(infFolder)
        For i = 1 To packages.Count
            Dim number = 0
            While File.Exists(Path.Combine(infFolder, "oem" & number & ".inf"))
                number += 1
            End While
            File.Copy(packages(i - 1), Path.Combine(infFolder, "oem" & number & ".inf"))
            Console.WriteLine("Installing " & i & " of " & packages.Count & " - " & packages(i - 1) & ": The driver package was successfully installed.")
        Next
    End Sub

    ''' <summary>With commit, writes the folder back into the image file first; either way empties the folder.</summary>
    Private Sub Unmount(mountDir As String, commit As Boolean)
        Dim mounts = ReadMounts()
        Dim mounted = FindMount(mounts, mountDir)
        If mounted Is Nothing Then Throw New DismError("50", "The request is not supported.")
        If commit Then
            Progress("Saving image", Sub()
                                         Dim saved = mounted(1) & ".saving"
                                         File.Delete(saved)
                                         ZipFile.CreateFromDirectory(mountDir, saved)
                                         File.Delete(mounted(1))
                                         File.Move(saved, mounted(1))
                                     End Sub)
        End If
        Progress("Unmounting image", Sub()
                                         For Each folder In Directory.GetDirectories(mountDir)
                                             Directory.Delete(folder, True)
                                         Next
                                         For Each entry In Directory.GetFiles(mountDir)
                                             File.Delete(entry)
                                         Next
                                     End Sub)
        mounts.Remove(mounted)
        WriteMounts(mounts)
    End Sub
End Module
