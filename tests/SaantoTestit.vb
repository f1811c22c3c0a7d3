Imports EldaTor

' The rules the reports rest on.
Public Class SaantoTestit

    <Fact>
    Public Sub TiliehtoValistaJaListasta()
        ' Two bounds give one text range. With an empty second argument, the first is a comma list
        ' in which a dash marks a range and a single account becomes equal bounds. Each item is
        ' bracketed and joined by OR, and a space after a comma changes nothing.
        Assert.Equal("Tilinumero >= '3000' AND Tilinumero <= '3999'", TiliehtoAlaTilista("3000", "3999"))
        Assert.Equal("(Tilinumero >= '3000' AND Tilinumero <= '3999') OR (Tilinumero >= '4100' AND Tilinumero <= '4100')", TiliehtoAlaTilista("3000-3999,4100", ""))
        Assert.Equal(TiliehtoAlaTilista("3000-3999,4100", ""), TiliehtoAlaTilista("3000-3999, 4100", ""))
    End Sub

    <Fact>
    Public Sub LyhytRunkoNeljaRiviaRunkoriviaKohden()
        Dim kansio As String = Valmistele()
        ' Eight fields give two frame rows, with index 3 left Nothing, so four fields make one
        ' row.
        PalautaLyhytRunko(Tilirunko(kansio, TestiRunko.Take(8).ToArray()))
        Assert.Equal({"*TULOSLASKELMA", "**Liikevaihto", Nothing}, TPR.Skip(1).Take(3).Select(Function(r) r.teksti))
    End Sub

    <Fact>
    Public Sub TahdetJaRivinTeksti()
        ' TahtienMaara counts leading stars and gives 0 for an empty string. ilmanTahtia drops the
        ' stars and the # and shortens the four spaces to three. fe_etsiSana counts fields from 1.
        Assert.Equal(2, TahtienMaara("**Tulot"))
        Assert.Equal(0, TahtienMaara(""))
        Assert.Equal("Myynti 1   100", ilmanTahtia("**Myynti #1    100"))
        Assert.Equal("c", fe_etsiSana("a;b;c", 3, ";"))
    End Sub

    <Fact>
    Public Sub LuvutTekstista()
        ' A dot is read as a thousands separator and a comma as the decimal point, and empty text
        ' gives 0. yleisVal also skips spaces and a % sign.
        Assert.Equal(1234.56, fe_yleisVal("1.234,56"))
        Assert.Equal(0.0, fe_yleisVal(""))
        Assert.Equal(1234.5, yleisVal("1 234,5 %"))
    End Sub

    <Fact>
    Public Sub AnsiksiMerkkiMerkilta()
        ' Each character is either kept or, with no ANSI form as with Ω here, replaced by one
        ' space, so the length stays 3.
        Assert.Equal("ä x", merkisto_MerkkijonoUnicodestaANSIksi("äΩx"))
    End Sub

    <Fact>
    Public Sub SummaLohkoJaVoittorivit()
        Valmistele()
        Dim rivit As String(,) = {
            {"**Tuotot", "", "", "lohko alkaa"},
            {"**Myynti", "3000", "3999", "-1"},
            {"**Ostot", "4000", "4999", "-1"},
            {"**Tuotot ja ostot", "", "", "lohko päättyy"},
            {"**Summa", "", "", "summa"},
            {"**Voitto", "", "", "laske voitto/tappio"},
            {"*Tase", "", "", "nollaus"},
            {"**Voitto tuloslaskelmasta", "", "", "näytä voitto/tappio"}}
        For r As Integer = 0 To 7
            ' TPR is filled from index 1, with one frame row per rivit row.
            TPR(r + 1) = New runkorivi With {.teksti = rivit(r, 0), .pieninTili = rivit(r, 1), .suurinTili = rivit(r, 2), .kerroin = rivit(r, 3)}
        Next
        Dim saldot As New DataSet
        Dim taulu As DataTable = saldot.Tables.Add("saldot")
        taulu.Columns.Add("Tilinumero")
        taulu.Columns.Add("ALVtunnus")
        taulu.Columns.Add("Tilinnimi")
        taulu.Columns.Add("Kausi", GetType(Double))
        taulu.Rows.Add("3000", "", "Myynti", -500.0)
        taulu.Rows.Add("4000", "", "Ostot", 200.0)
        ReDim TPRluvut(400, 1)

        sql_LaskeTpLuvutMoneenSaraan(saldot, "saldot", 8, 2, 1, 2, 2, 2)

        ' Rows 2 to 8 are expected as follows. Myynti: -500 times -1 = 500. Ostot: 200 times -1 =
        ' -200. The block end sums rows 2 and 3 to 300, and summa and the profit row carry 300.
        ' Nollaus gives 0, and the row after it still shows the 300 profit computed before the
        ' reset.
        Dim luvut As Double() = Enumerable.Range(2, 7).Select(Function(r) yleisVal(TPRluvut(r, 1))).ToArray()
        Assert.Equal({500.0, -200.0, 300.0, 300.0, 300.0, 0.0, 300.0}, luvut)
    End Sub

End Class
