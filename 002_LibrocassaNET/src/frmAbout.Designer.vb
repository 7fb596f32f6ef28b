<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbout))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblCopyright = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblRagioneSocialeLicenza = New System.Windows.Forms.Label
        Me.lblPartitaIVALicenza = New System.Windows.Forms.Label
        Me.lblDataRilascio = New System.Windows.Forms.Label
        Me.pbChiudi = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblVersione = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel1.SuspendLayout()
        CType(Me.pbChiudi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.pbChiudi)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(631, 458)
        Me.Panel1.TabIndex = 7
        '
        'lblCopyright
        '
        Me.lblCopyright.AutoSize = True
        Me.lblCopyright.BackColor = System.Drawing.Color.Transparent
        Me.lblCopyright.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopyright.Location = New System.Drawing.Point(18, 78)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(77, 16)
        Me.lblCopyright.TabIndex = 21
        Me.lblCopyright.Text = "<copyright>"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(18, 123)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(125, 16)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Licenza rilasciata a:"
        '
        'lblRagioneSocialeLicenza
        '
        Me.lblRagioneSocialeLicenza.AutoSize = True
        Me.lblRagioneSocialeLicenza.BackColor = System.Drawing.Color.Transparent
        Me.lblRagioneSocialeLicenza.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRagioneSocialeLicenza.ForeColor = System.Drawing.Color.Black
        Me.lblRagioneSocialeLicenza.Location = New System.Drawing.Point(18, 142)
        Me.lblRagioneSocialeLicenza.Name = "lblRagioneSocialeLicenza"
        Me.lblRagioneSocialeLicenza.Size = New System.Drawing.Size(131, 16)
        Me.lblRagioneSocialeLicenza.TabIndex = 18
        Me.lblRagioneSocialeLicenza.Text = "<NomeLicenzatario>"
        '
        'lblPartitaIVALicenza
        '
        Me.lblPartitaIVALicenza.AutoSize = True
        Me.lblPartitaIVALicenza.BackColor = System.Drawing.Color.Transparent
        Me.lblPartitaIVALicenza.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPartitaIVALicenza.ForeColor = System.Drawing.Color.Black
        Me.lblPartitaIVALicenza.Location = New System.Drawing.Point(18, 161)
        Me.lblPartitaIVALicenza.Name = "lblPartitaIVALicenza"
        Me.lblPartitaIVALicenza.Size = New System.Drawing.Size(218, 16)
        Me.lblPartitaIVALicenza.TabIndex = 19
        Me.lblPartitaIVALicenza.Text = "Partita IVA <PartitaIVALicenzatario>"
        '
        'lblDataRilascio
        '
        Me.lblDataRilascio.AutoSize = True
        Me.lblDataRilascio.BackColor = System.Drawing.Color.Transparent
        Me.lblDataRilascio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataRilascio.ForeColor = System.Drawing.Color.Black
        Me.lblDataRilascio.Location = New System.Drawing.Point(18, 180)
        Me.lblDataRilascio.Name = "lblDataRilascio"
        Me.lblDataRilascio.Size = New System.Drawing.Size(195, 16)
        Me.lblDataRilascio.TabIndex = 20
        Me.lblDataRilascio.Text = "Data di rilascio: <DataRilascio>"
        '
        'pbChiudi
        '
        Me.pbChiudi.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbChiudi.Image = CType(resources.GetObject("pbChiudi.Image"), System.Drawing.Image)
        Me.pbChiudi.Location = New System.Drawing.Point(610, 5)
        Me.pbChiudi.Name = "pbChiudi"
        Me.pbChiudi.Size = New System.Drawing.Size(16, 16)
        Me.pbChiudi.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbChiudi.TabIndex = 15
        Me.pbChiudi.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(14, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(288, 42)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "LibrocassaNET"
        '
        'lblVersione
        '
        Me.lblVersione.AutoSize = True
        Me.lblVersione.BackColor = System.Drawing.Color.Transparent
        Me.lblVersione.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersione.ForeColor = System.Drawing.Color.Black
        Me.lblVersione.Location = New System.Drawing.Point(18, 56)
        Me.lblVersione.Name = "lblVersione"
        Me.lblVersione.Size = New System.Drawing.Size(178, 18)
        Me.lblVersione.TabIndex = 13
        Me.lblVersione.Text = "Versione {0}.{1}.{2}.{3}"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(551, 180)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(52, 20)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 10
        Me.PictureBox1.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.lblCopyright)
        Me.Panel2.Controls.Add(Me.lblVersione)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.PictureBox1)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.lblDataRilascio)
        Me.Panel2.Controls.Add(Me.lblRagioneSocialeLicenza)
        Me.Panel2.Controls.Add(Me.lblPartitaIVALicenza)
        Me.Panel2.Location = New System.Drawing.Point(8, 109)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(612, 211)
        Me.Panel2.TabIndex = 22
        '
        'frmAbout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(631, 458)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAbout"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Informazioni su LibrocassaNET"
        Me.Panel1.ResumeLayout(False)
        CType(Me.pbChiudi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblVersione As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents pbChiudi As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblRagioneSocialeLicenza As System.Windows.Forms.Label
    Friend WithEvents lblPartitaIVALicenza As System.Windows.Forms.Label
    Friend WithEvents lblDataRilascio As System.Windows.Forms.Label
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
End Class
