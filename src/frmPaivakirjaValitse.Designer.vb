<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPaivakirjaValitse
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
  Me.lst = New System.Windows.Forms.ListBox
  Me.cmdOK = New System.Windows.Forms.Button
  Me.cmdPeruuta = New System.Windows.Forms.Button
  Me.SuspendLayout()
  '
  'lst
  '
  Me.lst.FormattingEnabled = True
  Me.lst.ItemHeight = 16
  Me.lst.Location = New System.Drawing.Point(12, 12)
  Me.lst.Name = "lst"
  Me.lst.Size = New System.Drawing.Size(294, 324)
  Me.lst.TabIndex = 0
  '
  'cmdOK
  '
  Me.cmdOK.Location = New System.Drawing.Point(312, 12)
  Me.cmdOK.Name = "cmdOK"
  Me.cmdOK.Size = New System.Drawing.Size(74, 28)
  Me.cmdOK.TabIndex = 1
  Me.cmdOK.Text = "&Näytä"
  Me.cmdOK.UseVisualStyleBackColor = True
  '
  'cmdPeruuta
  '
  Me.cmdPeruuta.Location = New System.Drawing.Point(311, 46)
  Me.cmdPeruuta.Name = "cmdPeruuta"
  Me.cmdPeruuta.Size = New System.Drawing.Size(75, 26)
  Me.cmdPeruuta.TabIndex = 2
  Me.cmdPeruuta.Text = "&Peruuta"
  Me.cmdPeruuta.UseVisualStyleBackColor = True
  '
  'frmPaivakirjaValitse
  '
  Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
  Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
  Me.ClientSize = New System.Drawing.Size(414, 343)
  Me.Controls.Add(Me.cmdPeruuta)
  Me.Controls.Add(Me.cmdOK)
  Me.Controls.Add(Me.lst)
  Me.Name = "frmPaivakirjaValitse"
  Me.Text = "Valitse näytettävä päiväkirja"
  Me.ResumeLayout(False)

  End Sub
  Friend WithEvents lst As System.Windows.Forms.ListBox
  Friend WithEvents cmdOK As System.Windows.Forms.Button
  Friend WithEvents cmdPeruuta As System.Windows.Forms.Button
End Class
