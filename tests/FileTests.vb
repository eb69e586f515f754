Imports Zenlerio

''' <summary>
''' Drives the main window's file commands and checks what they leave in pod.ini, the window and the
''' dialogs. Each test builds a fresh game folder with Game, gets the window from Game.Start and
''' clicks menu or button entries by index. Before any click that raises a message box or file
''' dialog, a reply is queued with Modal.Answer, because the click blocks inside the modal loop
''' until the timer answers. Modal.Seen then holds the texts or titles shown, in order. pod.ini is
''' read back as its count line followed by one pod name per line.
''' </summary>
Public Class FileTests

    <Fact>
    Public Sub FileMenu_SaveSaveAndExitAndCancel()
        Using game As New Game()
            Dim podini = game.FileIn("pod.ini")
            ' The whole text is kept, so the check after closing catches any change at all, even
            ' in line endings.
            Dim before = File.ReadAllText(podini)
            Dim form = game.Start()
            ' Selecting the first pod on the right moves arctic.pod onto the mounted list; the
            ' change is only in memory until a save.
            form.List2.SelectedIndex = 0
            ' menuFile(6) closes the window, and the unchanged pod.ini shows it closes without
            ' saving.
            form.menuFile(6).PerformClick()
            Assert.True(form.IsDisposed)
            Assert.Equal(before, File.ReadAllText(podini))

            ' A fresh window rereads the untouched pod.ini, so arctic.pod is back on the right.
            form = game.Start()
            form.List2.SelectedIndex = 0
            ' menuFile(2) saves without closing: the count 4, then the four names in list order
            ' with arctic.pod last.
            form.menuFile(2).PerformClick()
            Assert.Equal({"4", "mudpit.pod", "dunes.pod", "Stock\startup.pod", "arctic.pod"}, File.ReadAllLines(podini))
            form.List1.SelectedIndex = 0
            ' After mudpit.pod is unmounted, commFile(1) saves and closes, so the count drops to
            ' 3.
            form.commFile(1).PerformClick()
            Assert.True(form.IsDisposed)
            Assert.Equal({"3", "dunes.pod", "Stock\startup.pod", "arctic.pod"}, File.ReadAllLines(podini))

            ' pod.ini on a full disk: the failed save is shown.
            form = game.Start()
            File.Delete(podini)
            ' A symlink to the Linux /dev/full device makes every write fail for lack of space.
            ' The OK answer is queued first because the error box blocks PerformClick.
            Process.Start("ln", "-s /dev/full " & podini).WaitForExit()
            Modal.Answer(Sub(box) Modal.Click(box, "OK"))
            form.menuFile(2).PerformClick()
            ' Single also requires that exactly one message was shown.
            Assert.StartsWith("Could not write", Modal.Seen.Single())
        End Using
    End Sub

    <Fact>
    Public Sub MissingPodini_GivesTheStockListAndClosingOffersToCreateIt()
        Using game As New Game()
            File.Delete(game.FileIn("pod.ini"))
            Dim form = game.Start()
            ' With no pod.ini, the left list falls back to the 20 stock names, the same count the
            ' full stock list gives.
            Assert.Equal(20, form.List1.Items.Count)
            Assert.False(form.menuFile(0).Enabled)
            ' Yes is queued before Close because the create prompt is modal.
            Modal.Answer(Sub(box) Modal.Click(box, "Yes"))
            form.Close()
            Assert.Equal({"Pod.ini does not exist." & vbCrLf & "Do you want to create it now?"}, Modal.Seen)
            ' Skip(1) drops the count line; the remaining lines must match the window's list in
            ' order.
            Assert.Equal(Items(form.List1), File.ReadAllLines(game.FileIn("pod.ini")).Skip(1))
        End Using
    End Sub

    <Fact>
    Public Sub SaveAsAndOpen_ExportAndImportThroughTheFileDialogs()
        Using game As New Game()
            Dim form = game.Start()
            ' Save writes the unchanged list, with its count, to a new file under ini.
            Modal.Answer(Sub(dialog) Modal.Choose(dialog, game.FileIn("ini/mine.ini"), "Save"))
            form.menuFile(3).PerformClick()
            Assert.Equal({"3", "mudpit.pod", "dunes.pod", "Stock\startup.pod"}, File.ReadAllLines(game.FileIn("ini/mine.ini")))

            Modal.Answer(Sub(dialog) Modal.Choose(dialog, game.FileIn("ini/race.ini"), "Open"))
            ' Opening race.ini mounts its three pods, and the two pods it leaves out go to the
            ' right.
            form.menuFile(1).PerformClick()
            Assert.Equal({"canyon.pod", "quarry.pod", "arctic.pod"}, Items(form.List1))
            Assert.Equal({"dunes.pod", "mudpit.pod"}, Items(form.List2))
        End Using
    End Sub

    <Fact>
    Public Sub CancelledDialogs_ChangeNothing()
        Using game As New Game()
            Dim form = game.Start()
            ' Each dialog needs its own Answer, since the timer disposes itself after the first
            ' modal window it finds.
            Modal.Answer(Sub(dialog) Modal.Click(dialog, "Cancel"))
            form.menuFile(1).PerformClick()
            Modal.Answer(Sub(dialog) Modal.Click(dialog, "Cancel"))
            form.menuFile(3).PerformClick()
            Assert.Equal({"Open File", "Save File"}, Modal.Seen)
            Assert.Equal({"mudpit.pod", "dunes.pod", "Stock\startup.pod"}, Items(form.List1))
            ' Only race.ini in the ini folder shows that the cancelled Save File wrote nothing.
            Assert.Equal({"race.ini"}, Directory.GetFiles(game.FileIn("ini")).Select(AddressOf IO.Path.GetFileName))

            form.menuPrefs(3).PerformClick()
            Dim paths = Global.Zenlerio.My.MyProject.Forms.formDirectories
            Modal.Answer(Sub(dialog) Modal.Click(dialog, "Cancel"))
            ' Cancelling Browse leaves the main path box at the game folder, which Game saved as
            ' MainPath.
            paths.btnBrowseMain.PerformClick()
            Assert.Equal(game.Folder, paths.txtMainPath.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SaveAndLaunch_WritesPodiniAndStartsTheGameInItsFolder()
        Using game As New Game()
            Dim form = game.Start()
            form.List2.SelectedIndex = 0
            ' commFile(0) saves, closes and starts monster.exe.
            form.commFile(0).PerformClick()
            Assert.True(form.IsDisposed)
            Dim ran = game.FileIn("monster-ran.txt")
            ' monster.exe runs as a separate process, so the loop polls up to 100 times at 100 ms
            ' (about 10 seconds) until its file has five lines.
            For i = 1 To 100
                If File.Exists(ran) AndAlso File.ReadAllLines(ran).Length = 5 Then Exit For
                Threading.Thread.Sleep(100)
            Next
            ' Line one is the folder monster.exe ran in; the next four are the pod names it found.
            Assert.Equal({"monster.exe ran in " & game.Folder, "mudpit.pod", "dunes.pod", "Stock\startup.pod", "arctic.pod"}, File.ReadAllLines(ran))
        End Using
    End Sub

    <Fact>
    Public Sub Notepad_WritesPodiniAndCloses()
        Using game As New Game()
            Dim form = game.Start()
            form.List1.SelectedIndex = 0
            ' toolbar(8) writes pod.ini with mudpit.pod unmounted and closes the window.
            form.toolbar(8).PerformClick()
            Assert.True(form.IsDisposed)
            Assert.Equal({"2", "dunes.pod", "Stock\startup.pod"}, File.ReadAllLines(game.FileIn("pod.ini")))
        End Using
    End Sub

    <Fact>
    Public Sub CheckINI_AddsTheExtensionOnlyWhenMissing()
        ' The uppercase case shows the extension check ignores case, and an empty name gets no
        ' extension.
        Assert.Equal("mine.ini", checkINI("mine"))
        Assert.Equal("MINE.INI", checkINI("MINE.INI"))
        Assert.Equal("", checkINI(""))
    End Sub

End Class
