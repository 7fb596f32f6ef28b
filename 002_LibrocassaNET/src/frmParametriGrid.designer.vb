<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmParametriGrid
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmParametriGrid))
        Me.gbCausale = New System.Windows.Forms.GroupBox()
        Me.cbUtente = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtTitolo = New System.Windows.Forms.TextBox()
        Me.lblIndCliFor = New System.Windows.Forms.Label()
        Me.dgDati = New System.Windows.Forms.DataGridView()
        Me.ssStandardStato = New System.Windows.Forms.StatusStrip()
        Me.tsslStato = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslConnectionTitle = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsStandardPulsanti = New LibrocassaFW.ToolStripEx()
        Me.tsbGiu = New System.Windows.Forms.ToolStripButton()
        Me.tsbSu = New System.Windows.Forms.ToolStripButton()
        Me.tsbChiudi = New System.Windows.Forms.ToolStripButton()
        Me.tsbSalva = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tdgvDati = New LibrocassaFW.ToolbarDataGridView()
        Me.gbCausale.SuspendLayout()
        CType(Me.dgDati, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ssStandardStato.SuspendLayout()
        Me.tsStandardPulsanti.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbCausale
        '
        Me.gbCausale.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbCausale.Controls.Add(Me.cbUtente)
        Me.gbCausale.Controls.Add(Me.Label1)
        Me.gbCausale.Controls.Add(Me.txtTitolo)
        Me.gbCausale.Controls.Add(Me.lblIndCliFor)
        Me.gbCausale.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbCausale.Location = New System.Drawing.Point(12, 36)
        Me.gbCausale.Name = "gbCausale"
        Me.gbCausale.Size = New System.Drawing.Size(764, 83)
        Me.gbCausale.TabIndex = 0
        Me.gbCausale.TabStop = False
        '
        'cbUtente
        '
        Me.cbUtente.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbUtente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbUtente.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbUtente.FormattingEnabled = True
        Me.cbUtente.Location = New System.Drawing.Point(124, 44)
        Me.cbUtente.Name = "cbUtente"
        Me.cbUtente.Size = New System.Drawing.Size(620, 23)
        Me.cbUtente.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 22)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 15)
        Me.Label1.TabIndex = 384
        Me.Label1.Text = "Nome oggetto"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtTitolo
        '
        Me.txtTitolo.AcceptsReturn = True
        Me.txtTitolo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTitolo.BackColor = System.Drawing.Color.White
        Me.txtTitolo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTitolo.Enabled = False
        Me.txtTitolo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.txtTitolo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTitolo.Location = New System.Drawing.Point(124, 18)
        Me.txtTitolo.Margin = New System.Windows.Forms.Padding(2)
        Me.txtTitolo.MaxLength = 50
        Me.txtTitolo.Name = "txtTitolo"
        Me.txtTitolo.ReadOnly = True
        Me.txtTitolo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTitolo.Size = New System.Drawing.Size(620, 21)
        Me.txtTitolo.TabIndex = 0
        '
        'lblIndCliFor
        '
        Me.lblIndCliFor.AutoSize = True
        Me.lblIndCliFor.Location = New System.Drawing.Point(15, 47)
        Me.lblIndCliFor.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblIndCliFor.Name = "lblIndCliFor"
        Me.lblIndCliFor.Size = New System.Drawing.Size(43, 15)
        Me.lblIndCliFor.TabIndex = 382
        Me.lblIndCliFor.Text = "Utente"
        Me.lblIndCliFor.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'dgDati
        '
        Me.dgDati.AllowUserToOrderColumns = True
        Me.dgDati.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgDati.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgDati.Location = New System.Drawing.Point(0, 135)
        Me.dgDati.Margin = New System.Windows.Forms.Padding(2)
        Me.dgDati.Name = "dgDati"
        Me.dgDati.RowTemplate.Height = 24
        Me.dgDati.Size = New System.Drawing.Size(788, 311)
        Me.dgDati.TabIndex = 1
        '
        'ssStandardStato
        '
        Me.ssStandardStato.GripStyle = System.Windows.Forms.ToolStripGripStyle.Visible
        Me.ssStandardStato.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslStato, Me.tsslConnectionTitle})
        Me.ssStandardStato.Location = New System.Drawing.Point(0, 448)
        Me.ssStandardStato.Name = "ssStandardStato"
        Me.ssStandardStato.Padding = New System.Windows.Forms.Padding(1, 0, 10, 0)
        Me.ssStandardStato.Size = New System.Drawing.Size(788, 22)
        Me.ssStandardStato.SizingGrip = False
        Me.ssStandardStato.TabIndex = 406
        '
        'tsslStato
        '
        Me.tsslStato.AutoSize = False
        Me.tsslStato.Image = CType(resources.GetObject("tsslStato.Image"), System.Drawing.Image)
        Me.tsslStato.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsslStato.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsslStato.Name = "tsslStato"
        Me.tsslStato.Size = New System.Drawing.Size(677, 17)
        Me.tsslStato.Spring = True
        '
        'tsslConnectionTitle
        '
        Me.tsslConnectionTitle.AutoSize = False
        Me.tsslConnectionTitle.Image = CType(resources.GetObject("tsslConnectionTitle.Image"), System.Drawing.Image)
        Me.tsslConnectionTitle.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsslConnectionTitle.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.tsslConnectionTitle.Name = "tsslConnectionTitle"
        Me.tsslConnectionTitle.Size = New System.Drawing.Size(100, 17)
        Me.tsslConnectionTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tsStandardPulsanti
        '
        Me.tsStandardPulsanti.BackgroundImage = CType(resources.GetObject("tsStandardPulsanti.BackgroundImage"), System.Drawing.Image)
        Me.tsStandardPulsanti.ClickThrough = False
        Me.tsStandardPulsanti.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSalva, Me.tsbChiudi, Me.ToolStripSeparator1, Me.tsbGiu, Me.tsbSu})
        Me.tsStandardPulsanti.Location = New System.Drawing.Point(0, 0)
        Me.tsStandardPulsanti.Name = "tsStandardPulsanti"
        Me.tsStandardPulsanti.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.tsStandardPulsanti.Size = New System.Drawing.Size(788, 25)
        Me.tsStandardPulsanti.SuppressHighlighting = True
        Me.tsStandardPulsanti.TabIndex = 407
        Me.tsStandardPulsanti.Text = "ToolStripEx1"
        '
        'tsbGiu
        '
        Me.tsbGiu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbGiu.Image = CType(resources.GetObject("tsbGiu.Image"), System.Drawing.Image)
        Me.tsbGiu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbGiu.Name = "tsbGiu"
        Me.tsbGiu.Size = New System.Drawing.Size(23, 22)
        Me.tsbGiu.Text = "Giu"
        '
        'tsbSu
        '
        Me.tsbSu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSu.Image = CType(resources.GetObject("tsbSu.Image"), System.Drawing.Image)
        Me.tsbSu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSu.Name = "tsbSu"
        Me.tsbSu.Size = New System.Drawing.Size(23, 22)
        Me.tsbSu.Text = "Su"
        '
        'tsbChiudi
        '
        Me.tsbChiudi.BackColor = System.Drawing.Color.Transparent
        Me.tsbChiudi.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbChiudi.ForeColor = System.Drawing.Color.Black
        Me.tsbChiudi.Image = CType(resources.GetObject("tsbChiudi.Image"), System.Drawing.Image)
        Me.tsbChiudi.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbChiudi.Name = "tsbChiudi"
        Me.tsbChiudi.Size = New System.Drawing.Size(62, 22)
        Me.tsbChiudi.Text = "&Chiudi"
        '
        'tsbSalva
        '
        Me.tsbSalva.Image = CType(resources.GetObject("tsbSalva.Image"), System.Drawing.Image)
        Me.tsbSalva.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSalva.Name = "tsbSalva"
        Me.tsbSalva.Size = New System.Drawing.Size(136, 22)
        Me.tsbSalva.Text = "&Salva formato griglia"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tdgvDati
        '
        Me.tdgvDati.DataGridViewCollegata = Me.dgDati
        Me.tdgvDati.Location = New System.Drawing.Point(303, -1)
        Me.tdgvDati.Margin = New System.Windows.Forms.Padding(2)
        Me.tdgvDati.Name = "tdgvDati"
        Me.tdgvDati.ShowButtonElimina = False
        Me.tdgvDati.ShowButtonImposta = False
        Me.tdgvDati.ShowButtonInserisci = False
        Me.tdgvDati.ShowButtonNuovo = False
        Me.tdgvDati.ShowSeparatorElimina = False
        Me.tdgvDati.Size = New System.Drawing.Size(216, 26)
        Me.tdgvDati.StatusStripCollegata = Nothing
        Me.tdgvDati.TabIndex = 408
        '
        'frmParametriGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(788, 470)
        Me.Controls.Add(Me.tdgvDati)
        Me.Controls.Add(Me.tsStandardPulsanti)
        Me.Controls.Add(Me.ssStandardStato)
        Me.Controls.Add(Me.gbCausale)
        Me.Controls.Add(Me.dgDati)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmParametriGrid"
        Me.Text = "Parametri griglie"
        Me.gbCausale.ResumeLayout(False)
        Me.gbCausale.PerformLayout()
        CType(Me.dgDati, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ssStandardStato.ResumeLayout(False)
        Me.ssStandardStato.PerformLayout()
        Me.tsStandardPulsanti.ResumeLayout(False)
        Me.tsStandardPulsanti.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbCausale As System.Windows.Forms.GroupBox
    Friend WithEvents cbUtente As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtTitolo As System.Windows.Forms.TextBox
    Friend WithEvents lblIndCliFor As System.Windows.Forms.Label
    Friend WithEvents dgDati As System.Windows.Forms.DataGridView
    Friend WithEvents ssStandardStato As System.Windows.Forms.StatusStrip
    Friend WithEvents tsslStato As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslConnectionTitle As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsStandardPulsanti As LibrocassaFW.ToolStripEx
    Friend WithEvents tsbGiu As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSu As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbChiudi As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSalva As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tdgvDati As LibrocassaFW.ToolbarDataGridView
End Class
