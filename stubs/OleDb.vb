' Stand-in for the Jet OLE DB provider (Provider=Microsoft.Jet.OLEDB.4.0), which exists only on
' Windows. These classes take the place of System.Data's OleDb classes of the same names in this
' program, with only the members the program calls. The database is an SQLite file, read through
' Mono.Data.Sqlite; the Jet SQL that the program builds is turned into SQLite as it runs: & joins
' text (Null as ""), Mid, INT (rounds down), "/" divides as a real number, the parts of a UNION
' may have their own ORDER BY, and TRANSFORM ... PIVOT makes a crosstab.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection

        Private ReadOnly tiedosto As String
        Private yhteys As SqliteConnection

        Shared Sub New()
            SqliteFunction.RegisterFunction(GetType(JetInt))
        End Sub

        Public Sub New(connectionString As String)
            tiedosto = Regex.Match("" & connectionString, "Data Source=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value.Trim()
        End Sub

        Public Sub Open()
            ' As in Jet, a missing file is an error; no new database is made.
            If Not IO.File.Exists(tiedosto) Then Throw New IO.FileNotFoundException("Tiedostoa " & tiedosto & " ei löydy.", tiedosto)
            yhteys = New SqliteConnection("Data Source=" & tiedosto.Replace("\", "/"))
            yhteys.Open()
        End Sub

        Public Sub Close()
            yhteys.Close()
        End Sub

        ' The tables of the database, one row each with TABLE_NAME and TABLE_TYPE.
        Public Function GetOleDbSchemaTable(schema As Guid, restrictions As Object()) As DataTable
            Return Hae("SELECT name AS TABLE_NAME, 'TABLE' AS TABLE_TYPE FROM sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite%' ORDER BY name")
        End Function

        Friend Function Hae(sql As String) As DataTable
            Dim taulu As New DataTable
            Using sovitin As New SqliteDataAdapter(sql, yhteys)
                sovitin.Fill(taulu)
            End Using
            Return taulu
        End Function

    End Class

    Public Class OleDbDataAdapter

        Private ReadOnly lause As String
        Private ReadOnly yhteys As OleDbConnection

        Public Sub New(selectCommandText As String, selectConnection As OleDbConnection)
            lause = selectCommandText
            yhteys = selectConnection
        End Sub

        Public Function Fill(dataSet As DataSet, srcTable As String) As Integer
            Dim taulu As DataTable
            yhteys.Open()
            Try
                If Regex.IsMatch(lause, "^\s*TRANSFORM\s", RegexOptions.IgnoreCase) Then
                    taulu = Ristiintaulukko()
                Else
                    taulu = yhteys.Hae(JetSql.Kaanna(lause))
                End If
            Finally
                yhteys.Close()
            End Try
            taulu.TableName = srcTable
            dataSet.Tables.Add(taulu)
            Return taulu.Rows.Count
        End Function

        ' TRANSFORM <arvo> SELECT <rivisarakkeet> FROM ... GROUP BY ... PIVOT <sarake>: one row per
        ' row group, the row columns first, then one column per distinct pivot value in ascending
        ' order, named by the value ("<>" for Null), Null where the group has no value.
        Private Function Ristiintaulukko() As DataTable
            Dim osat As Match = Regex.Match(lause, "^\s*TRANSFORM\s+(.*?)\s+SELECT\s+(.*?)\s+FROM\s+(.*)\s+PIVOT\s+(.*?)\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Dim pivot As String = osat.Groups(4).Value
            Dim riviSarakkeita As Integer = osat.Groups(2).Value.Split(","c).Length
            Dim ryhmat As String = JetSql.Kaanna("SELECT " & osat.Groups(2).Value & ", " & pivot & " AS [~sarake], " & osat.Groups(1).Value & " AS [~arvo] FROM " & osat.Groups(3).Value & ", " & pivot)
            Dim arvot As DataTable = yhteys.Hae("SELECT * FROM (" & ryhmat & ") ORDER BY " & String.Join(", ", Enumerable.Range(1, riviSarakkeita)))

            Dim tulos As DataTable = arvot.Clone()
            tulos.Columns.RemoveAt(riviSarakkeita + 1)
            tulos.Columns.RemoveAt(riviSarakkeita)
            For Each sarake As DataRow In New DataView(arvot, "", "[~sarake]", DataViewRowState.CurrentRows).ToTable(True, "~sarake").Rows
                tulos.Columns.Add(Otsikko(sarake(0)), GetType(Double))
            Next

            Dim tulosRivi As DataRow = Nothing
            Dim avain As String = Nothing
            For Each rivi As DataRow In arvot.Rows
                Dim riviArvot As Object() = rivi.ItemArray.Take(riviSarakkeita).ToArray()
                Dim riviAvain As String = String.Join(vbTab, riviArvot)
                If riviAvain <> avain Then
                    avain = riviAvain
                    tulosRivi = tulos.Rows.Add(riviArvot)
                End If
                tulosRivi(Otsikko(rivi(riviSarakkeita))) = rivi(riviSarakkeita + 1)
            Next
            Return tulos
        End Function

        Private Shared Function Otsikko(arvo As Object) As String
            If IsDBNull(arvo) Then Return "<>"
            Return CStr(arvo)
        End Function

    End Class

    ' Jet SQL into SQLite, one parenthesis level at a time.
    Friend Module JetSql

        Friend Function Kaanna(jet As String) As String
            Dim osat As New List(Of List(Of String))
            Dim palat As New List(Of String)
            osat.Add(palat)
            Dim i As Integer = 0
            Do While i < jet.Length
                Dim alku As Integer = i
                Dim c As Char = jet(i)
                If c = "'"c Then
                    Do
                        i = jet.IndexOf("'"c, i + 1) + 1
                    Loop While i < jet.Length AndAlso jet(i) = "'"c
                    palat.Add(jet.Substring(alku, i - alku))
                ElseIf c = "("c Then
                    Dim syvyys As Integer = 0
                    Do
                        If jet(i) = "'"c Then i = jet.IndexOf("'"c, i + 1)
                        If jet(i) = "["c Then i = jet.IndexOf("]"c, i + 1)
                        If jet(i) = "("c Then syvyys += 1
                        If jet(i) = ")"c Then syvyys -= 1
                        i += 1
                    Loop While syvyys > 0
                    Dim ryhma As String = "(" & Kaanna(jet.Substring(alku + 1, i - alku - 2)) & ")"
                    ' A function's name and its arguments form one piece.
                    If palat.Count > 0 AndAlso Regex.IsMatch(palat.Last(), "^[A-Za-z_]\w*$") Then
                        palat(palat.Count - 1) = If(palat.Last().ToUpper() = "MID", "substr", palat.Last()) & ryhma
                    Else
                        palat.Add(ryhma)
                    End If
                ElseIf c = "["c OrElse c = "_"c OrElse Char.IsLetterOrDigit(c) Then
                    ' A name or number with its [brackets], dots and a trailing .*
                    Do While i < jet.Length AndAlso (jet(i) = "["c OrElse jet(i) = "_"c OrElse jet(i) = "."c OrElse Char.IsLetterOrDigit(jet(i)) OrElse (jet(i) = "*"c AndAlso jet(i - 1) = "."c))
                        If jet(i) = "["c Then i = jet.IndexOf("]"c, i)
                        i += 1
                    Loop
                    If jet.Substring(alku, i - alku).ToUpper() = "UNION" Then
                        palat = New List(Of String)
                        osat.Add(palat)
                    Else
                        palat.Add(jet.Substring(alku, i - alku))
                    End If
                ElseIf Char.IsWhiteSpace(c) Then
                    i += 1
                    palat.Add(" ")
                Else
                    i += 1
                    palat.Add(If(c = "/"c, "*1.0/", c.ToString()))
                End If
            Loop

            Dim lauseet As New List(Of String)
            For Each pala In osat
                ' a & b: Jet joins Null as an empty text.
                Dim k As Integer = pala.IndexOf("&")
                Do While k > 0
                    Dim vasen As Integer = k - 1
                    If pala(vasen) = " " Then vasen -= 1
                    Dim oikea As Integer = k + 1
                    If pala(oikea) = " " Then oikea += 1
                    pala(vasen) = "(ifnull(" & pala(vasen) & ", '') || ifnull(" & pala(oikea) & ", ''))"
                    pala.RemoveRange(vasen + 1, oikea - vasen)
                    k = pala.IndexOf("&")
                Loop
                lauseet.Add(String.Concat(pala))
            Next
            If lauseet.Count = 1 Then Return lauseet(0)
            ' The parts of a UNION may have an ORDER BY of their own in Jet; SQLite takes it inside a subquery.
            Return String.Join(" UNION ", lauseet.Select(Function(l) "SELECT * FROM (" & l & ")"))
        End Function

    End Module

    ' Jet's INT: the largest whole number not above the value, Null for Null. The value is rounded
    ' to 15 significant digits first, as Jet's Currency keeps 100.10 * 100 at 10010.
    <SqliteFunction(Name:="INT", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetInt
        Inherits SqliteFunction

        Public Overrides Function Invoke(args As Object()) As Object
            If IsDBNull(args(0)) Then Return DBNull.Value
            Return CDbl(Math.Floor(CDec(args(0))))
        End Function

    End Class

End Namespace
