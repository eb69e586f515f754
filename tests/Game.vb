''' <summary>
''' A fresh stand-in game folder for each test (stubs/make-game.sh), saved as the main path with
''' every other preference cleared, and Form1 loaded the way Startup.Main loads it.
''' </summary>
Public Class Game
    Implements IDisposable

    Public ReadOnly Folder As String

    Shared Sub New()
        ' Saved settings and shortcuts go to a home folder of the tests' own.
        Environment.SetEnvironmentVariable("HOME", IO.Path.Combine(IO.Path.GetTempPath(), "zenlerio-home-" & Process.GetCurrentProcess().Id))
    End Sub

    Public Sub New()
        Folder = IO.Path.Combine(IO.Path.GetTempPath(), "zenlerio-" & Guid.NewGuid().ToString("N"))
        Run("bash", Quote(IO.Path.Combine(Stubs, "make-game.sh")) & " " & Quote(Folder))
        Try
            DeleteSetting("Zenlerio")
        Catch
        End Try
        SaveSetting("Zenlerio", "Prefs", "MainPath", Folder)
    End Sub

    Public Shared ReadOnly Property Stubs As String
        Get
            Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
            Do Until Directory.Exists(IO.Path.Combine(dir, "stubs"))
                dir = IO.Path.GetDirectoryName(dir.TrimEnd("/"c))
            Loop
            Return IO.Path.Combine(dir, "stubs")
        End Get
    End Property

    Public Shared Function Quote(s As String) As String
        Return """" & s & """"
    End Function

    Public Shared Function Run(exe As String, args As String, Optional dir As String = Nothing) As Integer
        Using p As Process = Process.Start(New ProcessStartInfo(exe, args) With {.UseShellExecute = False, .WorkingDirectory = If(dir, Environment.CurrentDirectory)})
            p.WaitForExit()
            Return p.ExitCode
        End Using
    End Function

    Public Function FileIn(name As String) As String
        Return IO.Path.Combine(Folder, name)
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
        Try
            Directory.Delete(Folder, True)
        Catch
        End Try
    End Sub

End Class
