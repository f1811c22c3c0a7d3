Imports EldaTor

' The grid windows' menus, the chart window and the exit.
Public Class GridiTestit

    ''' <summary>
    ''' The test database lies in the random folder made by Valmistele, so the company name taken
    ''' from its path is that folder's name, and the test compares it through gYrityksenNimi rather
    ''' than as fixed text.
    ''' </summary>
    <Fact>
    Public Sub KopioiLeikepoydalleYritysKausiOtsikotJaRivit()
        ValitseTestiaineisto()
        frmTpLahtoC.cmdSqlTpTulosteKuukausittain.PerformClick()
        frmApuTilikarttaC.KopioiLeikepöydälleToolStripMenuItem.PerformClick()
        Dim rivit As String() = Clipboard.GetText().Split({vbCrLf}, StringSplitOptions.None)
        ' The month columns come out in ascending text order, [Helmikuu] before [Tammikuu].
        ' Account 3000 was credited 248 + 124 = 372 in January only, so it shows -372 with an
        ' empty February cell.
        Assert.Equal({gYrityksenNimi & vbTab, "tk2026" & vbTab, "Tilinumero" & vbTab & "ALVtunnus" & vbTab & "Tilinnimi" & vbTab & "[Helmikuu]" & vbTab & "[Tammikuu]" & vbTab}, rivit.Take(3))
        Assert.Equal("3000" & vbTab & "MYB24" & vbTab & "Myynti" & vbTab & vbTab & "-372" & vbTab, rivit(4))
    End Sub

    ' The monthly report, then an export menu item; the exported file and the files opened.
    Private Function Vie(valikko As ToolStripMenuItem, Optional ByRef avatutTiedostot As String() = Nothing) As String
        Dim kansio As String = ValitseTestiaineisto()
        frmTpLahtoC.cmdSqlTpTulosteKuukausittain.PerformClick()
        ' Avatut empties the fake xdg-open's log, runs the click and then waits up to 100 × 50 ms
        ' for the log; the files it lists come back through the ByRef argument.
        avatutTiedostot = Avatut(Sub() valikko.PerformClick())
        ' Single fails the test unless the export left exactly one ~tilit*.xls file in the test's
        ' own folder.
        Return Directory.GetFiles(kansio, "~tilit*.xls").Single()
    End Function

    <Fact>
    Public Sub ExceliinUtf16TiedostoonJaAvataan()
        Dim avatutTiedostot As String() = Nothing
        Dim tiedosto As String = Vie(frmApuTilikarttaC.ExceliinToolStripMenuItem, avatutTiedostot)

        ' The exported file must be the only document handed to the shell's open.
        Assert.Equal({tiedosto}, avatutTiedostot)
        ' FF FE is the UTF-16 little-endian byte order mark, which File.ReadAllLines below also
        ' relies on to decode the lines.
        Assert.Equal(New Byte() {&HFF, &HFE}, File.ReadAllBytes(tiedosto).Take(2))
        Dim rivit As String() = File.ReadAllLines(tiedosto)
        Assert.Equal({gYrityksenNimi & vbTab, "tk2026" & vbTab, "Tilinumero" & vbTab & "ALVtunnus" & vbTab & "Tilinnimi" & vbTab & "[Helmikuu]" & vbTab & "[Tammikuu]" & vbTab}, rivit.Take(3))
        Assert.Equal("3000" & vbTab & "MYB24" & vbTab & "Myynti" & vbTab & vbTab & "-372" & vbTab, rivit(4))
    End Sub

    <Fact>
    Public Sub ExceliinOtsikotSamaanSaraan()
        Dim rivit As String() = File.ReadAllLines(Vie(frmTpC.ExceliinOtsikotSamaanSaraanToolStripMenuItem))
        ' In frmTpC's export the heading line starts with four spaces where the first heading
        ' would be.
        Assert.Equal("    " & vbTab & "[Helmikuu]" & vbTab & "[Tammikuu]" & vbTab, rivit(2))
        ' Myynti covers accounts 3000–3999: February is 300 from account 3500 and January is 248 +
        ' 124 = 372, both shown positive. Liikevaihto yhteensä repeats these figures because
        ' Myynti is its only row.
        Assert.Contains("Myynti" & vbTab & "300,00" & vbTab & "372,00" & vbTab, rivit)
        Assert.Contains("Liikevaihto yhteensä" & vbTab & "300,00" & vbTab & "372,00" & vbTab, rivit)
    End Sub

    <Fact>
    Public Sub OtsikotSamaanSaraanVainKunEnsimmainenOtsikkoOnTyhja()
        Dim rivit As String() = File.ReadAllLines(Vie(frmApuTilikarttaC.ExceliinOtsikotSamaanSaraanToolStripMenuItem))
        ' Through frmApuTilikarttaC the same menu item must give row 4 exactly as the plain export
        ' does, with the account number, ALVtunnus and name in columns of their own.
        Assert.Equal("3000" & vbTab & "MYB24" & vbTab & "Myynti" & vbTab & vbTab & "-372" & vbTab, rivit(4))
    End Sub

    <Fact>
    Public Sub GrafiikkaVertailunRivistaJaSuljetunTilalleUusi()
        ValitseTestiaineisto()
        frmTpLahtoC.cmdSqlTpTulosteKuukausittain.PerformClick()
        ' The chart is drawn from the grid's current row, here the Tilikauden voitto row.
        frmTpC.grd.CurrentCell = Rivi(frmTpC.grd, "Tilikauden voitto").Cells(0)
        frmTpC.GrafiikkaToolStripMenuItem.PerformClick()

        Dim kaavio As frmGrafiikka = EldaTor.My.MyProject.Forms.frmGrafiikka
        Assert.True(kaavio.Visible)
        ' The third title is the row's label untrimmed; Rivi found the row only by trimming the
        ' cell text.
        Assert.Equal({gYrityksenNimi, "tk2026", "  Tilikauden voitto  "}, kaavio.Chart1.Titles.Select(Function(t) t.Text))
        Assert.Equal({"[Helmikuu]", "[Tammikuu]"}, kaavio.Chart1.Series(0).Points.Select(Function(p) p.AxisLabel))
        ' February gives 300 − 70 = 230 and January gives 372 − 114 − 50 = 208, which is each
        ' month's sales less its purchases and wages.
        Assert.Equal({230.0, 208.0}, kaavio.Chart1.Series(0).Points.Select(Function(p) p.YValues(0)))
        ' A second click while the chart is open refills the same chart, so it still has three
        ' titles.
        frmTpC.GrafiikkaToolStripMenuItem.PerformClick()
        Assert.Equal(3, kaavio.Chart1.Titles.Count)

        kaavio.cmdSulje.PerformClick()
        Assert.True(kaavio.IsDisposed)
        ' Once the form is disposed, My.Forms hands out a new instance, and this click fills that
        ' new one.
        frmTpC.GrafiikkaToolStripMenuItem.PerformClick()
        Assert.Equal(3, EldaTor.My.MyProject.Forms.frmGrafiikka.Chart1.Titles.Count)
        ' Closed here so the default instance does not carry over into the next test.
        EldaTor.My.MyProject.Forms.frmGrafiikka.Close()
    End Sub

    <Fact>
    Public Sub TilinKaavionEtumerkkiTililuokanMukaan()
        ValitseTestiaineisto()
        frmTpLahtoC.cmdSqlTpTulosteKuukausittain.PerformClick()
        ' Each call selects the account's row, opens the chart from the account grid, reads the
        ' values and closes the chart, so the next call starts on a fresh chart.
        Dim pisteet = Function(tili As String)
                          frmApuTilikarttaC.grd.CurrentCell = Rivi(frmApuTilikarttaC.grd, tili).Cells(0)
                          frmApuTilikarttaC.GrafiikkaToolStripMenuItem.PerformClick()
                          Dim kaavio As frmGrafiikka = EldaTor.My.MyProject.Forms.frmGrafiikka
                          Dim arvot As Double() = kaavio.Chart1.Series(0).Points.Select(Function(p) p.YValues(0)).ToArray()
                          kaavio.Close()
                          Return arvot
                      End Function

        ' Class 3 (revenue) is turned positive, class 5 keeps its sign; column 2 is the name.
        Assert.Equal({0.0, 0.0, 372.0}, pisteet("3000"))
        ' Account 5000 got 70 in February (entry 6) and 50 in January (entry 4). Account 3000's
        ' February point is 0 because February's sale went to account 3500.
        Assert.Equal({0.0, 70.0, 50.0}, pisteet("5000"))
    End Sub

    <Fact>
    Public Sub IkkunatLimittain()
        ValitseTestiaineisto()
        frmTpLahtoC.cmdSqlTpTulosteKuukausittain.PerformClick()
        frmTpC.LimittäinToolStripMenuItem.PerformClick()
        ' Cascading moves frmTpC right and down from frmApuTilikarttaC by the same nonzero step.
        Dim siirto As Integer = frmTpC.Left - frmApuTilikarttaC.Left
        Assert.NotEqual(0, siirto)
        Assert.Equal(siirto, frmTpC.Top - frmApuTilikarttaC.Top)
        ' The other two layouts are only run; nothing is asserted about them.
        frmTpC.AllekkainToolStripMenuItem.PerformClick()
        frmTpC.VierekkäinToolStripMenuItem.PerformClick()
    End Sub

    <Fact>
    Public Sub VirheellisenTilirungonSelostusAvataanJaVertailuJatkuu()
        Dim runko As String() = TestiRunko.ToArray()
        ' This makes two errors: the second row jumps from one star to three, and the heading row
        ' **Kulut, whose second field is index 13, is given a lowest account.
        runko(4) = "***Liikevaihto"
        runko(13) = "4000"
        Dim kansio As String = ValitseTestiaineisto(runko)
        Dim ilmoitukset As List(Of String) = Nothing
        ' Viestit runs inside Avatut: the message box is read and closed while the click runs, and
        ' the fake xdg-open's log then shows which report was opened.
        Dim avatutTiedostot As String() = Avatut(Sub() ilmoitukset = Viestit(Sub() frmTpLahtoC.cmdSqlTpTulosteKuukausittain.PerformClick()))

        Assert.Equal({"Virheitä tilirungon määrittelyssä. Paina OK, niin näet selostuksen pulmista."}, ilmoitukset)
        Assert.Equal({kansio & "~wtrtark.tmp"}, avatutTiedostot)
        Dim selostus As String() = File.ReadAllLines(kansio & "~wtrtark.tmp")
        Assert.Equal({"*TULOSLASKELMA", "***Liikevaihto", "Alemmalla rivillä voi olla tähtiä enintään yksi enemmän kuin ylemmällä."}, selostus.Skip(3).Take(3))
        Assert.Equal({"**Kulut", "***Ostot", "Niistä ylemmälle on määritelty pienin tili. Tiliväli saa olla määritelty vain alimmalle hierarkiatasolle."}, selostus.Skip(8).Take(3))
        ' The comparison still completes: January's profit is 372 − 114 − 50 = 208, the same as
        ' with the correct structure.
        Assert.Equal("208,00", Solu(frmTpC.grd, "Tilikauden voitto", "[Tammikuu]"))
    End Sub

    <Fact>
    Public Sub LopetuksenTallennusPalautuuSeuraavassaKaynnistyksessa()
        Dim kansio As String = ValitseTestiaineisto()
        ' Journals are listed by name, so index 0 is pk_Helmikuu and only pk_Tammikuu stays
        ' selected; both B1 and A2 occur among pk_Tammikuu's entries.
        frmTpLahtoC.lstPaivakirjat.SetSelected(0, False)
        frmTpLahtoC.cboYksiKpOn.SelectedItem = "B1"
        frmTpLahtoC.lstKustannuspaikat.SelectedItem = "A2"
        ' Lopeta saves the setup form before End.
        se_TallennaFormi(gSoftanPolku & "tplahtoc.oma", frmTpLahtoC)

        ' The next start: the form's load, then what frmMDI's load runs after it.
        gMDIformiLatautumassa = True
        frmTpLahtoC = New frmTpLahto
        frmTpLahtoC.Show()
        gMDIformiLatautumassa = False
        ' As at a real start, the saved file is read a second time, with 2, only after
        ' AlustaKustannuspaikkaCombot has rebuilt the combos whose choices it restores.
        AlustaKustannuspaikkaCombot()
        se_LueFormi(gSoftanPolku & "tplahtoc.oma", frmTpLahtoC, 2)

        Assert.Equal(kansio & "tk2026.db", frmTpLahtoC.txtTilikausitietokanta.Text)
        Assert.Equal({"pk_Tammikuu"}, frmTpLahtoC.lstPaivakirjat.SelectedItems.Cast(Of String))
        Assert.Equal("B1", frmTpLahtoC.cboYksiKpOn.SelectedItem)
        Assert.Equal({"A2"}, frmTpLahtoC.lstKustannuspaikat.SelectedItems.Cast(Of String))
    End Sub

    <Fact>
    Public Sub TilioteLomakkeelleTiedostonOmillaNimilla()
        ' Form3 reads its fixed Windows path; here it names a folder under the current one.
        Directory.CreateDirectory("c:/tiliote")
        File.WriteAllText("c:/tiliote/Nordea_Lannenex_XML-tiliote(14-09-16).NDA", "<Tiliote><Tapahtuma><Pvm>2016-09-14</Pvm><Summa>12,50</Summa></Tapahtuma><Tapahtuma><Pvm>2016-09-15</Pvm><Summa>-3,00</Summa></Tapahtuma></Tiliote>")
        Dim tiliote As New Form3
        tiliote.Show()
        ' The two Tapahtuma elements give two grid rows; the new-row placeholder is left out, and
        ' the amounts are compared as text with their decimal commas.
        Assert.Equal({"12,50", "-3,00"}, tiliote.grd.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells("Summa").Value)))
        tiliote.Close()
    End Sub

End Class
