Imports EldaTor

' The setup form frmTpLahto.
Public Class LahtoTestit

    <Fact>
    Public Sub TallennetutAsetuksetPalaavatLomakkeenLatauksessa()
        Valmistele()
        Dim vanha As New frmTpLahto
        vanha.Show()
        vanha.txtTilirunko.Text = "runko.txt"
        vanha.cboTarkkuus.SelectedItem = "1000"
        vanha.cboYksiKpKentta.SelectedItem = "Selite1"
        vanha.txtSSseukohTeksti.Text = "HKI"
        se_TallennaFormi(gSoftanPolku & "tplahtoc.oma", vanha)
        vanha.Close()

        Dim uusi As New frmTpLahto
        uusi.Show()
        Assert.Equal("runko.txt", uusi.txtTilirunko.Text)
        Assert.Equal("1000", uusi.cboTarkkuus.SelectedItem)
        Assert.Equal("Selite1", uusi.cboYksiKpKentta.SelectedItem)
        Assert.Equal("HKI", uusi.txtSSseukohTeksti.Text)
        uusi.Close()
    End Sub

End Class
