<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAttivazioneRichiesta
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAttivazioneRichiesta))
        Me.lblMessaggio1 = New System.Windows.Forms.Label
        Me.lblMessaggio2 = New System.Windows.Forms.Label
        Me.pbLogo = New System.Windows.Forms.PictureBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblMessaggio4 = New System.Windows.Forms.Label
        Me.btnAvvia = New System.Windows.Forms.Button
        Me.btnSi = New System.Windows.Forms.Button
        Me.lblMessaggio3 = New System.Windows.Forms.Label
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblMessaggio1
        '
        Me.lblMessaggio1.AutoSize = True
        Me.lblMessaggio1.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessaggio1.ForeColor = System.Drawing.Color.Red
        Me.lblMessaggio1.Location = New System.Drawing.Point(112, 16)
        Me.lblMessaggio1.Name = "lblMessaggio1"
        Me.lblMessaggio1.Size = New System.Drawing.Size(415, 24)
        Me.lblMessaggio1.TabIndex = 2
        Me.lblMessaggio1.Text = "P R O G R A M M A  N O N  A T T I V A T O"
        '
        'lblMessaggio2
        '
        Me.lblMessaggio2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessaggio2.ForeColor = System.Drawing.Color.Black
        Me.lblMessaggio2.Location = New System.Drawing.Point(113, 56)
        Me.lblMessaggio2.Name = "lblMessaggio2"
        Me.lblMessaggio2.Size = New System.Drawing.Size(529, 46)
        Me.lblMessaggio2.TabIndex = 1
        Me.lblMessaggio2.Text = "Richiedete il vostro codice di attivazione al vostro rivenditore oppure a Fornitore Demo" & _
            " al numero +39 000 0000000 o all'indirizzo email info@vendor.example"
        '
        'pbLogo
        '
        Me.pbLogo.Image = CType(resources.GetObject("pbLogo.Image"), System.Drawing.Image)
        Me.pbLogo.Location = New System.Drawing.Point(16, 56)
        Me.pbLogo.Name = "pbLogo"
        Me.pbLogo.Size = New System.Drawing.Size(91, 101)
        Me.pbLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbLogo.TabIndex = 1
        Me.pbLogo.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Controls.Add(Me.lblMessaggio4)
        Me.Panel1.Controls.Add(Me.btnAvvia)
        Me.Panel1.Controls.Add(Me.btnSi)
        Me.Panel1.Controls.Add(Me.lblMessaggio3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 123)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(673, 171)
        Me.Panel1.TabIndex = 0
        '
        'lblMessaggio4
        '
        Me.lblMessaggio4.BackColor = System.Drawing.Color.Transparent
        Me.lblMessaggio4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessaggio4.ForeColor = System.Drawing.Color.Black
        Me.lblMessaggio4.Location = New System.Drawing.Point(117, 68)
        Me.lblMessaggio4.Name = "lblMessaggio4"
        Me.lblMessaggio4.Size = New System.Drawing.Size(502, 27)
        Me.lblMessaggio4.TabIndex = 5
        Me.lblMessaggio4.Text = "Si desidera inserire il codice di attivazione?"
        '
        'btnAvvia
        '
        Me.btnAvvia.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAvvia.Location = New System.Drawing.Point(120, 112)
        Me.btnAvvia.Name = "btnAvvia"
        Me.btnAvvia.Size = New System.Drawing.Size(508, 47)
        Me.btnAvvia.TabIndex = 0
        Me.btnAvvia.Text = "&Avvia in versione dimostrativa pienamente funzionante fino al "
        Me.btnAvvia.UseVisualStyleBackColor = True
        '
        'btnSi
        '
        Me.btnSi.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSi.Location = New System.Drawing.Point(56, 112)
        Me.btnSi.Name = "btnSi"
        Me.btnSi.Size = New System.Drawing.Size(58, 47)
        Me.btnSi.TabIndex = 1
        Me.btnSi.Text = "&Si"
        Me.btnSi.UseVisualStyleBackColor = True
        '
        'lblMessaggio3
        '
        Me.lblMessaggio3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessaggio3.ForeColor = System.Drawing.Color.Black
        Me.lblMessaggio3.Location = New System.Drawing.Point(113, 10)
        Me.lblMessaggio3.Name = "lblMessaggio3"
        Me.lblMessaggio3.Size = New System.Drawing.Size(524, 44)
        Me.lblMessaggio3.TabIndex = 4
        Me.lblMessaggio3.Text = "Unica limitazione della versione dimostrativa: " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Non è possibile inserire date " & _
            "superiori al "
        '
        'frmAttivazioneRichiesta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(673, 294)
        Me.Controls.Add(Me.pbLogo)
        Me.Controls.Add(Me.lblMessaggio2)
        Me.Controls.Add(Me.lblMessaggio1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAttivazioneRichiesta"
        Me.Text = "LibrocassaNET"
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pbLogo As System.Windows.Forms.PictureBox
    Friend WithEvents lblMessaggio1 As System.Windows.Forms.Label
    Friend WithEvents lblMessaggio2 As System.Windows.Forms.Label
    Friend WithEvents lblMessaggio3 As System.Windows.Forms.Label
    Friend WithEvents lblMessaggio4 As System.Windows.Forms.Label
    Friend WithEvents btnSi As System.Windows.Forms.Button
    Friend WithEvents btnAvvia As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

End Class
