''' <summary>
''' Lets the user pick a period database and an account structure file, choose journals, and run the
''' reports. When the database path names an existing file, the company folder, company name and
''' period name are taken from the path into shared globals, and every table whose name starts with
''' pk_ is listed. Selecting journals or changing cboYksiKpKentta rebuilds the combos through
''' AlustaKustannuspaikkaCombot. Six buttons run sql_TpTuloste with report kinds 1 to 6. On load,
''' cboYksiKpKentta is set to index 4 before se_LueFormi reads tplahtoc.oma, so a saved choice
''' replaces the default.
''' </summary>
Public Class frmTpLahto

    Private Sub frmTpLahto_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Kustannuspaikka on oletuksena seurantakenttä; edellisen istunnon asetukset korvaavat sen.
        cboYksiKpKentta.SelectedIndex = 4
        se_LueFormi(gSoftanPolku & "tplahtoc.oma", Me)

    End Sub

    Private Sub cmdTilikausitietokanta_Click(sender As Object, e As EventArgs) Handles cmdTilikausitietokanta.Click

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then txtTilikausitietokanta.Text = OpenFileDialog1.FileName

    End Sub

    Private Sub cmdTilirunko_Click(sender As Object, e As EventArgs) Handles cmdTilirunko.Click

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then txtTilirunko.Text = OpenFileDialog1.FileName

    End Sub

    ' Tietokannan nimet tulosteisiin ja sen päiväkirjat listaan
    Private Sub txtTilikausitietokanta_TextChanged(sender As Object, e As EventArgs) Handles txtTilikausitietokanta.TextChanged

        If Not System.IO.File.Exists(txtTilikausitietokanta.Text) Then Exit Sub

        ' Yritys on tietokannan hakemiston nimi ja tilikausi tietokannan nimi ilman tarkennetta:
        ' "c:\firmat\Oy Esimerkki\tk2020.mdb" antaa "Oy Esimerkki" ja "tk2020".
        Dim polku As String = txtTilikausitietokanta.Text.Replace("/", "\")
        Dim hakemisto As String = fe_PaljasHakemisto(polku)
        gFirmanPolku = hakemisto & "\"
        gYrityksenNimi = Mid(hakemisto, Len(fe_PaljasHakemisto(hakemisto)) + 2)
        gTilikaudenNimi = System.IO.Path.GetFileNameWithoutExtension(Mid(polku, Len(gFirmanPolku) + 1))

        Dim olecon As New Data.OleDb.OleDbConnection(String.Format("Provider=Microsoft.Jet.OLEDB.4.0; Data Source={0}", txtTilikausitietokanta.Text))
        olecon.Open()
        Dim taulut As DataTable = olecon.GetOleDbSchemaTable(Data.OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
        olecon.Close()

        ' Päiväkirjataulujen nimet alkavat "pk_", esimerkiksi pk_Tammikuu.
        lstPaivakirjat.Items.Clear()
        For Each taulu As DataRow In taulut.Rows
            If CStr(taulu("TABLE_NAME")).StartsWith("pk_") Then lstPaivakirjat.Items.Add(taulu("TABLE_NAME"))
        Next

    End Sub

    Private Sub lstPaivakirjat_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstPaivakirjat.SelectedIndexChanged, cboYksiKpKentta.SelectedIndexChanged

        AlustaKustannuspaikkaCombot()

    End Sub

    Private Sub cmdSqlTpTulosteKustP_Click(sender As Object, e As EventArgs) Handles cmdSqlTpTulosteKustP.Click

        sql_TpTuloste(1)

    End Sub

    Private Sub cmdSqlTpTulosteKuukausittain_Click(sender As Object, e As EventArgs) Handles cmdSqlTpTulosteKuukausittain.Click

        sql_TpTuloste(2)

    End Sub

    Private Sub cmdSqlTpTulosteYksiKp_Click(sender As Object, e As EventArgs) Handles cmdSqlTpTulosteYksiKp.Click

        sql_TpTuloste(3)

    End Sub

    Private Sub cmdSqlTpTulosteYksiKpOsalla_Click(sender As Object, e As EventArgs) Handles cmdSqlTpTulosteYksiKpOsalla.Click

        sql_TpTuloste(4)

    End Sub

    Private Sub cmdSqlTpTulosteSeuranta_Click(sender As Object, e As EventArgs) Handles cmdSqlTpTulosteSeuranta.Click

        sql_TpTuloste(5)

    End Sub

    Private Sub cmdSqlTpTulosteSS_Click(sender As Object, e As EventArgs) Handles cmdSqlTpTulosteSS.Click

        sql_TpTuloste(6)

    End Sub

    Private Sub cmdPaivakirja_Click(sender As Object, e As EventArgs) Handles cmdPaivakirja.Click

        frmPaivakirjaValitse.Show(frmMDI)

    End Sub

    ' Viimeisin vertailu leikepöydälle; kolme ensimmäistä saldosaraketta ovat tilin tietoja.
    Private Sub cmdLeikepoydalle_Click(sender As Object, e As EventArgs) Handles cmdLeikepoydalle.Click

        TpJohdonLuvutLeikeTab(400, gMaxTahtia, gTpSarakkeita - 3)

    End Sub

End Class
