<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class formDirectories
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

    Friend WithEvents lblMainPath As System.Windows.Forms.Label
    Friend WithEvents btnClearMain As System.Windows.Forms.Button
    Friend WithEvents txtMainPath As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowseMain As System.Windows.Forms.Button
    Friend WithEvents framePaths As System.Windows.Forms.GroupBox
    Friend userDir As System.Windows.Forms.Label()
    Friend comBrowse As System.Windows.Forms.Button()
    Friend comClear As System.Windows.Forms.Button()
    Friend WithEvents frmKeepOnTop As System.Windows.Forms.GroupBox
    Friend opKeepOnTop As System.Windows.Forms.RadioButton()
    Friend WithEvents txtKeepOnTop As System.Windows.Forms.TextBox
    Friend WithEvents lblKeepOnTop As System.Windows.Forms.Label
    Friend comClose As System.Windows.Forms.Button()
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblMainPath = New System.Windows.Forms.Label()
        Me.btnClearMain = New System.Windows.Forms.Button()
        Me.txtMainPath = New System.Windows.Forms.TextBox()
        Me.btnBrowseMain = New System.Windows.Forms.Button()
        Me.framePaths = New System.Windows.Forms.GroupBox()
        Me.userDir = New System.Windows.Forms.Label(3) {}
        Me.comBrowse = New System.Windows.Forms.Button(3) {}
        Me.comClear = New System.Windows.Forms.Button(3) {}
        Dim framePathsTop As Integer() = New Integer() {26, 50, 74, 98}
        Me.frmKeepOnTop = New System.Windows.Forms.GroupBox()
        Me.opKeepOnTop = New System.Windows.Forms.RadioButton(1) {}
        Me.txtKeepOnTop = New System.Windows.Forms.TextBox()
        Me.lblKeepOnTop = New System.Windows.Forms.Label()
        Me.comClose = New System.Windows.Forms.Button(1) {}
        '
        'lblMainPath
        '
        Me.lblMainPath.AutoSize = True
        Me.lblMainPath.Location = New System.Drawing.Point(8, 8)
        Me.lblMainPath.Text = "Main game folder (where monster.exe is; blank = use Zenlerio's own folder):"
        Me.lblMainPath.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        '
        'btnClearMain
        '
        Me.btnClearMain.Location = New System.Drawing.Point(8, 26)
        Me.btnClearMain.Size = New System.Drawing.Size(20, 20)
        Me.btnClearMain.Text = "x"
        Me.btnClearMain.TabStop = False
        Me.btnClearMain.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        '
        'txtMainPath
        '
        Me.txtMainPath.Location = New System.Drawing.Point(32, 26)
        Me.txtMainPath.Size = New System.Drawing.Size(356, 20)
        Me.txtMainPath.ReadOnly = True
        Me.txtMainPath.BackColor = System.Drawing.Color.FromArgb(248, 248, 248)
        '
        'btnBrowseMain
        '
        Me.btnBrowseMain.Location = New System.Drawing.Point(392, 25)
        Me.btnBrowseMain.Size = New System.Drawing.Size(22, 22)
        Me.btnBrowseMain.Text = "..."
        Me.btnBrowseMain.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        '
        'framePaths
        '
        Me.framePaths.Location = New System.Drawing.Point(8, 54)
        Me.framePaths.Size = New System.Drawing.Size(425, 125)
        Me.framePaths.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.framePaths.Text = "Specify extra directories to search for pods"
        '
        'userDir
        '
        For index As Integer = 0 To 3
            Me.comClear(index) = New System.Windows.Forms.Button()
            Me.userDir(index) = New System.Windows.Forms.Label()
            Me.comBrowse(index) = New System.Windows.Forms.Button()
            '
            'comClear
            '
            Me.comClear(index).Tag = index
            Me.comClear(index).Location = New System.Drawing.Point(8, framePathsTop(index))
            Me.comClear(index).Size = New System.Drawing.Size(20, 18)
            Me.comClear(index).Text = "x"
            Me.comClear(index).TabStop = False
            Me.comClear(index).Font = New System.Drawing.Font("Segoe UI", 8.0!)
            '
            'userDir
            '
            Me.userDir(index).BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.userDir(index).Location = New System.Drawing.Point(32, framePathsTop(index) + 1)
            Me.userDir(index).Size = New System.Drawing.Size(360, 16)
            Me.userDir(index).UseMnemonic = False
            Me.userDir(index).Font = New System.Drawing.Font("Segoe UI", 8.0!)
            Me.userDir(index).TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'comBrowse
            '
            Me.comBrowse(index).Tag = index
            Me.comBrowse(index).Location = New System.Drawing.Point(396, framePathsTop(index))
            Me.comBrowse(index).Size = New System.Drawing.Size(20, 18)
            Me.comBrowse(index).Text = "..."
            Me.comBrowse(index).Font = New System.Drawing.Font("Segoe UI", 8.0!)
            Me.framePaths.Controls.AddRange(New System.Windows.Forms.Control() {Me.comClear(index), Me.userDir(index), Me.comBrowse(index)})
        Next
        '
        'frmKeepOnTop
        '
        Me.frmKeepOnTop.Location = New System.Drawing.Point(8, 190)
        Me.frmKeepOnTop.Size = New System.Drawing.Size(161, 65)
        Me.frmKeepOnTop.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.frmKeepOnTop.Text = "Sort Pod.ini List"
        '
        'opKeepOnTop
        '
        ' No box
        Me.opKeepOnTop(0) = New System.Windows.Forms.RadioButton()
        Me.opKeepOnTop(0).Tag = 0
        Me.opKeepOnTop(0).Location = New System.Drawing.Point(8, 16)
        Me.opKeepOnTop(0).Size = New System.Drawing.Size(50, 18)
        Me.opKeepOnTop(0).Text = "No"
        Me.opKeepOnTop(0).Font = New System.Drawing.Font("Segoe UI", 8.0!)
        ' Yes box
        Me.opKeepOnTop(1) = New System.Windows.Forms.RadioButton()
        Me.opKeepOnTop(1).Tag = 1
        Me.opKeepOnTop(1).Location = New System.Drawing.Point(8, 40)
        Me.opKeepOnTop(1).Size = New System.Drawing.Size(50, 18)
        Me.opKeepOnTop(1).Text = "Yes"
        Me.opKeepOnTop(1).Font = New System.Drawing.Font("Segoe UI", 8.0!)
        ' keep on top box
        Me.txtKeepOnTop.Location = New System.Drawing.Point(60, 39)
        Me.txtKeepOnTop.Size = New System.Drawing.Size(33, 20)
        Me.txtKeepOnTop.MaxLength = 3
        Me.txtKeepOnTop.Text = "24"
        ' Keep on top box label
        Me.lblKeepOnTop.AutoSize = True
        Me.lblKeepOnTop.Location = New System.Drawing.Point(96, 42)
        Me.lblKeepOnTop.Text = "Keep on top"
        Me.lblKeepOnTop.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.frmKeepOnTop.Controls.AddRange(New System.Windows.Forms.Control() {Me.opKeepOnTop(0), Me.opKeepOnTop(1), Me.txtKeepOnTop, Me.lblKeepOnTop})
        '
        'comClose
        '
        ' Cancel button
        Me.comClose(0) = New System.Windows.Forms.Button()
        Me.comClose(0).Tag = 0
        Me.comClose(0).Location = New System.Drawing.Point(352, 190)
        Me.comClose(0).Size = New System.Drawing.Size(81, 30)
        Me.comClose(0).Text = "&Cancel"
        ' Save button
        Me.comClose(1) = New System.Windows.Forms.Button()
        Me.comClose(1).Tag = 1
        Me.comClose(1).Location = New System.Drawing.Point(352, 224)
        Me.comClose(1).Size = New System.Drawing.Size(81, 30)
        Me.comClose(1).Text = "&Save"
        '
        'formDirectories
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(439, 264)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblMainPath, Me.btnClearMain, Me.txtMainPath, Me.btnBrowseMain, Me.framePaths, Me.frmKeepOnTop, Me.comClose(0), Me.comClose(1)})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.TopMost = True
        Me.AcceptButton = Me.comClose(1)
        Me.CancelButton = Me.comClose(0)
        Me.Icon = AppResources.AppIcon()
        Me.Name = "formDirectories"
        Me.Text = "Path Options"

    End Sub
End Class
