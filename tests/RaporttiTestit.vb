Imports EldaTor

' The comparison reports sql_TpTuloste(1..6) as the setup form's buttons run them.
Public Class RaporttiTestit

    <Fact>
    Public Sub Tyyli1SeurantakohteittainValituistaKohteista()
        ValitseTestiaineisto()
        ' Selecting every entry of the tracking list makes style 1 report one column per cost
        ' centre.
        For i As Integer = 0 To frmTpLahtoC.lstKustannuspaikat.Items.Count - 1
            frmTpLahtoC.lstKustannuspaikat.SetSelected(i, True)
        Next
        ' frmApuTilikarttaC.grd holds the raw balances as Double per column, while frmTpC.grd
        ' holds the report text with two decimals and a decimal comma.
        frmTpLahtoC.cmdSqlTpTulosteKustP.PerformClick()

        ' Myynti is a gross account (B, 24 %): 248,00 is shown net as 200.
        Assert.Equal(-200.0, frmApuTilikarttaC.grd("A1", 1).Value)
        ' These per-centre figures, A1 profit 430, A2 -100 and B1 100, are the ones the style 4 to
        ' 6 tests below add up.
        Assert.Equal("430,00", Solu(frmTpC.grd, "Tilikauden voitto", "A1"))
        Assert.Equal("-100,00", Solu(frmTpC.grd, "Ostot", "A2"))
        Assert.Equal("100,00", Solu(frmTpC.grd, "Liikevaihto yhteensä", "B1"))
        Assert.Equal("Tuloslaskelmavertailu koko yrityksestä kustannuspaikoittain:", frmTpC.Text)
    End Sub

    <Fact>
    Public Sub Tyyli2PaivakirjoittainBruttona()
        ValitseTestiaineisto()
        ' Style 2 makes one column per selected journal, named in brackets without the pk_ prefix,
        ' and keeps amounts gross.
        frmTpLahtoC.cmdSqlTpTulosteKuukausittain.PerformClick()

        ' -372 equals the pk_Tammikuu rows 248 + 124 with no division by 1,24, unlike style 1.
        ' Profit 208 = 372 - 114 - 50.
        Assert.Equal(-372.0, frmApuTilikarttaC.grd("[Tammikuu]", 1).Value)
        Assert.Equal("208,00", Solu(frmTpC.grd, "Tilikauden voitto", "[Tammikuu]"))
        Assert.Equal("230,00", Solu(frmTpC.grd, "Tilikauden voitto", "[Helmikuu]"))
        Assert.Equal("Tilien saldot koko yrityksestä kuukausittain:", frmApuTilikarttaC.Text)
        ' Heading rows have fewer fields than the grid has columns and are still shown, also
        ' the one after the nollaus row.
        Assert.Equal("", Solu(frmTpC.grd, "Kulut", "[Tammikuu]"))
        Assert.Equal("", Solu(frmTpC.grd, "Liikevaihto", "[Tammikuu]"))

        ' A run in the same second as an earlier one replaces the earlier file.
        For sekunti As Integer = 0 To 2
            File.WriteAllText(gAppPath & "~tp_" & ("" & Now.AddSeconds(sekunti)).Replace(":", "") & ".xls", "Vanha" & vbCrLf, Text.Encoding.Unicode)
        Next
        frmTpLahtoC.cmdSqlTpTulosteKuukausittain.PerformClick()
        ' The grid must come from the new run's own file, with no Vanha line left in its first
        ' column.
        Assert.DoesNotContain("Vanha", frmTpC.grd.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr("" & r.Cells(0).Value)))
    End Sub

    <Fact>
    Public Sub NollausriviIlmanTekstiaEiSiirraSeuraavaaRivia()
        ' The first frame row has text null and kerroin nollaus. Myynti must still land on its own
        ' row, with -372 times -1 = 372.
        ValitseTestiaineisto({"null", "null", "null", "nollaus", "**Myynti", "3000", "3999", "-1"})
        frmTpLahtoC.cmdSqlTpTulosteKuukausittain.PerformClick()
        Assert.Equal("372,00", Solu(frmTpC.grd, "Myynti", "[Tammikuu]"))
    End Sub

    <Fact>
    Public Sub TilirunkoLuetaanSellaisenaanIlmanEdellisenRiveja()
        Dim kansio As String = ValitseTestiaineisto()
        ' The first run reads the full frame. The second reads a 12-field file, which gives three
        ' rows of four fields.
        frmTpLahtoC.cmdSqlTpTulosteKuukausittain.PerformClick()
        ' Three rows, under 128 bytes.
        frmTpLahtoC.txtTilirunko.Text = Tilirunko(kansio, TestiRunko.Take(12).ToArray())
        frmTpLahtoC.cmdSqlTpTulosteKuukausittain.PerformClick()

        ' TPR starts at index 1. Index 4 must be Nothing rather than a row left over from the
        ' longer frame read before.
        Assert.Equal({"*TULOSLASKELMA", "**Liikevaihto", "***Myynti", Nothing}, TPR.Skip(1).Take(4).Select(Function(r) r.teksti))
    End Sub

    <Fact>
    Public Sub Tyyli3YksiSeurantakohdePaivakirjoittain()
        ValitseTestiaineisto()
        ' Style 3 takes its single tracking value from cboYksiKpOn and makes one column per
        ' journal for it.
        frmTpLahtoC.cboYksiKpOn.SelectedItem = "A1"
        frmTpLahtoC.cmdSqlTpTulosteYksiKp.PerformClick()

        Assert.Equal("200,00", Solu(frmTpC.grd, "Tilikauden voitto", "[Tammikuu]"))
        Assert.Equal("-70,00", Solu(frmTpC.grd, "Palkat", "[Helmikuu]"))
        Assert.Equal("Tuloslaskelmavertailu seurantakohteesta Kustannuspaikka = A1 kuukausittain:", frmTpC.Text)
    End Sub

    <Fact>
    Public Sub Tyyli4KentanOsanMukaan()
        ValitseTestiaineisto()
        ' Style 4 keeps the entries whose Kustannuspaikka has the text A from position 1 and sums
        ' them into one column named A: 330 = A1's 430 + A2's -100.
        frmTpLahtoC.cboYksiKpOsallaKentta.SelectedItem = "Kustannuspaikka"
        frmTpLahtoC.txtYksiKpOsallaMonennestako.Text = "1"
        frmTpLahtoC.txtYksiKpOsallaTeksti.Text = "A"
        frmTpLahtoC.cmdSqlTpTulosteYksiKpOsalla.PerformClick()

        Assert.Equal("330,00", Solu(frmTpC.grd, "Tilikauden voitto", "A"))
        Assert.Equal(100.0, frmApuTilikarttaC.grd("A", 3).Value)
    End Sub

    <Fact>
    Public Sub Tyyli5SeurantakohdeKentanOsasta()
        ValitseTestiaineisto()
        frmTpLahtoC.cboSeurantaKentta.SelectedItem = "Kustannuspaikka"
        ' Style 5 groups by one character from position 2 of Kustannuspaikka. A1 and B1 both give
        ' 1, so 530 = 430 + 100, and A2 gives 2 with -100.
        frmTpLahtoC.txtSeurantaMerkista.Text = "2"
        frmTpLahtoC.txtSeurantaMerkkia.Text = "1"
        frmTpLahtoC.cmdSqlTpTulosteSeuranta.PerformClick()

        Assert.Equal("530,00", Solu(frmTpC.grd, "Tilikauden voitto", "1"))
        Assert.Equal("-100,00", Solu(frmTpC.grd, "Tilikauden voitto", "2"))
    End Sub

    <Fact>
    Public Sub Tyyli6SeurantakohteetSeurantakohteesta()
        ValitseTestiaineisto()
        ' Style 6 does both: columns come from position 2 of Kustannuspaikka, and entries are
        ' limited to those starting with A. B1 therefore drops out, and column 1 is A1's 430
        ' alone.
        frmTpLahtoC.cboSSkps.SelectedItem = "Kustannuspaikka"
        frmTpLahtoC.txtSSkpsMonennestako.Text = "2"
        frmTpLahtoC.txtSSkpsMontako.Text = "1"
        frmTpLahtoC.cboSSseukoh.SelectedItem = "Kustannuspaikka"
        frmTpLahtoC.txtSSseukohMonennestako.Text = "1"
        frmTpLahtoC.txtSSseukohTeksti.Text = "A"
        frmTpLahtoC.cmdSqlTpTulosteSS.PerformClick()

        Assert.Equal("430,00", Solu(frmTpC.grd, "Tilikauden voitto", "1"))
        Assert.Equal("-100,00", Solu(frmTpC.grd, "Tilikauden voitto", "2"))
        Assert.Equal("Tilien saldot seurantakohteesta Kustannuspaikka, 1, A seurantakohteittain Kustannuspaikka, 2, 1", frmApuTilikarttaC.Text)
    End Sub

    <Fact>
    Public Sub IlmanValittujaPaivakirjojaPyydetaanValitsemaan()
        ValitseTestiaineisto()
        ' With no journal selected, the report stops at this prompt.
        frmTpLahtoC.lstPaivakirjat.ClearSelected()
        Assert.Equal({"Valitse ensin päiväkirjat, joiden perusteella tulostetaan"}, Viestit(Sub() frmTpLahtoC.cmdSqlTpTulosteKuukausittain.PerformClick()))
    End Sub

    <Fact>
    Public Sub IlmanSaldojaEiLoytynyt()
        ValitseTestiaineisto()
        ' No Kustannuspaikka starts with Z, so the message appears and the balance grid is left
        ' with no data rows.
        frmTpLahtoC.cboYksiKpOsallaKentta.SelectedItem = "Kustannuspaikka"
        frmTpLahtoC.txtYksiKpOsallaMonennestako.Text = "1"
        frmTpLahtoC.txtYksiKpOsallaTeksti.Text = "Z"
        Assert.Equal({"Ei löytyneitä!"}, Viestit(Sub() frmTpLahtoC.cmdSqlTpTulosteYksiKpOsalla.PerformClick()))
        Assert.Equal(0, frmApuTilikarttaC.grd.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))

        ' Style 1 with no tracking value selected.
        Assert.Equal({"Ei löytyneitä!"}, Viestit(Sub() frmTpLahtoC.cmdSqlTpTulosteKustP.PerformClick()))
    End Sub

    <Fact>
    Public Sub VertailuLeikepoydalleSarkaimin()
        ValitseTestiaineisto()
        frmTpLahtoC.cmdSqlTpTulosteKuukausittain.PerformClick()
        Assert.Equal({"Leikepöydällä on tase- ja tuloslaskelmaerittely"}, Viestit(Sub() frmTpLahtoC.cmdLeikepoydalle.PerformClick()))

        ' The clipboard holds CRLF lines: company name, title, then rows of tab-separated fields.
        ' Each amount is followed by an empty field, and the pk_Helmikuu column comes before
        ' pk_Tammikuu, as in the journal list.
        Dim rivit As String() = Clipboard.GetText().Split({vbCrLf}, StringSplitOptions.None)
        Assert.Equal(gYrityksenNimi, rivit(0))
        Assert.Equal("Koko yrityksestä kuukausittain:", rivit(1))
        Assert.Contains(vbTab & vbTab & "Tilikauden voitto" & vbTab & vbTab & "230,00" & vbTab & vbTab & "208,00" & vbTab & vbTab, rivit)
        Assert.Contains(vbTab & "TULOSLASKELMA" & vbTab & vbTab & vbTab, rivit)

        ' Each copy uses the precision chosen at that time.
        For Each tarkkuus As String In {"1000", "1"}
            ' Viestit absorbs the message each copy shows. Only the last copy, made with precision
            ' 1, is checked; it gives whole units right-aligned in six characters.
            frmTpLahtoC.cboTarkkuus.SelectedItem = tarkkuus
            Viestit(Sub() frmTpLahtoC.cmdLeikepoydalle.PerformClick())
        Next
        Assert.Contains(vbTab & vbTab & "Tilikauden voitto" & vbTab & vbTab & "   230" & vbTab & vbTab & "   208" & vbTab & vbTab, Clipboard.GetText().Split({vbCrLf}, StringSplitOptions.None))
    End Sub

End Class
