''' <summary>
''' A dialog that lists the table names held in frmTpLahtoC.lstPaivakirjat, preselects the first,
''' and on OK loads the chosen table from the database file named in
''' frmTpLahtoC.txtTilikausitietokanta. The rows go into the grid of the frmPaivakirjaC child window
''' under frmMDI. Cancel just closes the dialog.
''' </summary>
Public Class frmPaivakirjaValitse

  Private Sub cmdPeruuta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPeruuta.Click

    Me.Close()

  End Sub

  Private Sub frmPaivakirjaValitse_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


    ' With an empty list the dialog closes at once, so cmdOK never runs without a selection.
    If frmTpLahtoC.lstPaivakirjat.Items.Count = 0 Then

      MsgBox("Ei päiväkirjoja tietokannassa " & frmTpLahtoC.txtTilikausitietokanta.Text)
      Me.Close()
      Exit Sub

    End If

    Me.lst.Items.Clear()

    For l = 0 To frmTpLahtoC.lstPaivakirjat.Items.Count - 1
      Me.lst.Items.Add(frmTpLahtoC.lstPaivakirjat.Items(l))
    Next

    Me.lst.SetSelected(0, True)

  End Sub

  Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click


    Dim paivakirja As String

    paivakirja = lst.SelectedItem

    Dim strTietokanta As String = frmTpLahtoC.txtTilikausitietokanta.Text

    Dim strCon As String
    ' The Jet 4.0 OLE DB provider opens an Access file at the given path.
    strCon = String.Format("Provider=Microsoft.Jet.OLEDB.4.0; Data Source={0}", strTietokanta)

    Dim olecon As New Data.OleDb.OleDbConnection(strCon)

    Dim myDataAdapter As New Data.OleDb.OleDbDataAdapter("SELECT * FROM [" & paivakirja & "]", olecon)
    Dim DtSet As Data.DataSet = New Data.DataSet
    myDataAdapter.Fill(DtSet, "SELECT * FROM [" & paivakirja & "]")
    ' A closed child window is disposed, so a new frmYleinenGridiFormi is created before reuse.
    If frmPaivakirjaC.IsDisposed = True Then
      frmPaivakirjaC = New frmYleinenGridiFormi
    End If
    frmPaivakirjaC.Text = "Päiväkirja: " & paivakirja & "       " & "Tietokanta: " & strTietokanta

    frmPaivakirjaC.grd.DataSource = DtSet.Tables("SELECT * FROM [" & paivakirja & "]").DefaultView
    ' Column index 9 must exist, so the table needs at least ten columns.
    frmPaivakirjaC.grd.Columns(9).DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    frmPaivakirjaC.grd.Columns(9).DefaultCellStyle.Format = "N2"

    frmPaivakirjaC.MdiParent = frmMDI


    frmPaivakirjaC.Show()
    frmPaivakirjaC.Focus()
    Me.Close()

  End Sub

End Class
