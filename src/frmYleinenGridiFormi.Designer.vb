<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmYleinenGridiFormi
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
        Me.grd = New System.Windows.Forms.DataGridView()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.TiedostoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LopetaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MuokkaaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KopioiLeikepöydälleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TulostaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExceliinToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GrafiikkaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IkkunaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LimittäinToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllekkainToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VierekkäinToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ExceliinOtsikotSamaanSaraanToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grd
        '
        Me.grd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grd.Location = New System.Drawing.Point(12, 62)
        Me.grd.Name = "grd"
        Me.grd.RowTemplate.Height = 24
        Me.grd.Size = New System.Drawing.Size(499, 293)
        Me.grd.TabIndex = 0
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TiedostoToolStripMenuItem, Me.MuokkaaToolStripMenuItem, Me.TulostaToolStripMenuItem, Me.IkkunaToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(633, 28)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'TiedostoToolStripMenuItem
        '
        Me.TiedostoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LopetaToolStripMenuItem})
        Me.TiedostoToolStripMenuItem.Name = "TiedostoToolStripMenuItem"
        Me.TiedostoToolStripMenuItem.Size = New System.Drawing.Size(76, 24)
        Me.TiedostoToolStripMenuItem.Text = "&Tiedosto"
        '
        'LopetaToolStripMenuItem
        '
        Me.LopetaToolStripMenuItem.Name = "LopetaToolStripMenuItem"
        Me.LopetaToolStripMenuItem.Size = New System.Drawing.Size(126, 26)
        Me.LopetaToolStripMenuItem.Text = "&Lopeta"
        '
        'MuokkaaToolStripMenuItem
        '
        Me.MuokkaaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.KopioiLeikepöydälleToolStripMenuItem})
        Me.MuokkaaToolStripMenuItem.Name = "MuokkaaToolStripMenuItem"
        Me.MuokkaaToolStripMenuItem.Size = New System.Drawing.Size(78, 24)
        Me.MuokkaaToolStripMenuItem.Text = "&Muokkaa"
        '
        'KopioiLeikepöydälleToolStripMenuItem
        '
        Me.KopioiLeikepöydälleToolStripMenuItem.Name = "KopioiLeikepöydälleToolStripMenuItem"
        Me.KopioiLeikepöydälleToolStripMenuItem.Size = New System.Drawing.Size(203, 26)
        Me.KopioiLeikepöydälleToolStripMenuItem.Text = "&Kopioi leikepöydälle"
        '
        'TulostaToolStripMenuItem
        '
        Me.TulostaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExceliinToolStripMenuItem, Me.GrafiikkaToolStripMenuItem, Me.ExceliinOtsikotSamaanSaraanToolStripMenuItem})
        Me.TulostaToolStripMenuItem.Name = "TulostaToolStripMenuItem"
        Me.TulostaToolStripMenuItem.Size = New System.Drawing.Size(68, 24)
        Me.TulostaToolStripMenuItem.Text = "T&ulosta"
        '
        'ExceliinToolStripMenuItem
        '
        Me.ExceliinToolStripMenuItem.Name = "ExceliinToolStripMenuItem"
        Me.ExceliinToolStripMenuItem.Size = New System.Drawing.Size(280, 26)
        Me.ExceliinToolStripMenuItem.Text = "E&xceliin"
        '
        'GrafiikkaToolStripMenuItem
        '
        Me.GrafiikkaToolStripMenuItem.Name = "GrafiikkaToolStripMenuItem"
        Me.GrafiikkaToolStripMenuItem.Size = New System.Drawing.Size(280, 26)
        Me.GrafiikkaToolStripMenuItem.Text = "Grafiikka tästä rivistä"
        '
        'IkkunaToolStripMenuItem
        '
        Me.IkkunaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LimittäinToolStripMenuItem, Me.AllekkainToolStripMenuItem, Me.VierekkäinToolStripMenuItem})
        Me.IkkunaToolStripMenuItem.Name = "IkkunaToolStripMenuItem"
        Me.IkkunaToolStripMenuItem.Size = New System.Drawing.Size(64, 24)
        Me.IkkunaToolStripMenuItem.Text = "&Ikkuna"
        '
        'LimittäinToolStripMenuItem
        '
        Me.LimittäinToolStripMenuItem.Name = "LimittäinToolStripMenuItem"
        Me.LimittäinToolStripMenuItem.Size = New System.Drawing.Size(146, 26)
        Me.LimittäinToolStripMenuItem.Text = "&Limittäin"
        '
        'AllekkainToolStripMenuItem
        '
        Me.AllekkainToolStripMenuItem.Name = "AllekkainToolStripMenuItem"
        Me.AllekkainToolStripMenuItem.Size = New System.Drawing.Size(146, 26)
        Me.AllekkainToolStripMenuItem.Text = "&Allekkain"
        '
        'VierekkäinToolStripMenuItem
        '
        Me.VierekkäinToolStripMenuItem.Name = "VierekkäinToolStripMenuItem"
        Me.VierekkäinToolStripMenuItem.Size = New System.Drawing.Size(146, 26)
        Me.VierekkäinToolStripMenuItem.Text = "&Vierekkäin"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(527, 79)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'ExceliinOtsikotSamaanSaraanToolStripMenuItem
        '
        Me.ExceliinOtsikotSamaanSaraanToolStripMenuItem.Name = "ExceliinOtsikotSamaanSaraanToolStripMenuItem"
        Me.ExceliinOtsikotSamaanSaraanToolStripMenuItem.Size = New System.Drawing.Size(280, 26)
        Me.ExceliinOtsikotSamaanSaraanToolStripMenuItem.Text = "Exceliin otsikot samaan saraan"
        '
        'frmYleinenGridiFormi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(633, 367)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.grd)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmYleinenGridiFormi"
        Me.Text = "Tilien saldot"
        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grd As System.Windows.Forms.DataGridView
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents TiedostoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LopetaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MuokkaaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KopioiLeikepöydälleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TulostaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExceliinToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IkkunaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LimittäinToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllekkainToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VierekkäinToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GrafiikkaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExceliinOtsikotSamaanSaraanToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
