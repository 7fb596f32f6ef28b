Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports LibrocassaNET

''' <summary>
''' STAMPA of the main window: the print preview of the month's cash flows, and its exports.
''' </summary>
Public Class PrintTests
    Implements IDisposable

    Private ReadOnly _driver As New DialogDriver
    ''' <summary>
    ''' Taken before the constructor changes the current folder, so Dispose can put it back and
    ''' later tests resolve relative paths from the same place.
    ''' </summary>
    Private ReadOnly _cartellaIniziale As String = Environment.CurrentDirectory
    Private _form As frmMainForm

    Public Sub New()
        ' With the Italian culture amounts are written with a decimal comma, which expected texts
        ' such as "54,5" and "100,00" rely on.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("it-IT")
        ' Each test works on its own new copy of the template database, to which the rows below
        ' are added.
        TestDatabase.Fresh()
        ' The preview looks for Reports\StampaFlussiCassa.rdlc under the current folder, as the
        ' program does when started from its own folder.
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        Call New Sottoconti().Insert("CASSA", "Cassa contanti")
        Dim flussi As New FlussiCassa
        ' Rows 1 to 3 fall on the month's first, second and last day; row 4 falls on the last day
        ' of the previous month, so it is left out of the listed rows but still counts toward the
        ' running total.
        Dim primo As New Date(Today.Year, Today.Month, 1)
        flussi.Insert(1, primo, "CASSA", "Incasso", 100D, 0D, "F1", Nothing, 0D, "", "", "admin")
        flussi.Insert(2, primo.AddDays(1), "CASSA", "Affitto", 0D, 40D, "", Nothing, 0D, "", "", "admin")
        flussi.Insert(3, primo.AddMonths(1).AddDays(-1), "CASSA", "Cancelleria", 0D, 5.5D, "", Nothing, 0D, "", "", "admin")
        flussi.Insert(4, primo.AddDays(-1), "CASSA", "Mese prima", 7D, 0D, "", Nothing, 0D, "", "", "admin")
        ' A demo activation that has not yet expired; the elaboratoPresso text asserted below is
        ' the one the preview shows with it.
        _form = New frmMainForm(New ParametriUtente With {.nomeUtente = "admin"}, New ParametriAttivazione With {.IsInDemoMode = True, .ExpirationDateDemo = Today.AddDays(30)})
        _form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _driver.Dispose()
        Chiudi(_form)
        Environment.CurrentDirectory = _cartellaIniziale
    End Sub

    <Fact>
    Public Sub Stampa_ShowsTheMonthsRowsAndParameters()
        Dim righe As New dsLibrocassaNET.StampaFlussiCassaDataTable
        Dim primo As New Date(Today.Year, Today.Month, 1)
        ' Filled with the month's last day and then its first day: rows 1 to 3 come back in ID
        ' order and the previous month's row 4 does not.
        Call New dsLibrocassaNETTableAdapters.StampaFlussiCassaTableAdapter().Fill(righe, primo.AddMonths(1).AddDays(-1), primo)
        Assert.Equal({1, 2, 3}, From r As DataRow In righe.Rows Select CInt(r("ID")))
        Assert.Equal("Cassa contanti", righe.Rows(0)("DescrizioneSottoconto"))

        Dim mostrato As String = ""
        ' Reads the rendered report as the text of rvAnteprima's first child control, then closes
        ' the preview.
        _driver.OnForm = Sub(f)
                             mostrato = Campo(Of Control)(f, "rvAnteprima").Controls(0).Text
                             f.Close()
                         End Sub
        ' The menu text with its mnemonic ampersand; the export test opens the same preview with
        ' "STAMPA".
        _form.EseguiComando("S&tampa")
        Assert.Empty(_driver.Messages)
        Assert.StartsWith("Stampa flussi di cassa", mostrato)
        Assert.Contains("elaboratoPresso: ELABORATO PRESSO : LICENZA NON VALIDA", mostrato)
        ' Month balance: 100 in, with 40 and 5,5 out, gives 54,5; adding the 7 from the previous
        ' month gives the total of 61,5.
        Assert.Contains("saldoMese: 54,5", mostrato)
        Assert.Contains("saldoTot: 61,5", mostrato)
        ' Row 1's line holds the ID, a date, the account code and description, the operation and
        ' document number F1, then income and expense with two decimals.
        Assert.Matches("\n1 +\S+ +CASSA +Cassa contanti +Incasso +F1 +100,00 +0,00 ", mostrato)
        Assert.Contains(" Cancelleria ", mostrato)
        Assert.DoesNotContain("Mese prima", mostrato)
    End Sub

    <Fact>
    Public Sub Esporta_WritesTheRenderedReportToTheChosenFile()
        ' A new folder for each run, so no file left by another run can satisfy the checks.
        Dim cartella As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(cartella)
        Dim esportazioni As New Dictionary(Of String, String) From {{"EXCEL", "stampa.xls"}, {"WORD", "stampa.doc"}, {"ACROBAT", "stampa.pdf"}, {"JPG", "stampa.jpg"}, {"TIFF", "stampa.tif"}, {"EMF", "stampa.emf"}}
        _driver.OnForm = Sub(f)
                             For Each esportazione As KeyValuePair(Of String, String) In esportazioni
                                 ' Each export takes the next queued file name, so the name for
                                 ' this format is queued just before its command.
                                 _driver.FileNames.Enqueue(Path.Combine(cartella, esportazione.Value))
                                 Try
                                     CType(f, frmAnteprimaDiStampa).EseguiComando(esportazione.Key)
                                 Catch ex As ComponentModel.Win32Exception
                                     ' Mono finds no desktop program to open the file with.
                                 End Try
                             Next
                             f.Close()
                         End Sub
        _form.EseguiComando("STAMPA")
        ' The Excel file is checked as tab-separated text, the PDF by its header and the Word file
        ' as RTF.
        Assert.Contains(vbTab & "Affitto" & vbTab, File.ReadAllText(Path.Combine(cartella, "stampa.xls")))
        Assert.StartsWith("%PDF-1.4", File.ReadAllText(Path.Combine(cartella, "stampa.pdf")))
        Assert.StartsWith("{\rtf1", File.ReadAllText(Path.Combine(cartella, "stampa.doc")))
        For Each immagine As KeyValuePair(Of String, Imaging.ImageFormat) In New Dictionary(Of String, Imaging.ImageFormat) From {
                {"stampa.jpg", Imaging.ImageFormat.Jpeg}, {"stampa.tif", Imaging.ImageFormat.Tiff}, {"stampa.emf", Imaging.ImageFormat.Png}}
            Using pagina As Image = Image.FromFile(Path.Combine(cartella, immagine.Key))
                Assert.Equal(immagine.Value, pagina.RawFormat)
            End Using
        Next
    End Sub

End Class
