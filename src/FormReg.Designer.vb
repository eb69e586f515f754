<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormReg
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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

    Friend WithEvents frmMTM2 As System.Windows.Forms.GroupBox
    Friend WithEvents frmDirectPlay As System.Windows.Forms.GroupBox
    Friend WithEvents frmUninstall As System.Windows.Forms.GroupBox
    Friend mLabel() As System.Windows.Forms.Label
    Friend mValue() As System.Windows.Forms.Label
    Friend dpLabel() As System.Windows.Forms.Label
    Friend dpValue() As System.Windows.Forms.Label
    Friend uLabel() As System.Windows.Forms.Label
    Friend uValue() As System.Windows.Forms.Label
    Friend WithEvents Command1 As System.Windows.Forms.Button
    Friend WithEvents menuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents menuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuReset As System.Windows.Forms.ToolStripMenuItem
    Friend menuRegistry() As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuOthers As System.Windows.Forms.ToolStripMenuItem
    Friend menuEx() As System.Windows.Forms.ToolStripMenuItem

    ' Helper function to create standard labels
    Private Shared Function MkLabel(ByVal x As Integer, ByVal y As Integer) As System.Windows.Forms.Label
        MkLabel = New System.Windows.Forms.Label() With {
            .AutoSize = True,
            .Location = New System.Drawing.Point(x, y),
            .Font = New System.Drawing.Font("Segoe UI", 8.0!)
        }
    End Function

    ' Helper to fill one of the group boxes with N field-pairs
    Private Sub FillGroup( _
            ByVal grp As GroupBox, _
            ByRef lab() As Label, _
            ByRef val() As Label, _
            ByVal count As Integer _
        )
        ReDim lab(count - 1)
        ReDim val(count - 1)
        For i As Integer = 0 To count - 1
            Dim yPos As Integer = 18 + i * 17
            lab(i) = MkLabel(8, yPos)
            val(i) = MkLabel(108, yPos)
            grp.Controls.Add(lab(i))
            grp.Controls.Add(val(i))
        Next
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        ' set up groupboxes
        Me.frmMTM2 = New System.Windows.Forms.GroupBox() With {
            .Location = New System.Drawing.Point(8, 28),
            .Size = New System.Drawing.Size(505, 140),
            .Text = "MTM2"
        }
        Me.frmDirectPlay = New System.Windows.Forms.GroupBox() With {
            .Location = New System.Drawing.Point(8, 174),
            .Size = New System.Drawing.Size(505, 108),
            .Text = "Direct Play"
        }
        Me.frmUninstall = New System.Windows.Forms.GroupBox() With {
            .Location = New System.Drawing.Point(8, 288),
            .Size = New System.Drawing.Size(505, 74),
            .Text = "Uninstall"
        }
        FillGroup(frmMTM2, mLabel, mValue, 7)
        FillGroup(frmDirectPlay, dpLabel, dpValue, 5)
        FillGroup(frmUninstall, uLabel, uValue, 3)

        ' Buttons
        Me.Command1 = New System.Windows.Forms.Button() With {
        .Location = New System.Drawing.Point(212, 372),
        .Size = New System.Drawing.Size(81, 30),
        .Text = "&Close"
        }

        ' MenuStrip
        Me.menuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.menuFile = New System.Windows.Forms.ToolStripMenuItem() With {.Text = "File"}
        Me.menuClose = New System.Windows.Forms.ToolStripMenuItem() With {.Text = "Close"}
        Me.menuFile.DropDownItems.Add(Me.menuClose)

        Me.menuEdit = New System.Windows.Forms.ToolStripMenuItem() With {.Text = "Edit"}
        Me.menuReset = New System.Windows.Forms.ToolStripMenuItem() With {.Text = "Reset As..."}
        ReDim menuRegistry(3)
        Me.menuRegistry(1) = New System.Windows.Forms.ToolStripMenuItem() With {.Tag = 1, .Text = "MTM1"}
        Me.menuRegistry(2) = New System.Windows.Forms.ToolStripMenuItem() With {.Tag = 2, .Text = "MTM2"}
        Me.menuRegistry(3) = New System.Windows.Forms.ToolStripMenuItem() With {.Tag = 3, .Text = "MTM Trial"}
        Me.menuReset.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuRegistry(1), Me.menuRegistry(2), Me.menuRegistry(3)})
        Me.menuOthers = New System.Windows.Forms.ToolStripMenuItem() With {.Text = "Utilities"}
        ReDim menuEx(6)
        Me.menuEx(1) = New System.Windows.Forms.ToolStripMenuItem() With {.Tag = 1, .Text = "Clear Traxx"}
        Me.menuEx(2) = New System.Windows.Forms.ToolStripMenuItem() With {.Tag = 2, .Text = "Set Traxx"}
        Me.menuEx(3) = New System.Windows.Forms.ToolStripMenuItem() With {.Tag = 3, .Text = "Clear C-pod"}
        Me.menuEx(4) = New System.Windows.Forms.ToolStripMenuItem() With {.Tag = 4, .Text = "Re-set C-pod"}
        Me.menuEx(6) = New System.Windows.Forms.ToolStripMenuItem() With {.Tag = 6, .Text = "Clear Zenlerio Extensions"}
        Me.menuOthers.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuEx(1), _
                Me.menuEx(2), Me.menuEx(3), Me.menuEx(4), New System.Windows.Forms.ToolStripSeparator(), _
                Me.menuEx(6)})
        Me.menuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuReset, Me.menuOthers})
        Me.menuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuFile, Me.menuEdit})

        ' Form
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(520, 413)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {
                          frmMTM2, frmDirectPlay, frmUninstall,
                          Me.Command1, Me.menuStrip1})
        Me.MainMenuStrip = Me.menuStrip1
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.TopMost = True
        Me.AcceptButton = Me.Command1
        Me.CancelButton = Me.Command1
        Me.Icon = AppResources.AppIcon()
        Me.Name = "FormReg"
        Me.Text = "MTM Registry Values"
    End Sub
End Class
