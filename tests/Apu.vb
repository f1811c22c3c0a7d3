Imports System.Reflection
Imports Mono.Data.Sqlite
Imports EldaTor

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Test helpers. Each test starts as the program does behind its key: a folder of its own as the
' program's folders, a new setup form shown and loaded, the tracking lists in use.
Module Apu

    Public Const TestiSql As String = "
CREATE TABLE Tilikartta (Tilinumero TEXT, ALVtunnus TEXT, Tilinnimi TEXT);
CREATE TABLE ALVkannat (Koodi TEXT, Prosentti REAL);
CREATE TABLE pk_Tammikuu (Tositenumero INTEGER, Paivamaara TEXT, Tositelaji TEXT, Laskunnumero TEXT, Kustannuspaikka TEXT, Selite1 TEXT, Selite2 TEXT, Debet TEXT, Kredit TEXT, Summa REAL);
CREATE TABLE pk_Helmikuu (Tositenumero INTEGER, Paivamaara TEXT, Tositelaji TEXT, Laskunnumero TEXT, Kustannuspaikka TEXT, Selite1 TEXT, Selite2 TEXT, Debet TEXT, Kredit TEXT, Summa REAL);
INSERT INTO Tilikartta VALUES ('1910', '', 'Pankki'), ('3000', 'MYB24', 'Myynti'), ('3500', 'MYN24', 'Palvelut'), ('4000', 'OSB14', 'Ostot'), ('5000', '', 'Palkat');
INSERT INTO ALVkannat VALUES ('24', 24), ('14', 14);
INSERT INTO pk_Tammikuu VALUES (1, '2026-01-02', 'MY', 'L1', 'A1', 'Kassa', '', '1910', '3000', 248),
 (2, '2026-01-09', 'MY', 'L2', 'B1', 'Lasku', '', '1910', '3000', 124),
 (3, '2026-01-16', 'OS', 'O1', 'A2', 'Lasku', '', '4000', '1910', 114),
 (4, '2026-01-31', 'PA', '', NULL, 'Palkka', '', '5000', '1910', 50);
INSERT INTO pk_Helmikuu VALUES (5, '2026-02-06', 'MY', 'L3', 'A1', 'Kassa', '', '1910', '3500', 300),
 (6, '2026-02-27', 'PA', '', 'A1', 'Palkka', '', '5000', '1910', 70);"

    Public ReadOnly TestiRunko As String() = {
        "*TULOSLASKELMA", "null", "null", "nollaus",
        "**Liikevaihto", "null", "null", "null",
        "***Myynti", "3000", "3999", "-1",
        "**Kulut", "null", "null", "null",
        "***Ostot", "4000", "4999", "-1",
        "***Palkat", "5000", "5999", "-1",
        "**Tilikauden voitto", "null", "null", "laske voitto/tappio"}

    Function Valmistele() As String
        Dim kansio As String = Path.Combine(Path.GetTempPath(), "eldator-testit", Guid.NewGuid().ToString("N")) & "/"
        Directory.CreateDirectory(kansio)
        gAppPath = kansio
        gSoftanPolku = kansio
        ReDim TPR(400)
        frmTpLahtoC = New frmTpLahto
        frmTpLahtoC.Show()
        gMDIformiLatautumassa = False
        Return kansio
    End Function

    ' An SQLite database made from SQL text, as sqlite3 makes one from the README's script.
    Function Tietokanta(kansio As String, sql As String) As String
        Dim tiedosto As String = kansio & "tk2026.db"
        Using yhteys As New SqliteConnection("Data Source=" & tiedosto)
            yhteys.Open()
            Using komento As New SqliteCommand(sql, yhteys)
                komento.ExecuteNonQuery()
            End Using
        End Using
        Return tiedosto
    End Function

    ' An account structure file: four lines a row, Windows-1252 text.
    Function Tilirunko(kansio As String, rivit As String()) As String
        Dim tiedosto As String = kansio & "runko.txt"
        File.WriteAllText(tiedosto, String.Join(vbCrLf, rivit) & vbCrLf, Text.Encoding.GetEncoding(1252))
        Return tiedosto
    End Function

    ' The test database and structure chosen on the setup form, with every journal selected.
    Function ValitseTestiaineisto(Optional runko As String() = Nothing) As String
        Dim kansio As String = Valmistele()
        frmTpLahtoC.txtTilikausitietokanta.Text = Tietokanta(kansio, TestiSql)
        frmTpLahtoC.txtTilirunko.Text = Tilirunko(kansio, If(runko, TestiRunko))
        For i As Integer = 0 To frmTpLahtoC.lstPaivakirjat.Items.Count - 1
            frmTpLahtoC.lstPaivakirjat.SetSelected(i, True)
        Next
        Return kansio
    End Function

    ' Runs toimi; each message box it opens is read and closed from here.
    Function Viestit(toimi As Action) As List(Of String)
        Dim tekstit As New List(Of String)
        Dim ajastin As New Timer With {.Interval = 50}
        AddHandler ajastin.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If f.GetType().Name = "MessageBoxForm" Then
                        tekstit.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                        f.Close()
                    End If
                Next
            End Sub
        ajastin.Start()
        Try
            toimi()
        Finally
            ajastin.Dispose()
        End Try
        Return tekstit
    End Function

    ' The grid row that has a cell whose text is teksti.
    Function Rivi(grd As DataGridView, teksti As String) As DataGridViewRow
        Return grd.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells.Cast(Of DataGridViewCell).Any(Function(c) ("" & c.Value).Trim() = teksti))
    End Function

    Function Solu(grd As DataGridView, teksti As String, sarake As String) As String
        Return "" & Rivi(grd, teksti).Cells(sarake).Value
    End Function

    ' The tests' own xdg-open, first on PATH: it writes each file it is given to avatut.txt.
    Private ReadOnly avaajanKansio As String = AsennaAvaaja()

    Private Function AsennaAvaaja() As String
        Dim kansio As String = Path.Combine(Path.GetTempPath(), "eldator-testit", "avaaja" & Guid.NewGuid().ToString("N")) & "/"
        Directory.CreateDirectory(kansio)
        File.WriteAllText(kansio & "xdg-open", "#!/bin/sh" & vbLf & "echo ""$1"" >> """ & kansio & "avatut.txt""" & vbLf)
        Shell("chmod +x """ & kansio & "xdg-open""", AppWinStyle.Hide, True)
        Environment.SetEnvironmentVariable("PATH", kansio & ":" & Environment.GetEnvironmentVariable("PATH"))
        Return kansio
    End Function

    ' The files handed to xdg-open while toimi ran.
    Function Avatut(toimi As Action) As String()
        File.Delete(avaajanKansio & "avatut.txt")
        toimi()
        For kerta As Integer = 1 To 100
            If File.Exists(avaajanKansio & "avatut.txt") Then Exit For
            Threading.Thread.Sleep(50)
        Next
        Return File.ReadAllLines(avaajanKansio & "avatut.txt")
    End Function

End Module
