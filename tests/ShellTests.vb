Imports Zenlerio

''' <summary>
''' Covers desktop shortcuts, the shell verbs written under the registry's inifile class, and the
''' command-line switches of the built program. Menu tests run in-process. Command-line tests start
''' the program under mono through Game.Launch and judge it by whether it exits in time and what it
''' leaves in pod.ini or on the desktop.
''' </summary>
Public Class ShellTests

    Private Shared ReadOnly Property Desktop As String
        Get
            ' Shortcut files are looked for here and read as key=value text lines.
            Return IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "Desktop")
        End Get
    End Property

    <Fact>
    Public Sub Shortcuts_CreateAndDeleteWithCheckMarks_AndShellVerbsCountedInAndOut()
        Using game As New Game()
            Dim form = game.Start()
            Dim link = IO.Path.Combine(Desktop, "Zenlerio.lnk")
            ' Each click toggles: the first creates the shortcut and checks the menu entry, the
            ' second deletes it and clears the check.
            form.menuShortcuts(1).PerformClick()
            Assert.True(form.menuShortcuts(1).Checked)
            Assert.Contains("TargetPath=" & Global.Zenlerio.App.Path & "\Zenlerio.exe", File.ReadAllLines(link))
            form.menuShortcuts(1).PerformClick()
            Assert.False(form.menuShortcuts(1).Checked)
            Assert.False(File.Exists(link))
            form.menuShortcuts(2).PerformClick()
            Assert.True(form.menuShortcuts(2).Checked)
            form.menuShortcuts(2).PerformClick()
            Assert.False(form.menuShortcuts(2).Checked)

            Modal.Answer(Sub(box) Modal.Click(box, "OK"))
            form.menuShortcuts(5).PerformClick()
            Dim command = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("inifile\shell\zenlerioI\command")
            ' The command quotes the exe path and passes the clicked file, quoted, after /install.
            Assert.Equal("""" & Global.Zenlerio.App.Path & "\Zenlerio.exe"" /install ""%1""", command.GetValue(""))
            form.menuPrefs(1).PerformClick()
            Modal.Answer(Sub(box) Modal.Click(box, "OK"))
            Global.Zenlerio.My.MyProject.Forms.FormReg.menuEx(6).PerformClick()
            ' Registering and removing each show one box, and each reports 6 of 6 verbs.
            Assert.Equal({"Registered 6 of 6", "removed 6 of 6"}, Modal.Seen)
            Assert.Null(Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("inifile\shell\zenlerioI"))
        End Using
    End Sub

    <Fact>
    Public Sub CommandLine_InstallsOrPutsAShortcutOnTheDesktopAndCloses()
        Using game As New Game()
            File.Copy(game.FileIn("ini/race.ini"), game.FileIn("ini/my race.ini"))
            ' The quoted path with a space must install race.ini's list into pod.ini, and the
            ' program must exit on its own within 20 seconds.
            Using install = game.Launch("/install ""ini\my race.ini""")
                Assert.True(install.WaitForExit(20000))
            End Using
            Assert.Equal({"3", "canyon.pod", "quarry.pod", "arctic.pod"}, File.ReadAllLines(game.FileIn("pod.ini")))
            Using desktop = game.Launch("/desktop ini\race.ini")
                Assert.True(desktop.WaitForExit(20000))
            End Using
            ' The shortcut is named after the ini file and passes /i with the path.
            Assert.Contains("Arguments=/i ini\race.ini", File.ReadAllLines(IO.Path.Combine(Desktop, "race.ini.lnk")))
        End Using
    End Sub

    <Theory>
    <InlineData("/open ini\race.ini")>
    <InlineData("ini\race.ini")>
    <InlineData("/installini\race.ini")>
    <InlineData("/x ini\race.ini")>
    <InlineData("/install ini\race.txt")>
    <InlineData("/install ini\gone.ini")>
    Public Sub CommandLine_OpenAndRefusedSwitchesStartTheWindowAndWriteNothing(args As String)
        Using game As New Game()
            File.Copy(game.FileIn("ini/race.ini"), game.FileIn("ini/race.txt"))
            Dim before = File.ReadAllText(game.FileIn("pod.ini"))
            Using program = game.Launch(args)
                ' Still running after 4 seconds means the window stayed open, so the process is
                ' killed. In every case, including /open, pod.ini must be unchanged.
                Assert.False(program.WaitForExit(4000))
                program.Kill()
                program.WaitForExit()
            End Using
            Assert.Equal(before, File.ReadAllText(game.FileIn("pod.ini")))
        End Using
    End Sub

End Class
