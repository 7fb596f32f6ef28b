<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMainForm
    Inherits LibrocassaNET.BaseFormDataGridView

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
      Me.components = New System.ComponentModel.Container()
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMainForm))
      Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
      Me.MenuStrip = New System.Windows.Forms.MenuStrip()
      Me.tsmiFile = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsmiChiudi = New System.Windows.Forms.ToolStripMenuItem()
      Me.tsmiServizio = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsmiGestioneCodiciDiAttivazione = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsmiTabelle = New System.Windows.Forms.ToolStripMenuItem()
      Me.OpzioniGeneraliToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
      Me.tsmiModificaPasswordUtenteCorrente = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsmiScaricaAggiornamenti = New System.Windows.Forms.ToolStripMenuItem()
      Me.tsmiAvviaSoftwareTeleassistenza = New System.Windows.Forms.ToolStripMenuItem()
      Me.tsmiHelp = New System.Windows.Forms.ToolStripMenuItem()
      Me.tsmiManuale = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsmiPannelloControllo = New System.Windows.Forms.ToolStripMenuItem()
      Me.tsmiAbout = New System.Windows.Forms.ToolStripMenuItem()
      Me.ssStandardStato = New System.Windows.Forms.StatusStrip()
      Me.tsslStato = New System.Windows.Forms.ToolStripStatusLabel()
      Me.tsslOperazione = New System.Windows.Forms.ToolStripStatusLabel()
      Me.tsslUser = New System.Windows.Forms.ToolStripStatusLabel()
      Me.dgDati = New LibrocassaFW.DataGridViewCustom()
      Me.Panel1 = New System.Windows.Forms.Panel()
      Me.txtSaldoTot = New LibrocassaFW.TextBoxNumeric()
      Me.txtSaldoMese = New LibrocassaFW.TextBoxNumeric()
      Me.Label6 = New System.Windows.Forms.Label()
      Me.txtUsciteTot = New LibrocassaFW.TextBoxNumeric()
      Me.txtEntrateTot = New LibrocassaFW.TextBoxNumeric()
      Me.txtUscitePrec = New LibrocassaFW.TextBoxNumeric()
      Me.txtEntratePrec = New LibrocassaFW.TextBoxNumeric()
      Me.txtUsciteMese = New LibrocassaFW.TextBoxNumeric()
      Me.Label5 = New System.Windows.Forms.Label()
      Me.Label4 = New System.Windows.Forms.Label()
      Me.txtEntrateMese = New LibrocassaFW.TextBoxNumeric()
      Me.Label3 = New System.Windows.Forms.Label()
      Me.Label2 = New System.Windows.Forms.Label()
      Me.Label1 = New System.Windows.Forms.Label()
      Me.tdgvDati = New LibrocassaFW.ToolbarDataGridView()
      Me.tsStandardPulsanti = New LibrocassaFW.ToolStripEx()
      Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
      Me.tscAnno = New System.Windows.Forms.ToolStripComboBox()
      Me.ToolStripLabel4 = New System.Windows.Forms.ToolStripLabel()
      Me.tscMese = New System.Windows.Forms.ToolStripComboBox()
      Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
      Me.tscSottoconto = New System.Windows.Forms.ToolStripComboBox()
      Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsbSalva = New System.Windows.Forms.ToolStripButton()
      Me.tsbAnnulla = New System.Windows.Forms.ToolStripButton()
      Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsbStampa = New System.Windows.Forms.ToolStripButton()
      Me.tsbAnnullaErrori = New System.Windows.Forms.ToolStripButton()
      Me.epStandardErrori = New System.Windows.Forms.ErrorProvider(Me.components)
      Me.MenuStrip.SuspendLayout()
      Me.ssStandardStato.SuspendLayout()
      CType(Me.dgDati, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.Panel1.SuspendLayout()
      Me.tsStandardPulsanti.SuspendLayout()
      CType(Me.epStandardErrori, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.SuspendLayout()
      '
      'MenuStrip
      '
      Me.MenuStrip.BackColor = System.Drawing.SystemColors.Control
      Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFile, Me.tsmiServizio, Me.tsmiHelp})
      Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
      Me.MenuStrip.Name = "MenuStrip"
      Me.MenuStrip.Size = New System.Drawing.Size(1016, 24)
      Me.MenuStrip.TabIndex = 6
      Me.MenuStrip.Text = "MenuStrip"
      '
      'tsmiFile
      '
      Me.tsmiFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem3, Me.tsmiChiudi})
      Me.tsmiFile.Name = "tsmiFile"
      Me.tsmiFile.Size = New System.Drawing.Size(37, 20)
      Me.tsmiFile.Text = "&File"
      '
      'ToolStripMenuItem3
      '
      Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
      Me.ToolStripMenuItem3.Size = New System.Drawing.Size(106, 6)
      '
      'tsmiChiudi
      '
      Me.tsmiChiudi.Image = CType(resources.GetObject("tsmiChiudi.Image"), System.Drawing.Image)
      Me.tsmiChiudi.ImageTransparentColor = System.Drawing.Color.Magenta
      Me.tsmiChiudi.Name = "tsmiChiudi"
      Me.tsmiChiudi.Size = New System.Drawing.Size(109, 22)
      Me.tsmiChiudi.Text = "Chiudi"
      '
      'tsmiServizio
      '
      Me.tsmiServizio.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem8, Me.tsmiGestioneCodiciDiAttivazione, Me.ToolStripMenuItem10, Me.tsmiTabelle, Me.OpzioniGeneraliToolStripMenuItem, Me.tsmiModificaPasswordUtenteCorrente, Me.ToolStripSeparator2, Me.tsmiScaricaAggiornamenti, Me.tsmiAvviaSoftwareTeleassistenza})
      Me.tsmiServizio.Name = "tsmiServizio"
      Me.tsmiServizio.Size = New System.Drawing.Size(59, 20)
      Me.tsmiServizio.Text = "&Servizio"
      '
      'ToolStripMenuItem8
      '
      Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
      Me.ToolStripMenuItem8.Size = New System.Drawing.Size(255, 6)
      '
      'tsmiGestioneCodiciDiAttivazione
      '
      Me.tsmiGestioneCodiciDiAttivazione.Image = CType(resources.GetObject("tsmiGestioneCodiciDiAttivazione.Image"), System.Drawing.Image)
      Me.tsmiGestioneCodiciDiAttivazione.ImageTransparentColor = System.Drawing.Color.Fuchsia
      Me.tsmiGestioneCodiciDiAttivazione.Name = "tsmiGestioneCodiciDiAttivazione"
      Me.tsmiGestioneCodiciDiAttivazione.Size = New System.Drawing.Size(258, 22)
      Me.tsmiGestioneCodiciDiAttivazione.Text = "Gestione dati licenza"
      '
      'ToolStripMenuItem10
      '
      Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
      Me.ToolStripMenuItem10.Size = New System.Drawing.Size(255, 6)
      '
      'tsmiTabelle
      '
      Me.tsmiTabelle.Image = CType(resources.GetObject("tsmiTabelle.Image"), System.Drawing.Image)
      Me.tsmiTabelle.ImageTransparentColor = System.Drawing.Color.Magenta
      Me.tsmiTabelle.Name = "tsmiTabelle"
      Me.tsmiTabelle.Size = New System.Drawing.Size(258, 22)
      Me.tsmiTabelle.Text = "Opzioni generali ..."
      '
      'OpzioniGeneraliToolStripMenuItem
      '
      Me.OpzioniGeneraliToolStripMenuItem.Image = CType(resources.GetObject("OpzioniGeneraliToolStripMenuItem.Image"), System.Drawing.Image)
      Me.OpzioniGeneraliToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
      Me.OpzioniGeneraliToolStripMenuItem.Name = "OpzioniGeneraliToolStripMenuItem"
      Me.OpzioniGeneraliToolStripMenuItem.Size = New System.Drawing.Size(258, 22)
      Me.OpzioniGeneraliToolStripMenuItem.Text = "Opzioni utente corrente"
      '
      'tsmiModificaPasswordUtenteCorrente
      '
      Me.tsmiModificaPasswordUtenteCorrente.Image = CType(resources.GetObject("tsmiModificaPasswordUtenteCorrente.Image"), System.Drawing.Image)
      Me.tsmiModificaPasswordUtenteCorrente.ImageTransparentColor = System.Drawing.Color.Fuchsia
      Me.tsmiModificaPasswordUtenteCorrente.Name = "tsmiModificaPasswordUtenteCorrente"
      Me.tsmiModificaPasswordUtenteCorrente.Size = New System.Drawing.Size(258, 22)
      Me.tsmiModificaPasswordUtenteCorrente.Text = "Modifica password utente corrente"
      '
      'ToolStripSeparator2
      '
      Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
      Me.ToolStripSeparator2.Size = New System.Drawing.Size(255, 6)
      '
      'tsmiScaricaAggiornamenti
      '
      Me.tsmiScaricaAggiornamenti.Image = CType(resources.GetObject("tsmiScaricaAggiornamenti.Image"), System.Drawing.Image)
      Me.tsmiScaricaAggiornamenti.ImageTransparentColor = System.Drawing.Color.Magenta
      Me.tsmiScaricaAggiornamenti.Name = "tsmiScaricaAggiornamenti"
      Me.tsmiScaricaAggiornamenti.Size = New System.Drawing.Size(258, 22)
      Me.tsmiScaricaAggiornamenti.Text = "Scarica aggiornamenti"
      '
      'tsmiAvviaSoftwareTeleassistenza
      '
      Me.tsmiAvviaSoftwareTeleassistenza.Image = CType(resources.GetObject("tsmiAvviaSoftwareTeleassistenza.Image"), System.Drawing.Image)
      Me.tsmiAvviaSoftwareTeleassistenza.ImageTransparentColor = System.Drawing.Color.Fuchsia
      Me.tsmiAvviaSoftwareTeleassistenza.Name = "tsmiAvviaSoftwareTeleassistenza"
      Me.tsmiAvviaSoftwareTeleassistenza.Size = New System.Drawing.Size(258, 22)
      Me.tsmiAvviaSoftwareTeleassistenza.Text = "Avvia software di teleassistenza"
      '
      'tsmiHelp
      '
      Me.tsmiHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiManuale, Me.ToolStripSeparator8, Me.tsmiPannelloControllo, Me.tsmiAbout})
      Me.tsmiHelp.Name = "tsmiHelp"
      Me.tsmiHelp.Size = New System.Drawing.Size(24, 20)
      Me.tsmiHelp.Text = "&?"
      '
      'tsmiManuale
      '
      Me.tsmiManuale.Image = CType(resources.GetObject("tsmiManuale.Image"), System.Drawing.Image)
      Me.tsmiManuale.ImageTransparentColor = System.Drawing.Color.Black
      Me.tsmiManuale.Name = "tsmiManuale"
      Me.tsmiManuale.Size = New System.Drawing.Size(200, 22)
      Me.tsmiManuale.Text = "Manuale LibrocassaNET"
      '
      'ToolStripSeparator8
      '
      Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
      Me.ToolStripSeparator8.Size = New System.Drawing.Size(197, 6)
      '
      'tsmiPannelloControllo
      '
      Me.tsmiPannelloControllo.Image = CType(resources.GetObject("tsmiPannelloControllo.Image"), System.Drawing.Image)
      Me.tsmiPannelloControllo.ImageTransparentColor = System.Drawing.Color.Fuchsia
      Me.tsmiPannelloControllo.Name = "tsmiPannelloControllo"
      Me.tsmiPannelloControllo.Size = New System.Drawing.Size(200, 22)
      Me.tsmiPannelloControllo.Text = "Pannello di controllo"
      '
      'tsmiAbout
      '
      Me.tsmiAbout.Image = CType(resources.GetObject("tsmiAbout.Image"), System.Drawing.Image)
      Me.tsmiAbout.ImageTransparentColor = System.Drawing.Color.Fuchsia
      Me.tsmiAbout.Name = "tsmiAbout"
      Me.tsmiAbout.Size = New System.Drawing.Size(200, 22)
      Me.tsmiAbout.Text = "&Informazioni su ..."
      '
      'ssStandardStato
      '
      Me.ssStandardStato.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslStato, Me.tsslOperazione, Me.tsslUser})
      Me.ssStandardStato.Location = New System.Drawing.Point(0, 490)
      Me.ssStandardStato.Name = "ssStandardStato"
      Me.ssStandardStato.Size = New System.Drawing.Size(1016, 22)
      Me.ssStandardStato.TabIndex = 8
      Me.ssStandardStato.Text = "StatusStrip"
      '
      'tsslStato
      '
      Me.tsslStato.Image = CType(resources.GetObject("tsslStato.Image"), System.Drawing.Image)
      Me.tsslStato.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
      Me.tsslStato.ImageTransparentColor = System.Drawing.Color.Fuchsia
      Me.tsslStato.Name = "tsslStato"
      Me.tsslStato.Size = New System.Drawing.Size(801, 17)
      Me.tsslStato.Spring = True
      Me.tsslStato.Text = "Pronto"
      Me.tsslStato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      '
      'tsslOperazione
      '
      Me.tsslOperazione.AutoSize = False
      Me.tsslOperazione.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
      Me.tsslOperazione.ImageTransparentColor = System.Drawing.Color.Fuchsia
      Me.tsslOperazione.Name = "tsslOperazione"
      Me.tsslOperazione.Size = New System.Drawing.Size(100, 17)
      Me.tsslOperazione.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      '
      'tsslUser
      '
      Me.tsslUser.AutoSize = False
      Me.tsslUser.Image = CType(resources.GetObject("tsslUser.Image"), System.Drawing.Image)
      Me.tsslUser.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
      Me.tsslUser.ImageTransparentColor = System.Drawing.Color.Fuchsia
      Me.tsslUser.Name = "tsslUser"
      Me.tsslUser.Size = New System.Drawing.Size(100, 17)
      Me.tsslUser.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      '
      'dgDati
      '
      Me.dgDati.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
      Me.dgDati.Dock = System.Windows.Forms.DockStyle.Fill
      Me.dgDati.FirstColumnNameOnKeyEnter = ""
      Me.dgDati.LastColumnNameOnKeyEnter = ""
      Me.dgDati.Location = New System.Drawing.Point(0, 49)
      Me.dgDati.Name = "dgDati"
      Me.dgDati.Size = New System.Drawing.Size(1016, 322)
      Me.dgDati.TabIndex = 10
      '
      'Panel1
      '
      Me.Panel1.Controls.Add(Me.txtSaldoTot)
      Me.Panel1.Controls.Add(Me.txtSaldoMese)
      Me.Panel1.Controls.Add(Me.Label6)
      Me.Panel1.Controls.Add(Me.txtUsciteTot)
      Me.Panel1.Controls.Add(Me.txtEntrateTot)
      Me.Panel1.Controls.Add(Me.txtUscitePrec)
      Me.Panel1.Controls.Add(Me.txtEntratePrec)
      Me.Panel1.Controls.Add(Me.txtUsciteMese)
      Me.Panel1.Controls.Add(Me.Label5)
      Me.Panel1.Controls.Add(Me.Label4)
      Me.Panel1.Controls.Add(Me.txtEntrateMese)
      Me.Panel1.Controls.Add(Me.Label3)
      Me.Panel1.Controls.Add(Me.Label2)
      Me.Panel1.Controls.Add(Me.Label1)
      Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
      Me.Panel1.Location = New System.Drawing.Point(0, 371)
      Me.Panel1.Name = "Panel1"
      Me.Panel1.Size = New System.Drawing.Size(1016, 119)
      Me.Panel1.TabIndex = 11
      '
      'txtSaldoTot
      '
      Me.txtSaldoTot.Enabled = False
      Me.txtSaldoTot.HasRangeValue = False
      Me.txtSaldoTot.Location = New System.Drawing.Point(627, 83)
      Me.txtSaldoTot.MaxLength = 20
      Me.txtSaldoTot.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
      Me.txtSaldoTot.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
      Me.txtSaldoTot.MustSuppressFirstKey = False
      Me.txtSaldoTot.Name = "txtSaldoTot"
      Me.txtSaldoTot.NumericValue = 0
      Me.txtSaldoTot.NumeroDecimali = 0
      Me.txtSaldoTot.Size = New System.Drawing.Size(145, 20)
      Me.txtSaldoTot.TabIndex = 13
      Me.txtSaldoTot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
      Me.txtSaldoTot.TextFormatted = ""
      Me.txtSaldoTot.TipoNumero = LibrocassaFW.TextBoxNumeric.tipiNumero.Importo
      '
      'txtSaldoMese
      '
      Me.txtSaldoMese.Enabled = False
      Me.txtSaldoMese.HasRangeValue = False
      Me.txtSaldoMese.Location = New System.Drawing.Point(627, 31)
      Me.txtSaldoMese.MaxLength = 20
      Me.txtSaldoMese.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
      Me.txtSaldoMese.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
      Me.txtSaldoMese.MustSuppressFirstKey = False
      Me.txtSaldoMese.Name = "txtSaldoMese"
      Me.txtSaldoMese.NumericValue = 0
      Me.txtSaldoMese.NumeroDecimali = 0
      Me.txtSaldoMese.Size = New System.Drawing.Size(145, 20)
      Me.txtSaldoMese.TabIndex = 12
      Me.txtSaldoMese.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
      Me.txtSaldoMese.TextFormatted = ""
      Me.txtSaldoMese.TipoNumero = LibrocassaFW.TextBoxNumeric.tipiNumero.Importo
      '
      'Label6
      '
      Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Label6.Location = New System.Drawing.Point(627, 10)
      Me.Label6.Name = "Label6"
      Me.Label6.Size = New System.Drawing.Size(145, 18)
      Me.Label6.TabIndex = 11
      Me.Label6.Text = "SALDO"
      Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
      '
      'txtUsciteTot
      '
      Me.txtUsciteTot.Enabled = False
      Me.txtUsciteTot.HasRangeValue = False
      Me.txtUsciteTot.Location = New System.Drawing.Point(429, 83)
      Me.txtUsciteTot.MaxLength = 20
      Me.txtUsciteTot.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
      Me.txtUsciteTot.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
      Me.txtUsciteTot.MustSuppressFirstKey = False
      Me.txtUsciteTot.Name = "txtUsciteTot"
      Me.txtUsciteTot.NumericValue = 0
      Me.txtUsciteTot.NumeroDecimali = 0
      Me.txtUsciteTot.Size = New System.Drawing.Size(145, 20)
      Me.txtUsciteTot.TabIndex = 10
      Me.txtUsciteTot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
      Me.txtUsciteTot.TextFormatted = ""
      Me.txtUsciteTot.TipoNumero = LibrocassaFW.TextBoxNumeric.tipiNumero.Importo
      '
      'txtEntrateTot
      '
      Me.txtEntrateTot.Enabled = False
      Me.txtEntrateTot.HasRangeValue = False
      Me.txtEntrateTot.Location = New System.Drawing.Point(204, 83)
      Me.txtEntrateTot.MaxLength = 20
      Me.txtEntrateTot.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
      Me.txtEntrateTot.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
      Me.txtEntrateTot.MustSuppressFirstKey = False
      Me.txtEntrateTot.Name = "txtEntrateTot"
      Me.txtEntrateTot.NumericValue = 0
      Me.txtEntrateTot.NumeroDecimali = 0
      Me.txtEntrateTot.Size = New System.Drawing.Size(145, 20)
      Me.txtEntrateTot.TabIndex = 9
      Me.txtEntrateTot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
      Me.txtEntrateTot.TextFormatted = ""
      Me.txtEntrateTot.TipoNumero = LibrocassaFW.TextBoxNumeric.tipiNumero.Importo
      '
      'txtUscitePrec
      '
      Me.txtUscitePrec.Enabled = False
      Me.txtUscitePrec.HasRangeValue = False
      Me.txtUscitePrec.Location = New System.Drawing.Point(429, 57)
      Me.txtUscitePrec.MaxLength = 20
      Me.txtUscitePrec.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
      Me.txtUscitePrec.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
      Me.txtUscitePrec.MustSuppressFirstKey = False
      Me.txtUscitePrec.Name = "txtUscitePrec"
      Me.txtUscitePrec.NumericValue = 0
      Me.txtUscitePrec.NumeroDecimali = 0
      Me.txtUscitePrec.Size = New System.Drawing.Size(145, 20)
      Me.txtUscitePrec.TabIndex = 8
      Me.txtUscitePrec.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
      Me.txtUscitePrec.TextFormatted = ""
      Me.txtUscitePrec.TipoNumero = LibrocassaFW.TextBoxNumeric.tipiNumero.Importo
      '
      'txtEntratePrec
      '
      Me.txtEntratePrec.Enabled = False
      Me.txtEntratePrec.HasRangeValue = False
      Me.txtEntratePrec.Location = New System.Drawing.Point(204, 57)
      Me.txtEntratePrec.MaxLength = 20
      Me.txtEntratePrec.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
      Me.txtEntratePrec.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
      Me.txtEntratePrec.MustSuppressFirstKey = False
      Me.txtEntratePrec.Name = "txtEntratePrec"
      Me.txtEntratePrec.NumericValue = 0
      Me.txtEntratePrec.NumeroDecimali = 0
      Me.txtEntratePrec.Size = New System.Drawing.Size(145, 20)
      Me.txtEntratePrec.TabIndex = 7
      Me.txtEntratePrec.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
      Me.txtEntratePrec.TextFormatted = ""
      Me.txtEntratePrec.TipoNumero = LibrocassaFW.TextBoxNumeric.tipiNumero.Importo
      '
      'txtUsciteMese
      '
      Me.txtUsciteMese.Enabled = False
      Me.txtUsciteMese.HasRangeValue = False
      Me.txtUsciteMese.Location = New System.Drawing.Point(429, 31)
      Me.txtUsciteMese.MaxLength = 20
      Me.txtUsciteMese.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
      Me.txtUsciteMese.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
      Me.txtUsciteMese.MustSuppressFirstKey = False
      Me.txtUsciteMese.Name = "txtUsciteMese"
      Me.txtUsciteMese.NumericValue = 0
      Me.txtUsciteMese.NumeroDecimali = 0
      Me.txtUsciteMese.Size = New System.Drawing.Size(145, 20)
      Me.txtUsciteMese.TabIndex = 6
      Me.txtUsciteMese.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
      Me.txtUsciteMese.TextFormatted = ""
      Me.txtUsciteMese.TipoNumero = LibrocassaFW.TextBoxNumeric.tipiNumero.Importo
      '
      'Label5
      '
      Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Label5.Location = New System.Drawing.Point(426, 10)
      Me.Label5.Name = "Label5"
      Me.Label5.Size = New System.Drawing.Size(145, 18)
      Me.Label5.TabIndex = 5
      Me.Label5.Text = "USCITE"
      Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
      '
      'Label4
      '
      Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Label4.Location = New System.Drawing.Point(204, 10)
      Me.Label4.Name = "Label4"
      Me.Label4.Size = New System.Drawing.Size(145, 18)
      Me.Label4.TabIndex = 4
      Me.Label4.Text = "ENTRATE"
      Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
      '
      'txtEntrateMese
      '
      Me.txtEntrateMese.Enabled = False
      Me.txtEntrateMese.HasRangeValue = False
      Me.txtEntrateMese.Location = New System.Drawing.Point(204, 31)
      Me.txtEntrateMese.MaxLength = 20
      Me.txtEntrateMese.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
      Me.txtEntrateMese.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
      Me.txtEntrateMese.MustSuppressFirstKey = False
      Me.txtEntrateMese.Name = "txtEntrateMese"
      Me.txtEntrateMese.NumericValue = 0
      Me.txtEntrateMese.NumeroDecimali = 0
      Me.txtEntrateMese.Size = New System.Drawing.Size(145, 20)
      Me.txtEntrateMese.TabIndex = 3
      Me.txtEntrateMese.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
      Me.txtEntrateMese.TextFormatted = ""
      Me.txtEntrateMese.TipoNumero = LibrocassaFW.TextBoxNumeric.tipiNumero.Importo
      '
      'Label3
      '
      Me.Label3.AutoSize = True
      Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Label3.Location = New System.Drawing.Point(3, 84)
      Me.Label3.Name = "Label3"
      Me.Label3.Size = New System.Drawing.Size(89, 15)
      Me.Label3.TabIndex = 2
      Me.Label3.Text = "Totali generale"
      '
      'Label2
      '
      Me.Label2.AutoSize = True
      Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Label2.Location = New System.Drawing.Point(3, 58)
      Me.Label2.Name = "Label2"
      Me.Label2.Size = New System.Drawing.Size(98, 15)
      Me.Label2.TabIndex = 1
      Me.Label2.Text = "Totali precedenti"
      '
      'Label1
      '
      Me.Label1.AutoSize = True
      Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Label1.Location = New System.Drawing.Point(3, 32)
      Me.Label1.Name = "Label1"
      Me.Label1.Size = New System.Drawing.Size(71, 15)
      Me.Label1.TabIndex = 0
      Me.Label1.Text = "Totali mese"
      '
      'tdgvDati
      '
      Me.tdgvDati.DataGridViewCollegata = Me.dgDati
      Me.tdgvDati.Location = New System.Drawing.Point(643, 25)
      Me.tdgvDati.Margin = New System.Windows.Forms.Padding(2)
      Me.tdgvDati.Name = "tdgvDati"
      Me.tdgvDati.ShowButtonElimina = True
      Me.tdgvDati.ShowButtonImposta = True
      Me.tdgvDati.ShowButtonInserisci = False
      Me.tdgvDati.ShowButtonNuovo = True
      Me.tdgvDati.ShowSeparatorElimina = True
      Me.tdgvDati.Size = New System.Drawing.Size(216, 26)
      Me.tdgvDati.StatusStripCollegata = Nothing
      Me.tdgvDati.TabIndex = 13
      '
      'tsStandardPulsanti
      '
      Me.tsStandardPulsanti.BackgroundImage = CType(resources.GetObject("tsStandardPulsanti.BackgroundImage"), System.Drawing.Image)
      Me.tsStandardPulsanti.ClickThrough = False
      Me.tsStandardPulsanti.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel3, Me.tscAnno, Me.ToolStripLabel4, Me.tscMese, Me.ToolStripLabel1, Me.tscSottoconto, Me.ToolStripSeparator1, Me.tsbSalva, Me.tsbAnnulla, Me.ToolStripSeparator4, Me.tsbStampa, Me.tsbAnnullaErrori})
      Me.tsStandardPulsanti.Location = New System.Drawing.Point(0, 24)
      Me.tsStandardPulsanti.Name = "tsStandardPulsanti"
      Me.tsStandardPulsanti.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
      Me.tsStandardPulsanti.Size = New System.Drawing.Size(1016, 25)
      Me.tsStandardPulsanti.SuppressHighlighting = True
      Me.tsStandardPulsanti.TabIndex = 0
      Me.tsStandardPulsanti.Text = "ToolStripEx1"
      '
      'ToolStripLabel3
      '
      Me.ToolStripLabel3.Name = "ToolStripLabel3"
      Me.ToolStripLabel3.Size = New System.Drawing.Size(39, 22)
      Me.ToolStripLabel3.Text = "Anno:"
      '
      'tscAnno
      '
      Me.tscAnno.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.tscAnno.Name = "tscAnno"
      Me.tscAnno.Size = New System.Drawing.Size(75, 25)
      '
      'ToolStripLabel4
      '
      Me.ToolStripLabel4.Name = "ToolStripLabel4"
      Me.ToolStripLabel4.Size = New System.Drawing.Size(38, 22)
      Me.ToolStripLabel4.Text = "Mese:"
      '
      'tscMese
      '
      Me.tscMese.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.tscMese.Name = "tscMese"
      Me.tscMese.Size = New System.Drawing.Size(75, 25)
      '
      'ToolStripLabel1
      '
      Me.ToolStripLabel1.Name = "ToolStripLabel1"
      Me.ToolStripLabel1.Size = New System.Drawing.Size(43, 22)
      Me.ToolStripLabel1.Text = "Conto:"
      '
      'tscSottoconto
      '
      Me.tscSottoconto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.tscSottoconto.Name = "tscSottoconto"
      Me.tscSottoconto.Size = New System.Drawing.Size(100, 25)
      '
      'ToolStripSeparator1
      '
      Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
      Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
      '
      'tsbSalva
      '
      Me.tsbSalva.Image = CType(resources.GetObject("tsbSalva.Image"), System.Drawing.Image)
      Me.tsbSalva.ImageTransparentColor = System.Drawing.Color.Magenta
      Me.tsbSalva.Name = "tsbSalva"
      Me.tsbSalva.Size = New System.Drawing.Size(54, 22)
      Me.tsbSalva.Text = "&Salva"
      Me.tsbSalva.ToolTipText = "Salva le modifiche"
      '
      'tsbAnnulla
      '
      Me.tsbAnnulla.Image = CType(resources.GetObject("tsbAnnulla.Image"), System.Drawing.Image)
      Me.tsbAnnulla.ImageTransparentColor = System.Drawing.Color.Magenta
      Me.tsbAnnulla.Name = "tsbAnnulla"
      Me.tsbAnnulla.Size = New System.Drawing.Size(76, 22)
      Me.tsbAnnulla.Text = "Aggiorna"
      Me.tsbAnnulla.ToolTipText = "Annulla le modifiche"
      '
      'ToolStripSeparator4
      '
      Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
      Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
      '
      'tsbStampa
      '
      Me.tsbStampa.Image = CType(resources.GetObject("tsbStampa.Image"), System.Drawing.Image)
      Me.tsbStampa.ImageTransparentColor = System.Drawing.Color.Magenta
      Me.tsbStampa.Name = "tsbStampa"
      Me.tsbStampa.Size = New System.Drawing.Size(67, 22)
      Me.tsbStampa.Text = "S&tampa"
      '
      'tsbAnnullaErrori
      '
      Me.tsbAnnullaErrori.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
      Me.tsbAnnullaErrori.Image = CType(resources.GetObject("tsbAnnullaErrori.Image"), System.Drawing.Image)
      Me.tsbAnnullaErrori.ImageTransparentColor = System.Drawing.Color.Magenta
      Me.tsbAnnullaErrori.Name = "tsbAnnullaErrori"
      Me.tsbAnnullaErrori.Size = New System.Drawing.Size(23, 22)
      Me.tsbAnnullaErrori.Text = "Undo"
      Me.tsbAnnullaErrori.ToolTipText = "Annulla le modifiche su tutte le righe contenenti errori."
      Me.tsbAnnullaErrori.Visible = False
      '
      'epStandardErrori
      '
      Me.epStandardErrori.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
      Me.epStandardErrori.ContainerControl = Me
      '
      'frmMainForm
      '
      Me.AllowDrop = True
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.BackColor = System.Drawing.Color.White
      Me.ClientSize = New System.Drawing.Size(1016, 512)
      Me.Controls.Add(Me.dgDati)
      Me.Controls.Add(Me.tdgvDati)
      Me.Controls.Add(Me.tsStandardPulsanti)
      Me.Controls.Add(Me.Panel1)
      Me.Controls.Add(Me.ssStandardStato)
      Me.Controls.Add(Me.MenuStrip)
      Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
      Me.Name = "frmMainForm"
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
      Me.Text = "LibrocassaNET"
      Me.MenuStrip.ResumeLayout(False)
      Me.MenuStrip.PerformLayout()
      Me.ssStandardStato.ResumeLayout(False)
      Me.ssStandardStato.PerformLayout()
      CType(Me.dgDati, System.ComponentModel.ISupportInitialize).EndInit()
      Me.Panel1.ResumeLayout(False)
      Me.Panel1.PerformLayout()
      Me.tsStandardPulsanti.ResumeLayout(False)
      Me.tsStandardPulsanti.PerformLayout()
      CType(Me.epStandardErrori, System.ComponentModel.ISupportInitialize).EndInit()
      Me.ResumeLayout(False)
      Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents tsmiFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiChiudi As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiServizio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiGestioneCodiciDiAttivazione As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiScaricaAggiornamenti As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiAvviaSoftwareTeleassistenza As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiManuale As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiPannelloControllo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ssStandardStato As System.Windows.Forms.StatusStrip
    Friend WithEvents tsslStato As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslUser As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents dgDati As LibrocassaFW.DataGridViewCustom
    Friend WithEvents tsmiModificaPasswordUtenteCorrente As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtUsciteTot As LibrocassaFW.TextBoxNumeric
    Friend WithEvents txtEntrateTot As LibrocassaFW.TextBoxNumeric
    Friend WithEvents txtUscitePrec As LibrocassaFW.TextBoxNumeric
    Friend WithEvents txtEntratePrec As LibrocassaFW.TextBoxNumeric
    Friend WithEvents txtUsciteMese As LibrocassaFW.TextBoxNumeric
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtEntrateMese As LibrocassaFW.TextBoxNumeric
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSaldoTot As LibrocassaFW.TextBoxNumeric
    Friend WithEvents txtSaldoMese As LibrocassaFW.TextBoxNumeric
    Friend WithEvents tsStandardPulsanti As LibrocassaFW.ToolStripEx
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tscMese As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripLabel4 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbSalva As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAnnulla As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbStampa As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscAnno As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tsslOperazione As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tdgvDati As LibrocassaFW.ToolbarDataGridView
    Friend WithEvents tsmiTabelle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tscSottoconto As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents OpzioniGeneraliToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents epStandardErrori As System.Windows.Forms.ErrorProvider
    Friend WithEvents tsbAnnullaErrori As System.Windows.Forms.ToolStripButton


End Class
