Imports Zenlerio

Public Class DialogTests

    <Fact>
    Public Sub SetPaths_OpensFilledBrowsesClearsAndSavesThenReloads()
        Using game As New Game()
            ' Its path is longer than the 164 characters the program keeps for a short path.
            Dim extra = Directory.CreateDirectory(game.Folder & "-extra/" & New String("x"c, 170)).FullName
            File.WriteAllText(IO.Path.Combine(extra, "bonus.pod"), "")
            SaveSetting("Zenlerio", "userDir", "path(1)", extra)
            Dim form = game.Start()
            Dim bonus = extra & "\bonus.pod"
            form.List2.SelectedIndex = Array.IndexOf(Items(form.List2), bonus)
            Assert.Contains(bonus, Items(form.List1))

            form.toolbar(6).PerformClick()
            Dim paths = Global.Zenlerio.My.MyProject.Forms.formDirectories
            Assert.Equal(game.Folder, paths.txtMainPath.Text)
            Assert.Equal(extra, paths.userDir(1).Text)
            Assert.True(paths.opKeepOnTop(0).Checked)
            Assert.False(paths.txtKeepOnTop.Enabled)
            Modal.Answer(Sub(dialog) Modal.Click(dialog, "OK"))
            paths.comBrowse(0).PerformClick()
            Assert.Equal(Global.Zenlerio.App.Path, paths.userDir(0).Text)
            paths.comClear(1).PerformClick()
            paths.opKeepOnTop(1).Checked = True
            paths.txtKeepOnTop.Text = "8"
            paths.comClose(1).PerformClick()
            Assert.True(paths.IsDisposed)
            Assert.Equal(Global.Zenlerio.App.Path, GetSetting("Zenlerio", "userDir", "path(0)"))

            form = game.Start()
            Assert.DoesNotContain(bonus, Items(form.List2))
            Assert.Equal(8, keepOnTop)
            Assert.True(form.menuSort.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub SetPaths_SavesAMissingFolderBlankAndASmallKeepOnTopAs24()
        Using game As New Game()
            Dim form = game.Start()
            form.menuPrefs(3).PerformClick()
            Dim paths = Global.Zenlerio.My.MyProject.Forms.formDirectories
            paths.txtMainPath.Text = game.Folder & "-missing"
            paths.txtKeepOnTop.Text = "6"
            paths.comClose(1).PerformClick()
            Assert.Equal("", GetSetting("Zenlerio", "Prefs", "MainPath"))
            Assert.Equal("24", GetSetting("Zenlerio", "Prefs", "KeepOnTop"))
            Assert.Equal("Unknown", form.Text)
        End Using
    End Sub

    <Fact>
    Public Sub FontsAndThings_ReadsAndWritesMonsterIni()
        Using game As New Game()
            Dim form = game.Start()
            form.menuPrefs(2).PerformClick()
            Dim fonts = Global.Zenlerio.My.MyProject.Forms.formMonster
            Assert.Equal("Arial,Arial,Arial Bold", fonts.labelVal(2).Text)
            Assert.Equal("-10,-10,-26", fonts.labelVal(7).Text)
            Assert.True(fonts.opLoc(0).Checked)
            Assert.True(fonts.chkThings(0).Checked)
            Assert.False(fonts.commFont(1).Enabled)

            fonts.Combo1.SelectedIndex = 6
            Modal.Answer(Sub(dialog) Modal.Click(dialog, "OK"))
            fonts.commFont(0).PerformClick()
            Dim picked = fonts.labelVal(0).Text
            Assert.Matches("^(.+),\1,\1", picked)
            fonts.Command(1).PerformClick()
            Dim ini = File.ReadAllText(game.FileIn("system/Monster.ini"))
            Assert.Contains("gOSFontName_SmallLCD=" & picked & vbCrLf, ini)
            Assert.Contains("gOSFontName_Large=Lucida Console,Lucida Console,Lucida Console Bold" & vbCrLf, ini)
            Assert.Contains("latencyDisplay=2" & vbCrLf & "showHiddenTrack=0", ini)

            form.menuPrefs(2).PerformClick()
            fonts = Global.Zenlerio.My.MyProject.Forms.formMonster
            Assert.Equal(picked, fonts.labelVal(0).Text)
            Assert.Equal("-10,-10,-28", fonts.labelVal(7).Text)
        End Using
    End Sub

    <Fact>
    Public Sub FontsAndThings_SavingWithTheMasterSwitchOffWritesTheStockValues()
        Using game As New Game()
            Dim form = game.Start()
            form.menuPrefs(2).PerformClick()
            Dim fonts = Global.Zenlerio.My.MyProject.Forms.formMonster
            fonts.chkValue(0).Checked = False
            Assert.False(fonts.Combo1.Enabled)
            fonts.chkThings(2).Checked = True
            fonts.Command(1).PerformClick()
            Dim ini = File.ReadAllText(game.FileIn("system/Monster.ini"))
            Assert.Contains("gOSFontUseGlobal=0" & vbCrLf & "gOSFontUse_SmallLCD=0", ini)
            Assert.Contains("gOSFontSize_SmallLCD=-9,-9,-16", ini)
            Assert.Contains("showHiddenTrack=0", ini)
        End Using
    End Sub

    Private Shared Function Shown(labels() As Label, values() As Label) As Dictionary(Of String, String)
        Dim result As New Dictionary(Of String, String)
        For i = 0 To labels.Length - 1
            If labels(i).Text <> "" Then result(labels(i).Text) = values(i).Text
        Next
        Return result
    End Function

    <Fact>
    Public Sub RegistryInfo_ResetsTheEditionAndSetsAndClearsTheUtilities()
        Using game As New Game()
            Dim form = game.Start()
            form.menuPrefs(1).PerformClick()
            Dim reg = Global.Zenlerio.My.MyProject.Forms.FormReg
            Assert.Equal("Registry Values for MTM2 Patched", reg.Text)
            Assert.False(reg.menuRegistry(1).Enabled)
            reg.menuRegistry(2).PerformClick()
            Assert.Equal(game.Folder, Shown(reg.mLabel, reg.mValue)("InstalledPath"))
            Assert.Equal("monster.exe", Shown(reg.dpLabel, reg.dpValue)("File"))
            Assert.Equal(game.Folder & "\UNINSTAL.EXE", Shown(reg.uLabel, reg.uValue)("UninstallString"))

            reg.menuEx(2).PerformClick()
            Assert.Equal("ZENLERIO", Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\SoftParts\Traxx\1.0").GetValue("Name"))
            Modal.Answer(Sub(box) Modal.Click(box, "OK"))
            reg.menuEx(1).PerformClick()
            Assert.Null(Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\SoftParts\Traxx\1.0"))
            reg.menuEx(4).PerformClick()
            Modal.Answer(Sub(box) Modal.Click(box, "OK"))
            reg.menuEx(3).PerformClick()
            Assert.Equal({"Traxx key deleted!", "C-pod key deleted!"}, Modal.Seen)
        End Using
    End Sub

    <Theory>
    <InlineData(2455552, 1, "InstalledTo", "DisplayName", "Microsoft Monster Truck Madness")>
    <InlineData(2918400, 3, "InstallationDirectory", "DisplayName", "Microsoft Monster Truck Madness 2 Trial")>
    Public Sub RegistryInfo_WritesAndReadsBackEachEditionsValues(size As Integer, reset As Integer, pathName As String, uninstallName As String, uninstallValue As String)
        Using game As New Game()
            game.SetExeSize(size)
            Dim form = game.Start()
            form.menuPrefs(1).PerformClick()
            Dim reg = Global.Zenlerio.My.MyProject.Forms.FormReg
            Assert.True(reg.menuRegistry(reset).Enabled)
            reg.menuRegistry(reset).PerformClick()
            Assert.Equal(game.Folder, Shown(reg.mLabel, reg.mValue)(pathName))
            Assert.Equal(uninstallValue, Shown(reg.uLabel, reg.uValue)(uninstallName))
            Assert.Equal(reset = 3, Shown(reg.dpLabel, reg.dpValue).ContainsKey("Guid"))
        End Using
    End Sub

    <Fact>
    Public Sub About_ShowsTitleVersionDescriptionAndTriesTheHomePage()
        Using game As New Game()
            Dim form = game.Start()
            form.menuAbout.PerformClick()
            Dim about = Global.Zenlerio.My.MyProject.Forms.FormAbout
            Assert.Equal("Zenlerio", about.lblTitle.Text)
            Assert.Equal("v1.0.0", about.lblVersion.Text)
            Assert.Equal("Manages a game folder's pod list", about.lblDescription.Text)
            GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                .Invoke(about.lnkHome, {New LinkLabelLinkClickedEventArgs(about.lnkHome.Links(0))})
            Assert.False(about.lnkHome.LinkVisited)
            about.btnOK.PerformClick()
            Assert.True(about.IsDisposed)
        End Using
    End Sub

End Class
