''' <summary>
''' A fresh stand-in game folder for each test (stubs/make-game.sh), saved as the main path with
''' every other preference at its default, and Form1 loaded the way Startup.Main loads it.
''' </summary>
Public Class Game
    Implements IDisposable

    Public ReadOnly Folder As String

    Public Sub New()
        Folder = IO.Path.Combine(IO.Path.GetTempPath(), "zenlerio-" & Guid.NewGuid().ToString("N"))
        Dim make As New ProcessStartInfo("bash", """" & IO.Path.Combine(Stubs, "make-game.sh") & """ """ & Folder & """") With {.UseShellExecute = False}
        Process.Start(make).WaitForExit()
        For Each pref In {"MainPath=" & Folder, "ToolbarDisplay=yes", "ViewMode=2", "SortMode=no", "KeepOnTop=24"}
            SaveSetting("Zenlerio", "Prefs", pref.Split("="c)(0), pref.Split("="c)(1))
        Next
        For i = 0 To 3
            SaveSetting("Zenlerio", "userDir", "path(" & i & ")", "")
        Next
        SaveSetting("Zenlerio", "Window", "Width", "0")
        Modal.Seen.Clear()
    End Sub

    Private Shared ReadOnly Property Stubs As String
        Get
            Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
            Do Until Directory.Exists(IO.Path.Combine(dir, "stubs"))
                dir = IO.Path.GetDirectoryName(dir.TrimEnd("/"c))
            Loop
            Return IO.Path.Combine(dir, "stubs")
        End Get
    End Property

    Public Function FileIn(name As String) As String
        Return IO.Path.Combine(Folder, name)
    End Function

    ''' <summary>Writes a file of the game folder, one line for each text.</summary>
    Public Sub Write(name As String, ParamArray lines() As String)
        File.WriteAllText(FileIn(name), String.Join(vbCrLf, lines))
    End Sub

    ''' <summary>Gives monster.exe another size, and so the game another edition.</summary>
    Public Sub SetExeSize(size As Integer)
        Using exe As New FileStream(FileIn("monster.exe"), FileMode.Open)
            exe.SetLength(size)
        End Using
    End Sub

    ''' <summary>Starts the built program in the game folder, as a user starts it there.</summary>
    Public Function Launch(args As String) As Process
        For Each name In {"Zenlerio.exe", "Zenlerio.exe.config", "libkernel32.so"}
            File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name), FileIn(name), True)
        Next
        ' Mono splits the arguments as a Unix shell does, where a backslash escapes.
        Return Process.Start(New ProcessStartInfo("mono", "Zenlerio.exe " & args.Replace("\", "\\")) With {.UseShellExecute = False, .WorkingDirectory = Folder})
    End Function

    ''' <summary>The main window, loaded and shown as Startup.Main does.</summary>
    Public Function Start() As Global.Zenlerio.Form1
        Global.Zenlerio.My.MyProject.Forms.Form1 = Nothing
        Dim form As Global.Zenlerio.Form1 = Global.Zenlerio.My.MyProject.Forms.Form1
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            f.Dispose()
        Next
        For Each gameDir In {Folder, Folder & "-extra"}
            If Directory.Exists(gameDir) Then Directory.Delete(gameDir, True)
        Next
    End Sub

End Class

Public Module ListItems

    Public Function Items(list As ListBox) As String()
        Return list.Items.Cast(Of String)().ToArray()
    End Function

End Module
