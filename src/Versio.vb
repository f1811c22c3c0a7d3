Module Versio
    Public gVersioPvm As String

    Sub versio_historia()
        ' Call this before reading gVersioPvm, which stays Nothing until then.
        gVersioPvm = "30.1.2021" 'Exe tiedoston päiväys
        'alkuperäinen
    End Sub
End Module
