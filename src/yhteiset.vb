''' <summary>
''' Shared helpers for forms: fitting a DataGridView into its form, exporting grid contents as
''' tab-separated text to the clipboard or to a UTF-16 file that is then opened, converting between
''' ANSI bytes and Unicode text, and fixed-width padding and field parsing of strings. Both grid
''' exports begin with the global company and period names (gYrityksenNimi, gTilikaudenNimi) before
''' the column headings. The padding functions oit, no and oi keep their result in module-level
''' fields that are shared by every call. The methods are independent of each other and need no set
''' call order.
''' </summary>
Module yhteiset


    ''' <summary>
    ''' Places the grid below a strip of horizontal scrollbar height. It shrinks the grid by two
    ''' scrollbar heights and by one vertical scrollbar width only when the form is larger than
    ''' those amounts; otherwise the grid keeps the form's full size.
    ''' </summary>
    Sub formit_SovitaGridiFormiin(grd As DataGridView, f As Form)

        grd.Left = 0
        grd.Top = CInt(gScrollKorkeusVaaka)
        grd.Width = f.Width
        grd.Height = f.Height
        If f.Height > (2 * gScrollKorkeusVaaka) Then grd.Height = CInt(f.Height - (2 * gScrollKorkeusVaaka))
        If f.Width > gScrollLeveysPysty Then grd.Width = CInt(f.Width - gScrollLeveysPysty)

    End Sub
    Sub merkisto_LueANSItiedostoLeikepoydalle()
        'Tätä käytet kun et saanet tulostetta toimimaan PDF:ksi kun käytät vääriä merkistöjä
        Dim asc As Integer
        Dim txt As String = ""
        Using sr As New System.IO.BinaryReader(System.IO.File.Open("c:\omat\roska.txt", System.IO.FileMode.Open))
            ' The loop ends when ReadByte throws at the end of the stream. Each byte goes through
            ' Chr, so it is mapped by the current ANSI code page.
            Do
                Try
                    asc = sr.ReadByte()
                Catch
                    Exit Do
                End Try
                txt = txt & Chr(asc)
            Loop
        End Using
        Clipboard.SetText(txt)
    End Sub

    Function merkisto_MerkkijonoUnicodestaANSIksi(m As String) As String
        'Edellyttää, että sekä tässä käytettävä ja myös se Formi/luokka, josta merkkijonon lähetät,
        'On UNICODE:a, eli neuteksti.encoding = system.text.encoding.unicode
        Dim kohde As String = ""
        If Len(m) > 0 Then
            For x As Integer = 1 To Len(m)
                Try
                    ' AscW takes the UTF-16 code and Chr maps it back through the ANSI code page;
                    ' a code that Chr rejects becomes a space through the Catch.
                    kohde = kohde & Chr(AscW((Mid(m, x, 1))))
                Catch
                    kohde = kohde & " "
                End Try
            Next
        End If
        Return kohde
    End Function
    ''' <summary>
    ''' Each byte becomes the character with the same code via ChrW. The temp file in gAppPath is
    ''' overwritten on every call, as UTF-16 text with a byte order mark.
    ''' </summary>
    Sub merkisto_LueANSItiedostoUnicodeTiedostoksi(tsto As String)
        'Tätä käytet kun olet tehnyt tiedoston  EI UNICODE -tiedostoksi, mutta se sinun pitäisi lukea
        Dim asc As Integer
        Dim txt As String = ""
        asc = 0
        Dim utfmerkisto As String = ""
        Dim temp As String = gAppPath & "~unicode.tmp"
        ' Only a message is shown for a missing file, and the temp file is left untouched.
        If Not System.IO.File.Exists(tsto) Then
            MsgBox("Tiedostoa " & tsto & " ei löydy")
        Else
            Using sr As New System.IO.BinaryReader(System.IO.File.Open(tsto, System.IO.FileMode.Open))
                Using sk As New System.IO.BinaryWriter(System.IO.File.Open(temp, System.IO.FileMode.Create))
                    Do
                        Try
                            asc = sr.ReadByte()
                        Catch
                            Exit Do
                        End Try
                        utfmerkisto = utfmerkisto & ChrW(asc)
                    Loop
                    ' The byte order mark is written before the text so that readers detect the
                    ' file as UTF-16.
                    sk.Write(System.Text.Encoding.Unicode.GetPreamble())
                    sk.Write(System.Text.Encoding.Unicode.GetBytes(utfmerkisto))
                    sk.Close()
                End Using

                sr.Close()
            End Using
        End If

    End Sub

    Sub merkisto_KirjoitaBinaaritiedostoon(sw As System.IO.BinaryWriter, teksti As String)
        'En saanut toimimaan Unicodella
        Dim kenttateksti As String = teksti
        If kenttateksti.Length > 0 Then
            Dim ss As String
            ' BinaryWriter.Write(String) writes a length prefix before each string, so each
            ' character is written as its own prefixed one-character string.
            For x As Integer = 1 To kenttateksti.Length
                ss = kenttateksti.Substring(x - 1, 1)
                sw.Write(ss)
            Next
        End If
        ' The line end is written as one prefixed string, LF followed by CR.
        sw.Write(vbLf & vbCr)
    End Sub
    ''' <summary>
    ''' Returns the field numbered monesko, counting from 1, from a line split by erotin; a value of
    ''' zero or less returns an empty string. Example: ("a;b;c", 2, ";") gives kk ";a;b;c;;;", two
    ''' cuts leave "b;c;;;", and the text up to the next separator is "b".
    ''' </summary>
    Function fe_etsiSana(rivi As String, monesko As Integer, erotin As String)
        On Error GoTo L0
        Dim x As Long
        Dim pos As Long
        Dim i As Integer
        Dim kk As String
        Dim kjono As String = ""
        If monesko > 0 Then
            ' The extra separators are padded at the end so that a field number past the end, such
            ' as 5 on "a;b;c", yields "" rather than running out of separators.
            For i = 1 To monesko + 1
                kjono = kjono & erotin
            Next
            kk = erotin & rivi & kjono
            For x = 1 To monesko
                pos = InStr(kk, erotin)
                kk = Mid(kk, pos + 1)
            Next
            pos = InStr(kk, erotin)
            kk = Left(kk, pos - 1)
        Else
            kk = ""
        End If
        Return kk
L0:
    End Function

    ''' <summary>
    ''' The company, period and column heading lines are copied when otsikot is set, then the
    ''' row values, one line a grid row.
    ''' </summary>
    Sub gridi_Leikepoydalle(grd As DataGridView, otsikot As Boolean)
        Dim rivi As String = ""
        If otsikot Then
            rivi = rivi & gYrityksenNimi & vbTab
            rivi = rivi & vbCrLf
            rivi = rivi & gTilikaudenNimi & vbTab
            rivi = rivi & vbCrLf
            For i As Integer = 0 To grd.Columns.Count - 1
                rivi = rivi & grd.Columns(i).HeaderText & vbTab
            Next
            rivi = rivi & vbCrLf
        End If
        For rr As Integer = 0 To grd.Rows.Count - 1
            For i As Integer = 0 To grd.Columns.Count - 1
                ' The Value is joined as text, so an empty cell adds nothing before the tab.
                rivi = rivi & grd.Item(i, rr).Value & vbTab
            Next
            rivi = rivi & vbCrLf
        Next

        'Talleta clipboardiin
        Clipboard.Clear()
        Clipboard.SetText(rivi)
    End Sub


    Sub gridi_Exceliin(grd As DataGridView, tsto As String, tapa As Integer)
        Dim kirjoitin As System.IO.StreamWriter
        Dim rivi As String

        ' False overwrites an existing file of the same name. The text is written as UTF-16.
        kirjoitin = My.Computer.FileSystem.OpenTextFileWriter(tsto, False, System.Text.Encoding.Unicode)
        rivi = ""
        rivi = rivi & gYrityksenNimi & vbTab
        kirjoitin.WriteLine(rivi)

        rivi = ""
        rivi = rivi & gTilikaudenNimi & vbTab
        kirjoitin.WriteLine(rivi)

        rivi = ""

        ' In mode 2 with a blank first heading, columns 0 to 2 are dropped. Each row then starts
        ' with one label cell, taken from column 3 or from column 2 when column 3 is empty,
        ' followed by columns 4 onwards, which keeps the rows aligned with the headings from
        ' column 3.
        If tapa = 2 And (("" & grd.Columns(0).HeaderText.Trim) = "") Then
            For i As Integer = 3 To grd.Columns.Count - 1
                rivi = rivi & grd.Columns(i).HeaderText & vbTab
            Next
            kirjoitin.WriteLine(rivi)
            rivi = ""
            For rr As Integer = 0 To grd.Rows.Count - 1
                If ("" & grd.Item(3, rr).Value) <> "" Then
                    rivi = grd.Item(3, rr).Value & vbTab

                Else
                    rivi = grd.Item(2, rr).Value & vbTab
                End If
                For i As Integer = 4 To grd.Columns.Count - 1

                    rivi = rivi & grd.Item(i, rr).Value & vbTab

                Next
                kirjoitin.WriteLine(rivi)
                rivi = ""
            Next

        Else
            For i As Integer = 0 To grd.Columns.Count - 1
                rivi = rivi & grd.Columns(i).HeaderText & vbTab

            Next
            kirjoitin.WriteLine(rivi)
            rivi = ""
            For rr As Integer = 0 To grd.Rows.Count - 1
                For i As Integer = 0 To grd.Columns.Count - 1

                    rivi = rivi & grd.Item(i, rr).Value & vbTab

                Next
                kirjoitin.WriteLine(rivi)
                rivi = ""

            Next

        End If
        kirjoitin.Close()
        ' Opens the written file with the application that the system associates with its
        ' extension.
        System.Diagnostics.Process.Start(tsto)

    End Sub

    ''' <summary>
    ''' Replaces every occurrence of merkki. Example: ("1.000.50", ".", "") gives "100050".
    ''' </summary>
    Function fe_KorvaaMerkki(teksti As String, merkki As String, uusimerkki As String) As String
        Dim pos As Long
        Dim txt As String = teksti
        Do While InStr(txt, merkki) > 0
            pos = InStr(txt, merkki)
            txt = Left(txt, pos - 1) & uusimerkki & Mid(txt, pos + Len(merkki))
        Loop
        Return txt
    End Function

    ''' <summary>
    ''' Removes only the space character; tabs and other whitespace are kept.
    ''' </summary>
    Public Function SisainenTrim(teksti As String) As String
        'Poistaa sisäiset välilyönnit
        Dim k As String = teksti
        Dim m1 As String = ""
        Dim m2 As String = ""
        If k.Length > 0 Then
            For x = 0 To k.Length - 1
                m1 = k.Substring(x, 1)
                If m1 <> " " Then
                    m2 = m2 & m1
                End If
            Next
        End If
        Return m2
    End Function


    Function ilmanRivinvaihtoja(teksti As String) As String
        ' Prefixing "" turns a Nothing argument into an empty string.
        Dim k As String = "" & teksti
        Dim m1 As String = ""
        Dim m2 As String = ""
        If k.Length > 0 Then
            For x = 0 To k.Length - 1
                m1 = k.Substring(x, 1)
                ' Drops LF (10) and CR (13) wherever they appear.
                If Asc(m1) <> 10 And Asc(m1) <> 13 Then
                    m2 = m2 & m1
                End If
            Next
        End If
        Return m2

    End Function
    Dim cj As Integer
    ''' <summary>
    ''' Returns the position, counting from 1, of the last occurrence of etsittava, or 0 if none is
    ''' found. Example: ("abab", "b") finds 2, then 4, and returns 4.
    ''' </summary>
    Function fe_cposr(tiedosto As String, etsittava As String) As Integer

        cj = InStr(tiedosto, etsittava)
        If cj > 0 Then
            Do Until InStr(cj + 1, tiedosto, etsittava) = 0
                cj = InStr(cj + 1, tiedosto, etsittava)

            Loop
        End If

        Return cj
    End Function


    ''' <summary>
    ''' Takes the last two characters as decimals after a comma and skips the separator before them.
    ''' It also drops any comma, period or space in the integer part. Example: "1 234,56" gives
    ''' "1234,56", and "12.50" gives "12,50".
    ''' </summary>
    Function Summana(lahto As String) As String
        Dim summa As String = lahto.Trim
        Dim sta As String
        Dim koko As String = ""
        koko = Right(summa, 2)
        koko = "," & koko
        For x As Integer = summa.Length - 4 To 0 Step -1
            sta = summa.Substring(x, 1)
            If Not sta = "," And Not sta = "." And Not sta = " " Then
                koko = sta & koko
            End If
        Next
        Return koko
    End Function

    Dim cl As String
    ''' <summary>
    ''' Right-aligns the text by padding spaces on the left; text that is too long keeps its
    ''' leftmost pituus characters. Example: ("ab", 5) gives "   ab", and ("abcdef", 3) gives "abc".
    ''' </summary>
    Public Function oit(teksti As String, pituus As Integer) As String
        On Error GoTo L0
        Dim apu As String = New String(" ", Math.Max(0, pituus - Len(teksti)))

        cl = ""
        If Not Len(teksti) > pituus Then
            cl = apu & teksti
        Else
            If pituus > 0 Then
                cl = Left(teksti, pituus)
            Else
                cl = ""
            End If
        End If

        Return cl
