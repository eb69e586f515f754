Imports System.IO

Public Class formDirectories

    ' Solid background for enabled text boxes (disabled ones show SystemColors.Control sheen otherwise)
    Private ReadOnly EnabledBack As Color = System.Drawing.Color.FromArgb(248, 248, 248)

    Public Sub New()

        InitializeComponent()
        AddHandler Me.Load, AddressOf formDirectories_Load

    End Sub

    Private Sub formDirectories_Load(sender As Object, e As EventArgs)

        ' The control arrays are not WithEvents, so their handlers are attached here.
        For i As Integer = 0 To 3
            AddHandler comBrowse(i).Click, AddressOf comBrowse_Click
            AddHandler comClear(i).Click, AddressOf comClear_Click
        Next
        For Each c In comClose : AddHandler c.Click, AddressOf comClose_Click : Next
        For Each c In opKeepOnTop : AddHandler c.CheckedChanged, AddressOf opKeepOnTop_Changed : Next

        txtMainPath.Text = GetSetting(App.Title, "Prefs", "MainPath", "")
        ' Fills the userDir labels with the saved folders that still exist.
        getUserPreferences("preferences")
        opKeepOnTop(If(LCase$(sortMode) = "yes", 1, 0)).Checked = True
        txtKeepOnTop.Text = CStr(keepOnTop)
        ApplyKeepOnTopUI()

    End Sub

    Private Sub comBrowse_Click(sender As Object, e As EventArgs)

        Dim whichBrowse As Integer, newPath As String
        ' Tag holds the row index 0 to 3, set in the designer, so it picks the matching userDir
        ' label.
        whichBrowse = CInt(CType(sender, Control).Tag)
        ' An empty result leaves the row's current folder unchanged.
        newPath = GetFolder(Me.Handle, App.Path, "Please select a folder:", False, False)
        If newPath <> "" Then userDir(whichBrowse).Text = newPath

    End Sub

    Private Sub comClear_Click(sender As Object, e As EventArgs)

        Dim whichClear As Integer
        whichClear = CInt(CType(sender, Control).Tag)
        userDir(whichClear).Text = ""

    End Sub

    Private Sub btnBrowseMain_Click(sender As Object, e As EventArgs) Handles btnBrowseMain.Click

        Dim startPath As String, newPath As String
        startPath = If(txtMainPath.Text <> "", txtMainPath.Text, App.Path)
        newPath = GetFolder(Me.Handle, startPath, "Select your Monster Truck Madness folder (where monster.exe is)", False, False)
        If newPath <> "" Then txtMainPath.Text = newPath

    End Sub

    Private Sub btnClearMain_Click(sender As Object, e As EventArgs) Handles btnClearMain.Click

        txtMainPath.Text = ""

    End Sub

    Private Sub opKeepOnTop_Changed(sender As Object, e As EventArgs)

        ApplyKeepOnTopUI()

    End Sub

    Private Sub ApplyKeepOnTopUI()

        ' If keep-on-top option selected in UI, enable the associated text field and label

        Dim sortOn As Boolean = opKeepOnTop(1).Checked
        txtKeepOnTop.Enabled = sortOn
        lblKeepOnTop.Enabled = sortOn
        ' A disabled box takes the group box's background so it blends in.
        txtKeepOnTop.BackColor = If(sortOn, EnabledBack, frmKeepOnTop.BackColor)

    End Sub

    Private Sub txtKeepOnTop_GotFocus(sender As Object, e As EventArgs) Handles txtKeepOnTop.Enter

        ' Sort of like JavaScript selection, highlights all the text in the field when
        ' given the focus, so that the default can just be typed over:

        txtKeepOnTop.SelectAll()

    End Sub

    Private Sub comClose_Click(sender As Object, e As EventArgs)

        Dim whichButton As Integer
        whichButton = CInt(CType(sender, Control).Tag)
        ' Only Save (Tag 1) stores anything. Cancel just closes.
        If whichButton = 1 Then SavePreferences() ' save button
        Me.Close()

    End Sub

    Private Sub SavePreferences()

        Dim i As Integer, tempStr As String, oldPath As String

        oldPath = mainPath

        ' Save main path

        Dim enteredPath As String = txtMainPath.Text.Trim
        ' A folder that doesn't exist is saved blank, which means using Zenlerio's own folder.
        If enteredPath <> "" AndAlso Directory.Exists(enteredPath) Then
            SaveSetting(App.Title, "Prefs", "MainPath", enteredPath)
        Else
            SaveSetting(App.Title, "Prefs", "MainPath", "")
            enteredPath = ""
        End If
        ' The trailing backslash is trimmed so "C:\Game\" and "C:\Game" compare equal below and
        ' don't force a reload.
        Dim newMainPath = If(enteredPath <> "", enteredPath.TrimEnd("\"c), App.Path.TrimEnd("\"c))

        ' Save folders to search

        For i = 0 To 3
            tempStr = "path(" & i & ")"
            userPaths(i) = userDir(i).Text
            ' Entries that fail doesFileExist are cleared and saved blank.
            If userPaths(i) <> "" AndAlso doesFileExist(userPaths(i)) Then
                SaveSetting(App.Title, "userDir", tempStr, userPaths(i))
            Else
                userPaths(i) = ""
                SaveSetting(App.Title, "userDir", tempStr, userPaths(i))
            End If
        Next

        ' Save keep-on-top preference

        sortMode = If(opKeepOnTop(1).Checked = True, "yes", "no")
        SaveSetting(App.Title, "Prefs", "SortMode", sortMode)
        Dim num As Integer
        ' Values of 6 or less, or non-numbers, fall back to 24. For example, "5" saves 24 and "30"
        ' saves 30.
        If Integer.TryParse(Trim(txtKeepOnTop.Text), num) AndAlso num > 6 Then
            keepOnTop = num
        Else
            keepOnTop = 24
        End If
        SaveSetting(App.Title, "Prefs", "KeepOnTop", CStr(keepOnTop))

        DontToggleSortModeJustSetTheSortMenuCheckMarks()

        ' Refresh
        If String.Equals(oldPath, newMainPath, StringComparison.OrdinalIgnoreCase) = False Then
            ' A different main folder (ignoring case) gets a full reload. Otherwise refreshing the
            ' list is enough.
            Form1.ReloadGame()
        Else
            Form1.menuRefresh_Click()
        End If

    End Sub

End Class
