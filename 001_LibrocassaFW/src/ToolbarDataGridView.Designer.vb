<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ToolbarDataGridView
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata nella finestra Progetto.
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ToolbarDataGridView))
        Me.tsControlliDatagridview = New System.Windows.Forms.ToolStrip
        Me.tsbPrimo = New System.Windows.Forms.ToolStripButton
        Me.tsbPrecedente = New System.Windows.Forms.ToolStripButton
        Me.tslPosition = New System.Windows.Forms.ToolStripLabel
        Me.tsbSuccessivo = New System.Windows.Forms.ToolStripButton
        Me.tsbUltimo = New System.Windows.Forms.ToolStripButton
        Me.tsbNuovo = New System.Windows.Forms.ToolStripButton
        Me.tsbSepElimina = New System.Windows.Forms.ToolStripSeparator
        Me.tsbInserisci = New System.Windows.Forms.ToolStripButton
        Me.tsbElimina = New System.Windows.Forms.ToolStripButton
        Me.tsbSepImpostaGriglia = New System.Windows.Forms.ToolStripSeparator
        Me.tsbImposta = New System.Windows.Forms.ToolStripButton
        Me.tsControlliDatagridview.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsControlliDatagridview
        '
        Me.tsControlliDatagridview.BackgroundImage = CType(resources.GetObject("tsControlliDatagridview.BackgroundImage"), System.Drawing.Image)
        Me.tsControlliDatagridview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tsControlliDatagridview.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsControlliDatagridview.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbPrimo, Me.tsbPrecedente, Me.tslPosition, Me.tsbSuccessivo, Me.tsbUltimo, Me.tsbNuovo, Me.tsbSepElimina, Me.tsbInserisci, Me.tsbElimina, Me.tsbSepImpostaGriglia, Me.tsbImposta})
        Me.tsControlliDatagridview.Location = New System.Drawing.Point(0, 0)
        Me.tsControlliDatagridview.Name = "tsControlliDatagridview"
        Me.tsControlliDatagridview.Size = New System.Drawing.Size(342, 20)
        Me.tsControlliDatagridview.TabIndex = 253
        Me.tsControlliDatagridview.Text = "&Nuovo"
        '
        'tsbPrimo
        '
        Me.tsbPrimo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrimo.Image = CType(resources.GetObject("tsbPrimo.Image"), System.Drawing.Image)
        Me.tsbPrimo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrimo.Name = "tsbPrimo"
        Me.tsbPrimo.Size = New System.Drawing.Size(23, 17)
        Me.tsbPrimo.Text = "&Primo"
        '
        'tsbPrecedente
        '
        Me.tsbPrecedente.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrecedente.Image = CType(resources.GetObject("tsbPrecedente.Image"), System.Drawing.Image)
        Me.tsbPrecedente.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrecedente.Name = "tsbPrecedente"
        Me.tsbPrecedente.Size = New System.Drawing.Size(23, 17)
        Me.tsbPrecedente.Text = "Preceden&te"
        '
        'tslPosition
        '
        Me.tslPosition.Name = "tslPosition"
        Me.tslPosition.Size = New System.Drawing.Size(35, 17)
        Me.tslPosition.Text = "0 di 0"
        '
        'tsbSuccessivo
        '
        Me.tsbSuccessivo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSuccessivo.Image = CType(resources.GetObject("tsbSuccessivo.Image"), System.Drawing.Image)
        Me.tsbSuccessivo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSuccessivo.Name = "tsbSuccessivo"
        Me.tsbSuccessivo.Size = New System.Drawing.Size(23, 17)
        Me.tsbSuccessivo.Text = "Successiv&o"
        '
        'tsbUltimo
        '
        Me.tsbUltimo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbUltimo.Image = CType(resources.GetObject("tsbUltimo.Image"), System.Drawing.Image)
        Me.tsbUltimo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbUltimo.Name = "tsbUltimo"
        Me.tsbUltimo.Size = New System.Drawing.Size(23, 17)
        Me.tsbUltimo.Text = "&Ultimo"
        '
        'tsbNuovo
        '
        Me.tsbNuovo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNuovo.Image = CType(resources.GetObject("tsbNuovo.Image"), System.Drawing.Image)
        Me.tsbNuovo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNuovo.Name = "tsbNuovo"
        Me.tsbNuovo.Size = New System.Drawing.Size(23, 17)
        Me.tsbNuovo.Text = "&Nuovo"
        '
        'tsbSepElimina
        '
        Me.tsbSepElimina.Name = "tsbSepElimina"
        Me.tsbSepElimina.Size = New System.Drawing.Size(6, 20)
        '
        'tsbInserisci
        '
        Me.tsbInserisci.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbInserisci.Image = CType(resources.GetObject("tsbInserisci.Image"), System.Drawing.Image)
        Me.tsbInserisci.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbInserisci.Name = "tsbInserisci"
        Me.tsbInserisci.Size = New System.Drawing.Size(23, 17)
        Me.tsbInserisci.Text = "Inserisci riga"
        Me.tsbInserisci.ToolTipText = "Inserisci"
        Me.tsbInserisci.Visible = False
        '
        'tsbElimina
        '
        Me.tsbElimina.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbElimina.Image = CType(resources.GetObject("tsbElimina.Image"), System.Drawing.Image)
        Me.tsbElimina.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbElimina.Name = "tsbElimina"
        Me.tsbElimina.Size = New System.Drawing.Size(23, 17)
        Me.tsbElimina.Text = "Elimina"
        '
        'tsbSepImpostaGriglia
        '
        Me.tsbSepImpostaGriglia.Name = "tsbSepImpostaGriglia"
        Me.tsbSepImpostaGriglia.Size = New System.Drawing.Size(6, 20)
        Me.tsbSepImpostaGriglia.Visible = False
        '
        'tsbImposta
        '
        Me.tsbImposta.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbImposta.Image = CType(resources.GetObject("tsbImposta.Image"), System.Drawing.Image)
        Me.tsbImposta.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbImposta.Name = "tsbImposta"
        Me.tsbImposta.Size = New System.Drawing.Size(23, 17)
        Me.tsbImposta.Text = "Imposta"
        Me.tsbImposta.Visible = False
        '
        'ToolbarDataGridView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tsControlliDatagridview)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "ToolbarDataGridView"
        Me.Size = New System.Drawing.Size(342, 20)
        Me.tsControlliDatagridview.ResumeLayout(False)
        Me.tsControlliDatagridview.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsControlliDatagridview As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbPrimo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPrecedente As System.Windows.Forms.ToolStripButton
    Friend WithEvents tslPosition As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsbSuccessivo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbUltimo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbNuovo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSepElimina As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbElimina As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbInserisci As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbImposta As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSepImpostaGriglia As System.Windows.Forms.ToolStripSeparator

End Class
