<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAnteprimaDiStampa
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
        Dim ReportDataSource2 As Microsoft.Reporting.WinForms.ReportDataSource = New Microsoft.Reporting.WinForms.ReportDataSource
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAnteprimaDiStampa))
        Me.rvAnteprima = New Microsoft.Reporting.WinForms.ReportViewer
        Me.tsStandardPulsanti = New System.Windows.Forms.ToolStrip
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel
        Me.tsbToExcel = New System.Windows.Forms.ToolStripButton
        Me.tsbToWord = New System.Windows.Forms.ToolStripButton
        Me.tsbToPDF = New System.Windows.Forms.ToolStripButton
        Me.tsbToJpg = New System.Windows.Forms.ToolStripButton
        Me.tsbToTiff = New System.Windows.Forms.ToolStripButton
        Me.tsbEMF = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbModificaReport = New System.Windows.Forms.ToolStripButton
        Me.tsStandardPulsanti.SuspendLayout()
        Me.SuspendLayout()
        '
        'rvAnteprima
        '
        Me.rvAnteprima.Dock = System.Windows.Forms.DockStyle.Fill
        ReportDataSource2.Name = "dsCogeNETReports_StampaPrimaNota"
        ReportDataSource2.Value = Nothing
        Me.rvAnteprima.LocalReport.DataSources.Add(ReportDataSource2)
        Me.rvAnteprima.LocalReport.ReportEmbeddedResource = "DAL.CogeNETReports.StampaPrimaNota.rdlc"
        Me.rvAnteprima.Location = New System.Drawing.Point(0, 0)
        Me.rvAnteprima.Name = "rvAnteprima"
        Me.rvAnteprima.Size = New System.Drawing.Size(897, 519)
        Me.rvAnteprima.TabIndex = 0
        '
        'tsStandardPulsanti
        '
        Me.tsStandardPulsanti.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tsStandardPulsanti.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.tsStandardPulsanti.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel2, Me.tsbToExcel, Me.tsbToWord, Me.tsbToPDF, Me.tsbToJpg, Me.tsbToTiff, Me.tsbEMF, Me.ToolStripSeparator2, Me.tsbModificaReport})
        Me.tsStandardPulsanti.Location = New System.Drawing.Point(0, 519)
        Me.tsStandardPulsanti.Name = "tsStandardPulsanti"
        Me.tsStandardPulsanti.Size = New System.Drawing.Size(897, 29)
        Me.tsStandardPulsanti.TabIndex = 292
        Me.tsStandardPulsanti.Text = "ToolStrip1"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(81, 26)
        Me.ToolStripLabel2.Text = "Trasferisci a ..."
        '
        'tsbToExcel
        '
        Me.tsbToExcel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbToExcel.Image = CType(resources.GetObject("tsbToExcel.Image"), System.Drawing.Image)
        Me.tsbToExcel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbToExcel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbToExcel.Name = "tsbToExcel"
        Me.tsbToExcel.Size = New System.Drawing.Size(26, 26)
        Me.tsbToExcel.Text = "Excel"
        '
        'tsbToWord
        '
        Me.tsbToWord.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbToWord.Image = CType(resources.GetObject("tsbToWord.Image"), System.Drawing.Image)
        Me.tsbToWord.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbToWord.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbToWord.Name = "tsbToWord"
        Me.tsbToWord.Size = New System.Drawing.Size(27, 26)
        Me.tsbToWord.Text = "Word"
        '
        'tsbToPDF
        '
        Me.tsbToPDF.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbToPDF.Image = CType(resources.GetObject("tsbToPDF.Image"), System.Drawing.Image)
        Me.tsbToPDF.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbToPDF.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbToPDF.Name = "tsbToPDF"
        Me.tsbToPDF.Size = New System.Drawing.Size(26, 26)
        Me.tsbToPDF.Text = "Acrobat"
        '
        'tsbToJpg
        '
        Me.tsbToJpg.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbToJpg.Image = CType(resources.GetObject("tsbToJpg.Image"), System.Drawing.Image)
        Me.tsbToJpg.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbToJpg.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbToJpg.Name = "tsbToJpg"
        Me.tsbToJpg.Size = New System.Drawing.Size(26, 26)
        Me.tsbToJpg.Text = "JPG"
        '
        'tsbToTiff
        '
        Me.tsbToTiff.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbToTiff.Image = CType(resources.GetObject("tsbToTiff.Image"), System.Drawing.Image)
        Me.tsbToTiff.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbToTiff.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbToTiff.Name = "tsbToTiff"
        Me.tsbToTiff.Size = New System.Drawing.Size(26, 26)
        Me.tsbToTiff.Text = "TIFF"
        '
        'tsbEMF
        '
        Me.tsbEMF.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEMF.Image = CType(resources.GetObject("tsbEMF.Image"), System.Drawing.Image)
        Me.tsbEMF.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbEMF.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEMF.Name = "tsbEMF"
        Me.tsbEMF.Size = New System.Drawing.Size(26, 26)
        Me.tsbEMF.Text = "EMF"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 29)
        '
        'tsbModificaReport
        '
        Me.tsbModificaReport.Enabled = False
        Me.tsbModificaReport.Image = CType(resources.GetObject("tsbModificaReport.Image"), System.Drawing.Image)
        Me.tsbModificaReport.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbModificaReport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbModificaReport.Name = "tsbModificaReport"
        Me.tsbModificaReport.Size = New System.Drawing.Size(109, 26)
        Me.tsbModificaReport.Text = "Modifica report"
        '
        'frmAnteprimaDiStampa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(897, 548)
        Me.Controls.Add(Me.rvAnteprima)
        Me.Controls.Add(Me.tsStandardPulsanti)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAnteprimaDiStampa"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Anteprima di stampa"
        Me.tsStandardPulsanti.ResumeLayout(False)
        Me.tsStandardPulsanti.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rvAnteprima As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents tsStandardPulsanti As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbToWord As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbToExcel As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbToPDF As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbToJpg As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsbToTiff As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEMF As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbModificaReport As System.Windows.Forms.ToolStripButton
End Class
