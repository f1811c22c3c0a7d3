' Builds a comparison report of balance sheet and income statement figures from one or more
' journal tables of a Jet database, laid out by a text template of up to 400 rows. sql_TpTuloste
' drives a run: it loads the template into TPR, has sql_lause_tilikartta build a crosstab query of
' account balances with one column per period or tracking value, turns gross-account balances net
' of VAT, and calls sql_LaskeTpLuvutMoneenSaraan once per period to fill TPRluvut.
' TpJohdonLuvutExceliin then writes TPR and TPRluvut as a tab-separated file and shows it in a
' grid, while TpJohdonLuvutLeikeTab puts the same layout on the clipboard. The module-level TPR,
' TPRluvut and gSaraOtsikko carry state between these steps, so the template and figures must be
' filled before either output routine runs. AlustaKustannuspaikkaCombot fills the lists on
' frmTpLahtoC that the query builder later reads.
Option Explicit On

Imports System
Imports System.IO
Imports System.IO.File

Imports System.Data.SqlClient
Imports System.Data.OleDb


Imports System.Text
Imports System.Globalization

Module Tilinpaa
    ''' <summary>
    ''' frmTpC shows the finished comparison table and frmApuTilikarttaC the raw account balances;
    ''' both are replaced by new instances when they have been closed and disposed. frmTpLahtoC is
    ''' the start form whose lists, combos, text boxes and progress bar supply every choice read in
    ''' this module.
    ''' </summary>
    Public frmTpC As New frmYleinenGridiFormi
    Public frmApuTilikarttaC As New frmYleinenGridiFormi
    Public frmPaivakirjaC As New frmYleinenGridiFormi
    Public frmTpLahtoC As New frmTpLahto
    ''' <summary>
    ''' Formatted figures indexed by template row and figure column. Each period takes maxTahtia-1
    ''' adjacent columns, and within a period deeper levels sit in lower columns. An empty string
    ''' means no figure, which both the output routines and the subtotal walk test for.
    ''' </summary>
    Public TPRluvut(,) As String
    ''' <summary>
    ''' Database path, table name and Jet connection string, set again from the start form by
    ''' sql_TpTuloste and sql_lause_tilikartta on each run.
    ''' </summary>
    Public tilikausiTietokanta As String
    Public taulukko As String
    Public connString As String
    '--------------------------------------------------------------------
    Public gTaulukko As String
    ''' <summary>
    ''' Period captions taken from the crosstab's pivot columns, index 0 being the first period; the
    ''' output routines use them as column headers.
    ''' </summary>
    Public gSaraOtsikko() As String
    ''' <summary>
    ''' Report template rows; the loops use indexes 1 to 400 and leave index 0 unused.
    ''' </summary>
    Public TPR(400) As runkorivi
    Public ascii As Encoding = Encoding.ASCII
    Public unicode As Encoding = Encoding.Unicode
    ' ******************************************************************
    Public Structure runkorivi
        Public teksti As String
        Public pieninTili As String
        Public suurinTili As String
        Public kerroin As String        ' rivityyppi + kerroin
    End Structure

    ' Tekstiarvo Jet SQL -merkkijonovakioksi lainausmerkkeineen
    Private Function sqlMerkkijono(ByVal arvo As String) As String
        ' Embedded apostrophes are doubled so the value stays one literal, e.g. a'b becomes
        ' 'a''b'; concatenating with an empty string first turns Nothing into ''.
        Return "'" & ("" & arvo).Replace("'", "''") & "'"
    End Function

    ' Tekstiarvo Jet SQL -lukuvakioksi
    Private Function sqlNumero(ByVal arvo As String) As String
        ' Val reads only the leading number and returns 0 for text that starts with none, so 12abc
        ' gives 12 and an empty box gives 0. Invariant culture keeps the decimal point a dot
        ' whatever the user's locale.
        Return Val("" & arvo).ToString(CultureInfo.InvariantCulture)
    End Function

    ' Tase- ja tuloslaskelmaerittely leikepöydälle sarkaimin eroteltuna
    Public Sub TpJohdonLuvutLeikeTab(ByVal maxRiveja As Integer, ByVal maxTahtia As Integer, ByVal kausia As Integer)
        Dim otsikko As String
        ' These locals are Static and keep their values between calls; each is assigned in this
        ' routine before it is read.
        Static tarkkuus As Double = 0
        Static taseLohkoja As Integer
        Static teksti As String
        Static sarake As Integer
        Static luku As String
        Static rivi As Integer
        Static rivillaLukuja As Integer
        Static tahtia As Integer
        Static k As Integer
        Static tahdet As String
        Static kausi As Integer

        ' The precision is read from the combo on every call.
        tarkkuus = fe_yleisVal(frmTpLahtoC.cboTarkkuus.SelectedItem)
        ' The maxRiveja argument is overwritten, so all 400 template rows are scanned whatever the
        ' caller passes.
        maxRiveja = 400
        taseLohkoja = 0
        teksti = gYrityksenNimi & vbCrLf
        otsikko = frmApuTilikarttaC.Text
        ' The window title loses its first 14 characters and the next letter is capitalised, e.g.
        ' 'Tilien saldot koko yrityksestä kuukausittain:' becomes 'Koko yrityksestä
        ' kuukausittain:'. Titles shorter than 14 characters are used as they are.
        If Len(otsikko) >= 14 Then
            otsikko = Right(otsikko, Len(otsikko) - 14)
            Mid(otsikko, 1, 1) = UCase(Left(otsikko, 1))
        End If
        teksti = teksti & otsikko & vbCrLf

        For rivi = 1 To maxRiveja
            If Left(TPR(rivi).kerroin, 3) = "===" Or TPR(rivi).kerroin = "tase alkaa" Then taseLohkoja = taseLohkoja + 1
            If rivi = 1 Then
                teksti = teksti & vbCrLf & vbCrLf
                ' maxTahtia+1 tabs skip the label columns, the same count every text row reaches
                ' before its figures, so period headers line up above the figures. Each header is
                ' followed by two tabs because every period takes a figure column and the column
                ' after it.
                For sarake = 1 To maxTahtia + 1
                    teksti = teksti & vbTab
                Next sarake
                For sarake = 1 To kausia
                    ' gSaraOtsikko is zero-based, so period 1 uses caption 0.
                    luku = gSaraOtsikko(sarake - 1)
                    teksti = teksti & luku & vbTab & vbTab
                Next sarake
            End If
            ' Page-break rows and the first row close the line in progress, which leaves an empty
            ' line in the clipboard text.
            If TPR(rivi).kerroin = "sivunvaihto" Or rivi = 1 Then teksti = teksti & vbCrLf

            ' Separator rows repeat their marker under each period's figure column.
            If Left(TPR(rivi).kerroin, 3) = "---" Then
                For sarake = 1 To maxTahtia + 1
                    teksti = teksti & vbTab
                Next sarake
                For sarake = 1 To kausia
                    teksti = teksti & "---" & vbTab & vbTab
                Next sarake
                teksti = teksti & vbCrLf
            ElseIf Left(TPR(rivi).kerroin, 3) = "===" Then
                For sarake = 1 To maxTahtia + 1
                    teksti = teksti & vbTab
                Next sarake
                For sarake = 1 To kausia
                    teksti = teksti & "===" & vbTab & vbTab
                Next sarake
                teksti = teksti & vbCrLf
            Else
                sarake = 1
                ' Indentation: the level sets the tabs before the label, and tabs counted from
                ' level to maxTahtia pad after it, so every row reaches maxTahtia+1 tabs. With
                ' maxTahtia 4 a level-2 row gets two tabs, its label, then three tabs.
                While sarake <= TahtienMaara(TPR(rivi).teksti)
                    teksti = teksti & vbTab
                    sarake = sarake + 1
                End While
                teksti = teksti & ilmanTahtia(TPR(rivi).teksti)
                For sarake = TahtienMaara(TPR(rivi).teksti) To maxTahtia
                    teksti = teksti & vbTab
                Next sarake

                rivillaLukuja = 0
                ' Only the first period's sub-columns 1 to maxTahtia-1 are tested; when one holds
                ' a figure, the same sub-column of every period is printed on one line. A row can
                ' hold several figures, such as its own balance in one sub-column and a subtotal
                ' one column to the right.
                For sarake = 1 To maxTahtia - 1
                    If TPRluvut(rivi, sarake) <> "" Then
                        tahtia = sarake - 1
                        If TPR(rivi).kerroin = "summa" Or TPR(rivi).kerroin = "vertailusumma" Then tahtia = tahtia + 1
                        k = 0
                        tahdet = " "
                        While k < tahtia
                            tahdet = tahdet & "*"
                            k = k + 1
                        End While
                        tahdet = ""

                        ' Jos rivillä on jo lukuja, lisätään yläotsikon yhteensä-rivi
                        If rivillaLukuja <> 0 Then
                            k = rivi
                            ' The heading is the nearest row above whose level equals the row's
                            ' level minus sarake plus 1; for a level-4 row whose second figure
                            ' sits in sub-column 2 that is the nearest level-3 row. Reaching row 1
                            ' means no heading was found and no label is written.
                            While k > 1 And TahtienMaara(TPR(k).teksti) <> TahtienMaara(TPR(rivi).teksti) - sarake + 1
                                k = k - 1
                            End While
                            If k <> 1 Then
                                For kausi = 1 To TahtienMaara(TPR(k).teksti)
                                    teksti = teksti & vbTab
                                Next kausi
                                teksti = teksti & ilmanTahtia(TPR(k).teksti) & " yhteensä" & vbTab
                                For kausi = TahtienMaara(TPR(k).teksti) + 1 To maxTahtia
                                    teksti = teksti & vbTab
                                Next kausi
                            End If
                        End If

                        For kausi = 0 To kausia - 1
                            ' Periods are blocks of maxTahtia-1 columns: with maxTahtia 4,
                            ' sub-column 2 of the second period (kausi 1) is column 2 + 1*3 = 5.
                            luku = TPRluvut(rivi, sarake + kausi * (maxTahtia - 1))
                            ' Precision 1, 1000 and 1000000 divides and rounds to whole units with
                            ' the format's spaces between digit groups, e.g. 1234567 at 1000 is
                            ' 1234.567 and shows as 1235. Precision 0.01 and 0 keep two decimals
                            ' and 0.1 keeps one, without dividing; any other value divides and
                            ' shows whole units without spaces.
                            If tarkkuus = 1 Or tarkkuus = 1000 Or tarkkuus = 1000000 Then
                                luku = Format(yleisVal(luku) / tarkkuus, "### ### ### ##0")
                            ElseIf tarkkuus = 0.01 Then
                                luku = Format(yleisVal(luku), "###########0.00")
                            ElseIf tarkkuus = 0.1 Then
                                luku = Format(yleisVal(luku), "###########0.0")
                            ElseIf tarkkuus = 0 Then
                                luku = Format(yleisVal(luku), "###########0.00")
                            Else
                                luku = Format(yleisVal(luku) / tarkkuus, "###########0")
                            End If
                            teksti = teksti & luku & vbTab & tahdet & vbTab
                        Next kausi
                        teksti = teksti & vbCrLf
                        ' -1 marks that this row has already ended its line, so a later figure on
                        ' the same row starts a new line under a total label.
                        rivillaLukuja = -1
                    End If
                Next sarake
                ' rivillaLukuja holds only 0 or -1, so the bitwise Not acts as a Boolean test.
                ' Rows that printed figures already ended their line, and page-break and nollaus
                ' rows without text add no empty line; their tabs are dropped.
                If (TPR(rivi).kerroin = "sivunvaihto" Or TPR(rivi).kerroin = "nollaus") And ilmanTahtia(TPR(rivi).teksti) = "" Then rivillaLukuja = -1 : teksti = teksti.TrimEnd(ControlChars.Tab)
                If Not rivillaLukuja Then teksti = teksti & vbCrLf
            End If
        Next rivi

        ' The finished text goes through merkisto_MerkkijonoUnicodestaANSIksi before it replaces
        ' the clipboard contents.
        teksti = merkisto_MerkkijonoUnicodestaANSIksi(teksti)
        Clipboard.Clear()
        Clipboard.SetText(teksti)
        MsgBox("Leikepöydällä on tase- ja tuloslaskelmaerittely")
    End Sub

    ' Tuloslaskelmavertailu tiedostoon ja sieltä taulukkona näytölle
    Public Sub TpJohdonLuvutExceliin(ByVal maxRiveja As Integer, ByVal maxTahtia As Integer, ByVal kausia As Integer)
        Dim rivi As Integer
        Static luku As String
        Static teksti As String
        Static tahdet As String
        Static rivillaLukuja As Boolean
        Static taseAlkanut As Boolean
        Static tahtia As Integer
        Static tarkkuus As Double
        Static sarake As Integer
        Static runkoRivi As Integer
        Static k As Integer
        Static kausi As Integer

        ' The Static buffers and flags keep values between calls, so they are emptied here at the
        ' start of each run.
        luku = ""
        teksti = ""
        tahdet = ""
        rivillaLukuja = False
        taseAlkanut = False
        tahtia = 0
        Dim riveja As Integer
        Dim grid As DataGridView
        Dim gridSarake, i As Integer
        Dim aikaleima As String = "" & Now
        ' Now is formatted by the current culture. Colons and slashes are removed, and the file is
        ' overwritten, so a run in the same second as an earlier one replaces its file.
        aikaleima = aikaleima.Replace(":", "").Replace("/", "")
        Dim sarakeNimi As String
        Dim rivit() As String
        Dim kirjoittaja As StreamWriter
        Dim taulu As DataTable
        ' The file sits in the application folder with an .xls name but holds tab-separated text.
        ' OpenTextFileWriter with append False replaces a file of the same name, and
        ' Encoding.Unicode writes UTF-16 text.
        Dim tiedosto As String = gAppPath & "~tp_" & aikaleima & ".xls"
        kirjoittaja = My.Computer.FileSystem.OpenTextFileWriter(tiedosto, False, Encoding.Unicode)
        tarkkuus = fe_yleisVal(frmTpLahtoC.cboTarkkuus.SelectedItem)
        maxRiveja = 400
        taseAlkanut = False
        ' The company name is the first line of the file and becomes the first grid row.
        kirjoittaja.WriteLine(merkisto_MerkkijonoUnicodestaANSIksi(gYrityksenNimi))
        Dim uusiRivi As DataRow
        Dim kentat() As String
        Dim kentta, alaSarake As Integer

        For runkoRivi = 1 To maxRiveja
            If Left(TPR(runkoRivi).kerroin, 3) = "===" Or TPR(runkoRivi).kerroin = "tase alkaa" Then taseAlkanut = taseAlkanut + 1
            If runkoRivi = 1 Then
                teksti = teksti & vbCrLf & vbCrLf
                For sarake = 1 To maxTahtia + 1
                    teksti = teksti & vbTab
                Next sarake
                For sarake = 1 To kausia
                    ' luku is still empty here, so the first written line holds only tabs; the
                    ' period names reach the grid as DataTable column names instead.
                    teksti = teksti & luku & vbTab
                Next sarake
            End If
            ' Unlike the clipboard routine, text goes to the file line by line; a page-break row
            ' writes what has gathered so far and starts a new line.
            If TPR(runkoRivi).kerroin = "sivunvaihto" Or runkoRivi = 1 Then
                kirjoittaja.WriteLine(merkisto_MerkkijonoUnicodestaANSIksi(teksti))
                teksti = ""
            End If

            If Left(TPR(runkoRivi).kerroin, 3) = "---" Then
                For sarake = 1 To maxTahtia + 1
                    teksti = teksti & vbTab
                Next sarake
                For sarake = 1 To kausia
                    ' One tab per period here, since the file has a single column per period to
                    ' match the table built from it below.
                    teksti = teksti & "---" & vbTab
                Next sarake
                kirjoittaja.WriteLine(merkisto_MerkkijonoUnicodestaANSIksi(teksti))
                teksti = ""
            ElseIf Left(TPR(runkoRivi).kerroin, 3) = "===" Then
                For sarake = 1 To maxTahtia + 1
                    teksti = teksti & vbTab
                Next sarake
                For sarake = 1 To kausia
                    teksti = teksti & "===" & vbTab
                Next sarake
                kirjoittaja.WriteLine(merkisto_MerkkijonoUnicodestaANSIksi(teksti))
                teksti = ""
            Else
                sarake = 1
                While sarake <= TahtienMaara(TPR(runkoRivi).teksti)
                    teksti = teksti & vbTab
                    sarake = sarake + 1
                End While
                teksti = teksti & ilmanTahtia(TPR(runkoRivi).teksti)
                For sarake = TahtienMaara(TPR(runkoRivi).teksti) To maxTahtia
                    teksti = teksti & vbTab
                Next sarake

                rivillaLukuja = False
                For sarake = 1 To maxTahtia - 1
                    If TPRluvut(runkoRivi, sarake) <> "" Then
                        tahtia = sarake - 1
                        If TPR(runkoRivi).kerroin = "summa" Or TPR(runkoRivi).kerroin = "vertailusumma" Then tahtia = tahtia + 1
                        k = 0
                        tahdet = " "
                        While k < tahtia
                            tahdet = tahdet & "*"
                            k = k + 1
                        End While
                        tahdet = ""

                        ' Jos rivillä on jo lukuja, lisätään yläotsikon yhteensä-rivi
                        If rivillaLukuja Then
                            k = runkoRivi
                            While k > 1 And TahtienMaara(TPR(k).teksti) <> TahtienMaara(TPR(runkoRivi).teksti) - sarake + 1
                                k = k - 1
                            End While
                            If k <> 1 Then
                                For kausi = 1 To TahtienMaara(TPR(k).teksti)
                                    teksti = teksti & vbTab
                                Next kausi
                                teksti = teksti & ilmanTahtia(TPR(k).teksti) & " yhteensä" & vbTab
                                For kausi = TahtienMaara(TPR(k).teksti) + 1 To maxTahtia
                                    teksti = teksti & vbTab
                                Next kausi
                            End If
                        End If

                        For kausi = 0 To kausia - 1
                            luku = TPRluvut(runkoRivi, sarake + kausi * (maxTahtia - 1))
                            If tarkkuus = 1 Or tarkkuus = 1000 Or tarkkuus = 1000000 Then
                                luku = Format(yleisVal(luku) / tarkkuus, "### ### ### ##0")
                            ElseIf tarkkuus = 0.01 Then
                                luku = Format(yleisVal(luku), "###########0.00")
                            ElseIf tarkkuus = 0.1 Then
                                luku = Format(yleisVal(luku), "###########0.0")
                            ElseIf tarkkuus = 0 Then
                                luku = Format(yleisVal(luku), "###########0.00")
                            Else
                                luku = Format(yleisVal(luku) / tarkkuus, "###########0")
                            End If
                            teksti = teksti & luku & vbTab
                        Next kausi
                        ' Each group of period figures is written at once, so a row with two
                        ' figures gives two file lines, the second preceded by its heading's total
                        ' label when a heading is found.
                        kirjoittaja.WriteLine(merkisto_MerkkijonoUnicodestaANSIksi(teksti))
                        teksti = ""
                        rivillaLukuja = True
                    End If
                Next sarake
                ' Page-break and nollaus rows without text add no line; their tabs are dropped.
                If (TPR(runkoRivi).kerroin = "sivunvaihto" Or TPR(runkoRivi).kerroin = "nollaus") And ilmanTahtia(TPR(runkoRivi).teksti) = "" Then rivillaLukuja = True : teksti = ""
                ' Rows without figures, such as headings, are written here as label lines.
                If Not rivillaLukuja Then
                    kirjoittaja.WriteLine(merkisto_MerkkijonoUnicodestaANSIksi(teksti))
                    teksti = ""
                End If
            End If
        Next runkoRivi
        ' The writer is closed before the file is read back, so all lines are on disk.
        kirjoittaja.Close()

        ' A closed window is disposed, so a fresh instance is created before its MDI parent is set
        ' and it is shown.
        If frmTpC.IsDisposed Then frmTpC = New frmYleinenGridiFormi
        frmTpC.MdiParent = frmMDI
        frmTpC.Tag = "frmTpC"
        frmTpC.Show()
        grid = frmTpC.grd

        rivit = File.ReadAllLines(tiedosto)
        taulu = New DataTable("taulukko")
        sarakeNimi = ""
        ' DataTable column names must be unique, so the label columns get names of one, two, three
        ' and more spaces; with maxTahtia 4 that is five columns.
        For i = 1 To maxTahtia + 1
            sarakeNimi = sarakeNimi & " "
            taulu.Columns.Add(sarakeNimi)
        Next i
        ' Period columns follow, named by the crosstab captions in period order.
        For i = 0 To UBound(gSaraOtsikko)
            taulu.Columns.Add(gSaraOtsikko(i))
        Next i

        riveja = 0
        frmTpLahtoC.ProgressBar1.Value = 0
        ' The bar's maximum is the line count, while the value reaches at most the line count
        ' minus one.
        frmTpLahtoC.ProgressBar1.Maximum = rivit.Length
        For rivi = 0 To rivit.Length - 1
            frmTpLahtoC.ProgressBar1.Value = rivi
            riveja = riveja + 1
            ' Any exception while building a row drops that line and the loop carries on with the
            ' next one.
            Try
                ' A line with fewer fields than the table has columns leaves the rest of the row
                ' empty.
                ReDim kentat(UBound(gSaraOtsikko) + maxTahtia + 1)
                kentat = rivit(rivi).Split(ControlChars.Tab)
                uusiRivi = taulu.NewRow
                ' Math.Min keeps surplus fields from indexing past the table's columns.
                For kentta = 0 To Math.Min(taulu.Columns.Count, kentat.Length) - 1
                    uusiRivi(kentta) = kentat(kentta)
                Next kentta
                taulu.Rows.Add(uusiRivi)
            Catch ex As Exception
            End Try
        Next rivi

        grid.DataSource = taulu.DefaultView
        For gridSarake = 0 To grid.Columns.Count - 1
            ' Sorting is switched off so the rows keep the template's order.
            grid.Columns(gridSarake).SortMode = DataGridViewColumnSortMode.NotSortable
        Next gridSarake
        ' Figure columns start after the maxTahtia+1 label columns and are right-aligned; a table
        ' of two columns or fewer gets no alignment.
        If grid.Columns.Count > 2 Then
            For alaSarake = maxTahtia + 1 To grid.Columns.Count - 1
                grid.Columns(alaSarake).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Next alaSarake
        End If
    End Sub

    '*******************************************************************************************************************
    '   Rivin tason selvitys TPR(i).teksti perusteella
    '*******************************************************************************************************************
    'Tp rivin tason selvitys
    Function OllaanTilienTasolla(ByVal i As Integer)
        ' Returns whether row i is at account level: its level is above 2 and the next row with
        ' another level is not deeper. Rows of level 2 or less return False at once.
        Static seuraavaRivi As Integer
        If TahtienMaara(TPR(i).teksti) <= 2 Then
            OllaanTilienTasolla = False
            Exit Function
        End If

        ' Haetaan seuraava rivi, jonka taso poikkeaa rivin i tasosta
        seuraavaRivi = i + 1
        ' Rows of the same level are skipped. Levels 3, 3, 4 from row i reach the deeper level-4
        ' row, so row i has child rows and the result is False; levels 3, 3, 2 give True.
        While TahtienMaara(TPR(seuraavaRivi).teksti) = TahtienMaara(TPR(i).teksti)
            seuraavaRivi = seuraavaRivi + 1
        End While

        If TahtienMaara(TPR(seuraavaRivi).teksti) > TahtienMaara(TPR(i).teksti) Then
            OllaanTilienTasolla = False
        Else
            OllaanTilienTasolla = True
        End If
    End Function

    ' Paluu-arvona annetujen tilinumeroiden väli tai lista
    Public Function TiliehtoAlaTilista(ByVal ala As String, ByVal yla As String) As String

        ' Builds a DataTable.Select filter on Tilinumero from a template row's account fields,
        ' with every account number written inside quotes.
        Static tnro As String
        Static merkki As String
        Static luvunLoppu As Integer
        Static tnrpala, tnrpyla As String


        TiliehtoAlaTilista = ""

        ' A plain first account together with a last account gives one range, e.g. 3000 and 3999
        ' give Tilinumero >= '3000' AND Tilinumero <= '3999'.
        If InStr(ala, "-") = 0 And InStr(ala, ",") = 0 And yla <> "" Then
            TiliehtoAlaTilista = "Tilinumero >= '" & ala & "' AND Tilinumero <= '" & yla & "'"
            Exit Function
        End If

        ' Otherwise the first field is parsed as a list after its spaces are removed: digits form
        ' a number and any other character ends it, a comma closes an item and a dash starts the
        ' upper end of a range.
        tnro = ala.Replace(" ", "")
        TiliehtoAlaTilista = ""
        While tnro <> ""
            luvunLoppu = 0
            tnrpala = ""
            While tnro <> "" And luvunLoppu <> -1
                merkki = Left(tnro, 1)
                ' Character codes 48 to 57 are the digits 0 to 9.
                If Asc(merkki) >= 48 And Asc(merkki) <= 57 Then
                    tnrpala = tnrpala & merkki
                Else
                    luvunLoppu = -1
                End If
                ' The character that ended a number is consumed with it, so the next pass starts
                ' after the separator.
                tnro = Right(tnro, Len(tnro) - 1)
            End While

            ' A number ended by a comma or by the end of input is a one-account range. Tracing
            ' 100-199,300: 100 ends at the dash, 199 at the comma and 300 at the end, giving
            ' (Tilinumero >= '100' AND Tilinumero <= '199') OR (Tilinumero >= '300' AND Tilinumero
            ' <= '300'). A trailing dash, as in 100-, also gives a one-account range.
            If merkki = "," Or tnro = "" Then
                tnrpyla = tnrpala
            ElseIf merkki = "-" Then
                luvunLoppu = 0
                tnrpyla = ""
                While tnro <> "" And luvunLoppu <> -1
                    merkki = Left(tnro, 1)
                    If Asc(merkki) >= 48 And Asc(merkki) <= 57 Then
                        tnrpyla = tnrpyla & merkki
                    Else
                        luvunLoppu = -1
                    End If
                    tnro = Right(tnro, Len(tnro) - 1)
                End While
            End If
            TiliehtoAlaTilista = TiliehtoAlaTilista & "(Tilinumero >= '" & tnrpala & "' AND Tilinumero <= '" & tnrpyla & "') OR "
        End While

        ' The final ' OR ' of four characters is cut off; an empty list leaves the result empty.
        If Len(TiliehtoAlaTilista) > 4 Then
            TiliehtoAlaTilista = Left(TiliehtoAlaTilista, Len(TiliehtoAlaTilista) - 4)
        End If

    End Function

    ' Luetaan tilirunko tiedostosta TPR-taulukkoon
    Public Sub PalautaLyhytRunko(ByVal runko As String)
        ' The Do loop has no exit of its own: reading stops when an error is raised, at the latest
        ' when riviNro passes TPR's upper bound of 400, and control jumps to L0 to close the
        ' reader. Past the end of the file ReadLine returns Nothing, which lands in the fields of
        ' the remaining rows.
        On Error GoTo L0
        Static riviNro As Integer
        Static luettu As String
        ' TPR is reallocated empty before reading, so no row of an earlier template stays.
        ReDim TPR(400)
        Dim lukija As New StreamReader(runko)
        riviNro = 0
        ' The lower-cased template path is kept in gTilirungonNimi.
        gTilirungonNimi = LCase(runko)
        ' Each template row takes four lines in a fixed order: text, first account, last account,
        ' kerroin. A line reading null stands for an empty value.
        Do
            riviNro = riviNro + 1
            luettu = lukija.ReadLine()
            If luettu = "null" Then
                luettu = ""
            End If
            TPR(riviNro).teksti = luettu
            luettu = lukija.ReadLine()
            If luettu = "null" Then
                luettu = ""
            End If
            TPR(riviNro).pieninTili = luettu
            luettu = lukija.ReadLine()
            If luettu = "null" Then
                luettu = ""
            End If
            TPR(riviNro).suurinTili = luettu
            luettu = lukija.ReadLine()
            If luettu = "null" Then
                luettu = ""
            End If
            TPR(riviNro).kerroin = luettu
        Loop
