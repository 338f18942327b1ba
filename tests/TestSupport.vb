<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Helpers shared by the tests: message boxes closed by the test itself, and a fresh start.</summary>
Friend Module TestSupport

    Friend ReadOnly Property Forms As DALDETOR.My.MyProject.MyForms
        Get
            Return DALDETOR.My.MyProject.Forms
        End Get
    End Property

    Friend ReadOnly Property Settings As DALDETOR.My.MySettings
        Get
            Return DALDETOR.My.Settings
        End Get
    End Property

    ''' <summary>Runs the action, closing every message box it opens; returns their captions.</summary>
    Friend Function CloseMessageBoxes(action As Action) As List(Of String)
        Dim captions As New List(Of String)
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub()
                                    For Each box In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                                        captions.Add(box.Text)
                                        box.Close()
                                    Next
                                End Sub
        closer.Start()
        Try
            action()
        Finally
            closer.Dispose()
        End Try
        Return captions
    End Function

    ''' <summary>A past first run with the DISM stand-in chosen, nothing mounted and an empty Mount folder.</summary>
    Friend Sub StartAfterFirstRun()
        Dim data = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        If Directory.Exists(Path.Combine(data, "DALDETOR")) Then Directory.Delete(Path.Combine(data, "DALDETOR"), True)
        File.Delete(Path.Combine(data, "dism-stand-in", "mounts.txt"))
        Settings.FirstRun = False
        Settings.DISMOutput = False
        Settings.ADKPath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "dism.exe")
    End Sub
End Module
