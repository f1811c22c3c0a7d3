''' <summary>
''' Form that shows a chart and offers two buttons, one to print it and one to close the form.
''' </summary>
Public Class frmGrafiikka

    ' =============================
    ' ==================================
    Private Sub frmGrafiikka_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    '===========================================
    Private Sub cmdTulosta_Click(sender As Object, e As EventArgs) Handles cmdTulosta.Click

        ' Passing False prints the chart directly, without showing a print dialog first.
        Chart1.Printing.Print(False)

    End Sub

    ' =====================================
    Private Sub cmdSulje_Click(sender As Object, e As EventArgs) Handles cmdSulje.Click

        Me.Close()

    End Sub
End Class
