Imports Zenlerio

''' <summary>
''' Checks what the window shows when it first loads and what carries over between runs: the mounted
''' and available lists, the edition told from monster.exe's exact size, the pod limit read from
''' Monster.ini, saved bounds and preferences, and a second running copy closing at once.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub Start_ShowsPodiniLeftOtherPodsRightEditionAndLimit()
        Using game As New Game()
            Dim form = game.Start()
            Assert.Equal({"mudpit.pod", "dunes.pod", "Stock\startup.pod"}, Items(form.List1))
            Assert.Equal({"arctic.pod", "canyon.pod", "quarry.pod"}, Items(form.List2))
            ' The title names the edition that monster.exe's size matches.
            Assert.Equal("MTM2 Patched", form.Text)
            Assert.Equal("3/24", form.Label3.Text)
            Assert.Equal("3", form.Label4.Text)
            Assert.True(form.menuPrefs(2).Enabled)
        End Using
    End Sub

    <Theory>
    <InlineData(2455552, "MTM1 Patched")>
    <InlineData(2925569, "Unknown")>
    Public Sub Start_TellsTheEditionOnlyByExactSize(size As Integer, edition As String)
        Using game As New Game()
            ' Only the length changes. A size that matches no known edition gives Unknown, which
            ' disables menuPrefs(1), while MTM1 Patched disables menuReset.
            game.SetExeSize(size)
            Dim form = game.Start()
            Assert.Equal(edition, form.Text)
            Assert.Equal(edition <> "MTM1 Patched", form.menuReset.Enabled)
            Assert.Equal(edition <> "Unknown", form.menuPrefs(1).Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub PodLimit_IsTheFirstPositiveNumberOfAPodLimitLineElse99()
        Using game As New Game()
            MonsterINI = game.FileIn("system/Monster.ini")
            ' Case and spaces around the equals sign are ignored. 0 is skipped as not positive, so
            ' 150 wins over the later 30.
            game.Write("system/Monster.ini", "[Game]", "podLimit=0", "  PODLIMIT = 150", "podLimit=30")
            Assert.Equal(150, ReadPodLimitFromMonsterIni())
            game.Write("system/Monster.ini", "podLimit=99999999999")
            ' A number beyond Integer range, and a missing file, both fall back to 99.
            Assert.Equal(99, ReadPodLimitFromMonsterIni())
            File.Delete(MonsterINI)
            Assert.Equal(99, ReadPodLimitFromMonsterIni())
        End Using
    End Sub

    <Fact>
    Public Sub Preferences_AndWindowPlacementAreKeptBetweenRuns()
        Using game As New Game()
            Dim form = game.Start()
            form.Bounds = New Drawing.Rectangle(40, 30, 520, 440)
            form.menuToolbar.PerformClick()
            ' Closing through menuFile(6) stores the bounds and the toolbar choice, and the next
            ' Start reads them back.
            form.menuFile(6).PerformClick()
            form = game.Start()
            Assert.Equal(New Drawing.Rectangle(40, 30, 520, 440), form.Bounds)
            Assert.False(form.toolbarFrame.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub SecondCopy_ClosesAtOnce()
        Using game As New Game()
            Using first = game.Launch("")
                ' The wait gives the first copy time to start up. The second copy must then exit
                ' on its own while the first keeps running.
                Threading.Thread.Sleep(3000)
                Using second = game.Launch("")
                    Assert.True(second.WaitForExit(20000))
                End Using
                Assert.False(first.HasExited)
                first.Kill()
                first.WaitForExit()
            End Using
        End Using
    End Sub

End Class