L0:
        If Not lukija Is Nothing Then lukija.Close()
    End Sub

    ' Tuloslaskelmavertailun muodostus valitusta tilirungosta ja päiväkirjoista
    Public Sub sql_TpTuloste(ByVal tyyli As Long)
        Dim myDataAdapter, alvAdapter As OleDbDataAdapter
        Dim alvDataSet As DataSet
        Dim myConnection, alvConnection As OleDbConnection
        Dim n As Integer
        Dim tulostusTapa As String
        Dim lukija As StreamReader
        Dim rivi As String
        Dim sarake, gridiRivi As Integer
        Dim alvProsentti As Double
        Dim alvRivit() As DataRow
        Dim ekaSaldoSarake As Integer
        Dim alvKerroin As Double
        ' maxTahtia is Static and is only ever raised, so it keeps the deepest level seen in any
        ' template read since the program started.
        Static maxTahtia As Integer = 0
        Static tyhjiaRiveja As Integer = 0
        Static tilirunko As String
        Static riviNro As Integer
        Static maxRiveja As Integer
        Static alvSql As String
        Static sqlTeksti As String
        Static sarakkeita As Integer
        Static kausia As Integer
        Static ekaSara As Integer
        Static kuu As Integer

        ' Nothing is computed until at least one journal is selected.
        If frmTpLahtoC.lstPaivakirjat.SelectedItems.Count = 0 Then
            MsgBox("Valitse ensin päiväkirjat, joiden perusteella tulostetaan")
        Else
            tilikausiTietokanta = frmTpLahtoC.txtTilikausitietokanta.Text
            taulukko = "Tilikartta"
            ' Jet 4.0 OLE DB provider on the database path from the start form; the adapters below
            ' open and close the connection themselves during Fill.
            connString = String.Format("Provider=Microsoft.Jet.OLEDB.4.0; Data Source={0}", tilikausiTietokanta)
            tilirunko = frmTpLahtoC.txtTilirunko.Text
            If tilirunko <> "" Then
                ' Luetaan tilirunko TPR-taulukkoon
                merkisto_LueANSItiedostoUnicodeTiedostoksi(tilirunko)
                lukija = New StreamReader(gAppPath & "~unicode.tmp")
                rivi = ""
                riviNro = 0
                ReDim TPR(400)
                ' Same four-line record layout as PalautaLyhytRunko, but end of file is detected
                ' through Nothing and the loop stops after record 400.
                Do
                    riviNro = riviNro + 1
                    rivi = lukija.ReadLine()
                    If rivi Is Nothing Then Exit Do
                    If rivi = "null" Then rivi = ""
                    ' TPR is emptied above, so rows past the end of this file stay empty. On end
                    ' of file in the middle of a record, the fields read so far stay in place.
                    TPR(riviNro).teksti = "" & rivi
                    rivi = lukija.ReadLine()
                    If rivi Is Nothing Then Exit Do
                    If rivi = "null" Then rivi = ""
                    TPR(riviNro).pieninTili = rivi
                    rivi = lukija.ReadLine()
                    If rivi Is Nothing Then Exit Do
                    If rivi = "null" Then rivi = ""
                    TPR(riviNro).suurinTili = rivi
                    rivi = lukija.ReadLine()
                    If rivi Is Nothing Then Exit Do
                    If rivi = "null" Then rivi = ""
                    TPR(riviNro).kerroin = rivi
                    ' The deepest level decides the number of figure columns per period
                    ' (maxTahtia-1) and of label columns in the outputs.
                    If TahtienMaara(TPR(riviNro).teksti) > maxTahtia Then maxTahtia = TahtienMaara(TPR(riviNro).teksti)
                    If TPR(riviNro).teksti = "" And TPR(riviNro).kerroin = "" Then
                        tyhjiaRiveja = tyhjiaRiveja + 1
                    Else
                        tyhjiaRiveja = 0
                    End If
                Loop Until riviNro >= 400 Or rivi Is Nothing
                lukija.Close()
                ' The level count is also published globally before TarkistaTilirunko runs.
                gMaxTahtia = maxTahtia
                maxRiveja = 400
                TarkistaTilirunko(maxRiveja, "")

                ' ALV-kannat
                alvSql = "SELECT * FROM ALVkannat"
                alvConnection = New OleDbConnection(connString)
                alvAdapter = New OleDbDataAdapter(alvSql, alvConnection)
                alvDataSet = New DataSet
                alvAdapter.Fill(alvDataSet, alvSql)

                ' Tilien saldot
                sqlTeksti = sql_lause_tilikartta(tyyli)
                myConnection = New OleDbConnection(connString)
                myDataAdapter = New OleDbDataAdapter(sqlTeksti, myConnection)
                myDataSet = New DataSet
                myDataAdapter.Fill(myDataSet, sqlTeksti)
                If frmApuTilikarttaC.IsDisposed Then frmApuTilikarttaC = New frmYleinenGridiFormi
                frmApuTilikarttaC.grd.DataSource = myDataSet.Tables(sqlTeksti).DefaultView
                ' Columns 0 to 2 hold account number, VAT code and account name; the pivot columns
                ' from index 3 get right alignment and two decimals.
                If frmApuTilikarttaC.grd.Columns.Count > 3 Then
                    For sarake = 3 To frmApuTilikarttaC.grd.Columns.Count - 1
                        frmApuTilikarttaC.grd.Columns(sarake).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        frmApuTilikarttaC.grd.Columns(sarake).DefaultCellStyle.Format = "N2"
                    Next sarake
                    ' Bruttotilien saldot muutetaan verottomiksi
                    If tyyli <> 2 Then
                        For gridiRivi = 0 To frmApuTilikarttaC.grd.Rows.Count - 1
                            If Not IsDBNull(frmApuTilikarttaC.grd(1, gridiRivi).Value) AndAlso Not IsNothing(frmApuTilikarttaC.grd(1, gridiRivi).Value) Then
                                If frmApuTilikarttaC.grd(1, gridiRivi).Value.ToString.Length > 2 Then
                                    ' An account counts as gross when the third character of its
                                    ' VAT code is B; characters 4 and 5 of the code then select
                                    ' the rate.
                                    If frmApuTilikarttaC.grd(1, gridiRivi).Value.substring(2, 1).toupper = "B" Then
                                        ekaSaldoSarake = 4
                                        ' Balances start at column 4 when column 3 is the
                                        ' crosstab's column for entries with no pivot value
                                        ' (header <>) or has a blank header; otherwise column 3 is
                                        ' included.
                                        If frmApuTilikarttaC.grd.Columns(3).HeaderText.Trim <> "<>" And frmApuTilikarttaC.grd.Columns(3).HeaderText.Trim <> "" Then ekaSaldoSarake = 3
                                        alvRivit = alvDataSet.Tables(0).Select("Koodi = '" & frmApuTilikarttaC.grd(1, gridiRivi).Value.substring(3, 2) & "'")
                                        If alvRivit.Count >= 1 Then
                                            alvProsentti = alvRivit(0)(1)
                                        Else
                                            alvProsentti = 0
                                        End If
                                        ' Balances are divided by 1 + rate/100, so at a rate of 24
                                        ' a balance of 124 becomes 100. A code with no rate row
                                        ' divides by 1 and leaves the balances unchanged.
                                        alvKerroin = 1 + alvProsentti / 100
                                        For sarake = ekaSaldoSarake To frmApuTilikarttaC.grd.Columns.Count - 1
                                            If Not IsDBNull(frmApuTilikarttaC.grd(sarake, gridiRivi).Value) Then
                                                If Not IsNothing(frmApuTilikarttaC.grd(sarake, gridiRivi).Value) Then frmApuTilikarttaC.grd(sarake, gridiRivi).Value = fe_yleisVal(frmApuTilikarttaC.grd(sarake, gridiRivi).Value) / alvKerroin
                                            End If
                                        Next sarake
                                    End If
                                End If
                            End If
                        Next gridiRivi
                    End If
                End If
                frmApuTilikarttaC.MdiParent = frmMDI
                frmApuTilikarttaC.Tag = "frmApuTilikarttaC"
                frmApuTilikarttaC.Show()

                ' With no rows the balance window stays open and the report is not built.
                If myDataSet.Tables(sqlTeksti).Rows.Count = 0 Then
                    MsgBox("Ei löytyneitä!")
                    Exit Sub
                End If

                sarakkeita = myDataSet.Tables(sqlTeksti).Columns.Count
                ' Every column after the first three is one period or tracking value; the total
                ' count is also published in gTpSarakkeita.
                gTpSarakkeita = sarakkeita
                kausia = sarakkeita - 3
                ReDim gSaraOtsikko(kausia - 1)
                For n = 0 To kausia - 1
                    gSaraOtsikko(n) = myDataSet.Tables(sqlTeksti).Columns(n + 3).Caption
                Next n

                frmTpLahtoC.ProgressBar1.Value = 0
                frmTpLahtoC.ProgressBar1.Minimum = 0
                frmTpLahtoC.ProgressBar1.Maximum = kausia * maxRiveja
                ' TPRluvut is reallocated empty on each run with maxTahtia-1 columns per period,
                ' e.g. three periods at maxTahtia 4 give columns up to 9.
                ReDim TPRluvut(maxRiveja, (maxTahtia - 1) * kausia)
                For riviNro = 1 To kausia
                    ' Period n starts at column 1+(n-1)*(maxTahtia-1); kuu is passed as both first
                    ' and last month, and the callee reads data column kuu+1, that is n+2. With
                    ' maxTahtia 4 the second period fills columns 4 to 6 from data column 4.
                    ekaSara = 1 + (riviNro - 1) * (maxTahtia - 1)
                    kuu = riviNro + 1
                    sql_LaskeTpLuvutMoneenSaraan(myDataSet, sqlTeksti, maxRiveja, maxTahtia, ekaSara, kuu, kuu, tyyli)
                Next riviNro

                ' The output route is fixed to the file-and-grid routine.
                tulostusTapa = "leikeTab"
                Select Case tulostusTapa
                    Case "leikeTab"
                        TpJohdonLuvutExceliin(maxRiveja, maxTahtia, kausia)
                End Select
            End If

            ' Window titles are set again per style, even when no template was given; style 6
            ' keeps the titles that sql_lause_tilikartta set.
            Select Case tyyli
                Case 1
                    frmApuTilikarttaC.Text = "Tilien saldot koko yrityksestä kustannuspaikoittain:"
                    frmTpC.Text = "Tuloslaskelmavertailu koko yrityksestä kustannuspaikoittain:"
                Case 2
                    frmApuTilikarttaC.Text = "Tilien saldot koko yrityksestä kuukausittain:"
                    frmTpC.Text = "Tuloslaskelmavertailu koko yrityksestä kuukausittain:"
                Case 3
                    frmApuTilikarttaC.Text = "Tilien saldot seurantakohteesta " & frmTpLahtoC.cboYksiKpKentta.SelectedItem & " = " & frmTpLahtoC.cboYksiKpOn.Text & " kuukausittain:"
                    frmTpC.Text = "Tuloslaskelmavertailu seurantakohteesta " & frmTpLahtoC.cboYksiKpKentta.SelectedItem & " = " & frmTpLahtoC.cboYksiKpOn.Text & " kuukausittain:"
                Case 4
                    frmApuTilikarttaC.Text = "Tilien saldot koko yrityksestä seurantakohteesta: " & frmTpLahtoC.cboYksiKpOsallaKentta.SelectedItem & ":n " & frmTpLahtoC.txtYksiKpOsallaMonennestako.Text & ". merkistä alkaa tesktinpätkä " & frmTpLahtoC.txtYksiKpOsallaTeksti.Text
                    frmTpC.Text = "Tuloslaskelmavertailu koko yrityksestä seurantakohteesta: " & frmTpLahtoC.cboYksiKpOsallaKentta.SelectedItem & ":n " & frmTpLahtoC.txtYksiKpOsallaMonennestako.Text & ". merkistä alkaa tesktinpätkä " & frmTpLahtoC.txtYksiKpOsallaTeksti.Text
                Case 5
                    frmApuTilikarttaC.Text = "Tilien saldot koko yrityksestä seurantakohteittain, seurantakohde löytyy kentästä " & frmTpLahtoC.cboSeurantaKentta.SelectedItem & " alkaen " & frmTpLahtoC.txtSeurantaMerkista.Text & ". merkistä " & frmTpLahtoC.txtSeurantaMerkkia.Text & " merkin pituisena"
                    frmTpC.Text = "Tuloslaskelmavertailu koko yrityksestä seurantakohteittain, seurantakohde löytyy kentästä " & frmTpLahtoC.cboSeurantaKentta.SelectedItem & " alkaen " & frmTpLahtoC.txtSeurantaMerkista.Text & ". merkistä " & frmTpLahtoC.txtSeurantaMerkkia.Text & " merkin pituisena"
            End Select
            ' Both grid windows are tiled under the MDI parent.
            frmMDI.LayoutMdi(MdiLayout.TileHorizontal)
        End If
    End Sub

    ' Tilien saldokyselyn luonti valittujen päiväkirjojen ja tulostustyylin mukaan
    Public Function sql_lause_tilikartta(ByVal tyyli As Long) As String

        Dim alkusql, kentanOsa, kentanOsaEhto As String
        Dim seurantaKohde As String
        Dim debetSql, kreditSql As String
        Dim summaSarake, filtteri, seurantaEhto As String
        Dim n As Integer

        ' The connection fields are reset here as well, since this function builds queries against
        ' the same database.
        sql_lause_tilikartta = ""
        tilikausiTietokanta = frmTpLahtoC.txtTilikausitietokanta.Text
        taulukko = "Tilikartta"
        connString = String.Format("Provider=Microsoft.Jet.OLEDB.4.0; Data Source={0}", tilikausiTietokanta)

        ' Haetaan päiväkirjat
        For n = 0 To frmTpLahtoC.lstPaivakirjat.Items.Count - 1
            ' Each selected journal contributes all its columns plus a Paivakirja value made of
            ' its table name without the first three characters, in brackets, so a table named
            ' abcX gives [X]. In styles 2 and 3 these values become the period column captions.
            If frmTpLahtoC.lstPaivakirjat.GetSelected(n) = True Then sql_lause_tilikartta = sql_lause_tilikartta & "SELECT '[" & frmTpLahtoC.lstPaivakirjat.Items(n).substring(3) & "]' AS Paivakirja, [" & frmTpLahtoC.lstPaivakirjat.Items(n) & "].* FROM [" & frmTpLahtoC.lstPaivakirjat.Items(n) & "] UNION "
        Next n
        ' The trailing ' UNION ' of seven characters is removed; with no journal selected the text
        ' stays empty.
        If Len(sql_lause_tilikartta) >= 7 Then sql_lause_tilikartta = Left(sql_lause_tilikartta, Len(sql_lause_tilikartta) - 7)

        ' Seurantakohteiden lausekkeet
        kentanOsa = "Mid('' & " & frmTpLahtoC.cboYksiKpOsallaKentta.SelectedItem & ", " & sqlNumero(frmTpLahtoC.txtYksiKpOsallaMonennestako.Text) & ", " & Len(frmTpLahtoC.txtYksiKpOsallaTeksti.Text) & ")"
        kentanOsaEhto = "Mid('' & " & frmTpLahtoC.cboYksiKpOsallaKentta.SelectedItem & ", " & sqlNumero(frmTpLahtoC.txtYksiKpOsallaMonennestako.Text) & ", " & Len(frmTpLahtoC.txtYksiKpOsallaTeksti.Text) & ") = " & sqlMerkkijono(frmTpLahtoC.txtYksiKpOsallaTeksti.Text)
        ' seurantaKohde is the part of another chosen field with the given start and length, used
        ' as the pivot value in style 5.
        seurantaKohde = "Mid('' & " & frmTpLahtoC.cboSeurantaKentta.SelectedItem & ", " & sqlNumero(frmTpLahtoC.txtSeurantaMerkista.Text) & ", " & sqlNumero(frmTpLahtoC.txtSeurantaMerkkia.Text) & ")"
        Select Case tyyli
            Case 1
                '-------------------------------------------------------------------------------------------------------------------------------
                ' Saldot koko yrityksestä valitun kentän arvoittain sarakkeina
                '-------------------------------------------------------------------------------------------------------------------------------
                summaSarake = frmTpLahtoC.cboYksiKpKentta.Text
                ' Only entries selected in the list take part; Tositenumero values are written as
                ' numbers, all others as quoted text, and blank entries are skipped.
                filtteri = " WHERE " & summaSarake & " IN ("
                For n = 0 To frmTpLahtoC.lstKustannuspaikat.Items.Count - 1
                    If frmTpLahtoC.lstKustannuspaikat.GetSelected(n) = True Then
                        If frmTpLahtoC.lstKustannuspaikat.Items.Item(n).ToString.Trim <> "" Then
                            If summaSarake = "Tositenumero" Then
                                filtteri = filtteri & sqlNumero(frmTpLahtoC.lstKustannuspaikat.Items.Item(n).ToString) & ","
                            Else
                                filtteri = filtteri & sqlMerkkijono(frmTpLahtoC.lstKustannuspaikat.Items.Item(n).ToString) & ","
                            End If
                        End If
                    End If
                Next
                filtteri = filtteri.TrimEnd(","c) & ")"
                ' Every style builds the same pipeline: debit sums and credit sums per account and
                ' pivot value, joined through Tilikartta, are unioned, summed again, turned into
                ' Saldo as debit minus credit, and finally pivoted by TRANSFORM into one column
                ' per value. Each half puts 0 in the other side's column so the union lines up.
                debetSql = "SELECT Tilinumero, ALVtunnus, Tilinnimi, " & summaSarake & ", Sum(Summa) AS Dyht, Max(0) AS Kyht FROM Tilikartta INNER JOIN (" & sql_lause_tilikartta & " ) a ON Tilikartta.Tilinumero = a.Debet " & filtteri & " GROUP BY Tilinumero, ALVtunnus, Tilinnimi,  " & summaSarake & " ORDER BY Tilinumero"
                kreditSql = "SELECT Tilinumero, ALVtunnus, Tilinnimi, " & summaSarake & ", Max(0) AS Dyht, Sum(Summa) AS Kyht FROM Tilikartta INNER JOIN (" & sql_lause_tilikartta & " ) b ON Tilikartta.Tilinumero = b.Kredit " & filtteri & "  GROUP BY Tilinumero, ALVtunnus, Tilinnimi, " & summaSarake & " ORDER BY Tilinumero"
                sql_lause_tilikartta = "SELECT Tilinumero, ALVtunnus, Tilinnimi, " & summaSarake & ", Sum(Dyht) AS DebetYht, Sum(Kyht) AS KreditYht FROM (" & debetSql & " UNION " & kreditSql & ") GROUP BY Tilinumero, ALVtunnus, Tilinnimi,  " & summaSarake & ""
                alkusql = "SELECT Tilinumero, ALVtunnus, Tilinnimi, " & summaSarake & ", DebetYht-KreditYht AS Saldo FROM (" & sql_lause_tilikartta & ")"
                ' INT(x*100)/100 cuts balances to whole cents toward minus infinity: 12.345 gives
                ' 12.34 and -12.345 gives -12.35.
                sql_lause_tilikartta = "TRANSFORM (INT(Sum(Saldo)*100))/100 SELECT Tilinumero, ALVtunnus, Tilinnimi FROM (" & alkusql & ") GROUP BY Tilinumero, ALVtunnus, Tilinnimi PIVOT " & summaSarake & ""

                frmApuTilikarttaC.Text = "Tilien saldot koko yrityksestä seurantakohteittain:"
                frmTpC.Text = "Tuloslaskelmavertailu koko yrityksestä seurantakohteittain:"
            Case 2
                '-------------------------------------------------------------------------------------------------------------------------------
                ' Saldot koko yrityksestä päiväkirjoittain (kuukausittain) sarakkeina
                '-------------------------------------------------------------------------------------------------------------------------------
                debetSql = "SELECT Tilinumero, ALVtunnus, Tilinnimi, Paivakirja, Sum(Summa) AS Dyht, Max(0) AS Kyht FROM Tilikartta INNER JOIN (" & sql_lause_tilikartta & " ) a ON Tilikartta.Tilinumero = a.Debet GROUP BY Tilinumero, ALVtunnus, Tilinnimi, Paivakirja ORDER BY Tilinumero"
                kreditSql = "SELECT Tilinumero, ALVtunnus, Tilinnimi, Paivakirja, Max(0) AS Dyht, Sum(Summa) AS Kyht FROM Tilikartta INNER JOIN (" & sql_lause_tilikartta & " ) b ON Tilikartta.Tilinumero = b.Kredit GROUP BY Tilinumero, ALVtunnus, Tilinnimi, Paivakirja ORDER BY Tilinumero"
                sql_lause_tilikartta = "SELECT Tilinumero, ALVtunnus, Tilinnimi, Paivakirja, Sum(Dyht) AS DebetYht, Sum(Kyht) AS KreditYht FROM (" & debetSql & " UNION " & kreditSql & ") GROUP BY Tilinumero, ALVtunnus, Tilinnimi, Paivakirja"
                alkusql = "SELECT Tilinumero, ALVtunnus, Tilinnimi, Paivakirja, DebetYht-KreditYht AS Saldo FROM (" & sql_lause_tilikartta & ")"
                sql_lause_tilikartta = "TRANSFORM (INT(Sum(Saldo)*100))/100 SELECT Tilinumero, ALVtunnus, Tilinnimi FROM (" & alkusql & ") GROUP BY Tilinumero, ALVtunnus, Tilinnimi PIVOT Paivakirja"
                frmApuTilikarttaC.Text = "Tilien saldot koko yrityksestä kuukausittain:"
                frmTpC.Text = "Tuloslaskelmavertailu koko yrityksestä kuukausittain:"

            Case 3
                '-------------------------------------------------------------------------------------------------------------------------------
                ' Saldot seurantakohteesta päiväkirjoittain (kuukausittain) sarakkeina
                '-------------------------------------------------------------------------------------------------------------------------------
                If frmTpLahtoC.cboYksiKpKentta.SelectedItem = "Tositenumero" Then
                    debetSql = "SELECT Tilinumero, ALVtunnus, Tilinnimi, Paivakirja, Sum(Summa) AS Dyht, Max(0) AS Kyht FROM Tilikartta INNER JOIN (" & sql_lause_tilikartta & " ) a ON Tilikartta.Tilinumero = a.Debet WHERE a." & frmTpLahtoC.cboYksiKpKentta.SelectedItem & " = " & sqlNumero(frmTpLahtoC.cboYksiKpOn.Text) & " GROUP BY Tilinumero, ALVtunnus, Tilinnimi, Paivakirja ORDER BY Tilinumero"
                    kreditSql = "SELECT Tilinumero, ALVtunnus, Tilinnimi, Paivakirja, Max(0) AS Dyht, Sum(Summa) AS Kyht FROM Tilikartta INNER JOIN (" & sql_lause_tilikartta & " ) b ON Tilikartta.Tilinumero = b.Kredit WHERE b." & frmTpLahtoC.cboYksiKpKentta.SelectedItem & " = " & sqlNumero(frmTpLahtoC.cboYksiKpOn.Text) & " GROUP BY Tilinumero, ALVtunnus, Tilinnimi, Paivakirja ORDER BY Tilinumero"
                Else
                    debetSql = "SELECT Tilinumero, ALVtunnus, Tilinnimi, Paivakirja, Sum(Summa) AS Dyht, Max(0) AS Kyht FROM Tilikartta INNER JOIN (" & sql_lause_tilikartta & " ) a ON Tilikartta.Tilinumero = a.Debet WHERE a." & frmTpLahtoC.cboYksiKpKentta.SelectedItem & " = " & sqlMerkkijono(frmTpLahtoC.cboYksiKpOn.Text) & " GROUP BY Tilinumero, ALVtunnus, Tilinnimi, Paivakirja ORDER BY Tilinumero"
                    kreditSql = "SELECT Tilinumero, ALVtunnus, Tilinnimi, Paivakirja, Max(0) AS Dyht, Sum(Summa) AS Kyht FROM Tilikartta INNER JOIN (" & sql_lause_tilikartta & " ) b ON Tilikartta.Tilinumero = b.Kredit WHERE b." & frmTpLahtoC.cboYksiKpKentta.SelectedItem & " = " & sqlMerkkijono(frmTpLahtoC.cboYksiKpOn.Text) & " GROUP BY Tilinumero, ALVtunnus, Tilinnimi, Paivakirja ORDER BY Tilinumero"
                End If
                sql_lause_tilikartta = "SELECT Tilinumero, ALVtunnus, Tilinnimi, Paivakirja, Sum(Dyht) AS DebetYht, Sum(Kyht) AS KreditYht FROM (" & debetSql & " UNION " & kreditSql & ") GROUP BY Tilinumero, ALVtunnus, Tilinnimi, Paivakirja"
                alkusql = "SELECT Tilinumero, ALVtunnus, Tilinnimi, Paivakirja, DebetYht-KreditYht AS Saldo FROM (" & sql_lause_tilikartta & ")"
                sql_lause_tilikartta = "TRANSFORM (INT(Sum(Saldo)*100))/100 SELECT Tilinumero, ALVtunnus, Tilinnimi FROM (" & alkusql & ") GROUP BY Tilinumero, ALVtunnus, Tilinnimi PIVOT Paivakirja"
                frmApuTilikarttaC.Text = "Tilien saldot seurantakohteesta " & frmTpLahtoC.cboYksiKpKentta.SelectedItem & " = " & frmTpLahtoC.cboYksiKpOn.Text & " kuukausittain:"
                frmTpC.Text = "Tuloslaskelmavertailu seurantakohteesta " & frmTpLahtoC.cboYksiKpKentta.SelectedItem & " = " & frmTpLahtoC.cboYksiKpOn.Text & " kuukausittain:"

            Case 4
                '-------------------------------------------------------------------------------------------------------------------------------
                ' Saldot koko yrityksestä kentän osan mukaan rajattuna, kentän osa sarakkeina
                '-------------------------------------------------------------------------------------------------------------------------------
                debetSql = "SELECT Tilinumero, ALVtunnus, Tilinnimi, " & kentanOsa & " AS Kpr, Sum(Summa) AS Dyht, Max(0) AS Kyht FROM Tilikartta INNER JOIN (" & sql_lause_tilikartta & " ) a ON Tilikartta.Tilinumero = a.Debet WHERE " & kentanOsaEhto & " GROUP BY Tilinumero, ALVtunnus, Tilinnimi, " & kentanOsa & " ORDER BY Tilinumero"
                kreditSql = "SELECT Tilinumero, ALVtunnus, Tilinnimi, " & kentanOsa & " AS Kpr, Max(0) AS Dyht, Sum(Summa) AS Kyht FROM Tilikartta INNER JOIN (" & sql_lause_tilikartta & " ) b ON Tilikartta.Tilinumero = b.Kredit WHERE " & kentanOsaEhto & " GROUP BY Tilinumero, ALVtunnus, Tilinnimi, " & kentanOsa & " ORDER BY Tilinumero"
                sql_lause_tilikartta = "SELECT Tilinumero, ALVtunnus, Tilinnimi, Kpr, Sum(Dyht) AS DebetYht, Sum(Kyht) AS KreditYht FROM (" & debetSql & " UNION " & kreditSql & ") GROUP BY Tilinumero, ALVtunnus, Tilinnimi, Kpr"
                alkusql = "SELECT Tilinumero, ALVtunnus, Tilinnimi, Kpr, DebetYht-KreditYht AS Saldo FROM (" & sql_lause_tilikartta & ")"
                sql_lause_tilikartta = "TRANSFORM (INT(Sum(Saldo)*100))/100 SELECT Tilinumero, ALVtunnus, Tilinnimi FROM (" & alkusql & ") GROUP BY Tilinumero, ALVtunnus, Tilinnimi PIVOT Kpr"
                frmApuTilikarttaC.Text = "Tilien saldot koko yrityksestä seurantakohteesta: " & frmTpLahtoC.cboYksiKpOsallaKentta.SelectedItem & ":n " & frmTpLahtoC.txtYksiKpOsallaMonennestako.Text & ". merkistä alkaa tesktinpätkä " & frmTpLahtoC.txtYksiKpOsallaTeksti.Text
                frmTpC.Text = "Tuloslaskelmavertailu koko yrityksestä seurantakohteesta: " & frmTpLahtoC.cboYksiKpOsallaKentta.SelectedItem & ":n " & frmTpLahtoC.txtYksiKpOsallaMonennestako.Text & ". merkistä alkaa tesktinpätkä " & frmTpLahtoC.txtYksiKpOsallaTeksti.Text

            Case 5
                '-------------------------------------------------------------------------------------------------------------------------------
                ' Saldot koko yrityksestä seurantakohteittain sarakkeina
                '-------------------------------------------------------------------------------------------------------------------------------
                debetSql = "SELECT Tilinumero, ALVtunnus, Tilinnimi, " & seurantaKohde & " AS Kps, Sum(Summa) AS Dyht, Max(0) AS Kyht FROM Tilikartta INNER JOIN (" & sql_lause_tilikartta & " ) a ON Tilikartta.Tilinumero = a.Debet WHERE Trim('' & " & seurantaKohde & " <> '') GROUP BY Tilinumero, ALVtunnus, Tilinnimi, " & seurantaKohde & " ORDER BY Tilinumero"
                kreditSql = "SELECT Tilinumero, ALVtunnus, Tilinnimi, " & seurantaKohde & " AS Kps, Max(0) AS Dyht, Sum(Summa) AS Kyht FROM Tilikartta INNER JOIN (" & sql_lause_tilikartta & " ) b ON Tilikartta.Tilinumero = b.Kredit WHERE Trim('' & " & seurantaKohde & " <> '') GROUP BY Tilinumero, ALVtunnus, Tilinnimi, " & seurantaKohde & " ORDER BY Tilinumero"
                sql_lause_tilikartta = "SELECT Tilinumero, ALVtunnus, Tilinnimi, Kps, Sum(Dyht) AS DebetYht, Sum(Kyht) AS KreditYht FROM (" & debetSql & " UNION " & kreditSql & ") GROUP BY Tilinumero, ALVtunnus, Tilinnimi, Kps"
                alkusql = "SELECT Tilinumero, ALVtunnus, Tilinnimi, Kps, DebetYht-KreditYht AS Saldo FROM (" & sql_lause_tilikartta & ")"
                sql_lause_tilikartta = "TRANSFORM (INT(Sum(Saldo)*100))/100 SELECT Tilinumero, ALVtunnus, Tilinnimi FROM (" & alkusql & ") GROUP BY Tilinumero, ALVtunnus, Tilinnimi PIVOT Kps"
                frmApuTilikarttaC.Text = "Tilien saldot koko yrityksestä seurantakohteittain, seurantakohde löytyy kentästä " & frmTpLahtoC.cboSeurantaKentta.SelectedItem & " alkaen " & frmTpLahtoC.txtSeurantaMerkista.Text & ". merkistä " & frmTpLahtoC.txtSeurantaMerkkia.Text & " merkin pituisena"
                frmTpC.Text = "Tuloslaskelmavertailu koko yrityksestä seurantakohteittain, seurantakohde löytyy kentästä " & frmTpLahtoC.cboSeurantaKentta.SelectedItem & " alkaen " & frmTpLahtoC.txtSeurantaMerkista.Text & ". merkistä " & frmTpLahtoC.txtSeurantaMerkkia.Text & " merkin pituisena"

            Case 6
                '-------------------------------------------------------------------------------------------------------------------------------
                ' Saldot seurantakohteesta seurantakohteittain
                '-------------------------------------------------------------------------------------------------------------------------------
                seurantaKohde = "Mid(" & frmTpLahtoC.cboSSkps.Text & ", " & sqlNumero(frmTpLahtoC.txtSSkpsMonennestako.Text) & ", " & sqlNumero(frmTpLahtoC.txtSSkpsMontako.Text) & ")"
                seurantaEhto = "Mid(" & frmTpLahtoC.cboSSseukoh.Text & ", " & sqlNumero(frmTpLahtoC.txtSSseukohMonennestako.Text) & ", " & frmTpLahtoC.txtSSseukohTeksti.Text.Length & ") = " & sqlMerkkijono(frmTpLahtoC.txtSSseukohTeksti.Text)

                debetSql = "SELECT Tilinumero, ALVtunnus, Tilinnimi, " & seurantaKohde & " AS Kps, Sum(Summa) AS Dyht, Max(0) AS Kyht FROM Tilikartta INNER JOIN (" & sql_lause_tilikartta & " ) a ON Tilikartta.Tilinumero = a.Debet WHERE Trim('' & " & seurantaKohde & " <> '') AND " & seurantaEhto & " GROUP BY Tilinumero, ALVtunnus, Tilinnimi, " & seurantaKohde & " ORDER BY Tilinumero"
                kreditSql = "SELECT Tilinumero, ALVtunnus, Tilinnimi, " & seurantaKohde & " AS Kps, Max(0) AS Dyht, Sum(Summa) AS Kyht FROM Tilikartta INNER JOIN (" & sql_lause_tilikartta & " ) b ON Tilikartta.Tilinumero = b.Kredit WHERE Trim('' & " & seurantaKohde & " <> '') AND " & seurantaEhto & "GROUP BY Tilinumero, ALVtunnus, Tilinnimi, " & seurantaKohde & " ORDER BY Tilinumero"
                sql_lause_tilikartta = "SELECT Tilinumero, ALVtunnus, Tilinnimi, Kps, Sum(Dyht) AS DebetYht, Sum(Kyht) AS KreditYht FROM (" & debetSql & " UNION " & kreditSql & ") GROUP BY Tilinumero, ALVtunnus, Tilinnimi, Kps ORDER BY Kps "
                alkusql = "SELECT Tilinumero, ALVtunnus, Tilinnimi, Kps, DebetYht-KreditYht AS Saldo FROM (" & sql_lause_tilikartta & ")"
                sql_lause_tilikartta = "TRANSFORM (INT(Sum(Saldo)*100))/100 SELECT Tilinumero, ALVtunnus, Tilinnimi FROM (" & alkusql & ") GROUP BY Tilinumero, ALVtunnus, Tilinnimi PIVOT Kps"
                frmApuTilikarttaC.Text = "Tilien saldot seurantakohteesta " & frmTpLahtoC.cboSSseukoh.Text & ", " & frmTpLahtoC.txtSSseukohMonennestako.Text & ", " & frmTpLahtoC.txtSSseukohTeksti.Text & " seurantakohteittain " & frmTpLahtoC.cboSSkps.Text & ", " & frmTpLahtoC.txtSSkpsMonennestako.Text & ", " & frmTpLahtoC.txtSSkpsMontako.Text
                frmTpC.Text = "Tuloslaskelmavertailu seurantakohteesta " & frmTpLahtoC.cboSSseukoh.Text & ", " & frmTpLahtoC.txtSSseukohMonennestako.Text & ", " & frmTpLahtoC.txtSSseukohTeksti.Text & " seurantakohteittain " & frmTpLahtoC.cboSSkps.Text & ", " & frmTpLahtoC.txtSSkpsMonennestako.Text & ", " & frmTpLahtoC.txtSSkpsMontako.Text
        End Select
    End Function


    ' Lasketaan TPRluvut-taulukkoon yhden kauden luvut alkaen sarakkeesta ekaSara
    Public Sub sql_LaskeTpLuvutMoneenSaraan(ByVal myDataSet As DataSet, ByVal sqlTka As String, ByVal maxRiveja As Integer, ByVal maxTahtia As Integer, ByVal ekaSara As Integer, ByVal ekaKuu As Integer, ByVal vikaKuu As Integer, ByVal tyyli As Long)
        ' Fills one period of TPRluvut in a single pass over the template: account-range rows take
        ' their balance, keyword rows sum earlier rows, and subtotals are added when the level
        ' rises. A row's figure goes to column ekaSara + maxTahtia - level, so with maxTahtia 4
        ' and ekaSara 1 level 4 uses column 1, level 3 column 2 and level 2 column 3.
        Dim SummiRivit() As DataRow
        Dim I As Long
        Static Voittosaldo As Double
        Static rivinum As Integer
        Static nollausRivi As Integer
        Static tasoSarake As Integer
        Static Voittotekstari As String
        Static Laskurivi As Double
        Static rj As Integer
        Static Tekstari As String
        Static SummiRivienMaara As Integer
        Static saldoTase As Double
        Static pieninTili, suurinTili As String
        Static alaTaso, ero, nousu As Integer

        ' Voittosaldo restarts at zero for each period, while Voittotekstari is Static and keeps
        ' the result of the latest laske voitto/tappio row, which may come from an earlier call.
        Voittosaldo = 0
        ' Keywords are trimmed so spaces around them in the template file do not defeat the
        ' comparisons below.
        For n As Integer = LBound(TPR) To UBound(TPR)
            TPR(n).kerroin = Trim("" & TPR(n).kerroin)
        Next n

        ' Sums start from row 1 until the first nollaus row is met.
        nollausRivi = 1

        ' Käydään rungon rivit läpi ja lasketaan luvut oikeaan sarakkeeseen
        For rivinum = 1 To maxRiveja
            ' The caller set the bar's maximum to periods times rows, so each row of each period
            ' moves it one step.
            frmTpLahtoC.ProgressBar1.Value += 1
            tasoSarake = TahtienMaara(TPR(rivinum).teksti)

            ' Näytä voitto/tappio -rivillä näytetään viimeksi laskettu tulos
            If TPR(rivinum).kerroin = "näytä voitto/tappio" Then
                ' A näytä row repeats the last computed profit or loss and adds it to the running
                ' block total.
                TPRluvut(rivinum, ekaSara + maxTahtia - tasoSarake) = Voittotekstari
                Voittosaldo = Voittosaldo + fe_yleisVal(Voittotekstari)
            End If

            ' Joka kerta kun kerroin on nollaus sen rivinumero talteen
            If TPR(rivinum).kerroin = "nollaus" Then nollausRivi = rivinum

            ' Summarivi: lasketaan rivit edellisestä nollauksesta alkaen
            If (TPR(rivinum).kerroin = "summa" Or TPR(rivinum).kerroin = "vertailusumma") And rivinum > nollausRivi Then
                Laskurivi = 0
                For rj = nollausRivi To rivinum - 1
                    Select Case TPR(rj).kerroin
                        Case "summa", "vertailusumma", "lohko alkaa", "lohko päättyy"
                        Case Else
                            Laskurivi = Laskurivi + yleisVal(TPRluvut(rj, ekaSara + maxTahtia - tasoSarake))
                    End Select
                Next rj
                Tekstari = Format(Laskurivi, "### ### ##0.00")
                TPRluvut(rivinum, ekaSara + maxTahtia - tasoSarake) = Tekstari
            End If
            ' Voittosaldo collects every account-range balance and every näytä row; lohko alkaa
            ' clears it and lohko päättyy writes the total gathered since.
            If TPR(rivinum).kerroin = "lohko alkaa" Then Voittosaldo = 0
            If TPR(rivinum).kerroin = "lohko päättyy" Then TPRluvut(rivinum, ekaSara + maxTahtia - tasoSarake) = Format(Voittosaldo, "### ### ##0.00")


            ' Voitto/tappio-rivi: lasketaan rivit edellisestä nollauksesta alkaen
            If TPR(rivinum).kerroin = "laske voitto/tappio" And rivinum > nollausRivi Then
                Laskurivi = 0
                For rj = nollausRivi To rivinum - 1
                    Select Case TPR(rj).kerroin
                        Case "summa", "vertailusumma", "lohko alkaa", "lohko päättyy"
                        Case Else
                            Laskurivi = Laskurivi + yleisVal(TPRluvut(rj, ekaSara + maxTahtia - tasoSarake))
                    End Select
                Next rj
                Tekstari = Format(Laskurivi, "### ### ##0.00")
                TPRluvut(rivinum, ekaSara + maxTahtia - tasoSarake) = Tekstari
                Voittotekstari = Tekstari
            End If
            '-------------------------------------------------------------------------------------------------------------------------------
            ' Tilivälin saldo kertoimella 1 tai -1
            If TPR(rivinum).pieninTili <> "" And _
               (TPR(rivinum).kerroin = "1" Or TPR(rivinum).kerroin = "-1") Then
                ' Only a row whose next row is not deeper takes account balances; a row with child
                ' rows gets its figures from the subtotal step instead.
                If TahtienMaara(TPR(rivinum + 1).teksti) <= tasoSarake Then
                    SummiRivienMaara = 0
                    saldoTase = 0

                    pieninTili = TPR(rivinum).pieninTili
                    suurinTili = TPR(rivinum).suurinTili

                    ' Data rows are chosen by the filter TiliehtoAlaTilista builds from the row's
                    ' account fields.
                    SummiRivit = myDataSet.Tables(sqlTka).Select(TiliehtoAlaTilista(pieninTili, suurinTili))

                    If SummiRivit.Count = 0 Then
                        SummiRivienMaara = 0
                    Else
                        SummiRivienMaara = -1
                    End If

                    If SummiRivienMaara <> 0 Then
                        saldoTase = 0

                        For I = 0 To (SummiRivit.GetUpperBound(0))
                            ' Column ekaKuu+1 of a data row is this period's balance; Null
                            ' balances count as 0.
                            If SummiRivit(I).IsNull(ekaKuu + 1) = True Then
                                saldoTase = saldoTase + 0
                            Else
                                saldoTase = saldoTase + SummiRivit(I)(ekaKuu + 1)
                            End If
                        Next I
                        ' The kerroin sign flips balances: balances are debit minus credit, so
                        ' with -1 the balances -500 and -250 give 750.00.
                        saldoTase = Val(TPR(rivinum).kerroin) * saldoTase
                        Tekstari = Format(saldoTase, "### ### ##0.00")
                        TPRluvut(rivinum, ekaSara + maxTahtia - tasoSarake) = Tekstari
                        Voittosaldo = Voittosaldo + saldoTase
                    Else
                        ' An account range with no data rows still shows 0.00.
                        TPRluvut(rivinum, ekaSara + maxTahtia - tasoSarake) = Format(0, "0.00")
                    End If

                End If

                ' Tason vaihtuessa lasketaan ylempien tasojen välisummat
                If rivinum < maxRiveja Then
                    If tasoSarake > 2 Then
                        If TahtienMaara(TPR(rivinum + 1).teksti) < tasoSarake Then

                            rj = rivinum + 1
                            ' Rows of level below 2 are skipped when finding the following level;
                            ' reaching the last row counts as level 2, so every group down to
                            ' level 2 is closed.
                            While TahtienMaara(TPR(rj).teksti) < 2 And rj < maxRiveja
                                rj = rj + 1
                            End While
                            If rj = maxRiveja Then
                                alaTaso = 2
                            Else
                                alaTaso = TahtienMaara(TPR(rj).teksti)
                            End If

                            ' ero levels are closed, e.g. a level-4 row followed by a level-2 row
                            ' gives two subtotals.
                            ero = tasoSarake - alaTaso
                            For nousu = 0 To ero - 1
                                rj = rivinum
                                Laskurivi = 0
                                ' Walking up from this row, figures in the current column are
                                ' added until a row already holds a figure in the column to its
                                ' right, which is the previous subtotal of the same level. With
                                ' maxTahtia 4, level-4 rows 5 to 7 holding 10, 20 and 30 in column
                                ' 1 give 60.00 in column 2 of row 7, the figure the output
                                ' routines print with the heading's total label.
                                While TPRluvut(rj, ekaSara - tasoSarake + maxTahtia + 1 + nousu) = "" And rj > 1
                                    Laskurivi = Laskurivi + yleisVal(TPRluvut(rj, ekaSara + maxTahtia - tasoSarake + nousu))
                                    rj = rj - 1
                                End While
                                Tekstari = Format(Laskurivi, "### ### ##0.00")
                                ' Each pass of nousu moves one column further right, so a second
                                ' pass adds the level-3 subtotals into the level-2 column.
                                TPRluvut(rivinum, ekaSara - tasoSarake + maxTahtia + 1 + nousu) = Tekstari
                            Next nousu
                        End If
                    End If
                End If
            End If

        Next rivinum
    End Sub


    ' Täytetään seurantakohteiden valintalistat valittujen päiväkirjojen perusteella
    Public Sub AlustaKustannuspaikkaCombot()
        ' Does nothing while the MDI form is loading or while gKaikkiPvktKaynnissa is set.
        If gMDIformiLatautumassa = True Then Exit Sub

        Dim connString As String
        Dim jatkoa As String
        Dim myConnection As OleDbConnection
        Dim myDataAdapter As OleDbDataAdapter
        Dim myDataSet As DataSet
        Dim myReader As DataTableReader

        If gKaikkiPvktKaynnissa = True Then Exit Sub


        jatkoa = ""
        ' Haetaan valitut päiväkirjanimet jatkoa-merkkijonoon
        For n As Integer = 0 To frmTpLahtoC.lstPaivakirjat.Items.Count - 1
            ' One SELECT per selected journal reads the chosen field as text; UNION drops values
            ' repeated across journals.
            If frmTpLahtoC.lstPaivakirjat.GetSelected(n) = True Then jatkoa = jatkoa & "SELECT '' & [" & frmTpLahtoC.lstPaivakirjat.Items(n) & "].[" & frmTpLahtoC.cboYksiKpKentta.Text & "] FROM [" & frmTpLahtoC.lstPaivakirjat.Items(n) & "] UNION "
        Next n

        ' With no journal selected there is no query, and the lists keep their old contents.
        If jatkoa.Length < 7 Then Exit Sub
        jatkoa = jatkoa.Substring(0, jatkoa.Length - 7)

        ' The GROUP BY is appended to the end of the union text.
        jatkoa = jatkoa & " GROUP BY [" & frmTpLahtoC.cboYksiKpKentta.Text & "]"

        ' Haetaan tietokannan nimi ja luodaan connString
        connString = String.Format("Provider=Microsoft.Jet.OLEDB.4.0; Data Source={0}", frmTpLahtoC.txtTilikausitietokanta.Text)
        myConnection = New OleDbConnection(connString)
        myDataAdapter = New OleDbDataAdapter(jatkoa, myConnection)
        myDataSet = New DataSet
        ' The SQL text again names the DataTable, and Fill opens and closes the connection itself.
        myDataAdapter.Fill(myDataSet, jatkoa)
        myReader = myDataSet.Tables(jatkoa).CreateDataReader
        ' Both lists are emptied and refilled with the same values, skipping Null values.
        frmTpLahtoC.cboYksiKpOn.Items.Clear()
        frmTpLahtoC.lstKustannuspaikat.Items.Clear()
        While myReader.Read()
            If myReader.IsDBNull(0) = False Then
                Dim allNimi As String = myReader.GetString(0)
                frmTpLahtoC.cboYksiKpOn.Items.Add(allNimi)
                frmTpLahtoC.lstKustannuspaikat.Items.Add(allNimi)
            End If
        End While
        myReader = Nothing

        ' The button caption names the chosen field; fields not listed get their lower-cased name
        ' with the suffixes ittain and ista, e.g. Tositenumero gives 'Koko yritys
        ' tositenumeroittain, tositenumeroista:'.
        Select Case frmTpLahtoC.cboYksiKpKentta.Text
            Case "Paivamaara"
                frmTpLahtoC.cmdSqlTpTulosteKustP.Text = "Koko yritys päivämäärittäin, päivämääristä:"
            Case "Tositelaji"
                frmTpLahtoC.cmdSqlTpTulosteKustP.Text = "Koko yritys tositelajeittain, tositelajeista:"
            Case "Laskunnumero"
                frmTpLahtoC.cmdSqlTpTulosteKustP.Text = "Koko yritys laskunnumeroittain, laskunnumeroista:"
            Case "Kustannuspaikka"
                frmTpLahtoC.cmdSqlTpTulosteKustP.Text = "Koko yritys kustannuspaikoittain, kustannuspaikoista:"
            Case "Selite1"
                frmTpLahtoC.cmdSqlTpTulosteKustP.Text = "Koko yritys selite1:ittäin, selite1:istä:"
            Case "Selite2"
                frmTpLahtoC.cmdSqlTpTulosteKustP.Text = "Koko yritys selite2:ittain, selite2:ista:"
            Case "Debet"
                frmTpLahtoC.cmdSqlTpTulosteKustP.Text = "Koko yritys debet-tileittäin, debet-tileistä:"
            Case "Kredit"
                frmTpLahtoC.cmdSqlTpTulosteKustP.Text = "Koko yritys kredit-tileittäin, kredit-tileistä:"
            Case Else
                frmTpLahtoC.cmdSqlTpTulosteKustP.Text = "Koko yritys " & frmTpLahtoC.cboYksiKpKentta.Text.ToLower & "ittain, " & frmTpLahtoC.cboYksiKpKentta.Text.ToLower & "ista:"
        End Select
    End Sub

End Module
