Imports System.Collections
Public Class frmAnteprimaDiStampa

    ''' <summary>
    ''' Relative paths are resolved against the current working directory at the moment the form is
    ''' built, not against the executable's folder.
    ''' </summary>
    Private pathStampe As String = IO.Path.GetFullPath(".\Documenti")
    Private pathReportsCustom As String = IO.Path.GetFullPath(".\ReportsCustom") 'cartella ReportsCustom in Normativa
    Private pathReportsDevelop As String = "C:\Sorgenti in sviluppo\LibrocassaNET\Progetto\LibrocassaNET" 'Qui ci sono i report in lavorazione dagli sviluppatori
    Private pathReports As String = IO.Path.GetFullPath(".\Reports")
    Private clientNameSubReports As String = ""
    Private m_streams As IList(Of IO.Stream)

    Public Sub New(ByVal pathReportsCustomRequired As String, ByVal databaseNameReportsCustom As String)

        InitializeComponent()
        ' Every toolstrip item is routed to ToolStripClick, which dispatches on the item's Text.
        ' Changing a button's Text in the designer changes which Case it reaches in EseguiComando.
        FormHelper.CentralizeToolStripClickEvents(tsStandardPulsanti, AddressOf Me.ToolStripClick)
        ' CreateDirectory does nothing when the folder already exists.
        IO.Directory.CreateDirectory(pathStampe)
        IO.Directory.CreateDirectory(pathReports)
    End Sub

    Private Sub frmAnteprimaDiStampa_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Each activation writes this form's window handle into the owner's Tag, replacing
        ' whatever the owner kept there.
        If CType(sender, Form).Owner IsNot Nothing Then CType(sender, Form).Owner.Tag = CType(sender, Form).Handle 'Passa al Form invocante il suo form identificato dentro alla property Tag
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        IO.Directory.CreateDirectory(pathStampe)
    End Sub

    Public Sub SetStatoPulsanteModifica(ByVal abilitato As Boolean)
        tsbModificaReport.Enabled = abilitato
    End Sub

    ''' <summary>
    ''' Looks for the report first in ReportsCustom, then in the development folder, then in
    ''' Reports, so a custom copy overrides the standard one. When none exists it warns and returns
    ''' the bare name, which the caller then uses as ReportPath as it is.
    ''' </summary>
    Private Function GetPathReport(ByVal reportName As String) As String
        If IO.File.Exists(Utilities.PathCombine(pathReportsCustom, reportName)) Then Return Utilities.PathCombine(pathReportsCustom, reportName)
        If IO.File.Exists(Utilities.PathCombine(pathReportsDevelop, reportName)) Then Return Utilities.PathCombine(pathReportsDevelop, reportName)
        If IO.File.Exists(Utilities.PathCombine(pathReports, reportName)) Then Return Utilities.PathCombine(pathReports, reportName)

        Beep()
        MsgBox("Attenzione il report '" & reportName & "' non è stato trovato.", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, Me.Text)
        Return reportName
    End Function

    Public Sub ToolStripClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' If a control fails validation, no command runs.
        If Not (Me.Validate()) Then Exit Sub
        EseguiComando(CType(sender, ToolStripItem).Text)
    End Sub

    Public Sub EseguiComando(ByRef comandoRichiesto As String)

        ' "HTML" has no button on the toolstrip, so that branch runs only when EseguiComando is
        ' called with that text. Text matching no Case, such as "Modifica report", does nothing.
        Select Case FormHelper.ClearAndUpperCaseToolTipText(comandoRichiesto)
            Case "EXCEL"
                Dim myFileName As String = Me.BrowseFileNameExport(".xls", "File Excel")
                If myFileName <> "" Then
                    ' The file is opened with the application associated with its extension. If
                    ' the export failed, the message has already been shown and nothing is opened.
                    If Me.ExportXLS(myFileName) Then Process.Start(myFileName)
                End If
            Case "WORD"
                Dim myFileName As String = Me.BrowseFileNameExport(".doc", "File Word")
                If myFileName <> "" Then
                    ' Word is started by name with the path in quotes, since the path may contain
                    ' spaces.
                    If Me.ExportToWord(myFileName) Then Process.Start("WINWORD", """" & myFileName & """")
                End If
            Case "ACROBAT"
                Dim myFileName As String = Me.BrowseFileNameExport(".pdf", "File PDF")
                If myFileName <> "" Then
                    If Me.ExportPDF(myFileName) Then Process.Start(myFileName)
                End If
            Case "HTML"
                Dim myFileName As String = Me.BrowseFileNameExport(".html", "File HTML")
                If myFileName <> "" Then
                    If Me.ExportHTML(myFileName) Then Process.Start(myFileName)
                End If
            Case "JPG"
                Dim myFileName As String = Me.BrowseFileNameExport(".jpg", "File JPG")
                If myFileName <> "" Then
                    If Me.ExportJPG(myFileName) Then Process.Start(myFileName)
                End If
            Case "TIFF"
                Dim myFileName As String = Me.BrowseFileNameExport(".tiff", "File TIFF")
                If myFileName <> "" Then
                    If Me.ExportTIFF(myFileName) Then Process.Start(myFileName)
                End If
            Case "EMF"
                Dim myFileName As String = Me.BrowseFileNameExport(".emf", "File EMF")
                If myFileName <> "" Then
                    If Me.ExportEMF(myFileName) Then Process.Start(myFileName)
                End If

        End Select


    End Sub

#Region "STAMPA FLUSSI DI CASSA"
    Public Sub ShowReportStampaFlussiCassa(ByVal titoloReport As String, _
                                           ByVal daData As Date?, _
                                           ByVal aData As Date?, _
                                           ByVal saldoMese As Decimal, _
                                           ByVal saldoTot As Decimal, _
                                           ByVal aziendaDenominazione As String, _
                                           ByVal aziendaPartitaIVA As String, _
                                           ByVal elaboratoPresso As String, _
                                           ByVal decimaliImporti As Decimal, _
                                           ByRef ownerForm As Form)

        Utilities.CursoreClessidra()

        'DataSource principale
        Dim dtStampaFlussiCassa As New dsLibrocassaNET.StampaFlussiCassaDataTable
        Dim taStampaFlussiCassa As New LibrocassaNET.dsLibrocassaNETTableAdapters.StampaFlussiCassaTableAdapter
        ' The end date goes before the start date in this call; keep the order in step with the
        ' adapter's Fill parameters.
        taStampaFlussiCassa.Fill(dtStampaFlussiCassa, aData, daData)

        'Definisce il DataSource per il Report
        Dim myDataSource As New Microsoft.Reporting.WinForms.ReportDataSource()
        ' This name must match the dataset name declared inside StampaFlussiCassa.rdlc. Add
        ' appends to the data sources already on the LocalReport, including the one set up in the
        ' designer.
        myDataSource.Name = "dsLibrocassaNET_StampaFlussiCassa"
        myDataSource.Value = dtStampaFlussiCassa

        'Definisce il Report
        With rvAnteprima.LocalReport
            ' The report definition must be set before SetParameters, which checks the parameter
            ' names against it. The file found first by GetPathReport is the one used.
            .ReportPath = GetPathReport("StampaFlussiCassa.rdlc") 'Nome completo del Report inclusa la path
            .DataSources.Add(myDataSource) 'Aggiunge il DataSource al Report
            .DisplayName = "Stampa flussi di cassa"

            '---PARAMETRI DEL REPORT
            Dim reportParameters As New List(Of Microsoft.Reporting.WinForms.ReportParameter)
            reportParameters.Add(New Microsoft.Reporting.WinForms.ReportParameter("aziendaDenominazione", aziendaDenominazione))
            reportParameters.Add(New Microsoft.Reporting.WinForms.ReportParameter("aziendaPartitaIVA", aziendaPartitaIVA))
            reportParameters.Add(New Microsoft.Reporting.WinForms.ReportParameter("elaboratoPresso", elaboratoPresso))
            ' Report parameters travel as strings. CStr uses the current culture, so under an
            ' Italian culture 1234.5 becomes "1234,5", and the report has to read it back the same
            ' way. The same holds for saldoMese and saldoTot.
            reportParameters.Add(New Microsoft.Reporting.WinForms.ReportParameter("decimaliImporti", CStr(decimaliImporti)))
            reportParameters.Add(New Microsoft.Reporting.WinForms.ReportParameter("titoloReport", titoloReport))
            ' For 3 December 2012 this gives "03/12/2012"; the "/" is written as the current
            ' culture's date separator.
            reportParameters.Add(New Microsoft.Reporting.WinForms.ReportParameter("daData", Format(daData, "dd/MM/yyyy")))
            reportParameters.Add(New Microsoft.Reporting.WinForms.ReportParameter("aData", Format(aData, "dd/MM/yyyy")))
            reportParameters.Add(New Microsoft.Reporting.WinForms.ReportParameter("saldoMese", CStr(saldoMese)))
            reportParameters.Add(New Microsoft.Reporting.WinForms.ReportParameter("saldoTot", CStr(saldoTot)))

            .SetParameters(reportParameters)
        End With

        'Mostra il Report all'utente
        rvAnteprima.SetDisplayMode(Microsoft.Reporting.WinForms.DisplayMode.PrintLayout)

        rvAnteprima.ZoomMode = Microsoft.Reporting.WinForms.ZoomMode.PageWidth

        rvAnteprima.ShowPromptAreaButton = True

        If ownerForm.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Maximized
        Else
            ' Manual is needed, otherwise the CenterScreen start position set in the designer
            ' overrides Top and Left when the form is shown.
            Me.StartPosition = FormStartPosition.Manual
            Me.Top = ownerForm.Top
            Me.Left = ownerForm.Left
            Me.Width = ownerForm.Width
            Me.Height = ownerForm.Height
        End If

        ' ShowDialog blocks until the preview is closed, so the default cursor comes back only
        ' then.
        Me.ShowDialog(ownerForm)

        Utilities.CursoreDefault()
    End Sub
#End Region


    Private Sub rvAnteprima_RenderingComplete(ByVal sender As Object, ByVal e As Microsoft.Reporting.WinForms.RenderingCompleteEventArgs) Handles rvAnteprima.RenderingComplete
    End Sub

    ''' <summary>
    ''' A new PrinterSettings refers to the default printer. On any error the name is returned as
    ''' "".
    ''' </summary>
    Private Function StampantePredefinita() As String
        Dim myPrinter As New System.Drawing.Printing.PrinterSettings
        Try
            Return myPrinter.PrinterName
        Catch ex As Exception
            Return ""
        Finally
            myPrinter = Nothing
        End Try
    End Function

#Region "FUNZIONI WCF"
    ''' <summary>
    ''' Turns on a rendering extension that LocalReport hides, using reflection on non-public
    ''' members (m_previewService, ListRenderingExtensions, Name, m_isVisible,
    ''' m_isExposedExternally). These names must exist in the loaded ReportViewer assembly. If one
    ''' is missing, GetField, GetMethod or GetProperty returns Nothing and the next line that uses
    ''' it throws.
    ''' </summary>
    Private Sub EnableFormat(ByRef viewer As Microsoft.Reporting.WinForms.ReportViewer, ByVal formatName As String)

        'Get the service field from the report: '
        Dim localReportType As Type = viewer.LocalReport.[GetType]()
        Dim previewService As Reflection.FieldInfo = localReportType.GetField("m_previewService", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public)

        'Call the method "ListRenderingExtensions()" method: '
        Dim previewServiceType As Type = previewService.FieldType
        Dim listRenderingExtensionsMethod As Reflection.MethodInfo = previewServiceType.GetMethod("ListRenderingExtensions", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public)
        Dim obj As Object = previewService.GetValue(viewer.LocalReport)
        Dim extensions As IList = listRenderingExtensionsMethod.Invoke(obj, Nothing)

        'Get the structure and field info’s: '
        Dim extensionType As Type = extensions(0).[GetType]()
        Dim nameProperty As Reflection.PropertyInfo = extensionType.GetProperty("Name", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public)
        Dim extensionObject As Object
        For Each extensionObject In extensions
            ' Names are compared ignoring case. Only the first match is changed, then the method
            ' returns; with no match nothing changes and no error is raised.
            If String.Compare(nameProperty.GetValue(extensionObject, Nothing).ToString(), formatName, True) = 0 Then
                Dim isVisibleField As Reflection.FieldInfo = extensionObject.[GetType]().GetField("m_isVisible", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Dim isExposedExternallyField As Reflection.FieldInfo = extensionObject.[GetType]().GetField("m_isExposedExternally", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                isVisibleField.SetValue(extensionObject, True)
                isExposedExternallyField.SetValue(extensionObject, True)
                Exit Sub
            End If
        Next extensionObject
    End Sub

    ''' <summary>
    ''' Matches the CreateStreamCallback shape used by LocalReport.Render. Creates name.extension,
    ''' replacing any existing file, and leaves the stream open and listed in m_streams; whoever
    ''' starts the render has to close them.
    ''' </summary>
    Private Function CreateStream(ByVal name As String, ByVal fileNameExtension As String, ByVal encoding As System.Text.Encoding, ByVal mimeType As String, ByVal willSeek As Boolean) As System.IO.Stream
        Dim stream As System.IO.Stream = New System.IO.FileStream((name & "." & fileNameExtension), System.IO.FileMode.Create)
        m_streams.Add(stream)
        Return stream
    End Function

    Public Function GetTempFileNameDateTimeBased(ByVal prefix As String, Optional ByVal extension As String = ".tmp") As String
        ' Genera un nome file che sarà sicuramente unico
        ' Ad esempio: DOC_121203184000320032.html 
        '   Anno = 12
        '   Mese = 12 
        '   Giorno = 03
        '   Ora = 18 (da formattare in 24 ore)
        '   Minuto = 40
        '   Secondo = 00 
        '   Millisecondo = 320
        '   Numero casuale per tutela da richieste contemporanee = 032
        Randomize()
        ' Rnd returns a value in [0, 1), so this yields 1 to 999. Two names made in the same
        ' millisecond differ only in this part.
        Dim numeroCasuale As Integer = Int((999 * Rnd()) + 1)
        Dim dataOraCorrente As Date = Now
        ' Mid keeps the last two digits of the year: 2012 becomes "12".
        Return prefix & Mid(Format(dataOraCorrente.Year, "0000"), 3, 2) & _
                        Format(dataOraCorrente.Month, "00") & _
                        Format(dataOraCorrente.Day, "00") & _
                        Format(dataOraCorrente.Hour, "00") & _
                        Format(dataOraCorrente.Minute, "00") & _
                        Format(dataOraCorrente.Second, "00") & _
                        Format(dataOraCorrente.Millisecond, "000") & _
                        Format(numeroCasuale, "000") & _
                        extension
    End Function

    ''' <summary>
    ''' Returns the chosen path, or "" when the user cancels. The extension gets a leading dot if it
    ''' lacks one, e.g. "pdf" becomes ".pdf", so the filter and the proposed name always carry it.
    ''' </summary>
    Private Function BrowseFileNameExport(ByVal extension As String, ByVal filterDescription As String) As String
        '---------------------------------------------------------------------------
        ' Browse e restiuisce dove salvare il file da esportare
        '       extension           Estenzione da usare
        '       filterDescription   Descrizione da utilizzare
        '---------------------------------------------------------------------------
        If Not extension.StartsWith(".") Then extension = "." & extension
        Dim filename As String = GetTempFileNameDateTimeBased("DOC_", extension)

        ' start up the save file common dialog
        Dim dlg As New SaveFileDialog
        ' pathStampe exists here because the constructor and Load both create it.
        dlg.InitialDirectory = pathStampe
        dlg.Filter = filterDescription & " (*" & extension & ")|" & _
            "*" + extension
        dlg.FilterIndex = 2
        dlg.RestoreDirectory = True
        ' FileName is empty on a new dialog, so this only proposes the generated name; the user
        ' may change it.
        dlg.FileName += filename
        dlg.AddExtension = True
        dlg.OverwritePrompt = True

        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Return dlg.FileName
        End If
        Return ""
    End Function

    Private Function ExportXLS(ByVal fileName As String) As Boolean
        '---------------------------------------------------------------------------
        ' L'esportazione XLS dovrebbe funzionare almeno fino a Office 2003
        '---------------------------------------------------------------------------
        Dim deviceInfo As String =
        "<DeviceInfo>" +
        "  <OutputFormat>Excel</OutputFormat>" +
        "</DeviceInfo>"
        Dim warnings() As Microsoft.Reporting.WinForms.Warning = Nothing
        Dim streamids() As String = Nothing
        Dim mimeType As String = Nothing
        Dim encoding As String = Nothing
        Dim extension As String = Nothing

        Try
            Utilities.CursoreClessidra()
            ' The whole report is rendered into memory before anything is written. FileMode.Create
            ' replaces an existing file; the save dialog has already asked before overwriting.
            Dim bytes As Byte() = rvAnteprima.LocalReport.Render("Excel", deviceInfo, mimeType, encoding, extension, streamids, warnings)
            Using fs As New IO.FileStream(fileName, IO.FileMode.Create)
                fs.Write(bytes, 0, bytes.Length)
            End Using
            Utilities.CursoreDefault()
            Return True
        Catch ex As Exception
            ' The cursor is reset on both paths. Returning False keeps the caller from opening the
            ' file.
            Utilities.CursoreDefault()
            Beep()
            MsgBox("Errore non gestito." & vbCrLf & ex.Message, MsgBoxStyle.Information, Me.Text)
            Return False
        End Try

    End Function

    Private Function ExportEMF(ByVal fileName As String) As Boolean
        '---------------------------------------------------------------------------
        ' L'esportazione EMF è un formato di immagine 
        '---------------------------------------------------------------------------
        Dim deviceInfo As String =
            "<DeviceInfo>" +
            "  <OutputFormat>EMF</OutputFormat>" +
            "</DeviceInfo>"
        Dim warnings() As Microsoft.Reporting.WinForms.Warning = Nothing 'Variabile di errore può rimanere nothing, non la uso
        Dim streamids() As String = Nothing 'Variabile che può rimanere nothing perchè produce più file, non la uso
        ' Render returns the MIME type through this argument, so this starting value is replaced.
        Dim mimeType As String = "image/emf" 'Formato del file da esportare
        Dim encoding As String = Nothing  'Encodig del file, in ingresso viene resistituica la stringa di come è stato esportato la stringa forse
        Dim extension As String = Nothing 'Estenzione del file

        Try
            Utilities.CursoreClessidra()
            ' For the "Image" renderer, the OutputFormat in deviceInfo picks EMF, JPEG or TIFF.
            Dim bytes As Byte() = rvAnteprima.LocalReport.Render("Image", deviceInfo, mimeType, encoding, extension, streamids, warnings)
            Using fs As New IO.FileStream(fileName, IO.FileMode.Create)
                fs.Write(bytes, 0, bytes.Length)
            End Using
            Utilities.CursoreDefault()
            Return True
        Catch ex As Exception
            Utilities.CursoreDefault()
            Beep()
            MsgBox("Errore non gestito." & vbCrLf & ex.Message, MsgBoxStyle.Information, Me.Text)
            Return False
        End Try

    End Function

    Private Function ExportJPG(ByVal fileName As String) As Boolean
        Dim deviceInfo As String =
        "<DeviceInfo>" +
        "  <OutputFormat>JPEG</OutputFormat>" +
        "</DeviceInfo>"
        Dim warnings() As Microsoft.Reporting.WinForms.Warning = Nothing 'Variabile di errore può rimanere nothing, non la uso
        Dim streamids() As String = Nothing 'Variabile che può rimanere nothing perchè produce più file, non la uso
        Dim mimeType As String = Nothing 'Formato del file da esportare
        Dim encoding As String = Nothing  'Encodig del file, in ingresso viene resistituica la stringa di come è stato esportato la stringa forse
        Dim extension As String = Nothing 'Estenzione del file

        Try
            Utilities.CursoreClessidra()
            Dim bytes As Byte() = rvAnteprima.LocalReport.Render("Image", deviceInfo, mimeType, encoding, extension, streamids, warnings)
            Using fs As New IO.FileStream(fileName, IO.FileMode.Create)
                fs.Write(bytes, 0, bytes.Length)
            End Using
            Utilities.CursoreDefault()
            Return True
        Catch ex As Exception
            Utilities.CursoreDefault()
            Beep()
            MsgBox("Errore non gestito." & vbCrLf & ex.Message, MsgBoxStyle.Information, Me.Text)
            Return False
        End Try

    End Function

    Private Function ExportTIFF(ByVal fileName As String) As Boolean
        Dim deviceInfo As String =
            "<DeviceInfo>" +
            "  <OutputFormat>TIFF</OutputFormat>" +
            "</DeviceInfo>"
        Dim warnings() As Microsoft.Reporting.WinForms.Warning = Nothing 'Variabile di errore può rimanere nothing, non la uso
        Dim streamids() As String = Nothing 'Variabile che può rimanere nothing perchè produce più file, non la uso
        Dim mimeType As String = Nothing 'Formato del file da esportare
        Dim encoding As String = Nothing  'Encodig del file, in ingresso viene resistituica la stringa di come è stato esportato la stringa forse
        Dim extension As String = Nothing 'Estenzione del file

        Try
            Utilities.CursoreClessidra()
            Dim bytes As Byte() = rvAnteprima.LocalReport.Render("Image", deviceInfo, mimeType, encoding, extension, streamids, warnings)
            Using fs As New IO.FileStream(fileName, IO.FileMode.Create)
                fs.Write(bytes, 0, bytes.Length)
            End Using
            Utilities.CursoreDefault()
            Return True
        Catch ex As Exception
            Utilities.CursoreDefault()
            Beep()
            MsgBox("Errore non gestito." & vbCrLf & ex.Message, MsgBoxStyle.Information, Me.Text)
            Return False
        End Try

    End Function

    Private Function ExportPDF(ByVal fileName As String) As Boolean
        '---------------------------------------------------------------------------
        ' L'esportazione PDF dovrebbe funzionare con Acrobat 4 o superiore.
        '---------------------------------------------------------------------------
        Dim deviceInfo As String =
            "<DeviceInfo>" +
            "  <OutputFormat>PDF</OutputFormat>" +
            "</DeviceInfo>"
        Dim warnings() As Microsoft.Reporting.WinForms.Warning = Nothing 'Variabile di errore può rimanere nothing, non la uso
        Dim streamids() As String = Nothing 'Variabile che può rimanere nothing perchè produce più file, non la uso
        Dim mimeType As String = Nothing 'Formato del file da esportare
        Dim encoding As String = Nothing  'Encodig del file, in ingresso viene resistituica la stringa di come è stato esportato la stringa forse
        Dim extension As String = Nothing 'Estenzione del file

        Try
            Utilities.CursoreClessidra()
            Dim bytes As Byte() = rvAnteprima.LocalReport.Render("PDF", deviceInfo, mimeType, encoding, extension, streamids, warnings)
            Using fs As New IO.FileStream(fileName, IO.FileMode.Create)
                fs.Write(bytes, 0, bytes.Length)
            End Using
            Utilities.CursoreDefault()
            Return True
        Catch ex As Exception
            Utilities.CursoreDefault()
            Beep()
            MsgBox("Errore non gestito." & vbCrLf & ex.Message, MsgBoxStyle.Information, Me.Text)
            Return False
        End Try

    End Function

    Private Function ExportHTML(ByVal fileName As String) As Boolean
        '---------------------------------------------------------------------------
        ' L'esportazione HTML dovrebbe funzionare con Office 2003 o superiore.
        ' La scrittra su documenti di Word genera problemi sull'allineamento che non saranno controllabili in requisiti a linee.
        ' Uso come formato WORD che è sempre stato ottimo e sempre accessibile.
        '---------------------------------------------------------------------------
        Dim deviceInfo As String =
        "<DeviceInfo>" +
        "  <OutputFormat>HTML4.0</OutputFormat>" +
        "</DeviceInfo>"
        Dim warnings() As Microsoft.Reporting.WinForms.Warning = Nothing 'Variabile di errore può rimanere nothing, non la uso
        Dim streamids() As String = Nothing 'Variabile che può rimanere nothing perchè produce più file, non la uso
        Dim mimeType As String = Nothing 'Formato del file da esportare
        Dim encoding As String = Nothing  'Encodig del file, in ingresso viene resistituica la stringa di come è stato esportato la stringa forse
        Dim extension As String = Nothing 'Estenzione del file

        Try
            Utilities.CursoreClessidra()
            Dim bytes As Byte() = rvAnteprima.LocalReport.Render("Word", deviceInfo, mimeType, encoding, extension, streamids, warnings)
            Using fs As New IO.FileStream(fileName, IO.FileMode.Create)
                fs.Write(bytes, 0, bytes.Length)
            End Using
            Utilities.CursoreDefault()
            Return True
        Catch ex As Exception
            Utilities.CursoreDefault()
            Beep()
            MsgBox("Errore non gestito." & vbCrLf & ex.Message, MsgBoxStyle.Information, Me.Text)
            Return False
        End Try

    End Function

    Private Function ExportToWord(ByVal fileName As String) As Boolean
        '---------------------------------------------------------------------------
        ' L'esportazione Word dovrebbe funzionare con Word 2003 o superiore.
        ' La scrittra su documenti di Word genera problemi sull'allineamento che non saranno controllabili in requisiti a linee.
        ' Uso come formato WORD che è sempre stato ottimo e sempre accessibile.
        '---------------------------------------------------------------------------
        Dim deviceInfo As String =
        "<DeviceInfo>" +
        "  <OutputFormat>Word</OutputFormat>" +
        "</DeviceInfo>"
        Dim warnings() As Microsoft.Reporting.WinForms.Warning = Nothing 'Variabile di errore può rimanere nothing, non la uso
        Dim streamids() As String = Nothing 'Variabile che può rimanere nothing perchè produce più file, non la uso
        Dim mimeType As String = Nothing 'Formato del file da esportare
        Dim encoding As String = Nothing  'Encodig del file, in ingresso viene resistituica la stringa di come è stato esportato la stringa forse
        Dim extension As String = Nothing 'Estenzione del file

        Try
            Utilities.CursoreClessidra()
            Dim bytes As Byte() = rvAnteprima.LocalReport.Render("Word", deviceInfo, mimeType, encoding, extension, streamids, warnings)
            Using fs As New IO.FileStream(fileName, IO.FileMode.Create)
                fs.Write(bytes, 0, bytes.Length)
            End Using
            Utilities.CursoreDefault()
            Return True
        Catch ex As Exception
            Utilities.CursoreDefault()
            Beep()
            MsgBox("Errore non gestito." & vbCrLf & ex.Message, MsgBoxStyle.Information, Me.Text)
            Return False
        End Try

    End Function
#End Region

End Class