L0:
    End Function
    Dim cm As String
    ''' <summary>
    ''' Pads with zeros on the left; text that is too long keeps its rightmost pituus characters.
    ''' Example: ("42", 5) gives "00042", and ("123456", 4) gives "3456".
    ''' </summary>
    Public Function no(teksti As String, pituus As Integer) As String
        On Error GoTo L0
        Dim pit As Integer = Math.Max(0, pituus - teksti.Length)
        Dim apu As String = New String("0", pit)

        cm = ""

        If Not teksti.Length > pituus Then
            cm = apu & teksti
        Else
            If pituus > 0 Then
                cm = Right(teksti, pituus)
            Else
                cm = ""
            End If
        End If
        Return cm
L0:
    End Function


    Dim cn As String

    Public Function oi(teksti As String, pituus As Integer) As String
        On Error GoTo L0
        Dim apu As String = New String(" ", Math.Max(0, pituus - teksti.Length))

        cn = ""
        If Not teksti.Length > pituus Then
            cn = apu & teksti
        Else
            If pituus > 0 Then
                ' When EuroYht.fe_yleisVal gives a nonzero result for text that is too long, ">"
                ' replaces its first kept character. Example: with pituus 4, "123456" becomes
                ' ">456".
                If Not EuroYht.fe_yleisVal(teksti) = 0 Then
                    cn = ">" & Right(teksti, pituus - 1)
                Else
                    cn = Right(teksti, pituus)

                End If
            Else
                cn = ""
            End If
        End If
        Return cn
L0:
    End Function

    ''' <summary>
    ''' Left-aligns the text and pads spaces on the right. When the cut text is already exactly
    ''' pituus long, the function ends with va still holding it, so that value is returned. A pituus
    ''' of zero or less returns Nothing.
    ''' </summary>
    Public Function va(teksti As String, pituus As Integer) As String
        On Error GoTo L0
        Dim vapu As String
        If pituus > 0 Then
            va = Left(teksti, pituus)
            If va.Length < pituus Then
                vapu = New String(" ", pituus - va.Length)
                Return va & vapu
            End If
        End If
L0:
    End Function


    Function fe_nuty(arvo As Object) As String
        ' Gives "" for Nothing or a database null; any other value is returned converted to
        ' String.
        If IsNothing(arvo) = True Then Return ""
        If IsDBNull(arvo) = True Then Return ""
        Return arvo

    End Function
End Module
