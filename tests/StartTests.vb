Imports Zenlerio

Public Class StartTests

    <Fact>
    Public Sub Start_ShowsPodiniLeftOtherPodsRightEditionAndLimit()
        Using game As New Game()
            Dim form = game.Start()
            Assert.Equal({"mudpit.pod", "dunes.pod", "Stock\startup.pod"}, form.List1.Items.Cast(Of String)())
            Assert.Equal({"arctic.pod", "canyon.pod", "quarry.pod"}, form.List2.Items.Cast(Of String)())
            Assert.Equal("MTM2 Patched", form.Text)
            Assert.Equal("3/24", form.Label3.Text)
            Assert.Equal("3", form.Label4.Text)
            Assert.True(form.menuPrefs(2).Enabled)
        End Using
    End Sub

End Class
