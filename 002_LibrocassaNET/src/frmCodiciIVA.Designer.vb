<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCodiciIVA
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCodiciIVA))
        Me.lblTS = New System.Windows.Forms.Label()
        Me.btnAnnulla = New System.Windows.Forms.Button()
        Me.bntConferma = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCodiceIVA = New System.Windows.Forms.TextBox()
        Me.txtDescrizioneIVA = New System.Windows.Forms.TextBox()
        Me.lblRagioneSociale = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtTS = New LibrocassaFW.TextboxTS()
        Me.txtAliquotaIVA = New LibrocassaFW.TextBoxNumeric()
        Me.SuspendLayout()
        '
        'lblTS
        '
        Me.lblTS.BackColor = System.Drawing.Color.Transparent
        Me.lblTS.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTS.Enabled = False
        Me.lblTS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!)
        Me.lblTS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTS.Location = New System.Drawing.Point(10, 123)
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
        Me.btnAnnulla.Location = New System.Drawing.Point(598, 168)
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
        Me.bntConferma.Location = New System.Drawing.Point(502, 168)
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
        Me.Label1.Location = New System.Drawing.Point(10, 11)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(117, 18)
        Me.Label1.TabIndex = 416
        Me.Label1.Text = "Codice IVA"
        '
        'txtCodiceIVA
        '
        Me.txtCodiceIVA.AcceptsReturn = True
        Me.txtCodiceIVA.BackColor = System.Drawing.Color.White
        Me.txtCodiceIVA.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCodiceIVA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodiceIVA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCodiceIVA.Location = New System.Drawing.Point(131, 11)
        Me.txtCodiceIVA.Margin = New System.Windows.Forms.Padding(2)
        Me.txtCodiceIVA.MaxLength = 3
        Me.txtCodiceIVA.Name = "txtCodiceIVA"
        Me.txtCodiceIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCodiceIVA.Size = New System.Drawing.Size(53, 21)
        Me.txtCodiceIVA.TabIndex = 0
        '
        'txtDescrizioneIVA
        '
        Me.txtDescrizioneIVA.AcceptsReturn = True
        Me.txtDescrizioneIVA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescrizioneIVA.BackColor = System.Drawing.Color.White
        Me.txtDescrizioneIVA.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDescrizioneIVA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.txtDescrizioneIVA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDescrizioneIVA.Location = New System.Drawing.Point(131, 46)
        Me.txtDescrizioneIVA.Margin = New System.Windows.Forms.Padding(2)
        Me.txtDescrizioneIVA.MaxLength = 255
        Me.txtDescrizioneIVA.Name = "txtDescrizioneIVA"
        Me.txtDescrizioneIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDescrizioneIVA.Size = New System.Drawing.Size(558, 21)
        Me.txtDescrizioneIVA.TabIndex = 1
        '
        'lblRagioneSociale
        '
        Me.lblRagioneSociale.BackColor = System.Drawing.Color.Transparent
        Me.lblRagioneSociale.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRagioneSociale.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRagioneSociale.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRagioneSociale.Location = New System.Drawing.Point(10, 49)
        Me.lblRagioneSociale.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblRagioneSociale.Name = "lblRagioneSociale"
        Me.lblRagioneSociale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRagioneSociale.Size = New System.Drawing.Size(117, 18)
        Me.lblRagioneSociale.TabIndex = 415
        Me.lblRagioneSociale.Text = "Descrizione"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(10, 82)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(117, 18)
        Me.Label2.TabIndex = 422
        Me.Label2.Text = "Aliquota IVA"
        '
        'txtTS
        '
        Me.txtTS.BackGroundColorWhenActive = System.Drawing.Color.Yellow
        Me.txtTS.BackGroundColorWhenInactive = System.Drawing.Color.White
        Me.txtTS.DateValue = Nothing
        Me.txtTS.Location = New System.Drawing.Point(131, 121)
        Me.txtTS.Name = "txtTS"
        Me.txtTS.SelectedText = ""
        Me.txtTS.SelectionLength = 0
        Me.txtTS.SelectionStart = 0
        Me.txtTS.ShowInDataGridView = False
        Me.txtTS.Size = New System.Drawing.Size(114, 13)
        Me.txtTS.TabIndex = 3
        Me.txtTS.TabStop = False
        '
        'txtAliquotaIVA
        '
        Me.txtAliquotaIVA.HasRangeValue = False
        Me.txtAliquotaIVA.Location = New System.Drawing.Point(131, 81)
        Me.txtAliquotaIVA.MaxLength = 20
        Me.txtAliquotaIVA.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtAliquotaIVA.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtAliquotaIVA.MustSuppressFirstKey = False
        Me.txtAliquotaIVA.Name = "txtAliquotaIVA"
        Me.txtAliquotaIVA.NumericValue = 0
        Me.txtAliquotaIVA.NumeroDecimali = 6
        Me.txtAliquotaIVA.Size = New System.Drawing.Size(114, 20)
        Me.txtAliquotaIVA.TabIndex = 2
        Me.txtAliquotaIVA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAliquotaIVA.TextFormatted = ""
        Me.txtAliquotaIVA.TipoNumero = LibrocassaFW.TextBoxNumeric.tipiNumero.Percentuale
        '
        'frmCodiciIVA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 214)
        Me.Controls.Add(Me.txtTS)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtAliquotaIVA)
        Me.Controls.Add(Me.lblTS)
        Me.Controls.Add(Me.btnAnnulla)
        Me.Controls.Add(Me.bntConferma)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtCodiceIVA)
        Me.Controls.Add(Me.txtDescrizioneIVA)
        Me.Controls.Add(Me.lblRagioneSociale)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCodiciIVA"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Codice IVA"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents lblTS As System.Windows.Forms.Label
    Friend WithEvents btnAnnulla As System.Windows.Forms.Button
    Friend WithEvents bntConferma As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtCodiceIVA As System.Windows.Forms.TextBox
    Public WithEvents txtDescrizioneIVA As System.Windows.Forms.TextBox
    Public WithEvents lblRagioneSociale As System.Windows.Forms.Label
    Friend WithEvents txtAliquotaIVA As LibrocassaFW.TextBoxNumeric
    Public WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtTS As LibrocassaFW.TextboxTS
End Class
