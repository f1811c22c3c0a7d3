' A grid form that resizes its grid to fit, copies or exports the grid to Excel, arranges the MDI
' windows, dumps myDataSet to XML and charts the current grid row as columns on frmGrafiikka. The
' chart's title columns, value columns and sign depend on Me.Tag, which must be "frmTpC" or
' "frmApuTilikarttaC". Any other tag gives an empty row title and no points.
Imports System.Windows.Forms.DataVisualization.Charting

Public Class frmYleinenGridiFormi

    Private Sub frmYleinenGridiFormi_GotFocus(sender As Object, e As EventArgs) Handles Me.GotFocus
    End Sub

    Private Sub frmYleinenGridiFormi_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' The grid is refitted on every resize so it keeps filling the form.
        formit_SovitaGridiFormiin(Me.grd, Me)
    End Sub

    Private Sub MenuStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked

    End Sub

    Private Sub LopetaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LopetaToolStripMenuItem.Click
        ' In the "tilirunkolaskelmavertailu" phase, frmTpLahtoC is saved to tplahtoc.oma before
        ' End stops the whole application, not just this form.
        If gTyovaihe = "tilirunkolaskelmavertailu" Then
            EuroYht.se_TallennaFormi(gSoftanPolku & "tplahtoc.oma", frmTpLahtoC)
        End If
        End
    End Sub

    Private Sub KopioiLeikepöydälleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KopioiLeikepöydälleToolStripMenuItem.Click
        gridi_Leikepoydalle(Me.grd, True)
    End Sub

    Private Sub frmYleinenGridiFormi_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    Private Sub ExceliinToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExceliinToolStripMenuItem.Click
        ' File names cannot contain ':' or '/', so colons and slashes are stripped from the
        ' timestamp. Exports less than a second apart get the same name.
        Dim pvm As String = "" & Now
        pvm = pvm.Replace(":", "").Replace("/", "")
        ' Same file naming as the other Excel export; the only difference is the final argument, 0
        ' here and 2 there.
        gridi_Exceliin(Me.grd, gFirmanPolku & "~tilit" & pvm & ".xls", 0)
    End Sub

    Private Sub LimittäinToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LimittäinToolStripMenuItem.Click
        frmMDI.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub AllekkainToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AllekkainToolStripMenuItem.Click
        frmMDI.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub VierekkäinToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VierekkäinToolStripMenuItem.Click
        frmMDI.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub grd_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grd.CellContentClick

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The same roska.xml is overwritten on each click, and Process.Start then opens it with
        ' the program associated with .xml.
        myDataSet.WriteXml(gJuurenPolku & "roska.xml")
        Process.Start(gJuurenPolku & "roska.xml")
    End Sub

    Private Sub GrafiikkaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GrafiikkaToolStripMenuItem.Click
        Dim etumerkki As Integer

        ' Clear the legends, series and chart areas of the chart 
        With frmGrafiikka.Chart1
            ' Clearing first stops titles and series from an earlier chart request piling up on
            ' the reused chart.
            .Legends.Clear()
            .Series.Clear()
            .ChartAreas.Clear()
            .Titles.Clear()
        End With

        ' Set static title for the chart 
        frmGrafiikka.Chart1.Titles.Add(gYrityksenNimi)
        frmGrafiikka.Chart1.Titles.Add(gTilikaudenNimi)

        Dim riviOtsikko As String = ""
        ' frmTpC joins columns 0 to gMaxTahtia of the current row into the row title;
        ' frmApuTilikarttaC uses columns 0 and 2, because Step 2 skips column 1.
        If Me.Tag = "frmTpC" Then
            For i = 0 To gMaxTahtia
                riviOtsikko = riviOtsikko & grd(i, grd.CurrentRow().Index).Value & " "
            Next
        ElseIf Me.Tag = "frmApuTilikarttaC" Then
            For i = 0 To 2 Step 2
                riviOtsikko = riviOtsikko & grd(i, grd.CurrentRow().Index).Value & " "
            Next

            Dim tilinAlku As String
            ' Val of the title's first character picks the sign, so a title starting "3" plots
            ' negated values and one starting "4" plots them unchanged. A leading 0, space or
            ' letter gives 0, no case matches and etumerkki stays 0, so every point plots as zero.
            tilinAlku = Val(riviOtsikko.Substring(0, 1))

            Select Case tilinAlku

                Case 3                 ' "*** + " On tuotto
                    etumerkki = -1

                Case 4 To 9                 ' "*** + " On kulu
                    etumerkki = 1

                Case 1                 ' "*** + " On KULU
                    etumerkki = 1

                Case 2                 ' "*** + " On Tuotto
                    etumerkki = -1
            End Select
        End If


        frmGrafiikka.Chart1.Titles.Add(riviOtsikko)

        Dim kaavioAlue As ChartArea = frmGrafiikka.Chart1.ChartAreas.Add("Areas1")
        With kaavioAlue
            .Area3DStyle.Enable3D = True
        End With

        Dim sarja As Series = frmGrafiikka.Chart1.Series.Add("Series1")

        With sarja
            ' Add series 
            .ChartArea = kaavioAlue.Name
            ' Set the chart type e.g. Pie Chart etc. 
            .ChartType = SeriesChartType.Column
            ' Set color 
            .Color = Color.LimeGreen
            ' Clear any previous values 
            .Points.Clear()

            If Me.Tag = "frmTpC" Then
                ' The columns after the title columns become points: the header text is the X
                ' label and Val of the cell is Y. An empty cell becomes "" and so 0.
                For i = gMaxTahtia + 1 To grd.Columns.Count - 1
                    ' Add X and Y values to chart. 
                    .Points.AddXY(grd.Columns(i).HeaderText, Val("" & grd(i, grd.CurrentRow().Index).Value))
                Next
            ElseIf Me.Tag = "frmApuTilikarttaC" Then
                ' Points start at column 2, which is also part of the title, and each value is
                ' multiplied by etumerkki.
                For i = 2 To grd.Columns.Count - 1
                    ' Add X and Y values to chart. 
                    .Points.AddXY(grd.Columns(i).HeaderText, etumerkki * Val("" & grd(i, grd.CurrentRow().Index).Value))
                Next
            End If
        End With

        ' The default frmGrafiikka instance is shown, so each request replaces the chart built by
        ' the previous one.
        frmGrafiikka.Show()
        Exit Sub
    End Sub

    Private Sub ExceliinOtsikotSamaanSaraanToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExceliinOtsikotSamaanSaraanToolStripMenuItem.Click
        Dim pvm As String = "" & Now
        pvm = pvm.Replace(":", "").Replace("/", "")
        gridi_Exceliin(Me.grd, gFirmanPolku & "~tilit" & pvm & ".xls", 2)
    End Sub
End Class
