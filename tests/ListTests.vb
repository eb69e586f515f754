Imports Zenlerio

''' <summary>
''' Checks how pods move between the mounted list on the left (List1) and the available list on the
''' right (List2), and the rules kept along the way: the pod limit, filtering of pod.ini entries,
''' case-blind sorting, refresh, clipboard export and the stock lists. Selecting an index in either
''' list moves that pod to the other list, and Label3 shows the mounted count over the limit. Every
''' test except the Quicksort one starts from a fresh Game folder with dunes.pod, mudpit.pod and
''' Stock\startup.pod mounted, and arctic.pod, canyon.pod and quarry.pod available.
''' </summary>
Public Class ListTests

    <Fact>
    Public Sub Click_MountsAndUnmountsPods()
        Using game As New Game()
            Dim form = game.Start()
            form.List2.SelectedIndex = 0
            ' A mounted pod is appended at the end, because the left list keeps load order.
            Assert.Equal({"mudpit.pod", "dunes.pod", "Stock\startup.pod", "arctic.pod"}, Items(form.List1))
            form.List1.SelectedIndex = 0
            ' mudpit.pod lands between canyon.pod and quarry.pod, so the right list stays
            ' alphabetical.
            Assert.Equal({"canyon.pod", "mudpit.pod", "quarry.pod"}, Items(form.List2))
            ' Three pods are mounted, against the limit of 24 that the default folder gives.
            Assert.Equal("3/24", form.Label3.Text)
            Assert.Equal("3", form.Label4.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PodLimit_RefusesAMountWhenFull_InBothViews()
        Using game As New Game()
            game.Write("system/Monster.ini", "podLimit=3")
            Dim form = game.Start()
            Modal.Answer(Sub(box) Modal.Click(box, "OK"))
            ' A podLimit of 3 equals the three pods already mounted, so the first mount is refused
            ' with a message and both lists keep three pods.
            form.List2.SelectedIndex = 0
            Assert.Equal({"MTM2 Patched pod limit is 3 pods"}, Modal.Seen)
            Assert.Equal(3, form.List1.Items.Count)
            Assert.Equal(3, form.List2.Items.Count)

            form.menuViewmode.PerformClick()
            Modal.Answer(Sub(box) Modal.Click(box, "OK"))
            ' In checklist view the same refusal raises a second message, and the check on
            ' arctic.pod is undone.
            form.List3.SetItemChecked(form.List3.Items.IndexOf("arctic.pod"), True)
            Assert.Equal(2, Modal.Seen.Count)
            Assert.Equal({"mudpit.pod", "dunes.pod", "Stock\startup.pod"}, form.List3.CheckedItems.Cast(Of String)())
        End Using
    End Sub

    <Fact>
    Public Sub Podini_DropsBadNamesDuplicatesAndEntriesPastTheCountOrLimit()
        Using game As New Game()
            game.Write("system/Monster.ini", "podLimit=5")
            game.Write("with space.pod")
            ' The count is 6 and the limit is 5, so canyon.pod, the sixth entry, falls past the
            ' limit. Of the first five entries, the second dunes.pod is a duplicate, "with
            ' space.pod" is rejected for its space even though the file exists, and gone.pod has
            ' no file, leaving dunes.pod and mudpit.pod.
            game.Write("pod.ini", "6", "dunes.pod", "dunes.pod", "with space.pod", "gone.pod", "mudpit.pod", "canyon.pod")
            Dim form = game.Start()
            Assert.Equal({"dunes.pod", "mudpit.pod"}, Items(form.List1))
            Assert.Equal({"arctic.pod", "canyon.pod", "quarry.pod"}, Items(form.List2))

            game.Write("pod.ini", "three", "dunes.pod")
            ' A count line that is not a number makes readPodini mount nothing, even though
            ' dunes.pod is valid.
            readPodini()
            Assert.Empty(form.List1.Items)
        End Using
    End Sub

    <Fact>
    Public Sub Quicksort_IgnoresCaseAndKeepsTheFirstEntriesInPlace()
        Dim list As New VB6ListBox()
        For Each name In {"z.pod", "y.pod", "c.pod", "B.pod", "a.pod"}
            list.AddItem(name)
        Next
        ' Sorting from index 2 leaves z.pod and y.pod on top. The order a, B, c shows that case is
        ' ignored; an ordinal sort would put B first.
        Quicksort(list, 2, list.ListCount - 1)
        Assert.Equal({"z.pod", "y.pod", "a.pod", "B.pod", "c.pod"}, Items(list))
    End Sub

    <Fact>
    Public Sub Refresh_DropsGonePodsAndRescansFolders()
        Using game As New Game()
            Dim form = game.Start()
            File.Delete(game.FileIn("dunes.pod"))
            File.Delete(game.FileIn("canyon.pod"))
            game.Write("new.pod")
            ' Refresh drops the deleted dunes.pod from the left and canyon.pod from the right, and
            ' places new.pod in sorted order.
            form.menuRefresh.PerformClick()
            Assert.Equal({"mudpit.pod", "Stock\startup.pod"}, Items(form.List1))
            Assert.Equal({"arctic.pod", "new.pod", "quarry.pod"}, Items(form.List2))
        End Using
    End Sub

    <Fact>
    Public Sub Clipboard_CopiesCountAndNamesOfEitherList()
        Using game As New Game()
            Dim form = game.Start()
            form.menuClipboard(1).PerformClick()
            ' Each copy is the count line, then the names, ending with a trailing CRLF.
            Assert.Equal(String.Join(vbCrLf, "3", "mudpit.pod", "dunes.pod", "Stock\startup.pod", ""), Clipboard.GetText())
            form.menuClipboard(2).PerformClick()
            Assert.Equal(String.Join(vbCrLf, "3", "arctic.pod", "canyon.pod", "quarry.pod", ""), Clipboard.GetText())
        End Using
    End Sub

    <Fact>
    Public Sub StockLists_LookInFixesThenStockThenTheRoot()
        Using game As New Game()
            ' ui.pod is moved from Stock to the root, so the short stock list finds it there,
            ' after the Fixes and Stock entries.
            File.Delete(game.FileIn("Stock/ui.pod"))
            game.Write("ui.pod")
            Dim form = game.Start()
            form.menuRestore(2).PerformClick()
            Assert.Equal({"Fixes\fixmore4.pod", "Stock\startup.pod", "Stock\music.pod", "Stock\sound.pod",
                          "Stock\truck2.pod", "Stock\cockpit.pod", "ui.pod"}, Items(form.List1))
            ' menuRestore(1) mounts the full stock list of 20, ending with Stock\summit3.pod.
            form.menuRestore(1).PerformClick()
            Assert.Equal("20/24", form.Label3.Text)
            Assert.Equal("Stock\summit3.pod", form.List1.Items(19))
        End Using
    End Sub

    <Fact>
    Public Sub View_TogglesToolbarChecklistAndAlphabetizeBelowKeepOnTop()
        Using game As New Game()
            SaveSetting("Zenlerio", "Prefs", "SortMode", "yes")
            SaveSetting("Zenlerio", "Prefs", "KeepOnTop", "1")
            Dim form = game.Start()
            Assert.Equal({"mudpit.pod", "dunes.pod", "Stock\startup.pod"}, Items(form.List1))
            form.List2.SelectedIndex = 0
            ' With sorting on and KeepOnTop at 1, mudpit.pod stays first and the rest, including
            ' the new arctic.pod, are alphabetized below it.
            Assert.Equal({"mudpit.pod", "arctic.pod", "dunes.pod", "Stock\startup.pod"}, Items(form.List1))
            form.menuSort.PerformClick()
            Assert.False(form.menuSort.Checked)
            Assert.Equal("no", GetSetting("Zenlerio", "Prefs", "SortMode"))

            form.menuToolbar.PerformClick()
            Assert.False(form.toolbarFrame.Visible)
            Assert.Equal("no", GetSetting("Zenlerio", "Prefs", "ToolbarDisplay"))

            form.menuViewmode.PerformClick()
            Assert.True(form.List3.Visible)
            Assert.Equal({"mudpit.pod", "dunes.pod", "Stock\startup.pod"}, form.List3.CheckedItems.Cast(Of String)())
            form.List3.SetItemChecked(form.List3.Items.IndexOf("canyon.pod"), True)
            ' Lets the window process the check before Label3 is read.
            Application.DoEvents()
            Assert.Equal("4/24", form.Label3.Text)
        End Using
    End Sub

End Class
