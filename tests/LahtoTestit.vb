Imports EldaTor

' The setup form frmTpLahto.
Public Class LahtoTestit

    <Fact>
    Public Sub TietokannanPaivakirjatJaSeurantakentanArvotListoihin()
        Dim kansio As String = Valmistele()
        frmTpLahtoC.txtTilikausitietokanta.Text = Tietokanta(kansio, TestiSql)
        Assert.Equal({"pk_Helmikuu", "pk_Tammikuu"}, frmTpLahtoC.lstPaivakirjat.Items.Cast(Of String))
        Assert.Equal(Path.GetFileName(kansio.TrimEnd("/"c)), gYrityksenNimi)
        Assert.Equal("tk2026", gTilikaudenNimi)

        ' Selecting pk_Helmikuu fills the tracking list with its only Kustannuspaikka value, A1.
        ' Switching the tracking field to Selite1 then refills both the combo and the list from
        ' that field, and the style 1 button caption follows the field name.
        frmTpLahtoC.lstPaivakirjat.SetSelected(0, True)
        Assert.Equal({"A1"}, frmTpLahtoC.lstKustannuspaikat.Items.Cast(Of String))
        frmTpLahtoC.cboYksiKpKentta.SelectedItem = "Selite1"
        Assert.Equal({"Kassa", "Palkka"}, frmTpLahtoC.cboYksiKpOn.Items.Cast(Of String))
        Assert.Equal({"Kassa", "Palkka"}, frmTpLahtoC.lstKustannuspaikat.Items.Cast(Of String))
        Assert.Equal("Koko yritys selite1:ittäin, selite1:istä:", frmTpLahtoC.cmdSqlTpTulosteKustP.Text)
    End Sub

    ''' <summary>
    ''' Four settings are saved from one instance to tplahtoc.oma in gSoftanPolku, and a fresh
    ''' instance must show them on load. The path given to se_TallennaFormi here must therefore be
    ''' the one the form reads back.
    ''' </summary>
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
