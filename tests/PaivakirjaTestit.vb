Imports EldaTor

' The journal view: frmPaivakirjaValitse and frmPaivakirjaC.
Public Class PaivakirjaTestit

    <Fact>
    Public Sub ValittuPaivakirjaNakyyRiveineen()
        ValitseTestiaineisto()
        frmTpLahtoC.cmdPaivakirja.PerformClick()
        ' The assertions rely on the button showing the My.Forms default instance of the chooser,
        ' so this reference is the same form.
        Dim valitse As frmPaivakirjaValitse = EldaTor.My.MyProject.Forms.frmPaivakirjaValitse
        Assert.Equal({"pk_Helmikuu", "pk_Tammikuu"}, valitse.lst.Items.Cast(Of String))

        valitse.lst.SelectedItem = "pk_Tammikuu"
        valitse.cmdOK.PerformClick()
        Assert.StartsWith("Päiväkirja: pk_Tammikuu", frmPaivakirjaC.Text)
        ' Cells(9) holds each entry's amount. The trailing new-row placeholder is skipped, so only
        ' the four pk_Tammikuu entries are compared, in grid order.
        Assert.Equal({248.0, 124.0, 114.0, 50.0}, frmPaivakirjaC.grd.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CDbl(r.Cells(9).Value)))
    End Sub

    <Fact>
    Public Sub IlmanPaivakirjojaKerrotaan()
        Dim kansio As String = Valmistele()
        ' A database with only a Tilikartta table has no journals, so the click gives exactly one
        ' message naming the database file and leaves the chooser hidden.
        frmTpLahtoC.txtTilikausitietokanta.Text = Tietokanta(kansio, "CREATE TABLE Tilikartta (Tilinumero TEXT);")
        Assert.Equal({"Ei päiväkirjoja tietokannassa " & kansio & "tk2026.db"}, Viestit(Sub() frmTpLahtoC.cmdPaivakirja.PerformClick()))
        Assert.False(EldaTor.My.MyProject.Forms.frmPaivakirjaValitse.Visible)
        ' Reading My.Forms.frmPaivakirjaValitse on the line above creates the default instance if
        ' none existed, so it is closed here.
        EldaTor.My.MyProject.Forms.frmPaivakirjaValitse.Close()
    End Sub

End Class
