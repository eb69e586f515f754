<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class formMonster
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    ' === Declarations ===
    Friend WithEvents frmGlobal As GroupBox
    Friend WithEvents frmUse As GroupBox
    Friend WithEvents frmName As GroupBox
    Friend WithEvents frmSize As GroupBox
    Friend WithEvents frmLoc As GroupBox
    Friend WithEvents frmThings As GroupBox
    Friend chkValue() As CheckBox
    Friend commFont() As Button
    Friend labelVal() As Label
    Friend opLoc() As RadioButton
    Friend chkThings() As CheckBox
    Friend Command() As Button
    Friend WithEvents Combo1 As ComboBox

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()

        ReDim chkValue(4)
        ReDim commFont(3)
        ReDim labelVal(7)
        ReDim opLoc(2)
        ReDim chkThings(2)
        ReDim Command(1)

        Dim vRow = Function(i As Integer) 16 + (i * 15)

        frmGlobal = New GroupBox() With {
            .Location = New Point(8, 8),
            .Size = New Size(487, 28)}

        chkValue(0) = New CheckBox() With {
            .Tag = 0, .Location = New Point(275, 9), .Size = New Size(16, 16)}

        Combo1 = New ComboBox() With {
            .Location = New Point(350, 5), .Size = New Size(128, 21),
            .DropDownStyle = ComboBoxStyle.DropDownList}

        frmGlobal.Controls.AddRange({
            Lbl("Master Switch", 8, 11),
            Lbl("gOSFontUseGlobal", 120, 11),
            Lbl("=", 258, 11),
            chkValue(0), Combo1})

        frmUse = New GroupBox() With {
            .Location = New Point(8, 40),
            .Size = New Size(487, 78),
            .Text = "Use"}

        Dim gNames() As String = {
            "gOSFontUse_SmallLCD", "gOSFontUse_Small",
            "gOSFontUse_Medium", "gOSFontUse_Large"}
        For i As Integer = 0 To 3
            chkValue(i + 1) = New CheckBox() With {
                .Tag = i + 1, .Location = New Point(275, vRow(i)), .Size = New Size(16, 16)}
            commFont(i) = New Button() With {
                .Tag = i, .Location = New Point(296, vRow(i) - 1),
                .Size = New Size(24, 18), .Text = "...",
                .Font = New Font("Segoe UI", 8)}
            frmUse.Controls.AddRange({
                Lbl(CatNames(i), 8, vRow(i)),
                Lbl(gNames(i), 120, vRow(i)),
                Lbl("=", 258, vRow(i)),
                chkValue(i + 1), commFont(i)})
        Next

        frmName = New GroupBox() With {
            .Location = New Point(8, 122),
            .Size = New Size(487, 78),
            .Text = "Name"}

        Dim nNames() As String = {
            "gOSFontName_SmallLCD", "gOSFontName_Small",
            "gOSFontName_Medium", "gOSFontName_Large"}
        For i As Integer = 0 To 3
            labelVal(i) = Lbl("", 275, vRow(i))
            frmName.Controls.AddRange({
                Lbl(CatNames(i), 8, vRow(i)),
                Lbl(nNames(i), 120, vRow(i)),
                Lbl("=", 258, vRow(i)),
                labelVal(i)})
        Next

        frmSize = New GroupBox() With {
            .Location = New Point(8, 204),
            .Size = New Size(487, 78),
            .Text = "Size"}

        Dim sNames() As String = {
            "gOSFontSize_SmallLCD", "gOSFontSize_Small",
            "gOSFontSize_Medium", "gOSFontSize_Large"}
        For i As Integer = 0 To 3
            labelVal(i + 4) = Lbl("", 275, vRow(i))
            frmSize.Controls.AddRange({
                Lbl(CatNames(i), 8, vRow(i)),
                Lbl(sNames(i), 120, vRow(i)),
                Lbl("=", 258, vRow(i)),
                labelVal(i + 4)})
        Next

        frmLoc = New GroupBox() With {
            .Location = New Point(8, 286),
            .Size = New Size(487, 60),
            .Text = "Language"}

        opLoc(0) = New RadioButton() With {
            .Tag = 0, .Location = New Point(275, 14),
            .Size = New Size(95, 16), .Text = "MTM2.loc",
            .Font = New Font("Segoe UI", 8)}
        opLoc(1) = New RadioButton() With {
            .Tag = 1, .Location = New Point(275, 30),
            .Size = New Size(110, 16), .Text = "MTM2-fun.loc",
            .Font = New Font("Segoe UI", 8)}
        opLoc(2) = New RadioButton() With {
            .Tag = 2, .Location = New Point(390, 14),
            .Size = New Size(110, 16), .Text = "MTM2-pig.loc",
            .Font = New Font("Segoe UI", 8)}

        frmLoc.Controls.AddRange({
            Lbl("Language Display", 8, 18),
            Lbl("gLocalizationFile", 120, 18),
            Lbl("=", 258, 18),
            opLoc(0), opLoc(1), opLoc(2)})

        frmThings = New GroupBox() With {
            .Location = New Point(8, 350),
            .Size = New Size(150, 70)}

        Dim tNames() As String = {"Extra Horns", "Digital Latency", "Hidden Track"}
        For i As Integer = 0 To 2
            chkThings(i) = New CheckBox() With {
                .Tag = i, .Location = New Point(16, 16 + (i * 17)),
                .Size = New Size(120, 16), .Text = tNames(i),
                .Font = New Font("Segoe UI", 8)}
            frmThings.Controls.Add(chkThings(i))
        Next

        Command(1) = New Button() With {
            .Tag = 1, .Location = New Point(216, 388),
            .Size = New Size(81, 30), .Text = "&Save"}
        Command(0) = New Button() With {
            .Tag = 0, .Location = New Point(336, 388),
            .Size = New Size(81, 30), .Text = "&Cancel"}

        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(503, 428)
        Me.Controls.AddRange({
            frmGlobal, frmUse, frmName, frmSize, frmLoc, frmThings,
            Command(0), Command(1)})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.TopMost = True
        Me.AcceptButton = Command(1)
        Me.CancelButton = Command(0)
        Me.Icon = AppResources.AppIcon()
        Me.Name = "formMonster"
        Me.Text = "Fonts & things"
    End Sub

End Class
