<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUtenti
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUtenti))
		Me.lblTS = New System.Windows.Forms.Label
		Me.btnAnnulla = New System.Windows.Forms.Button
		Me.bntConferma = New System.Windows.Forms.Button
		Me.Label1 = New System.Windows.Forms.Label
		Me.txtUtente = New System.Windows.Forms.TextBox
		Me.txtDescrizioneUtente = New System.Windows.Forms.TextBox
		Me.lblRagioneSociale = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.txtPassword = New System.Windows.Forms.TextBox
		Me.lblIndCliFor = New System.Windows.Forms.Label
		Me.cbIndTipologia = New System.Windows.Forms.ComboBox
		Me.txtTS = New LibrocassaFW.TextboxTS
		Me.SuspendLayout()
		'
		'lblTS
		'
		Me.lblTS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lblTS.BackColor = System.Drawing.Color.Transparent
		Me.lblTS.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTS.Enabled = False
		Me.lblTS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!)
		Me.lblTS.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTS.Location = New System.Drawing.Point(11, 263)
		Me.lblTS.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.lblTS.Name = "lblTS"
		Me.lblTS.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTS.Size = New System.Drawing.Size(44, 18)
		Me.lblTS.TabIndex = 420
		Me.lblTS.Text = "TS"
		'
		'btnAnnulla
		'
		Me.btnAnnulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnAnnulla.Location = New System.Drawing.Point(557, 247)
		Me.btnAnnulla.Name = "btnAnnulla"
		Me.btnAnnulla.Size = New System.Drawing.Size(90, 34)
		Me.btnAnnulla.TabIndex = 5
		Me.btnAnnulla.Text = "Annulla"
		Me.btnAnnulla.UseVisualStyleBackColor = True
		'
		'bntConferma
		'
		Me.bntConferma.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.bntConferma.BackColor = System.Drawing.SystemColors.Control
		Me.bntConferma.Location = New System.Drawing.Point(461, 247)
		Me.bntConferma.Name = "bntConferma"
		Me.bntConferma.Size = New System.Drawing.Size(90, 34)
		Me.bntConferma.TabIndex = 4
		Me.bntConferma.Text = "Conferma"
		Me.bntConferma.UseVisualStyleBackColor = False
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(11, 25)
		Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(117, 18)
		Me.Label1.TabIndex = 416
		Me.Label1.Text = "Nome utente"
		'
		'txtUtente
		'
		Me.txtUtente.AcceptsReturn = True
		Me.txtUtente.BackColor = System.Drawing.Color.White
		Me.txtUtente.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtUtente.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtUtente.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtUtente.Location = New System.Drawing.Point(137, 22)
		Me.txtUtente.Margin = New System.Windows.Forms.Padding(2)
		Me.txtUtente.MaxLength = 50
		Me.txtUtente.Name = "txtUtente"
		Me.txtUtente.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtUtente.Size = New System.Drawing.Size(99, 21)
		Me.txtUtente.TabIndex = 0
		'
		'txtDescrizioneUtente
		'
		Me.txtDescrizioneUtente.AcceptsReturn = True
		Me.txtDescrizioneUtente.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtDescrizioneUtente.BackColor = System.Drawing.Color.White
		Me.txtDescrizioneUtente.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtDescrizioneUtente.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
		Me.txtDescrizioneUtente.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDescrizioneUtente.Location = New System.Drawing.Point(137, 57)
		Me.txtDescrizioneUtente.Margin = New System.Windows.Forms.Padding(2)
		Me.txtDescrizioneUtente.MaxLength = 255
		Me.txtDescrizioneUtente.Name = "txtDescrizioneUtente"
		Me.txtDescrizioneUtente.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtDescrizioneUtente.Size = New System.Drawing.Size(510, 21)
		Me.txtDescrizioneUtente.TabIndex = 1
		'
		'lblRagioneSociale
		'
		Me.lblRagioneSociale.BackColor = System.Drawing.Color.Transparent
		Me.lblRagioneSociale.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRagioneSociale.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRagioneSociale.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblRagioneSociale.Location = New System.Drawing.Point(11, 60)
		Me.lblRagioneSociale.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.lblRagioneSociale.Name = "lblRagioneSociale"
		Me.lblRagioneSociale.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRagioneSociale.Size = New System.Drawing.Size(117, 18)
		Me.lblRagioneSociale.TabIndex = 415
		Me.lblRagioneSociale.Text = "Descrizione utente"
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(11, 92)
		Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(117, 18)
		Me.Label2.TabIndex = 422
		Me.Label2.Text = "Password"
		'
		'txtPassword
		'
		Me.txtPassword.AcceptsReturn = True
		Me.txtPassword.BackColor = System.Drawing.Color.White
		Me.txtPassword.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtPassword.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPassword.Location = New System.Drawing.Point(137, 89)
		Me.txtPassword.Margin = New System.Windows.Forms.Padding(2)
		Me.txtPassword.MaxLength = 50
		Me.txtPassword.Name = "txtPassword"
		Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.txtPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPassword.Size = New System.Drawing.Size(99, 21)
		Me.txtPassword.TabIndex = 2
		'
		'lblIndCliFor
		'
		Me.lblIndCliFor.AutoSize = True
		Me.lblIndCliFor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblIndCliFor.Location = New System.Drawing.Point(11, 123)
		Me.lblIndCliFor.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.lblIndCliFor.Name = "lblIndCliFor"
		Me.lblIndCliFor.Size = New System.Drawing.Size(81, 15)
		Me.lblIndCliFor.TabIndex = 426
		Me.lblIndCliFor.Text = "Tipo di utente"
		Me.lblIndCliFor.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'cbIndTipologia
		'
		Me.cbIndTipologia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbIndTipologia.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cbIndTipologia.FormattingEnabled = True
		Me.cbIndTipologia.Location = New System.Drawing.Point(137, 120)
		Me.cbIndTipologia.Name = "cbIndTipologia"
		Me.cbIndTipologia.Size = New System.Drawing.Size(120, 23)
		Me.cbIndTipologia.TabIndex = 3
		'
		'txtTS
		'
		Me.txtTS.BackGroundColorWhenActive = System.Drawing.Color.Yellow
		Me.txtTS.BackGroundColorWhenInactive = System.Drawing.Color.White
		Me.txtTS.DateValue = Nothing
		Me.txtTS.Location = New System.Drawing.Point(137, 261)
		Me.txtTS.Name = "txtTS"
		Me.txtTS.SelectedText = ""
		Me.txtTS.SelectionLength = 0
		Me.txtTS.SelectionStart = 0
		Me.txtTS.ShowInDataGridView = False
		Me.txtTS.Size = New System.Drawing.Size(120, 13)
		Me.txtTS.TabIndex = 427
		Me.txtTS.TabStop = False
		'
		'frmUtenti
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(659, 293)
		Me.Controls.Add(Me.txtTS)
		Me.Controls.Add(Me.lblIndCliFor)
		Me.Controls.Add(Me.cbIndTipologia)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.txtPassword)
		Me.Controls.Add(Me.lblTS)
		Me.Controls.Add(Me.btnAnnulla)
		Me.Controls.Add(Me.bntConferma)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.txtUtente)
		Me.Controls.Add(Me.txtDescrizioneUtente)
		Me.Controls.Add(Me.lblRagioneSociale)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "frmUtenti"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Utenti"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Public WithEvents lblTS As System.Windows.Forms.Label
	Friend WithEvents btnAnnulla As System.Windows.Forms.Button
	Friend WithEvents bntConferma As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents txtUtente As System.Windows.Forms.TextBox
	Public WithEvents txtDescrizioneUtente As System.Windows.Forms.TextBox
	Public WithEvents lblRagioneSociale As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents txtPassword As System.Windows.Forms.TextBox
	Friend WithEvents lblIndCliFor As System.Windows.Forms.Label
	Friend WithEvents cbIndTipologia As System.Windows.Forms.ComboBox
	Friend WithEvents txtTS As LibrocassaFW.TextboxTS
End Class
