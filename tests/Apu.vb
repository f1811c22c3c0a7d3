Imports EldaTor

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Test helpers: a folder of its own for each test, set as the program's folders.
Module Apu

    Function Valmistele() As String
        Dim kansio As String = Path.Combine(Path.GetTempPath(), "eldator-testit", Guid.NewGuid().ToString("N")) & "/"
        Directory.CreateDirectory(kansio)
        gAppPath = kansio
        gSoftanPolku = kansio
        Return kansio
    End Function

End Module
