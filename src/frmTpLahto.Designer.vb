<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTpLahto
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdTilikausitietokanta = New System.Windows.Forms.Button()
        Me.txtTilikausitietokanta = New System.Windows.Forms.TextBox()
        Me.cmdTilirunko = New System.Windows.Forms.Button()
        Me.txtTilirunko = New System.Windows.Forms.TextBox()
        Me.lstPaivakirjat = New System.Windows.Forms.ListBox()
        Me.cmdPaivakirja = New System.Windows.Forms.Button()
        Me.grpYksiKp = New System.Windows.Forms.GroupBox()
        Me.cboYksiKpKentta = New System.Windows.Forms.ComboBox()
        Me.cboYksiKpOn = New System.Windows.Forms.ComboBox()
        Me.cmdSqlTpTulosteYksiKp = New System.Windows.Forms.Button()
        Me.cmdSqlTpTulosteKustP = New System.Windows.Forms.Button()
        Me.lstKustannuspaikat = New System.Windows.Forms.ListBox()
        Me.cmdSqlTpTulosteKuukausittain = New System.Windows.Forms.Button()
        Me.grpYksiKpOsalla = New System.Windows.Forms.GroupBox()
        Me.cboYksiKpOsallaKentta = New System.Windows.Forms.ComboBox()
        Me.txtYksiKpOsallaMonennestako = New System.Windows.Forms.TextBox()
        Me.txtYksiKpOsallaTeksti = New System.Windows.Forms.TextBox()
        Me.cmdSqlTpTulosteYksiKpOsalla = New System.Windows.Forms.Button()
        Me.grpSeuranta = New System.Windows.Forms.GroupBox()
        Me.cboSeurantaKentta = New System.Windows.Forms.ComboBox()
        Me.txtSeurantaMerkista = New System.Windows.Forms.TextBox()
        Me.txtSeurantaMerkkia = New System.Windows.Forms.TextBox()
        Me.cmdSqlTpTulosteSeuranta = New System.Windows.Forms.Button()
        Me.grpSS = New System.Windows.Forms.GroupBox()
        Me.cboSSkps = New System.Windows.Forms.ComboBox()
        Me.txtSSkpsMonennestako = New System.Windows.Forms.TextBox()
        Me.txtSSkpsMontako = New System.Windows.Forms.TextBox()
        Me.cboSSseukoh = New System.Windows.Forms.ComboBox()
        Me.txtSSseukohMonennestako = New System.Windows.Forms.TextBox()
        Me.txtSSseukohTeksti = New System.Windows.Forms.TextBox()
        Me.cmdSqlTpTulosteSS = New System.Windows.Forms.Button()
        Me.grpTarkkuus = New System.Windows.Forms.GroupBox()
        Me.cboTarkkuus = New System.Windows.Forms.ComboBox()
        Me.cmdLeikepoydalle = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.grpYksiKp.SuspendLayout()
        Me.grpYksiKpOsalla.SuspendLayout()
        Me.grpSeuranta.SuspendLayout()
        Me.grpSS.SuspendLayout()
        Me.grpTarkkuus.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdTilikausitietokanta
        '
        Me.cmdTilikausitietokanta.Location = New System.Drawing.Point(12, 12)
        Me.cmdTilikausitietokanta.Name = "cmdTilikausitietokanta"
        Me.cmdTilikausitietokanta.Size = New System.Drawing.Size(170, 26)
        Me.cmdTilikausitietokanta.TabIndex = 0
        Me.cmdTilikausitietokanta.Text = "Tilikausitietokanta..."
        Me.cmdTilikausitietokanta.UseVisualStyleBackColor = True
        '
        'txtTilikausitietokanta
        '
        Me.txtTilikausitietokanta.Location = New System.Drawing.Point(190, 14)
        Me.txtTilikausitietokanta.Name = "txtTilikausitietokanta"
        Me.txtTilikausitietokanta.Size = New System.Drawing.Size(816, 22)
        Me.txtTilikausitietokanta.TabIndex = 1
        '
        'cmdTilirunko
        '
        Me.cmdTilirunko.Location = New System.Drawing.Point(12, 44)
        Me.cmdTilirunko.Name = "cmdTilirunko"
        Me.cmdTilirunko.Size = New System.Drawing.Size(170, 26)
        Me.cmdTilirunko.TabIndex = 2
        Me.cmdTilirunko.Text = "Tilirunko..."
        Me.cmdTilirunko.UseVisualStyleBackColor = True
        '
        'txtTilirunko
        '
        Me.txtTilirunko.Location = New System.Drawing.Point(190, 46)
        Me.txtTilirunko.Name = "txtTilirunko"
        Me.txtTilirunko.Size = New System.Drawing.Size(816, 22)
        Me.txtTilirunko.TabIndex = 3
        '
        'lstPaivakirjat
        '
        Me.lstPaivakirjat.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstPaivakirjat.Location = New System.Drawing.Point(12, 80)
        Me.lstPaivakirjat.Name = "lstPaivakirjat"
        Me.lstPaivakirjat.Size = New System.Drawing.Size(170, 340)
        Me.lstPaivakirjat.TabIndex = 4
        '
        'cmdPaivakirja
        '
        Me.cmdPaivakirja.Location = New System.Drawing.Point(12, 426)
        Me.cmdPaivakirja.Name = "cmdPaivakirja"
        Me.cmdPaivakirja.Size = New System.Drawing.Size(170, 28)
        Me.cmdPaivakirja.TabIndex = 5
        Me.cmdPaivakirja.Text = "Näytä päiväkirja..."
        Me.cmdPaivakirja.UseVisualStyleBackColor = True
        '
        'grpYksiKp
        '
        Me.grpYksiKp.Controls.Add(Me.cboYksiKpKentta)
        Me.grpYksiKp.Controls.Add(Me.cboYksiKpOn)
        Me.grpYksiKp.Controls.Add(Me.cmdSqlTpTulosteYksiKp)
        Me.grpYksiKp.Location = New System.Drawing.Point(190, 76)
        Me.grpYksiKp.Name = "grpYksiKp"
        Me.grpYksiKp.Size = New System.Drawing.Size(330, 84)
        Me.grpYksiKp.TabIndex = 6
        Me.grpYksiKp.Text = "Seurantakenttä ja seurantakohde"
        '
        'cboYksiKpKentta
        '
        Me.cboYksiKpKentta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboYksiKpKentta.FormattingEnabled = True
        Me.cboYksiKpKentta.Items.AddRange(New Object() {"Tositenumero", "Paivamaara", "Tositelaji", "Laskunnumero", "Kustannuspaikka", "Selite1", "Selite2", "Debet", "Kredit"})
        Me.cboYksiKpKentta.Location = New System.Drawing.Point(8, 20)
        Me.cboYksiKpKentta.Name = "cboYksiKpKentta"
        Me.cboYksiKpKentta.Size = New System.Drawing.Size(154, 24)
        Me.cboYksiKpKentta.TabIndex = 0
        '
        'cboYksiKpOn
        '
        Me.cboYksiKpOn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboYksiKpOn.Location = New System.Drawing.Point(168, 20)
        Me.cboYksiKpOn.Name = "cboYksiKpOn"
        Me.cboYksiKpOn.Size = New System.Drawing.Size(154, 24)
        Me.cboYksiKpOn.TabIndex = 1
        '
        'cmdSqlTpTulosteYksiKp
        '
        Me.cmdSqlTpTulosteYksiKp.Location = New System.Drawing.Point(8, 50)
        Me.cmdSqlTpTulosteYksiKp.Name = "cmdSqlTpTulosteYksiKp"
        Me.cmdSqlTpTulosteYksiKp.Size = New System.Drawing.Size(314, 26)
        Me.cmdSqlTpTulosteYksiKp.TabIndex = 2
        Me.cmdSqlTpTulosteYksiKp.Text = "Seurantakohde kuukausittain"
        Me.cmdSqlTpTulosteYksiKp.UseVisualStyleBackColor = True
        '
        'cmdSqlTpTulosteKustP
        '
        Me.cmdSqlTpTulosteKustP.Location = New System.Drawing.Point(190, 166)
        Me.cmdSqlTpTulosteKustP.Name = "cmdSqlTpTulosteKustP"
        Me.cmdSqlTpTulosteKustP.Size = New System.Drawing.Size(330, 44)
        Me.cmdSqlTpTulosteKustP.TabIndex = 7
        Me.cmdSqlTpTulosteKustP.Text = "Koko yritys kustannuspaikoittain, kustannuspaikoista:"
        Me.cmdSqlTpTulosteKustP.UseVisualStyleBackColor = True
        '
        'lstKustannuspaikat
        '
        Me.lstKustannuspaikat.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstKustannuspaikat.Location = New System.Drawing.Point(190, 214)
        Me.lstKustannuspaikat.Name = "lstKustannuspaikat"
        Me.lstKustannuspaikat.Size = New System.Drawing.Size(330, 206)
        Me.lstKustannuspaikat.TabIndex = 8
        '
        'cmdSqlTpTulosteKuukausittain
        '
        Me.cmdSqlTpTulosteKuukausittain.Location = New System.Drawing.Point(190, 426)
        Me.cmdSqlTpTulosteKuukausittain.Name = "cmdSqlTpTulosteKuukausittain"
        Me.cmdSqlTpTulosteKuukausittain.Size = New System.Drawing.Size(330, 28)
        Me.cmdSqlTpTulosteKuukausittain.TabIndex = 9
        Me.cmdSqlTpTulosteKuukausittain.Text = "Koko yritys kuukausittain"
        Me.cmdSqlTpTulosteKuukausittain.UseVisualStyleBackColor = True
        '
        'grpYksiKpOsalla
        '
        Me.grpYksiKpOsalla.Controls.Add(Me.cboYksiKpOsallaKentta)
        Me.grpYksiKpOsalla.Controls.Add(Me.txtYksiKpOsallaMonennestako)
        Me.grpYksiKpOsalla.Controls.Add(Me.txtYksiKpOsallaTeksti)
        Me.grpYksiKpOsalla.Controls.Add(Me.cmdSqlTpTulosteYksiKpOsalla)
        Me.grpYksiKpOsalla.Location = New System.Drawing.Point(530, 76)
        Me.grpYksiKpOsalla.Name = "grpYksiKpOsalla"
        Me.grpYksiKpOsalla.Size = New System.Drawing.Size(476, 84)
        Me.grpYksiKpOsalla.TabIndex = 10
        Me.grpYksiKpOsalla.Text = "Kentän osa: kenttä, monennestako merkistä, teksti"
        '
        'cboYksiKpOsallaKentta
        '
        Me.cboYksiKpOsallaKentta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboYksiKpOsallaKentta.FormattingEnabled = True
        Me.cboYksiKpOsallaKentta.Items.AddRange(New Object() {"Tositenumero", "Paivamaara", "Tositelaji", "Laskunnumero", "Kustannuspaikka", "Selite1", "Selite2", "Debet", "Kredit"})
        Me.cboYksiKpOsallaKentta.Location = New System.Drawing.Point(8, 20)
        Me.cboYksiKpOsallaKentta.Name = "cboYksiKpOsallaKentta"
        Me.cboYksiKpOsallaKentta.Size = New System.Drawing.Size(150, 24)
        Me.cboYksiKpOsallaKentta.TabIndex = 0
        '
        'txtYksiKpOsallaMonennestako
        '
        Me.txtYksiKpOsallaMonennestako.Location = New System.Drawing.Point(164, 20)
        Me.txtYksiKpOsallaMonennestako.Name = "txtYksiKpOsallaMonennestako"
        Me.txtYksiKpOsallaMonennestako.Size = New System.Drawing.Size(50, 22)
        Me.txtYksiKpOsallaMonennestako.TabIndex = 1
        '
        'txtYksiKpOsallaTeksti
        '
        Me.txtYksiKpOsallaTeksti.Location = New System.Drawing.Point(220, 20)
        Me.txtYksiKpOsallaTeksti.Name = "txtYksiKpOsallaTeksti"
        Me.txtYksiKpOsallaTeksti.Size = New System.Drawing.Size(248, 22)
        Me.txtYksiKpOsallaTeksti.TabIndex = 2
        '
        'cmdSqlTpTulosteYksiKpOsalla
        '
        Me.cmdSqlTpTulosteYksiKpOsalla.Location = New System.Drawing.Point(8, 50)
        Me.cmdSqlTpTulosteYksiKpOsalla.Name = "cmdSqlTpTulosteYksiKpOsalla"
        Me.cmdSqlTpTulosteYksiKpOsalla.Size = New System.Drawing.Size(460, 26)
        Me.cmdSqlTpTulosteYksiKpOsalla.TabIndex = 3
        Me.cmdSqlTpTulosteYksiKpOsalla.Text = "Koko yritys kentän osan mukaan"
        Me.cmdSqlTpTulosteYksiKpOsalla.UseVisualStyleBackColor = True
        '
        'grpSeuranta
        '
        Me.grpSeuranta.Controls.Add(Me.cboSeurantaKentta)
        Me.grpSeuranta.Controls.Add(Me.txtSeurantaMerkista)
        Me.grpSeuranta.Controls.Add(Me.txtSeurantaMerkkia)
        Me.grpSeuranta.Controls.Add(Me.cmdSqlTpTulosteSeuranta)
        Me.grpSeuranta.Location = New System.Drawing.Point(530, 166)
        Me.grpSeuranta.Name = "grpSeuranta"
        Me.grpSeuranta.Size = New System.Drawing.Size(476, 84)
        Me.grpSeuranta.TabIndex = 11
        Me.grpSeuranta.Text = "Seurantakohde kentän osasta: kenttä, mistä merkistä, montako"
        '
        'cboSeurantaKentta
        '
        Me.cboSeurantaKentta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSeurantaKentta.FormattingEnabled = True
        Me.cboSeurantaKentta.Items.AddRange(New Object() {"Tositenumero", "Paivamaara", "Tositelaji", "Laskunnumero", "Kustannuspaikka", "Selite1", "Selite2", "Debet", "Kredit"})
        Me.cboSeurantaKentta.Location = New System.Drawing.Point(8, 20)
        Me.cboSeurantaKentta.Name = "cboSeurantaKentta"
        Me.cboSeurantaKentta.Size = New System.Drawing.Size(150, 24)
        Me.cboSeurantaKentta.TabIndex = 0
        '
        'txtSeurantaMerkista
        '
        Me.txtSeurantaMerkista.Location = New System.Drawing.Point(164, 20)
        Me.txtSeurantaMerkista.Name = "txtSeurantaMerkista"
        Me.txtSeurantaMerkista.Size = New System.Drawing.Size(50, 22)
        Me.txtSeurantaMerkista.TabIndex = 1
        '
        'txtSeurantaMerkkia
        '
        Me.txtSeurantaMerkkia.Location = New System.Drawing.Point(220, 20)
        Me.txtSeurantaMerkkia.Name = "txtSeurantaMerkkia"
        Me.txtSeurantaMerkkia.Size = New System.Drawing.Size(50, 22)
        Me.txtSeurantaMerkkia.TabIndex = 2
        '
        'cmdSqlTpTulosteSeuranta
        '
        Me.cmdSqlTpTulosteSeuranta.Location = New System.Drawing.Point(8, 50)
        Me.cmdSqlTpTulosteSeuranta.Name = "cmdSqlTpTulosteSeuranta"
        Me.cmdSqlTpTulosteSeuranta.Size = New System.Drawing.Size(460, 26)
        Me.cmdSqlTpTulosteSeuranta.TabIndex = 3
        Me.cmdSqlTpTulosteSeuranta.Text = "Koko yritys seurantakohteittain"
        Me.cmdSqlTpTulosteSeuranta.UseVisualStyleBackColor = True
        '
        'grpSS
        '
        Me.grpSS.Controls.Add(Me.cboSSkps)
        Me.grpSS.Controls.Add(Me.txtSSkpsMonennestako)
        Me.grpSS.Controls.Add(Me.txtSSkpsMontako)
        Me.grpSS.Controls.Add(Me.cboSSseukoh)
        Me.grpSS.Controls.Add(Me.txtSSseukohMonennestako)
        Me.grpSS.Controls.Add(Me.txtSSseukohTeksti)
        Me.grpSS.Controls.Add(Me.cmdSqlTpTulosteSS)
        Me.grpSS.Location = New System.Drawing.Point(530, 256)
        Me.grpSS.Name = "grpSS"
        Me.grpSS.Size = New System.Drawing.Size(476, 114)
        Me.grpSS.TabIndex = 12
        Me.grpSS.Text = "Kohteet: kenttä, mistä, montako / rajaus: kenttä, mistä, teksti"
        '
        'cboSSkps
        '
        Me.cboSSkps.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSSkps.FormattingEnabled = True
        Me.cboSSkps.Items.AddRange(New Object() {"Tositenumero", "Paivamaara", "Tositelaji", "Laskunnumero", "Kustannuspaikka", "Selite1", "Selite2", "Debet", "Kredit"})
        Me.cboSSkps.Location = New System.Drawing.Point(8, 20)
        Me.cboSSkps.Name = "cboSSkps"
        Me.cboSSkps.Size = New System.Drawing.Size(150, 24)
        Me.cboSSkps.TabIndex = 0
        '
        'txtSSkpsMonennestako
        '
        Me.txtSSkpsMonennestako.Location = New System.Drawing.Point(164, 20)
        Me.txtSSkpsMonennestako.Name = "txtSSkpsMonennestako"
        Me.txtSSkpsMonennestako.Size = New System.Drawing.Size(50, 22)
        Me.txtSSkpsMonennestako.TabIndex = 1
        '
        'txtSSkpsMontako
        '
        Me.txtSSkpsMontako.Location = New System.Drawing.Point(220, 20)
        Me.txtSSkpsMontako.Name = "txtSSkpsMontako"
        Me.txtSSkpsMontako.Size = New System.Drawing.Size(50, 22)
        Me.txtSSkpsMontako.TabIndex = 2
        '
        'cboSSseukoh
        '
        Me.cboSSseukoh.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSSseukoh.FormattingEnabled = True
        Me.cboSSseukoh.Items.AddRange(New Object() {"Tositenumero", "Paivamaara", "Tositelaji", "Laskunnumero", "Kustannuspaikka", "Selite1", "Selite2", "Debet", "Kredit"})
        Me.cboSSseukoh.Location = New System.Drawing.Point(8, 50)
        Me.cboSSseukoh.Name = "cboSSseukoh"
        Me.cboSSseukoh.Size = New System.Drawing.Size(150, 24)
        Me.cboSSseukoh.TabIndex = 3
        '
        'txtSSseukohMonennestako
        '
        Me.txtSSseukohMonennestako.Location = New System.Drawing.Point(164, 50)
        Me.txtSSseukohMonennestako.Name = "txtSSseukohMonennestako"
        Me.txtSSseukohMonennestako.Size = New System.Drawing.Size(50, 22)
        Me.txtSSseukohMonennestako.TabIndex = 4
        '
        'txtSSseukohTeksti
        '
        Me.txtSSseukohTeksti.Location = New System.Drawing.Point(220, 50)
        Me.txtSSseukohTeksti.Name = "txtSSseukohTeksti"
        Me.txtSSseukohTeksti.Size = New System.Drawing.Size(248, 22)
        Me.txtSSseukohTeksti.TabIndex = 5
        '
        'cmdSqlTpTulosteSS
        '
        Me.cmdSqlTpTulosteSS.Location = New System.Drawing.Point(8, 80)
        Me.cmdSqlTpTulosteSS.Name = "cmdSqlTpTulosteSS"
        Me.cmdSqlTpTulosteSS.Size = New System.Drawing.Size(460, 26)
        Me.cmdSqlTpTulosteSS.TabIndex = 6
        Me.cmdSqlTpTulosteSS.Text = "Seurantakohteittain seurantakohteesta"
        Me.cmdSqlTpTulosteSS.UseVisualStyleBackColor = True
        '
        'grpTarkkuus
        '
        Me.grpTarkkuus.Controls.Add(Me.cboTarkkuus)
        Me.grpTarkkuus.Controls.Add(Me.cmdLeikepoydalle)
        Me.grpTarkkuus.Location = New System.Drawing.Point(530, 376)
        Me.grpTarkkuus.Name = "grpTarkkuus"
        Me.grpTarkkuus.Size = New System.Drawing.Size(476, 78)
        Me.grpTarkkuus.TabIndex = 13
        Me.grpTarkkuus.Text = "Tarkkuus"
        '
        'cboTarkkuus
        '
        Me.cboTarkkuus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTarkkuus.FormattingEnabled = True
        Me.cboTarkkuus.Items.AddRange(New Object() {"0,01", "0,1", "1", "1000", "1000000"})
        Me.cboTarkkuus.Location = New System.Drawing.Point(8, 20)
        Me.cboTarkkuus.Name = "cboTarkkuus"
        Me.cboTarkkuus.Size = New System.Drawing.Size(120, 24)
        Me.cboTarkkuus.TabIndex = 0
        '
        'cmdLeikepoydalle
        '
        Me.cmdLeikepoydalle.Location = New System.Drawing.Point(136, 18)
        Me.cmdLeikepoydalle.Name = "cmdLeikepoydalle"
        Me.cmdLeikepoydalle.Size = New System.Drawing.Size(332, 26)
        Me.cmdLeikepoydalle.TabIndex = 1
        Me.cmdLeikepoydalle.Text = "Vertailu leikepöydälle"
        Me.cmdLeikepoydalle.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 464)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(994, 20)
        Me.ProgressBar1.TabIndex = 14
        '
        'frmTpLahto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1018, 496)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.grpTarkkuus)
        Me.Controls.Add(Me.grpSS)
        Me.Controls.Add(Me.grpSeuranta)
        Me.Controls.Add(Me.grpYksiKpOsalla)
        Me.Controls.Add(Me.cmdSqlTpTulosteKuukausittain)
        Me.Controls.Add(Me.lstKustannuspaikat)
        Me.Controls.Add(Me.cmdSqlTpTulosteKustP)
        Me.Controls.Add(Me.grpYksiKp)
        Me.Controls.Add(Me.cmdPaivakirja)
        Me.Controls.Add(Me.lstPaivakirjat)
        Me.Controls.Add(Me.txtTilirunko)
        Me.Controls.Add(Me.cmdTilirunko)
        Me.Controls.Add(Me.txtTilikausitietokanta)
        Me.Controls.Add(Me.cmdTilikausitietokanta)
        Me.Name = "frmTpLahto"
        Me.Text = "Tuloslaskelmavertailu"
        Me.grpYksiKp.ResumeLayout(False)
        Me.grpYksiKp.PerformLayout()
        Me.grpYksiKpOsalla.ResumeLayout(False)
        Me.grpYksiKpOsalla.PerformLayout()
        Me.grpSeuranta.ResumeLayout(False)
        Me.grpSeuranta.PerformLayout()
        Me.grpSS.ResumeLayout(False)
        Me.grpSS.PerformLayout()
        Me.grpTarkkuus.ResumeLayout(False)
        Me.grpTarkkuus.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdTilikausitietokanta As System.Windows.Forms.Button
    Friend WithEvents txtTilikausitietokanta As System.Windows.Forms.TextBox
    Friend WithEvents cmdTilirunko As System.Windows.Forms.Button
    Friend WithEvents txtTilirunko As System.Windows.Forms.TextBox
    Friend WithEvents lstPaivakirjat As System.Windows.Forms.ListBox
    Friend WithEvents cmdPaivakirja As System.Windows.Forms.Button
    Friend WithEvents grpYksiKp As System.Windows.Forms.GroupBox
    Friend WithEvents cboYksiKpKentta As System.Windows.Forms.ComboBox
    Friend WithEvents cboYksiKpOn As System.Windows.Forms.ComboBox
    Friend WithEvents cmdSqlTpTulosteYksiKp As System.Windows.Forms.Button
    Friend WithEvents cmdSqlTpTulosteKustP As System.Windows.Forms.Button
    Friend WithEvents lstKustannuspaikat As System.Windows.Forms.ListBox
    Friend WithEvents cmdSqlTpTulosteKuukausittain As System.Windows.Forms.Button
    Friend WithEvents grpYksiKpOsalla As System.Windows.Forms.GroupBox
    Friend WithEvents cboYksiKpOsallaKentta As System.Windows.Forms.ComboBox
    Friend WithEvents txtYksiKpOsallaMonennestako As System.Windows.Forms.TextBox
    Friend WithEvents txtYksiKpOsallaTeksti As System.Windows.Forms.TextBox
    Friend WithEvents cmdSqlTpTulosteYksiKpOsalla As System.Windows.Forms.Button
    Friend WithEvents grpSeuranta As System.Windows.Forms.GroupBox
    Friend WithEvents cboSeurantaKentta As System.Windows.Forms.ComboBox
    Friend WithEvents txtSeurantaMerkista As System.Windows.Forms.TextBox
    Friend WithEvents txtSeurantaMerkkia As System.Windows.Forms.TextBox
    Friend WithEvents cmdSqlTpTulosteSeuranta As System.Windows.Forms.Button
    Friend WithEvents grpSS As System.Windows.Forms.GroupBox
    Friend WithEvents cboSSkps As System.Windows.Forms.ComboBox
    Friend WithEvents txtSSkpsMonennestako As System.Windows.Forms.TextBox
    Friend WithEvents txtSSkpsMontako As System.Windows.Forms.TextBox
    Friend WithEvents cboSSseukoh As System.Windows.Forms.ComboBox
    Friend WithEvents txtSSseukohMonennestako As System.Windows.Forms.TextBox
    Friend WithEvents txtSSseukohTeksti As System.Windows.Forms.TextBox
    Friend WithEvents cmdSqlTpTulosteSS As System.Windows.Forms.Button
    Friend WithEvents grpTarkkuus As System.Windows.Forms.GroupBox
    Friend WithEvents cboTarkkuus As System.Windows.Forms.ComboBox
    Friend WithEvents cmdLeikepoydalle As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
