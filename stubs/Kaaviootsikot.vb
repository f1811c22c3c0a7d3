' Stand-in for TitleCollection.Add(String) of System.Windows.Forms.DataVisualization, which
' Mono's charting library lacks: adds a chart title with the given text and returns it.
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms.DataVisualization.Charting

Module Kaaviootsikot

    <Extension()>
    Public Function Add(otsikot As TitleCollection, teksti As String) As Title
        Dim otsikko As New Title(teksti)
        otsikot.Add(otsikko)
        Return otsikko
    End Function

End Module
