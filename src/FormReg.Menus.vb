Public Class FormReg

    Private Sub FormReg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim I As Integer

        ' menuRegistry is filled from index 1, so index 0 stays Nothing and the loop starts at 1.
        For I = 1 To 3
            AddHandler menuRegistry(I).Click, AddressOf menuRegistry_Click
        Next I

        ' menuEx(5) is never created because a separator takes its place in the menu, and index 0
        ' is also empty; the Nothing check skips both.
        For I = 1 To 6
            If menuEx(I) IsNot Nothing Then
                AddHandler menuEx(I).Click, AddressOf menuEx_Click
            End If
        Next I

        Call setMenu()
        regedit_getValues()
    End Sub

    Private Sub menuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuClose.Click
        Me.Close()
    End Sub

    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
        Me.Close()
    End Sub

    Private Sub menuRegistry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim menuclick As ToolStripMenuItem = sender

        Select Case CInt(menuclick.Tag)
            Case 1
                Call regedit_setProgram("mtm1")
                Call regedit_setUninstall("mtm1")
            ' The MTM1 choice writes no Direct Play values; only MTM2 and the trial set them.
            Case 2
                Call regedit_setProgram("mtm2")
                Call regedit_setUninstall("mtm2")
                Call regedit_setDirectPlay("mtm2")
            Case 3
                Call regedit_setProgram("trial")
                Call regedit_setUninstall("trial")
                Call regedit_setDirectPlay("trial")
        End Select

        ' Values are read again so the labels show what was just written.
        Call regedit_getValues()
    End Sub

    Private Sub menuEx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim menuclick As ToolStripMenuItem = sender
        Dim mitem As Integer = menuclick.Tag

        Me.TopMost = False
        Select Case mitem
            Case 1
                Call regedit_delExternals("tx")
            Case 2
                Call regedit_setExternals("tx")
            Case 3
                Call regedit_delExternals("cpod")
            Case 4
                Call regedit_setExternals("cpod")
            Case 6
                Call regedit_delZenlerioShellExtensions()
        End Select
        Me.TopMost = True
    End Sub

End Class
