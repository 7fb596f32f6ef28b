Namespace dsLibrocassaNETTableAdapters

    ''' <summary>
    ''' The cash flows of a period for the print, with the descriptions of their account and VAT
    ''' code.
    ''' </summary>
    Public Class StampaFlussiCassaTableAdapter
        Inherits TableAdapterBase

        ''' <summary>
        ''' The end date comes first, as frmAnteprimaDiStampa passes it.
        ''' </summary>
        Public Function Fill(ByVal dataTable As dsLibrocassaNET.StampaFlussiCassaDataTable, ByVal aData As Date?, ByVal daData As Date?) As Integer
            FillTable(dataTable,
                      "SELECT F.ID, F.DataReg, F.Sottoconto, S.Descrizione AS DescrizioneSottoconto, F.Operazione, F.NumeroDoc, F.DataDoc, " &
                      "F.Entrate, F.Uscite, F.Imponibile, F.CodiceIVA, C.DescrizioneIVA, F.Contropartita " &
                      "FROM (FlussiCassa AS F LEFT JOIN Sottoconti AS S ON F.Sottoconto = S.Sottoconto) LEFT JOIN CodiciIVA AS C ON F.CodiceIVA = C.CodiceIVA " &
                      "WHERE F.DataReg BETWEEN ? AND ? ORDER BY F.DataReg, F.ID", daData, aData)
            Return dataTable.Rows.Count
        End Function

    End Class

End Namespace
