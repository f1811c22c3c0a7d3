Imports System.Data.OleDb

Public Class Form3

    Dim ds As New DataSet("dsxmlshow")
    Dim dt As New DataTable("dtxmlshow")

    Private Sub Form3_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' dt is rebound to the table created inside ds, replacing the initializer's table.
        dt = ds.Tables.Add("dtxmlshow")

        ' The file path is fixed, so a missing file makes ReadXml throw. Records named otherwise
        ' go to tables inferred from the file, and the first table holding rows is shown.
        ds.ReadXml("c:\tiliote\Nordea_Lannenex_XML-tiliote(14-09-16).NDA", XmlReadMode.InferSchema)
        For Each taulu As DataTable In ds.Tables
            If dt.Rows.Count = 0 Then dt = taulu
        Next

        Me.grd.DataSource = dt.DefaultView
        Me.grd.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Me.grd.AutoResizeColumns()


    End Sub

    Private Sub grd_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles grd.CellContentClick

    End Sub
End Class
