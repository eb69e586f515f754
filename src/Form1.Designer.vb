<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form1
   Inherits System.Windows.Forms.Form

   'Form overrides dispose to clean up the component list.
   <System.Diagnostics.DebuggerNonUserCode()>
   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      Try
         If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
         End If
      Finally
         MyBase.Dispose(disposing)
      End Try
   End Sub

   'Required by the Windows Form Designer
   Private components As System.ComponentModel.IContainer

   Friend WithEvents List1 As VB6ListBox
   Friend WithEvents List2 As VB6ListBox
   Friend WithEvents List3 As VB6CheckListBox
   Friend WithEvents Label1 As System.Windows.Forms.Label
   Friend WithEvents Label2 As System.Windows.Forms.Label
   Friend WithEvents Label3 As System.Windows.Forms.Label
   Friend WithEvents Label4 As System.Windows.Forms.Label
   Friend WithEvents toolbarFrame As Panel
   Friend toolbar() As System.Windows.Forms.Button
   Friend commFile() As System.Windows.Forms.Button
   Friend WithEvents menuStrip1 As MenuStrip
   Friend WithEvents menuFileHeader As ToolStripMenuItem
   Friend menuFile() As ToolStripMenuItem
   Friend WithEvents menuEdit As ToolStripMenuItem
   Friend WithEvents menuRefresh As ToolStripMenuItem
   Friend WithEvents menuClip As ToolStripMenuItem
   Friend menuClipboard() As ToolStripMenuItem
   Friend WithEvents menuReset As ToolStripMenuItem
   Friend menuRestore() As ToolStripMenuItem
   Friend WithEvents menuShorts As ToolStripMenuItem
   Friend menuShortcuts() As ToolStripMenuItem
   Friend WithEvents menuSpacer As ToolStripSeparator
   Friend menuPrefs() As ToolStripMenuItem
   Friend WithEvents menuView As ToolStripMenuItem
   Friend WithEvents menuToolbar As ToolStripMenuItem
   Friend WithEvents menuViewmode As ToolStripMenuItem
   Friend WithEvents menuSort As ToolStripMenuItem
   Friend WithEvents menuHelp As ToolStripMenuItem
   Friend WithEvents menuAbout As ToolStripMenuItem

   'NOTE: The following procedure is required by the Windows Form Designer
   'It can be modified using the Windows Form Designer.  
   'Do not modify it using the code editor.
   <System.Diagnostics.DebuggerStepThrough()>
   Private Sub InitializeComponent()
      Me.components = New System.ComponentModel.Container()
      Me.SuspendLayout()

      ' -- List1 (left list) --
      Me.List1 = New VB6ListBox()
      Me.List1.Name = "List1"
      Me.List1.Location = New System.Drawing.Point(13, 80)
      Me.List1.Size = New System.Drawing.Size(167, 251)
      Me.List1.TabStop = False
      Me.List1.IntegralHeight = False

      ' -- List2 (right list) --
      Me.List2 = New VB6ListBox()
      Me.List2.Name = "List2"
      Me.List2.Location = New System.Drawing.Point(200, 80)
      Me.List2.Size = New System.Drawing.Size(167, 251)
      Me.List2.TabStop = False
      Me.List2.Sorted = True
      Me.List2.IntegralHeight = False

      ' -- List3 (checklist view mode) --
      Me.List3 = New VB6CheckListBox()
      Me.List3.Name = "List3"
      Me.List3.Location = New System.Drawing.Point(13, 80)
      Me.List3.Size = New System.Drawing.Size(167, 244)
      Me.List3.TabStop = False
      Me.List3.Visible = False
      Me.List3.IntegralHeight = False

      ' -- Label1 (count of mounted pods) --
      Me.Label1 = New System.Windows.Forms.Label()
      Me.Label1.Name = "Label1"
      Me.Label1.AutoSize = True
      Me.Label1.Location = New System.Drawing.Point(8, 60)
      Me.Label1.Text = "Number in Pod.ini : "

      ' -- Label2 (count of unmounted pods) --
      Me.Label2 = New System.Windows.Forms.Label()
      Me.Label2.Name = "Label2"
      Me.Label2.AutoSize = True
      Me.Label2.Location = New System.Drawing.Point(200, 60)
      Me.Label2.Text = "Number NOT mounted : "

      ' -- Label3 (right count value: mounted) --
      Me.Label3 = New System.Windows.Forms.Label()
      Me.Label3.Name = "Label3"
      Me.Label3.AutoSize = True
      Me.Label3.Location = New System.Drawing.Point(104, 60)
      Me.Label3.Text = "zero"

      ' -- Label4 (right count value: unmounted) --
      Me.Label4 = New System.Windows.Forms.Label()
      Me.Label4.Name = "Label4"
      Me.Label4.AutoSize = True
      Me.Label4.Location = New System.Drawing.Point(320, 60)
      Me.Label4.Text = "zero"

      ' -- toolbarFrame --
      Me.toolbarFrame = New System.Windows.Forms.Panel()
      Me.toolbarFrame.Name = "toolbarFrame"
      Me.toolbarFrame.Location = New System.Drawing.Point(0, 28)
      Me.toolbarFrame.Size = New System.Drawing.Size(281, 27)

      ' -- toolbar buttons (indices 0-10) --
      ' "toolbarLeft" is the X pixel position of each toolbar button.
      Dim toolbarLeft() As Integer = {0, 24, 48, 72, 96, 120, 152, 176, 200, 224, 248}
      Dim toolbarText() As String = {
      "New List",        ' restore the stock pod list
      "Open",            ' open/import a Pod.ini file
      "Save",            ' save the Pod.ini file
      "Save as",         ' export under a different name
      "Refresh",         ' refresh the pod lists
      "Copy",            ' copy pod list to clipboard
      "Paths",           ' open directory settings window
      "Registry",        ' open registry info window
      "Notepad",         ' open Pod.ini as a text doc
      "Fonts & Things",  ' open Fonts and "things" settings window
      "About"            ' open About window
      }

      ' Create small tooltips to display the name of each tool
      Dim toolbarTips As New System.Windows.Forms.ToolTip(Me.components)

      ReDim toolbar(10)
      Dim i As Integer
      For i = 0 To 10
         Dim btn As New System.Windows.Forms.Button()
         btn.Name = "toolbar" & i
         btn.Tag = i  ' stores the index so the Click handler can identify which button fired
         btn.Location = New System.Drawing.Point(toolbarLeft(i), 0)
         btn.Size = New System.Drawing.Size(25, 25)
         btn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
         btn.TabStop = False
         btn.Image = AppResources.LoadImage("tb" & i & ".png")
         btn.FlatAppearance.BorderSize = 0
         toolbarTips.SetToolTip(btn, toolbarText(i))
         Me.toolbar(i) = btn
         Me.toolbarFrame.Controls.Add(btn)
      Next i

      ' -- commFile (save/exit/cancel buttons) --
      '   indices are handled in: commFile_Click
      '   0 = Save & Launch
      '   1 = Save & Exit
      '   2 = Cancel (abandon and exit)
      ReDim commFile(2)
      commFile(0) = New System.Windows.Forms.Button()
      commFile(0).Name = "commFile0"
      commFile(0).Tag = 0
      commFile(0).Text = "Save && &Launch"
      commFile(0).Location = New System.Drawing.Point(40, 344)
      commFile(0).Size = New System.Drawing.Size(100, 33)

      commFile(1) = New System.Windows.Forms.Button()
      commFile(1).Name = "commFile1"
      commFile(1).Tag = 1
      commFile(1).Text = "Save && E&xit"
      commFile(1).Location = New System.Drawing.Point(160, 344)
      commFile(1).Size = New System.Drawing.Size(100, 33)

      commFile(2) = New System.Windows.Forms.Button()
      commFile(2).Name = "commFile2"
      commFile(2).Tag = 2
      commFile(2).Text = "&Cancel"
      commFile(2).Location = New System.Drawing.Point(280, 344)
      commFile(2).Size = New System.Drawing.Size(100, 33)

      ' -- MenuStrip --
      Me.menuStrip1 = New System.Windows.Forms.MenuStrip()
      Me.menuStrip1.Name = "menuStrip1"

      ' "File" top-level item
      Me.menuFileHeader = New System.Windows.Forms.ToolStripMenuItem()
      Me.menuFileHeader.Name = "menuFileHeader"
      Me.menuFileHeader.Text = "File"

      '   menus are controlled in: menuFile_Click
      '   0 = invokes the use of notepad
      '   1 = load Pod.ini file
      '   2 = save file but do not quit
      '   3 = save file as but do not quit
      '   4 = save and exit
      '   5 = save and launch mtm
      '   6 = cancel
      '
      '   If changing menu captions, note that the commFile Captions are handled separately

      Dim menuNames() As String = {"Notepad", "Open", "Save", "Save as...", "Save && Exit", "Save && Launch", "Cancel"}
      ReDim menuFile(6)

      For i = 0 To 6
         Me.menuFile(i) = New System.Windows.Forms.ToolStripMenuItem()
         Me.menuFile(i).Name = "menuFile" & i
         Me.menuFile(i).Tag = i
         Me.menuFile(i).Text = menuNames(i)
         Me.menuFileHeader.DropDownItems.Add(Me.menuFile(i))
      Next i

      ' "Edit" top-level item (Refresh, Clipboard, Prefs)
      Me.menuEdit = New System.Windows.Forms.ToolStripMenuItem()
      Me.menuEdit.Name = "menuEdit"
      Me.menuEdit.Text = "Edit"

      ' "Refresh" leaf item with F5 shortcut
      Me.menuRefresh = New System.Windows.Forms.ToolStripMenuItem()
      Me.menuRefresh.Name = "menuRefresh"
      Me.menuRefresh.Text = "Refresh"
      Me.menuRefresh.ShortcutKeys = System.Windows.Forms.Keys.F5

      ' "Clipboard" submenu
      Me.menuClip = New System.Windows.Forms.ToolStripMenuItem()
      Me.menuClip.Name = "menuClip"
      Me.menuClip.Text = "Clipboard"

      '   menus are controlled in: menuClipboard_Click
      '     Only menuClipboard(1) and menuClipboard(2) are active.

      ReDim menuClipboard(2)

      Me.menuClipboard(1) = New System.Windows.Forms.ToolStripMenuItem()
      Me.menuClipboard(1).Name = "menuClipboard1"
      Me.menuClipboard(1).Tag = 1
      Me.menuClipboard(1).Text = "copy Pod.ini"

      Me.menuClipboard(2) = New System.Windows.Forms.ToolStripMenuItem()
      Me.menuClipboard(2).Name = "menuClipboard2"
      Me.menuClipboard(2).Tag = 2
      Me.menuClipboard(2).Text = "copy Pod list"

      Me.menuClip.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuClipboard(1), Me.menuClipboard(2)})

      ' "MTM Stockers" submenu (restore default / minimal)
      Me.menuReset = New System.Windows.Forms.ToolStripMenuItem()
      Me.menuReset.Name = "menuReset"
      Me.menuReset.Text = "MTM2 Stockers"

      '   menus are controlled in: menuRestore_Click
      '     Only menuRestore(1) and menuRestore(2) are active.

      ReDim menuRestore(2)

      Me.menuRestore(1) = New System.Windows.Forms.ToolStripMenuItem()
      Me.menuRestore(1).Name = "menuRestore1"
      Me.menuRestore(1).Tag = 1
      Me.menuRestore(1).Text = "Default"

      Me.menuRestore(2) = New System.Windows.Forms.ToolStripMenuItem()
      Me.menuRestore(2).Name = "menuRestore2"
      Me.menuRestore(2).Tag = 2
      Me.menuRestore(2).Text = "Minimal"

      Me.menuReset.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuRestore(1), Me.menuRestore(2)})

      ' "Shortcuts" submenu (desktop / start menu / send to / register shell)
      Me.menuShorts = New System.Windows.Forms.ToolStripMenuItem()
      Me.menuShorts.Name = "menuShorts"
      Me.menuShorts.Text = "Shortcuts"

      '   menus are controlled in: menuShortcuts_Click
      '     Only menuShortcuts(1), menuShortcuts(2), menuShortcuts(3) and menuShortcuts(5) are active.

      ReDim menuShortcuts(5)

      Me.menuShortcuts(1) = New System.Windows.Forms.ToolStripMenuItem()
      Me.menuShortcuts(1).Name = "menuShortcuts1"
      Me.menuShortcuts(1).Tag = 1
      Me.menuShortcuts(1).Text = "Desktop"

      Me.menuShortcuts(2) = New System.Windows.Forms.ToolStripMenuItem()
      Me.menuShortcuts(2).Name = "menuShortcuts2"
      Me.menuShortcuts(2).Tag = 2
      Me.menuShortcuts(2).Text = "Start Menu"

      Me.menuShortcuts(3) = New System.Windows.Forms.ToolStripMenuItem()
      Me.menuShortcuts(3).Name = "menuShortcuts3"
      Me.menuShortcuts(3).Tag = 3
      Me.menuShortcuts(3).Text = "Send to"
      Me.menuShortcuts(3).Visible = False

      Me.menuShortcuts(5) = New System.Windows.Forms.ToolStripMenuItem()
      Me.menuShortcuts(5).Name = "menuShortcuts5"
      Me.menuShortcuts(5).Tag = 5
      Me.menuShortcuts(5).Text = "Register Shell Extensions"

      ' Add submenu items to Menu "Shortcuts"
      Me.menuShorts.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuShortcuts(1), Me.menuShortcuts(2), Me.menuShortcuts(3), New System.Windows.Forms.ToolStripSeparator(), Me.menuShortcuts(5)})

      ' Spacer line in the "Edit" menu between the submenus and the preferences items.
      Me.menuSpacer = New System.Windows.Forms.ToolStripSeparator()
      Me.menuSpacer.Name = "menuSpacer"

      ' "Prefs" items (registry / fonts / directories).
      Me.menuPrefs = New ToolStripMenuItem(3) {}

      '   menus are controlled in: menuPrefs_Click
      '     Only menuPrefs(1), menuPrefs(2) and menuPrefs(3) are active

      Me.menuPrefs(1) = New System.Windows.Forms.ToolStripMenuItem()
      Me.menuPrefs(1).Name = "menuPrefs1"
      Me.menuPrefs(1).Tag = 1
      Me.menuPrefs(1).Text = "Registry Info"

      Me.menuPrefs(2) = New System.Windows.Forms.ToolStripMenuItem()
      Me.menuPrefs(2).Name = "menuPrefs2"
      Me.menuPrefs(2).Tag = 2
      Me.menuPrefs(2).Text = "Fonts && Things"

      Me.menuPrefs(3) = New System.Windows.Forms.ToolStripMenuItem()
      Me.menuPrefs(3).Name = "menuPrefs3"
      Me.menuPrefs(3).Tag = 3
      Me.menuPrefs(3).Text = "Set Paths"

      ' Add submenu items to Menu "Edit"
      Me.menuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuRefresh, Me.menuClip, Me.menuReset, Me.menuShorts, Me.menuSpacer, Me.menuPrefs(1), Me.menuPrefs(2), Me.menuPrefs(3)})

      ' "View" submenu (toolbar toggle, viewmode, sort lists)
      Me.menuView = New System.Windows.Forms.ToolStripMenuItem()
      Me.menuView.Name = "menuView"
      Me.menuView.Text = "View"

      Me.menuToolbar = New System.Windows.Forms.ToolStripMenuItem()
      Me.menuToolbar.Name = "menuToolbar"
      Me.menuToolbar.Text = "Toolbar"
      Me.menuToolbar.ShortcutKeys = System.Windows.Forms.Keys.F4

      Me.menuViewmode = New System.Windows.Forms.ToolStripMenuItem()
      Me.menuViewmode.Name = "menuViewmode"
      Me.menuViewmode.Text = "Side by Side"
      Me.menuViewmode.ShortcutKeys = System.Windows.Forms.Keys.F8

      Me.menuSort = New System.Windows.Forms.ToolStripMenuItem()
      Me.menuSort.Name = "menuSort"
      Me.menuSort.Text = "Alphabetize Pod.ini"

      ' Add submenu items to Menu "View"
      Me.menuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuToolbar, Me.menuViewmode, Me.menuSort})

      ' "Help" top-level item
      Me.menuHelp = New System.Windows.Forms.ToolStripMenuItem()
      Me.menuHelp.Name = "menuHelp"
      Me.menuHelp.Text = "Help"

      ' "About" leaf item (F1 shortcut)
      Me.menuAbout = New System.Windows.Forms.ToolStripMenuItem()
      Me.menuAbout.Name = "menuAbout"
      Me.menuAbout.Text = "About"
      Me.menuAbout.ShortcutKeys = System.Windows.Forms.Keys.F1
      Me.menuHelp.DropDownItems.Add(Me.menuAbout)

      ' Add top-level menus to the menu bar
      Me.menuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuFileHeader, Me.menuEdit, Me.menuView, Me.menuHelp})

      ' -- Form1 itself --
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
      Me.ClientSize = New System.Drawing.Size(420, 392)
      Me.Controls.Add(Me.toolbarFrame)
      Me.Controls.Add(Me.List1)
      Me.Controls.Add(Me.List2)
      Me.Controls.Add(Me.List3)
      Me.Controls.Add(Me.Label1)
      Me.Controls.Add(Me.Label2)
      Me.Controls.Add(Me.Label3)
      Me.Controls.Add(Me.Label4)
      Me.Controls.AddRange(Me.commFile)
      Me.Controls.Add(Me.menuStrip1)
      Me.MainMenuStrip = Me.menuStrip1
      Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
      Me.MinimumSize = New System.Drawing.Size(400, 380)
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
      Me.Name = "Form1"
      Me.Text = "Form1"
      Me.Icon = AppResources.AppIcon()
      Me.ResumeLayout(False)
      Me.PerformLayout()
   End Sub


End Class
