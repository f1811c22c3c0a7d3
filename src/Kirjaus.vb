''' <summary>
''' Converts a number typed in Finnish style to a Double: spaces and percent signs are dropped,
''' commas become decimal points, and Val parses the result.
''' </summary>
Module Kirjaus

    ' ======================================================================
    Public Function yleisVal(ByVal lukuMerkkijono As String) As Double

        Dim tstr As String
        Dim kmerkki As String
        Dim lkm As Integer

        tstr = ""
        For lkm = 1 To Len(lukuMerkkijono)

            kmerkki = Mid(lukuMerkkijono, lkm, 1)

            Select Case kmerkki

                Case " "

                Case "%"

                Case ","
                    tstr = tstr + "."

                Case Else
                    tstr = tstr + kmerkki

            End Select

        Next lkm


        ' Val reads only up to the first character that is not part of a number, so "1 234,5 %"
        ' becomes "1234.5" and gives 1234.5, while an empty string gives 0.
        yleisVal = Val(tstr)

    End Function


End Module
