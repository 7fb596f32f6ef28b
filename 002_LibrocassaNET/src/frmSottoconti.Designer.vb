<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSottoconti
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSottoconti))
        Me.txtTS = New LibrocassaFW.TextboxTS
        Me.lblTS = New System.Windows.Forms.Label
        Me.btnAnnulla = New System.Windows.Forms.Button
        Me.bntConferma = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtSottoconto = New System.Windows.Forms.TextBox
        Me.txtDescrizione = New System.Windows.Forms.TextBox
        Me.lblRagioneSociale = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'txtTS
        '
        Me.txtTS.BackGroundColorWhenActive = System.Drawing.Color.Yellow
        Me.txtTS.BackGroundColorWhenInactive = System.Drawing.Color.White
        Me.txtTS.DateValue = Nothing
        Me.txtTS.Location = New System.Drawing.Point(132, 97)
        Me.txtTS.Name = "txtTS"
        Me.txtTS.SelectedText = ""
        Me.txtTS.SelectionLength = 0
        Me.txtTS.SelectionStart = 0
        Me.txtTS.ShowInDataGridView = False
        Me.txtTS.Size = New System.Drawing.Size(114, 13)
        Me.txtTS.TabIndex = 2
        Me.txtTS.TabStop = False
        '
        'lblTS
        '
        Me.lblTS.BackColor = System.Drawing.Color.Transparent
        Me.lblTS.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTS.Enabled = False
        Me.lblTS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!)
        Me.lblTS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTS.Location = New System.Drawing.Point(11, 99)
        Me.lblTS.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblTS.Name = "lblTS"
        Me.lblTS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTS.Size = New System.Drawing.Size(44, 18)
        Me.lblTS.TabIndex = 431
        Me.lblTS.Text = "TS"
        '
        'btnAnnulla
        '
        Me.btnAnnulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAnnulla.Location = New System.Drawing.Point(622, 143)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(90, 34)
        Me.btnAnnulla.TabIndex = 4
        Me.btnAnnulla.Text = "Annulla"
        Me.btnAnnulla.UseVisualStyleBackColor = True
        '
        'bntConferma
        '
        Me.bntConferma.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bntConferma.BackColor = System.Drawing.SystemColors.Control
        Me.bntConferma.Location = New System.Drawing.Point(526, 143)
        Me.bntConferma.Name = "bntConferma"
        Me.bntConferma.Size = New System.Drawing.Size(90, 34)
        Me.bntConferma.TabIndex = 3
        Me.bntConferma.Text = "Conferma"
        Me.bntConferma.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(11, 20)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(117, 18)
        Me.Label1.TabIndex = 430
        Me.Label1.Text = "Conto"
        '
        'txtSottoconto
        '
        Me.txtSottoconto.AcceptsReturn = True
        Me.txtSottoconto.BackColor = System.Drawing.Color.White
        Me.txtSottoconto.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSottoconto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSottoconto.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSottoconto.Location = New System.Drawing.Point(132, 20)
        Me.txtSottoconto.Margin = New System.Windows.Forms.Padding(2)
        Me.txtSottoconto.MaxLength = 7
        Me.txtSottoconto.Name = "txtSottoconto"
        Me.txtSottoconto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSottoconto.Size = New System.Drawing.Size(114, 21)
        Me.txtSottoconto.TabIndex = 0
        '
        'txtDescrizione
        '
        Me.txtDescrizione.AcceptsReturn = True
        Me.txtDescrizione.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescrizione.BackColor = System.Drawing.Color.White
        Me.txtDescrizione.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDescrizione.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.txtDescrizione.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDescrizione.Location = New System.Drawing.Point(132, 55)
        Me.txtDescrizione.Margin = New System.Windows.Forms.Padding(2)
        Me.txtDescrizione.MaxLength = 50
        Me.txtDescrizione.Name = "txtDescrizione"
        Me.txtDescrizione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDescrizione.Size = New System.Drawing.Size(580, 21)
        Me.txtDescrizione.TabIndex = 1
        '
        'lblRagioneSociale
        '
        Me.lblRagioneSociale.BackColor = System.Drawing.Color.Transparent
        Me.lblRagioneSociale.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRagioneSociale.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRagioneSociale.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRagioneSociale.Location = New System.Drawing.Point(11, 58)
        Me.lblRagioneSociale.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblRagioneSociale.Name = "lblRagioneSociale"
        Me.lblRagioneSociale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRagioneSociale.Size = New System.Drawing.Size(117, 18)
        Me.lblRagioneSociale.TabIndex = 429
        Me.lblRagioneSociale.Text = "Descrizione"
        '
        'frmSottoconti
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(724, 189)
        Me.Controls.Add(Me.txtTS)
        Me.Controls.Add(Me.lblTS)
        Me.Controls.Add(Me.btnAnnulla)
        Me.Controls.Add(Me.bntConferma)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtSottoconto)
        Me.Controls.Add(Me.txtDescrizione)
        Me.Controls.Add(Me.lblRagioneSociale)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSottoconti"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sottoconti"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtTS As LibrocassaFW.TextboxTS
    Public WithEvents lblTS As System.Windows.Forms.Label
    Friend WithEvents btnAnnulla As System.Windows.Forms.Button
    Friend WithEvents bntConferma As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtSottoconto As System.Windows.Forms.TextBox
    Public WithEvents txtDescrizione As System.Windows.Forms.TextBox
    Public WithEvents lblRagioneSociale As System.Windows.Forms.Label
End Class
