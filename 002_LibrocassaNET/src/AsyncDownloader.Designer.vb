<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AsyncDownloader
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AsyncDownloader))
        Me.pbStandard = New System.Windows.Forms.ProgressBar()
        Me.btnStartDownload = New System.Windows.Forms.Button()
        Me.lblNomeFile = New System.Windows.Forms.Label()
        Me.btnApriCartella = New System.Windows.Forms.Button()
        Me.btnEsegui = New System.Windows.Forms.Button()
        Me.lblTitoloDownload = New System.Windows.Forms.Label()
        Me.btnStop = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'pbStandard
        '
        Me.pbStandard.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbStandard.Location = New System.Drawing.Point(12, 47)
        Me.pbStandard.Name = "pbStandard"
        Me.pbStandard.Size = New System.Drawing.Size(458, 20)
        Me.pbStandard.TabIndex = 0
        '
        'btnStartDownload
        '
        Me.btnStartDownload.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStartDownload.Location = New System.Drawing.Point(332, 82)
        Me.btnStartDownload.Name = "btnStartDownload"
        Me.btnStartDownload.Size = New System.Drawing.Size(138, 29)
        Me.btnStartDownload.TabIndex = 1
        Me.btnStartDownload.Text = "Inizia il download"
        Me.btnStartDownload.UseVisualStyleBackColor = True
        '
        'lblNomeFile
        '
        Me.lblNomeFile.AutoSize = True
        Me.lblNomeFile.Location = New System.Drawing.Point(12, 31)
        Me.lblNomeFile.Name = "lblNomeFile"
        Me.lblNomeFile.Size = New System.Drawing.Size(51, 13)
        Me.lblNomeFile.TabIndex = 2
        Me.lblNomeFile.Text = "NomeFile"
        '
        'btnApriCartella
        '
        Me.btnApriCartella.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApriCartella.Location = New System.Drawing.Point(86, 82)
        Me.btnApriCartella.Name = "btnApriCartella"
        Me.btnApriCartella.Size = New System.Drawing.Size(109, 29)
        Me.btnApriCartella.TabIndex = 3
        Me.btnApriCartella.Text = "Apri la cartella"
        Me.btnApriCartella.UseVisualStyleBackColor = True
        '
        'btnEsegui
        '
        Me.btnEsegui.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEsegui.Location = New System.Drawing.Point(12, 82)
        Me.btnEsegui.Name = "btnEsegui"
        Me.btnEsegui.Size = New System.Drawing.Size(68, 29)
        Me.btnEsegui.TabIndex = 4
        Me.btnEsegui.Text = "Esegui"
        Me.btnEsegui.UseVisualStyleBackColor = True
        '
        'lblTitoloDownload
        '
        Me.lblTitoloDownload.AutoSize = True
        Me.lblTitoloDownload.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitoloDownload.ForeColor = System.Drawing.Color.Black
        Me.lblTitoloDownload.Location = New System.Drawing.Point(12, 9)
        Me.lblTitoloDownload.Name = "lblTitoloDownload"
        Me.lblTitoloDownload.Size = New System.Drawing.Size(99, 15)
        Me.lblTitoloDownload.TabIndex = 5
        Me.lblTitoloDownload.Text = "Download file:"
        '
        'btnStop
        '
        Me.btnStop.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStop.Location = New System.Drawing.Point(232, 82)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(94, 29)
        Me.btnStop.TabIndex = 6
        Me.btnStop.Text = "Stop"
        Me.btnStop.UseVisualStyleBackColor = True
        '
        'AsyncDownloader
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(482, 127)
        Me.Controls.Add(Me.btnStop)
        Me.Controls.Add(Me.lblTitoloDownload)
        Me.Controls.Add(Me.btnEsegui)
        Me.Controls.Add(Me.btnApriCartella)
        Me.Controls.Add(Me.lblNomeFile)
        Me.Controls.Add(Me.btnStartDownload)
        Me.Controls.Add(Me.pbStandard)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "AsyncDownloader"
        Me.Text = "CogeNET downloader"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pbStandard As System.Windows.Forms.ProgressBar
    Friend WithEvents btnStartDownload As System.Windows.Forms.Button
    Friend WithEvents lblNomeFile As System.Windows.Forms.Label
    Friend WithEvents btnApriCartella As System.Windows.Forms.Button
    Friend WithEvents btnEsegui As System.Windows.Forms.Button
    Friend WithEvents lblTitoloDownload As System.Windows.Forms.Label
    Friend WithEvents btnStop As System.Windows.Forms.Button
End Class
