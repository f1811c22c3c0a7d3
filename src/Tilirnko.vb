''' <summary>
''' Checks an account-chart layout held in TPR, where a row's hierarchy depth is the number of
''' leading asterisks in its text. TarkistaTilirunko compares each adjacent pair of rows using
''' TahtienMaara, writes each violation to a temporary text file and, if any are found, opens that
''' file in Notepad. ilmanTahtia separately cleans a row text for display. Counters and scratch
''' strings are module fields shared by these calls.
''' </summary>
Module Tilirnko
    Private tteksti As String
    Private i As Integer
    Private taht As Integer
    Private ii As Integer
    Private tahdetonTeksti As String
    Private kall As Long
    Private TulostusTiedostoL As String

    Friend Sub TarkistaTilirunko(ByVal maxRiveja As Integer, ByVal tileittain As String)
        'Tarkistetaan, että seuraaville riveille ei ole määritelty TPR.Pt, kun riveillä on tiliväli määritelty
        kall = 0
        TulostusTiedostoL = gFirmanPolku & "~wtrtark.tmp"
        Using tek As New System.IO.StreamWriter(TulostusTiedostoL)

            ' The loop stops one row early because each check compares row i with row i + 1.
            For i = 1 To maxRiveja - 1
                ' A deeper next row makes row i a parent. A range (pieninTili) on a parent is
                ' reported unless tileittain is non-empty and OllaanTilienTasolla accepts row i +
                ' 1.
                If TahtienMaara(TPR(i).teksti) < TahtienMaara(TPR(i + 1).teksti) Then
                    If Trim("" & TPR(i).pieninTili) <> "" Then
                        If tileittain = "" Or Not OllaanTilienTasolla(i + 1) Then
                            kall = kall + 1
                            If kall = 1 Then
                                tek.WriteLine("Virheitä tilirungon määrittelyssä:")
                                tek.WriteLine("----------------------------------------------------------------------------------------------------------")
                            End If
                            tek.WriteLine("Tilirungossa on peräkkäin rivit")
                            tek.WriteLine(TPR(i).teksti)
                            tek.WriteLine(TPR(i + 1).teksti)
                            tek.WriteLine("Niistä ylemmälle on määritelty pienin tili. Tiliväli saa olla määritelty vain alimmalle hierarkiatasolle.")
                            tek.WriteLine("----------------------------------------------------------------------------------------------------------")
                        End If
                    End If
                End If
                ' Flags a jump of two or more levels: "*A" followed by "***B" gives 3 - 1 = 2. An
                ' upper row with no asterisks is never checked here.
                If TahtienMaara(TPR(i).teksti) > 0 And TahtienMaara(TPR(i + 1).teksti) - TahtienMaara(TPR(i).teksti) >= 2 Then
                    kall = kall + 1
                    If kall = 1 Then
                        tek.WriteLine("Virheitä tilirungon määrittelyssä:")
                        tek.WriteLine("-----------------------------------")
                    End If
                    tek.WriteLine("Tilirungossa on peräkkäin rivit")
                    tek.WriteLine(TPR(i).teksti)
                    tek.WriteLine(TPR(i + 1).teksti)
                    tek.WriteLine("Alemmalla rivillä voi olla tähtiä enintään yksi enemmän kuin ylemmällä.")
                    tek.WriteLine("----------------------------------------------------------------------------------------------------------")
                End If
            Next

        End Using

        If kall > 0 Then
            MsgBox("Virheitä tilirungon määrittelyssä. Paina OK, niin näet selostuksen pulmista.")
            ' Notepad opens the file only after the Using block has closed it.
            EuroYht.StartExe("NOTEPAD", TulostusTiedostoL)
        End If

    End Sub
    Function TahtienMaara(ByVal teksti As String) As Integer

        If teksti = "" Then
            TahtienMaara = 0
            Exit Function
        End If

        taht = 1
        ' Mid past the end returns an empty string, so "**" yields 2.
        Do While Mid(teksti, taht, 1) = "*"
            taht = taht + 1
        Loop

        TahtienMaara = taht - 1

    End Function
    Function ilmanTahtia(ByVal teksti As String) As String
        Dim alkuosa As String
        Dim loppuosa As String
        Dim kohta As String

        ii = 1
        Do While Mid(teksti, ii, 1) = "*"
            ii = ii + 1
        Loop

        ' ii is the position of the first non-asterisk character, so only the leading asterisks
        ' are dropped.
        tahdetonTeksti = Right(teksti, Len(teksti) - ii + 1)

        tteksti = ""
        Dim il As Integer = Len(tahdetonTeksti)
        For ii = 1 To il
            If Mid(tahdetonTeksti, ii, 1) <> "#" Then
                tteksti = tteksti & Mid(tahdetonTeksti, ii, 1)
            End If
        Next

        ' Shrinks the first run of three or more spaces to exactly three. For "Myynti     100" the
        ' run starts at 7 and kohta is 8, so the two halves join as "Myynti   100".
        If InStr(tteksti, "   ") > 0 Then
            kohta = InStr(tteksti, "   ") + 1
            alkuosa = Trim(Left(tteksti, kohta))
            loppuosa = Trim(Mid(tteksti, kohta))
            tteksti = alkuosa & "   " & loppuosa
        End If

        ilmanTahtia = tteksti

    End Function


End Module
