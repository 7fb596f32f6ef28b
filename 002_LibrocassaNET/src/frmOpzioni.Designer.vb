<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOpzioni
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOpzioni))
        Me.ilStandard = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnDelSoggetto = New System.Windows.Forms.Button()
        Me.btnModSoggetto = New System.Windows.Forms.Button()
        Me.btnAddSoggetto = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbUtenti = New System.Windows.Forms.ComboBox()
        Me.lblIndCliFor = New System.Windows.Forms.Label()
        Me.cbCodiciIVA = New System.Windows.Forms.ComboBox()
        Me.btnDelCodiceIVA = New System.Windows.Forms.Button()
        Me.btnModCodiceIVA = New System.Windows.Forms.Button()
        Me.btnAddCodiceIVA = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbSottoconti = New System.Windows.Forms.ComboBox()
        Me.btnDelSottoconto = New System.Windows.Forms.Button()
        Me.btnModSottoconto = New System.Windows.Forms.Button()
        Me.btnAddSottoconto = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ilStandard
        '
        Me.ilStandard.ImageStream = CType(resources.GetObject("ilStandard.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilStandard.TransparentColor = System.Drawing.Color.Magenta
        Me.ilStandard.Images.SetKeyName(0, "Web16x167.png")
        Me.ilStandard.Images.SetKeyName(1, "Email16x165.png")
        Me.ilStandard.Images.SetKeyName(2, "Bacchetta16x16.png")
        Me.ilStandard.Images.SetKeyName(3, "Edit16x16e.png")
        Me.ilStandard.Images.SetKeyName(4, "refresh22x22.png")
        Me.ilStandard.Images.SetKeyName(5, "plus16x168.png")
        Me.ilStandard.Images.SetKeyName(6, "elimina16x16_22.png")
        Me.ilStandard.Images.SetKeyName(7, "elimina16x16_20.png")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(486, 141)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(85, 38)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Chiudi"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(392, 141)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(88, 38)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnDelSoggetto
        '
        Me.btnDelSoggetto.ImageIndex = 7
        Me.btnDelSoggetto.ImageList = Me.ilStandard
        Me.btnDelSoggetto.Location = New System.Drawing.Point(539, 79)
        Me.btnDelSoggetto.Name = "btnDelSoggetto"
        Me.btnDelSoggetto.Size = New System.Drawing.Size(28, 26)
        Me.btnDelSoggetto.TabIndex = 11
        Me.btnDelSoggetto.UseVisualStyleBackColor = True
        '
        'btnModSoggetto
        '
        Me.btnModSoggetto.ImageIndex = 3
        Me.btnModSoggetto.ImageList = Me.ilStandard
        Me.btnModSoggetto.Location = New System.Drawing.Point(505, 78)
        Me.btnModSoggetto.Name = "btnModSoggetto"
        Me.btnModSoggetto.Size = New System.Drawing.Size(28, 26)
        Me.btnModSoggetto.TabIndex = 10
        Me.btnModSoggetto.UseVisualStyleBackColor = True
        '
        'btnAddSoggetto
        '
        Me.btnAddSoggetto.ImageIndex = 5
        Me.btnAddSoggetto.ImageList = Me.ilStandard
        Me.btnAddSoggetto.Location = New System.Drawing.Point(471, 78)
        Me.btnAddSoggetto.Name = "btnAddSoggetto"
        Me.btnAddSoggetto.Size = New System.Drawing.Size(28, 26)
        Me.btnAddSoggetto.TabIndex = 9
        Me.btnAddSoggetto.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 83)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 15)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "Utenti"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cbUtenti
        '
        Me.cbUtenti.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbUtenti.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbUtenti.FormattingEnabled = True
        Me.cbUtenti.Location = New System.Drawing.Point(89, 79)
        Me.cbUtenti.Name = "cbUtenti"
        Me.cbUtenti.Size = New System.Drawing.Size(376, 23)
        Me.cbUtenti.TabIndex = 8
        '
        'lblIndCliFor
        '
        Me.lblIndCliFor.AutoSize = True
        Me.lblIndCliFor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIndCliFor.Location = New System.Drawing.Point(12, 54)
        Me.lblIndCliFor.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblIndCliFor.Name = "lblIndCliFor"
        Me.lblIndCliFor.Size = New System.Drawing.Size(61, 15)
        Me.lblIndCliFor.TabIndex = 26
        Me.lblIndCliFor.Text = "Codici IVA"
        Me.lblIndCliFor.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cbCodiciIVA
        '
        Me.cbCodiciIVA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCodiciIVA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCodiciIVA.FormattingEnabled = True
        Me.cbCodiciIVA.Location = New System.Drawing.Point(89, 50)
        Me.cbCodiciIVA.Name = "cbCodiciIVA"
        Me.cbCodiciIVA.Size = New System.Drawing.Size(376, 23)
        Me.cbCodiciIVA.TabIndex = 4
        '
        'btnDelCodiceIVA
        '
        Me.btnDelCodiceIVA.ImageIndex = 7
        Me.btnDelCodiceIVA.ImageList = Me.ilStandard
        Me.btnDelCodiceIVA.Location = New System.Drawing.Point(539, 50)
        Me.btnDelCodiceIVA.Name = "btnDelCodiceIVA"
        Me.btnDelCodiceIVA.Size = New System.Drawing.Size(28, 26)
        Me.btnDelCodiceIVA.TabIndex = 7
        Me.btnDelCodiceIVA.UseVisualStyleBackColor = True
        '
        'btnModCodiceIVA
        '
        Me.btnModCodiceIVA.ImageIndex = 3
        Me.btnModCodiceIVA.ImageList = Me.ilStandard
        Me.btnModCodiceIVA.Location = New System.Drawing.Point(505, 49)
        Me.btnModCodiceIVA.Name = "btnModCodiceIVA"
        Me.btnModCodiceIVA.Size = New System.Drawing.Size(28, 26)
        Me.btnModCodiceIVA.TabIndex = 6
        Me.btnModCodiceIVA.UseVisualStyleBackColor = True
        '
        'btnAddCodiceIVA
        '
        Me.btnAddCodiceIVA.ImageIndex = 5
        Me.btnAddCodiceIVA.ImageList = Me.ilStandard
        Me.btnAddCodiceIVA.Location = New System.Drawing.Point(471, 49)
        Me.btnAddCodiceIVA.Name = "btnAddCodiceIVA"
        Me.btnAddCodiceIVA.Size = New System.Drawing.Size(28, 26)
        Me.btnAddCodiceIVA.TabIndex = 5
        Me.btnAddCodiceIVA.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 25)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 15)
        Me.Label1.TabIndex = 38
        Me.Label1.Text = "Conti"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cbSottoconti
        '
        Me.cbSottoconti.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSottoconti.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSottoconti.FormattingEnabled = True
        Me.cbSottoconti.Location = New System.Drawing.Point(89, 21)
        Me.cbSottoconti.Name = "cbSottoconti"
        Me.cbSottoconti.Size = New System.Drawing.Size(376, 23)
        Me.cbSottoconti.TabIndex = 0
        '
        'btnDelSottoconto
        '
        Me.btnDelSottoconto.ImageIndex = 7
        Me.btnDelSottoconto.ImageList = Me.ilStandard
        Me.btnDelSottoconto.Location = New System.Drawing.Point(539, 21)
        Me.btnDelSottoconto.Name = "btnDelSottoconto"
        Me.btnDelSottoconto.Size = New System.Drawing.Size(28, 26)
        Me.btnDelSottoconto.TabIndex = 3
        Me.btnDelSottoconto.UseVisualStyleBackColor = True
        '
        'btnModSottoconto
        '
        Me.btnModSottoconto.ImageIndex = 3
        Me.btnModSottoconto.ImageList = Me.ilStandard
        Me.btnModSottoconto.Location = New System.Drawing.Point(505, 20)
        Me.btnModSottoconto.Name = "btnModSottoconto"
        Me.btnModSottoconto.Size = New System.Drawing.Size(28, 26)
        Me.btnModSottoconto.TabIndex = 2
        Me.btnModSottoconto.UseVisualStyleBackColor = True
        '
        'btnAddSottoconto
        '
        Me.btnAddSottoconto.ImageIndex = 5
        Me.btnAddSottoconto.ImageList = Me.ilStandard
        Me.btnAddSottoconto.Location = New System.Drawing.Point(471, 20)
        Me.btnAddSottoconto.Name = "btnAddSottoconto"
        Me.btnAddSottoconto.Size = New System.Drawing.Size(28, 26)
        Me.btnAddSottoconto.TabIndex = 1
        Me.btnAddSottoconto.UseVisualStyleBackColor = True
        '
        'frmOpzioni
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(586, 191)
        Me.Controls.Add(Me.cbSottoconti)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblIndCliFor)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.cbUtenti)
        Me.Controls.Add(Me.btnAddCodiceIVA)
        Me.Controls.Add(Me.btnDelCodiceIVA)
        Me.Controls.Add(Me.btnAddSottoconto)
        Me.Controls.Add(Me.btnAddSoggetto)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnModSoggetto)
        Me.Controls.Add(Me.btnModCodiceIVA)
        Me.Controls.Add(Me.btnModSottoconto)
        Me.Controls.Add(Me.cbCodiciIVA)
        Me.Controls.Add(Me.btnDelSottoconto)
        Me.Controls.Add(Me.btnDelSoggetto)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmOpzioni"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Opzioni generali"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ilStandard As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnDelSoggetto As System.Windows.Forms.Button
    Friend WithEvents btnModSoggetto As System.Windows.Forms.Button
    Friend WithEvents btnAddSoggetto As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbUtenti As System.Windows.Forms.ComboBox
    Friend WithEvents lblIndCliFor As System.Windows.Forms.Label
    Friend WithEvents cbCodiciIVA As System.Windows.Forms.ComboBox
    Friend WithEvents btnDelCodiceIVA As System.Windows.Forms.Button
    Friend WithEvents btnModCodiceIVA As System.Windows.Forms.Button
    Friend WithEvents btnAddCodiceIVA As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbSottoconti As System.Windows.Forms.ComboBox
    Friend WithEvents btnDelSottoconto As System.Windows.Forms.Button
    Friend WithEvents btnModSottoconto As System.Windows.Forms.Button
    Friend WithEvents btnAddSottoconto As System.Windows.Forms.Button
End Class
