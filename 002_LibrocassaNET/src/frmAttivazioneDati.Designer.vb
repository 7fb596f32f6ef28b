<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAttivazioneDati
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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAttivazioneDati))
        Me.lblMessaggio1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtDataRilascio = New LibrocassaFW.TextBoxDate()
        Me.lblDataRilascio = New System.Windows.Forms.Label()
        Me.lstModuliAttivi = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnAnnullaRegistrazione = New System.Windows.Forms.Button()
        Me.pbLogo = New System.Windows.Forms.PictureBox()
        Me.txtPostazioni = New System.Windows.Forms.TextBox()
        Me.txtMatricola = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtRelease = New System.Windows.Forms.TextBox()
        Me.btnNuovaAttivazione = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtPartitaIVA = New System.Windows.Forms.TextBox()
        Me.txtRagioneSociale = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMessaggio1
        '
        Me.lblMessaggio1.AutoSize = True
        Me.lblMessaggio1.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessaggio1.ForeColor = System.Drawing.Color.Black
        Me.lblMessaggio1.Location = New System.Drawing.Point(144, 9)
        Me.lblMessaggio1.Name = "lblMessaggio1"
        Me.lblMessaggio1.Size = New System.Drawing.Size(211, 22)
        Me.lblMessaggio1.TabIndex = 33
        Me.lblMessaggio1.Text = "DATI LICENZA ATTIVA"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Controls.Add(Me.txtDataRilascio)
        Me.Panel1.Controls.Add(Me.lblDataRilascio)
        Me.Panel1.Controls.Add(Me.lstModuliAttivi)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.btnAnnullaRegistrazione)
        Me.Panel1.Controls.Add(Me.pbLogo)
        Me.Panel1.Controls.Add(Me.txtPostazioni)
        Me.Panel1.Controls.Add(Me.lblMessaggio1)
        Me.Panel1.Controls.Add(Me.txtMatricola)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.txtRelease)
        Me.Panel1.Controls.Add(Me.btnNuovaAttivazione)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.txtPartitaIVA)
        Me.Panel1.Controls.Add(Me.txtRagioneSociale)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.btnOk)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(801, 260)
        Me.Panel1.TabIndex = 31
        '
        'txtDataRilascio
        '
        Me.txtDataRilascio.BackColor = System.Drawing.SystemColors.Control
        Me.txtDataRilascio.BackGroundColorWhenActive = System.Drawing.Color.Yellow
        Me.txtDataRilascio.BackGroundColorWhenInactive = System.Drawing.SystemColors.Control
        Me.txtDataRilascio.DateValue = Nothing
        Me.txtDataRilascio.Enabled = False
        Me.txtDataRilascio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.txtDataRilascio.Location = New System.Drawing.Point(465, 158)
        Me.txtDataRilascio.Margin = New System.Windows.Forms.Padding(2)
        Me.txtDataRilascio.Name = "txtDataRilascio"
        Me.txtDataRilascio.SelectedText = ""
        Me.txtDataRilascio.SelectionLength = 0
        Me.txtDataRilascio.SelectionStart = 0
        Me.txtDataRilascio.ShowInDataGridView = False
        Me.txtDataRilascio.Size = New System.Drawing.Size(101, 21)
        Me.txtDataRilascio.TabIndex = 167
        '
        'lblDataRilascio
        '
        Me.lblDataRilascio.BackColor = System.Drawing.Color.Transparent
        Me.lblDataRilascio.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDataRilascio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.lblDataRilascio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDataRilascio.Location = New System.Drawing.Point(370, 158)
        Me.lblDataRilascio.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblDataRilascio.Name = "lblDataRilascio"
        Me.lblDataRilascio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDataRilascio.Size = New System.Drawing.Size(91, 18)
        Me.lblDataRilascio.TabIndex = 168
        Me.lblDataRilascio.Text = "Data rilascio"
        '
        'lstModuliAttivi
        '
        Me.lstModuliAttivi.BackColor = System.Drawing.SystemColors.Control
        Me.lstModuliAttivi.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lstModuliAttivi.FormattingEnabled = True
        Me.lstModuliAttivi.ItemHeight = 15
        Me.lstModuliAttivi.Location = New System.Drawing.Point(611, 77)
        Me.lstModuliAttivi.Name = "lstModuliAttivi"
        Me.lstModuliAttivi.SelectionMode = System.Windows.Forms.SelectionMode.None
        Me.lstModuliAttivi.Size = New System.Drawing.Size(178, 109)
        Me.lstModuliAttivi.TabIndex = 40
        Me.lstModuliAttivi.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(489, 80)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(107, 15)
        Me.Label1.TabIndex = 38
        Me.Label1.Text = " Lista moduli attivi:"
        '
        'btnAnnullaRegistrazione
        '
        Me.btnAnnullaRegistrazione.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAnnullaRegistrazione.Location = New System.Drawing.Point(12, 208)
        Me.btnAnnullaRegistrazione.Name = "btnAnnullaRegistrazione"
        Me.btnAnnullaRegistrazione.Size = New System.Drawing.Size(269, 39)
        Me.btnAnnullaRegistrazione.TabIndex = 36
        Me.btnAnnullaRegistrazione.Text = "&Annulla registrazione codice di attivazione ..."
        Me.btnAnnullaRegistrazione.UseVisualStyleBackColor = True
        '
        'pbLogo
        '
        Me.pbLogo.Image = CType(resources.GetObject("pbLogo.Image"), System.Drawing.Image)
        Me.pbLogo.Location = New System.Drawing.Point(12, 28)
        Me.pbLogo.Name = "pbLogo"
        Me.pbLogo.Size = New System.Drawing.Size(124, 124)
        Me.pbLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbLogo.TabIndex = 35
        Me.pbLogo.TabStop = False
        '
        'txtPostazioni
        '
        Me.txtPostazioni.BackColor = System.Drawing.SystemColors.Control
        Me.txtPostazioni.Enabled = False
        Me.txtPostazioni.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPostazioni.Location = New System.Drawing.Point(247, 158)
        Me.txtPostazioni.MaxLength = 16
        Me.txtPostazioni.Name = "txtPostazioni"
        Me.txtPostazioni.Size = New System.Drawing.Size(100, 21)
        Me.txtPostazioni.TabIndex = 29
        '
        'txtMatricola
        '
        Me.txtMatricola.BackColor = System.Drawing.SystemColors.Control
        Me.txtMatricola.Enabled = False
        Me.txtMatricola.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMatricola.Location = New System.Drawing.Point(247, 104)
        Me.txtMatricola.MaxLength = 16
        Me.txtMatricola.Name = "txtMatricola"
        Me.txtMatricola.Size = New System.Drawing.Size(100, 21)
        Me.txtMatricola.TabIndex = 28
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(145, 161)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(76, 15)
        Me.Label9.TabIndex = 27
        Me.Label9.Text = "N.Postazioni"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(145, 134)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 15)
        Me.Label7.TabIndex = 26
        Me.Label7.Text = "Release"
        '
        'txtRelease
        '
        Me.txtRelease.BackColor = System.Drawing.SystemColors.Control
        Me.txtRelease.Enabled = False
        Me.txtRelease.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRelease.Location = New System.Drawing.Point(247, 131)
        Me.txtRelease.MaxLength = 4
        Me.txtRelease.Name = "txtRelease"
        Me.txtRelease.Size = New System.Drawing.Size(100, 21)
        Me.txtRelease.TabIndex = 22
        '
        'btnNuovaAttivazione
        '
        Me.btnNuovaAttivazione.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNuovaAttivazione.Location = New System.Drawing.Point(287, 208)
        Me.btnNuovaAttivazione.Name = "btnNuovaAttivazione"
        Me.btnNuovaAttivazione.Size = New System.Drawing.Size(279, 39)
        Me.btnNuovaAttivazione.TabIndex = 1
        Me.btnNuovaAttivazione.Text = "&Inserisci un'altro codice di attivazione ..."
        Me.btnNuovaAttivazione.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(145, 107)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(58, 15)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "Matricola"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(145, 80)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 15)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "P.IVA/Cod.Fisc."
        '
        'txtPartitaIVA
        '
        Me.txtPartitaIVA.BackColor = System.Drawing.SystemColors.Control
        Me.txtPartitaIVA.Enabled = False
        Me.txtPartitaIVA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPartitaIVA.Location = New System.Drawing.Point(247, 77)
        Me.txtPartitaIVA.MaxLength = 16
        Me.txtPartitaIVA.Name = "txtPartitaIVA"
        Me.txtPartitaIVA.Size = New System.Drawing.Size(100, 21)
        Me.txtPartitaIVA.TabIndex = 21
        '
        'txtRagioneSociale
        '
        Me.txtRagioneSociale.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRagioneSociale.BackColor = System.Drawing.SystemColors.Control
        Me.txtRagioneSociale.Enabled = False
        Me.txtRagioneSociale.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRagioneSociale.Location = New System.Drawing.Point(247, 50)
        Me.txtRagioneSociale.MaxLength = 50
        Me.txtRagioneSociale.Name = "txtRagioneSociale"
        Me.txtRagioneSociale.Size = New System.Drawing.Size(542, 21)
        Me.txtRagioneSociale.TabIndex = 20
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(145, 53)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 15)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "Ragione sociale"
        '
        'btnOk
        '
        Me.btnOk.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOk.Location = New System.Drawing.Point(723, 208)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(66, 39)
        Me.btnOk.TabIndex = 2
        Me.btnOk.Text = "&OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'frmAttivazioneDati
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(801, 260)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAttivazioneDati"
        Me.Text = "Dati licenza attiva"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblMessaggio1 As System.Windows.Forms.Label
    Friend WithEvents txtPostazioni As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtMatricola As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtRelease As System.Windows.Forms.TextBox
    Friend WithEvents btnNuovaAttivazione As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtPartitaIVA As System.Windows.Forms.TextBox
    Friend WithEvents txtRagioneSociale As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents pbLogo As System.Windows.Forms.PictureBox
    Friend WithEvents btnAnnullaRegistrazione As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstModuliAttivi As System.Windows.Forms.ListBox
    Friend WithEvents txtDataRilascio As LibrocassaFW.TextBoxDate
    Public WithEvents lblDataRilascio As System.Windows.Forms.Label
End Class
