Module Kirjaus

    ' ======================================================================
    Public Function yleisVal(ByVal lukuMerkkijono As String) As Double

        Dim tstr As String

        Dim tmsg As String
        Dim kmerkki As String
        Dim lkm As Integer

        Dim tDb As Double

        tstr = ""
        ' Spaces and % are dropped and every comma becomes a dot, so "1 234,5 %" becomes "1234.5".
        For lkm = 1 To Len(lukuMerkkijono)

            kmerkki = Mid(lukuMerkkijono, lkm, 1)

            Select Case kmerkki

                Case " "
                    tmsg = tstr
                    tstr = tmsg

                Case "%"
                    tmsg = tstr
                    tstr = tmsg

                Case ","
                    tstr = tstr + "."

                Case Else
                    tmsg = tstr
                    tstr = tmsg + kmerkki

            End Select

        Next lkm


        ' Val ignores culture and stops at the first character it cannot read, so "1.234,5" gives
        ' 1.234 and empty input gives 0.
        tDb = Val(tstr)

        yleisVal = tDb

    End Function


End Module
