Public Class Form1

   '2019.10.04  started v3 code base
   Private forceClose As Boolean
   '  "InListMove" is a recursion guard flag used to *prevent infinite
   '  "Click event" loops between "List1, List2, List3" during sorting.
   Private inListMove As Boolean

   ''' <summary>
   ''' Call once only: each call adds one more handler to every item, and a click would then run
   ''' that many times.
   ''' </summary>
   Private Sub WireEvents()
      Dim I As Integer
      '  toolbar buttons:
      For I = 0 To 10
         AddHandler toolbar(I).Click, AddressOf toolbar_Click
      Next I
      '  save buttons:
      For I = 0 To 2
         AddHandler commFile(I).Click, AddressOf commFile_Click
      Next I
      '  file menu items:
      For I = 0 To 6
         AddHandler menuFile(I).Click, AddressOf menuFile_Click
      Next I
      '  clipboard menu items:
      For I = 1 To 2
         AddHandler menuClipboard(I).Click, AddressOf menuClipboard_Click
         AddHandler menuRestore(I).Click, AddressOf menuRestore_Click
      Next I
      '  shortcuts menu items
      For Each I In {1, 2, 3, 5}
         If menuShortcuts(I) IsNot Nothing Then
            AddHandler menuShortcuts(I).Click, AddressOf menuShortcuts_Click
         End If
      Next I
      '  preferences menu items:
      For I = 1 To 3
         AddHandler menuPrefs(I).Click, AddressOf menuPrefs_Click
      Next I
   End Sub

   Private Sub Form1_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
      WireEvents()
      ' Kept hidden so command-line runs that close at once never show the form.
      Visible = False
      If App.PrevInstance Then
         forceClose = True
         Me.Close()
         Exit Sub
      End If
      '  apply current path settings
      applyMainPath()
      '  restore window if one was saved
      RestoreWindowState()
      '  load default user settings
      getUserPreferences("")
      '  get current game version
      getCurrentVersion()
      '  setup call for loading the app
      Dim sStub As String = "", sData As String = ""
      ' "install" and "desktop" do their work and then close without ever showing the form; "open"
      ' imports and stays open.
      If getCommandLine(sStub, sData) = True Then
         Select Case sStub
            Case "open"
               readPodini("import", sData)
            Case "install"
               readPodini("import", sData)
               writePodini("")
               forceClose = True
            Case "desktop"
               shortcutINI(sData)
               forceClose = True
            Case Else
               readPodini("", "")
         End Select
      Else
         readPodini("", "")
      End If
      If forceClose = True Then
         Me.Close()
         Exit Sub
      End If
      Text = MTM_VERSION
      '  set window position and size
      Zenlerio.Resize.resizeMainWindow()
      '  populate form:
      getPods()
      Visible = True
      commFile(1).Focus()
   End Sub

   Private Sub Form1_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
      Zenlerio.Resize.resizeMainWindow()
   End Sub

   Private Sub Form1_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
      ' A forced close comes from a second instance or a silent command-line run with a hidden
      ' window, so window placement and lastCall are not written then.
      If forceClose = False Then
         '  save window position and size:
         SaveWindowState()
         doesPodiniExist("lastCall")
      End If
   End Sub

   '  configure window position and size:
   Private Sub RestoreWindowState()
      ' CInt throws on a non-numeric stored value; the Catch leaves the designer size and position
      ' in place.
      Try
         Dim w As Integer, h As Integer, l As Integer, t As Integer
         ' Reads under "Zenlerio" while SaveWindowState writes under App.Title; both must name the
         ' same key for the placement to carry over.
         w = CInt(GetSetting("Zenlerio", "Window", "Width", "0"))
         h = CInt(GetSetting("Zenlerio", "Window", "Height", "0"))
         ' Zero, which is the default when nothing was ever saved, keeps the designer's
         ' CenterScreen start.
         If w <= 0 OrElse h <= 0 Then Exit Sub
         l = CInt(GetSetting("Zenlerio", "Window", "Left", "0"))
         t = CInt(GetSetting("Zenlerio", "Window", "Top", "0"))
         Dim r As New Rectangle(l, t, w, h)
         ' Any overlap with a working area counts. A window saved on a monitor that is gone keeps
         ' its size but is centered.
         If IsOnAScreen(r) Then
            Me.StartPosition = FormStartPosition.Manual
            Me.Bounds = r
         Else
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.Size = New Size(w, h)
         End If
         ' Maximized is applied after Bounds so the saved normal bounds become the restore size.
         If GetSetting("Zenlerio", "Window", "Maximized", "no") = "yes" Then
            Me.WindowState = FormWindowState.Maximized
         End If
      Catch
         'swallow
      End Try
   End Sub

   Private Shared Function IsOnAScreen(b As Rectangle) As Boolean
      For Each scr As Screen In Screen.AllScreens
         If scr.WorkingArea.IntersectsWith(b) Then Return True
      Next
      Return False
   End Function

   Private Sub SaveWindowState()
      Try
         ' RestoreBounds is used when minimized or maximized so the normal size is saved. Save &
         ' Launch minimizes before closing, and this keeps that from storing a minimized
         ' rectangle.
         Dim bounds As Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
         SaveSetting(App.Title, "Window", "Left", bounds.Left)
         SaveSetting(App.Title, "Window", "Top", bounds.Top)
         SaveSetting(App.Title, "Window", "Width", bounds.Width)
         SaveSetting(App.Title, "Window", "Height", bounds.Height)
         SaveSetting(App.Title, "Window", "Maximized", If(Me.WindowState = FormWindowState.Maximized, "yes", "no"))
      Catch
         'swallow
      End Try
   End Sub

   Public Sub menuFile_Click(Index As Integer)
      Select Case Index
         Case 0
            ' The list is written first, so the opened document shows the current lists.
            If doesFileExist(podiniFile) Then
               writePodini("")
               '  start app:
               Me.WindowState = FormWindowState.Minimized
               StartDoc(podiniFile)
               Me.Close()
            End If
         Case 1
            readPodini("import", "")
            getPods()
         Case 2
            writePodini("")
         Case 3
            writePodini("export")
         Case 4
            writePodini("")
            Me.Close()
         Case 5
            writePodini("")
            Try
               Me.WindowState = FormWindowState.Minimized
               ' Relative paths used by the game resolve against mainPath.
               Dim psi As New ProcessStartInfo(PATH_TO_MTM_EXE) With {
                     .WorkingDirectory = mainPath,
                     .UseShellExecute = True
                  }
               Process.Start(psi)
               Me.Close()
            Catch ex As Exception
               ' By this point the list has already been written; the window comes back and the
               ' form stays open.
               Me.WindowState = FormWindowState.Normal
               MessageBox.Show(
                  "Could not launch the game:" & vbCrLf &
                  PATH_TO_MTM_EXE & vbCrLf & vbCrLf &
                  ex.Message, "Launch failed",
                  MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
         ' Nothing is written, but FormClosing still saves placement and calls
         ' doesPodiniExist("lastCall").
         Case 6
            '  abandon edits, no save:
            Me.Close()
      End Select
   End Sub
   Private Sub menuFile_Click(ByVal sender As Object, ByVal e As System.EventArgs)
      ' Tag holds the menuFile index set when the menu is built.
      Dim Index As Integer = CInt(DirectCast(sender, ToolStripMenuItem).Tag)
      menuFile_Click(Index)
   End Sub

   Public Sub menuRefresh_Click() Handles menuRefresh.Click
      refreshPodiniList()
      getPods()
   End Sub
   '  reload all:
   Public Sub ReloadGame()
      applyMainPath()
      getCurrentVersion()
      Text = MTM_VERSION
      readPodini("", "")
      getPods()
      Zenlerio.Resize.resizeMainWindow()
   End Sub

   Private Sub menuRestore_Click(ByVal sender As Object, ByVal e As System.EventArgs)
      Select Case CInt(DirectCast(sender, ToolStripMenuItem).Tag)
         Case 1
            restoreStockers("all")
         Case 2
            restoreStockers("minimal")
      End Select
   End Sub

   Private Sub menuClipboard_Click(ByVal sender As Object, ByVal e As System.EventArgs)
      Select Case CInt(DirectCast(sender, ToolStripMenuItem).Tag)
         Case 1
            '  list 1
            If ViewMode = 1 Then
               CopyToClipboard(List3, True)
            Else
               CopyToClipboard(List1, False)
            End If
         Case 2
            '  list 2
            If ViewMode = 1 Then
               CopyToClipboard(List3, False)
            Else
               CopyToClipboard(List2, False)
            End If
      End Select
   End Sub

   Private Sub menuPrefs_Click(ByVal sender As Object, ByVal e As System.EventArgs)
      Select Case CInt(DirectCast(sender, ToolStripMenuItem).Tag)
         Case 1
            '  view registry info
            FormReg.Show()
         Case 2
            '  edit fonts and things
            formMonster.Show()
         Case 3
            '  edit directories
            formDirectories.Show()
      End Select
   End Sub

   Private Sub menuShortcuts_Click(ByVal sender As Object, ByVal e As System.EventArgs)
      Select Case CInt(DirectCast(sender, ToolStripMenuItem).Tag)
         Case 1
            If shortcutLinkCheck("desktop") = True Then
               shortcutLinkAction(1)   ' delete
            Else
               shortcutLinkAction(0)   ' create
            End If
         Case 2
            If shortcutLinkCheck("startmenu") = True Then
               shortcutLinkAction(3)   ' delete
            Else
               shortcutLinkAction(2)   ' create
            End If
         Case 3
            '  No action for "sendTo"
            '  "sendTo" is unpredictable
            '  no conclusive way to verify existing link
            '  and no conclusive way to delete a link
         Case 5
            regedit_setZenlerioShellExtensions()
      End Select
   End Sub

   Private Sub menuToolbar_Click(sender As Object, e As EventArgs) Handles menuToolbar.Click
      ' Any value other than "yes" turns the toolbar on.
      displayToolbar = If(displayToolbar = "yes", "no", "yes")
      Zenlerio.Resize.toggleToolbar(displayToolbar, "")
   End Sub

   Private Sub menuViewmode_Click(sender As Object, e As EventArgs) Handles menuViewmode.Click
      ' Any value other than 2 becomes 2.
      ViewMode = If(ViewMode = 2, 1, 2)
      Zenlerio.Resize.toggleViewmode(ViewMode, "")
   End Sub

   Private Sub menuSort_Click(sender As Object, e As EventArgs) Handles menuSort.Click
      sortMode = If(sortMode = "no", "yes", "no")
      ' Saved at once, unlike the toolbar and view mode toggles here.
      SaveSetting(App.Title, "Prefs", "SortMode", sortMode)
      Zenlerio.Resize.DontToggleSortModeJustSetTheSortMenuCheckMarks()
   End Sub

   Private Sub menuAbout_Click(sender As Object, e As EventArgs) Handles menuAbout.Click
      FormAbout.Show()
   End Sub

   Private Sub commFile_Click(sender As Object, e As System.EventArgs)
      ' Tags 0, 1, 2 map to menuFile indices 5, 4, 6.
      Select Case CInt(DirectCast(sender, Control).Tag)
         Case 0
            '  save and play:
            menuFile_Click(5)
         Case 1
            '  save and exit:
            menuFile_Click(4)
         Case 2
            menuFile_Click(6)
      End Select
   End Sub

   Private Sub toolbar_Click(sender As Object, e As System.EventArgs)
      Select Case CInt(DirectCast(sender, Control).Tag)
         Case 0
            restoreStockers("all")
            commFile(1).Focus()
         Case 1
            menuFile_Click(1)
            commFile(1).Focus()
         Case 2
            menuFile_Click(2)
            commFile(1).Focus()
         Case 3
            menuFile_Click(3)
            commFile(1).Focus()
         Case 4
            menuRefresh_Click()
            commFile(1).Focus()
         Case 5
            menuClipboardByIndex(1)
            commFile(1).Focus()
         Case 6
            menuPrefsByIndex(3)
         Case 7
            menuPrefsByIndex(1)
         Case 8
            ' No focus call follows, since this case can close the form.
            menuFile_Click(0)
         Case 9
            menuPrefsByIndex(2)
         Case 10
            FormAbout.Show()
      End Select
   End Sub

   ''' <summary>
   ''' Keep in step with menuClipboard_Click; any index other than 1 copies the second list.
   ''' </summary>
   Private Sub menuClipboardByIndex(ByVal index As Integer)
      Select Case index
         Case 1
            '  list 1
            If ViewMode = 1 Then
               CopyToClipboard(List3, True)
            Else
               CopyToClipboard(List1, False)
            End If
         Case Else
            '  list 2
            If ViewMode = 1 Then
               CopyToClipboard(List3, False)
            Else
               CopyToClipboard(List2, False)
            End If
      End Select
   End Sub

   Private Sub menuPrefsByIndex(ByVal Index As Integer)
      Select Case Index
         Case 1 ' view registry info
            FormReg.Show()

         Case 2 'edit fonts and things
            formMonster.Show()

         Case 3 'edit directories
            formDirectories.Show()

         Case Else
            ' do nothing
      End Select
   End Sub

   Private Sub List1_Click(sender As Object, e As EventArgs) Handles List1.SelectedIndexChanged
      If inListMove = True Then Exit Sub         ' prevents double-moving a line
      ' ListIndex is -1 when the selection is cleared, which also raises SelectedIndexChanged.
      If List1.ListIndex < 0 Then Exit Sub      ' false trigger, ignore it
      '   MUST guard against re-entrance (protect the click and sortchecklist 
      '   actions), but simply setting inlistmove = false at the end, once the click
      '   logic is processed, will allow the sort click event to happen.
      inListMove = True
      Try
         SendToOtherList(List1.ListIndex, List1, List2, "")
      Finally
         inListMove = False
      End Try
   End Sub

   Private Sub List2_Click(sender As Object, e As EventArgs) Handles List2.SelectedIndexChanged
      If inListMove = True Then Exit Sub         ' prevents double-moving a line
      If List2.ListIndex < 0 Then Exit Sub      ' false trigger, ignore it
      '   MUST guard against re-entrance (protect the click and sortchecklist 
      '   actions), but simply setting inlistmove = false at the end, once the click
      '   logic is processed, will allow the sort click event to happen.
      inListMove = True
      Try
         ' Only moves into List1 pass "checkLimit"; moving a pod out of List1 is never limited.
         SendToOtherList(List2.ListIndex, List2, List1, "checkLimit")
      Finally
         inListMove = False
      End Try
   End Sub

   Private Sub List3_Click(sender As Object, e As ItemCheckEventArgs) Handles List3.ItemCheck
      '  adjust count if pod was checked or unchecked
      '  respond by calling upDateCounters
      If List3.SelCount + If(e.NewValue = CheckState.Checked, 1, -1) > podLimit Then
         MessageBox.Show(MTM_VERSION & " pod limit is " & podLimit & " pods",
                         "Pod Limit",
                         MessageBoxButtons.OK,
                         MessageBoxIcon.Information)
         ' Forcing Unchecked cancels the check the user just made, so the list stays at the limit.
         e.NewValue = CheckState.Unchecked
      Else
         ' Deferred with BeginInvoke so upDateCounters runs after ItemCheck returns and the check
         ' state has changed; a direct call would count the old state.
         Me.BeginInvoke(New System.Windows.Forms.MethodInvoker(AddressOf upDateCounters))
      End If
   End Sub

End Class
