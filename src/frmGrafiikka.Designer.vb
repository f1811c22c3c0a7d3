<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGrafiikka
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
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Me.Chart1 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.cmdTulosta = New System.Windows.Forms.Button()
        Me.cmdSulje = New System.Windows.Forms.Button()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Chart1
        '
        ChartArea1.Name = "ChartArea1"
        Me.Chart1.ChartAreas.Add(ChartArea1)
        Legend1.Name = "Legend1"
        Me.Chart1.Legends.Add(Legend1)
        Me.Chart1.Location = New System.Drawing.Point(0, 0)
        Me.Chart1.Name = "Chart1"
        Series1.ChartArea = "ChartArea1"
        Series1.Legend = "Legend1"
        Series1.Name = "Series1"
        Me.Chart1.Series.Add(Series1)
        Me.Chart1.Size = New System.Drawing.Size(795, 406)
        Me.Chart1.TabIndex = 0
        Me.Chart1.Text = "Chart1"
        '
        'cmdTulosta
        '
        Me.cmdTulosta.Location = New System.Drawing.Point(410, 434)
        Me.cmdTulosta.Name = "cmdTulosta"
        Me.cmdTulosta.Size = New System.Drawing.Size(84, 32)
        Me.cmdTulosta.TabIndex = 1
        Me.cmdTulosta.Text = "Tulosta"
        Me.cmdTulosta.UseVisualStyleBackColor = True
        '
        'cmdSulje
        '
        Me.cmdSulje.Location = New System.Drawing.Point(500, 434)
        Me.cmdSulje.Name = "cmdSulje"
        Me.cmdSulje.Size = New System.Drawing.Size(86, 32)
        Me.cmdSulje.TabIndex = 2
        Me.cmdSulje.Text = "Sulje"
        Me.cmdSulje.UseVisualStyleBackColor = True
        '
        'frmGrafiikka
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(804, 478)
        Me.Controls.Add(Me.cmdSulje)
        Me.Controls.Add(Me.cmdTulosta)
        Me.Controls.Add(Me.Chart1)
        Me.Name = "frmGrafiikka"
        Me.Text = "Grafiikka"
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Chart1 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents cmdTulosta As System.Windows.Forms.Button
    Friend WithEvents cmdSulje As System.Windows.Forms.Button
End Class
