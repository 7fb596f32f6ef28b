''' <summary>
''' Typed DataSet of the LibrocassaNET database: the tables that the table adapters fill, with typed
''' rows for the tables whose rows the program reads and writes by field.
''' </summary>
Partial Public Class dsLibrocassaNET
    Inherits DataSet

    ''' <summary>
    ''' Base of the typed tables: the columns given by the table, Count and the typed Item.
    ''' </summary>
    Public MustInherit Class TypedTable(Of TRow As DataRow)
        Inherits DataTable

        ''' <summary>
        ''' columns is a comma list paired with types by position; a space after a comma becomes
        ''' part of the name. E.g. "CodiceIVA,DescrizioneIVA,AliquotaIVA,TS" with String, String,
        ''' Decimal and Date gives four typed columns.
        ''' </summary>
        Protected Sub New(ByVal name As String, ByVal columns As String, ByVal ParamArray types() As Type)
            TableName = name
            Dim names() As String = columns.Split(","c)
            For i As Integer = 0 To names.Length - 1
                ' names(i) takes types(i): fewer types than names throws IndexOutOfRangeException,
                ' and extra types are ignored.
                Me.Columns.Add(names(i), types(i))
            Next
        End Sub

        ''' <summary>
        ''' DataTable has no Count of its own; this lets callers write dt.Count for the number of
        ''' rows, as CodiciIVA does.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The default property makes dt(0) the first row already typed; the cast holds because
        ''' each subclass builds its rows as TRow, and an index past the last row throws as
        ''' Rows(index) does.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As TRow
            Get
                Return CType(Rows(index), TRow)
            End Get
        End Property

        ''' <summary>
        ''' GetRowType tells DataTable the class of its rows; with TRow as DataRow, as in
        ''' StampaFlussiCassaDataTable, the rows stay plain.
        ''' </summary>
        Protected Overrides Function GetRowType() As Type
            Return GetType(TRow)
        End Function
    End Class

    ''' <summary>
    ''' Thirteen columns read and written through FlussiCassaRow; DataReg and DataDoc are the only
    ''' fields it can set to null.
    ''' </summary>
    Public Class FlussiCassaDataTable
        Inherits TypedTable(Of FlussiCassaRow)

        Public Sub New()
            ' Names and types pair by position: ID Integer, DataReg Date, Utente and Operazione
            ' String, Entrate and Uscite Decimal, NumeroDoc String, DataDoc Date, CodiceIVA
            ' String, TS Date, Sottoconto and Contropartita String, Imponibile Decimal.
            MyBase.New("FlussiCassa", "ID,DataReg,Utente,Operazione,Entrate,Uscite,NumeroDoc,DataDoc,CodiceIVA,TS,Sottoconto,Contropartita,Imponibile",
                       GetType(Integer), GetType(Date), GetType(String), GetType(String), GetType(Decimal), GetType(Decimal), GetType(String), GetType(Date), GetType(String), GetType(Date), GetType(String), GetType(String), GetType(Decimal))
        End Sub

        ''' <summary>
        ''' NewRow goes through NewRowFromBuilder, so the cast to FlussiCassaRow holds; the row
        ''' stays detached until AddFlussiCassaRow.
        ''' </summary>
        Public Function NewFlussiCassaRow() As FlussiCassaRow
            Return CType(NewRow(), FlussiCassaRow)
        End Function

        ''' <summary>
        ''' The row must come from this table's NewFlussiCassaRow; a row of another table, or one
        ''' already added, makes Rows.Add throw.
        ''' </summary>
        Public Sub AddFlussiCassaRow(ByVal row As FlussiCassaRow)
            Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Without this override NewRow would build a plain DataRow and the cast in
        ''' NewFlussiCassaRow would fail.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New FlussiCassaRow(builder)
        End Function
    End Class

    Public Class FlussiCassaRow
        Inherits DataRow

        ''' <summary>
        ''' Friend, and it takes a DataRowBuilder: rows come only from the table's own NewRow.
        ''' </summary>
        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property ID() As Integer
            Get
                ' Every getter casts the stored value, so reading a field that holds DBNull throws
                ' InvalidCastException.
                Return CType(Me("ID"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("ID") = value
            End Set
        End Property

        Public Property DataReg() As Date
            Get
                Return CType(Me("DataReg"), Date)
            End Get
            Set(ByVal value As Date)
                Me("DataReg") = value
            End Set
        End Property

        ''' <summary>
        ''' Afterwards DataReg holds DBNull, so the DataReg getter throws until a date is set again.
        ''' </summary>
        Public Sub SetDataRegNull()
            Me("DataReg") = DBNull.Value
        End Sub

        Public Property Utente() As String
            Get
                Return CType(Me("Utente"), String)
            End Get
            Set(ByVal value As String)
                Me("Utente") = value
            End Set
        End Property

        Public Property Operazione() As String
            Get
                Return CType(Me("Operazione"), String)
            End Get
            Set(ByVal value As String)
                Me("Operazione") = value
            End Set
        End Property

        Public Property Entrate() As Decimal
            Get
                Return CType(Me("Entrate"), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me("Entrate") = value
            End Set
        End Property

        Public Property Uscite() As Decimal
            Get
                Return CType(Me("Uscite"), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me("Uscite") = value
            End Set
        End Property

        Public Property NumeroDoc() As String
            Get
                Return CType(Me("NumeroDoc"), String)
            End Get
            Set(ByVal value As String)
                Me("NumeroDoc") = value
            End Set
        End Property

        Public Property DataDoc() As Date
            Get
                Return CType(Me("DataDoc"), Date)
            End Get
            Set(ByVal value As Date)
                Me("DataDoc") = value
            End Set
        End Property

        Public Sub SetDataDocNull()
            Me("DataDoc") = DBNull.Value
        End Sub

        Public Property CodiceIVA() As String
            Get
                Return CType(Me("CodiceIVA"), String)
            End Get
            Set(ByVal value As String)
                Me("CodiceIVA") = value
            End Set
        End Property

        ''' <summary>
        ''' TS holds the row's last-change time, the kind of stamp CodiciIVA compares before it
        ''' updates a row.
        ''' </summary>
        Public Property TS() As Date
            Get
                Return CType(Me("TS"), Date)
            End Get
            Set(ByVal value As Date)
                Me("TS") = value
            End Set
        End Property

        Public Property Sottoconto() As String
            Get
                Return CType(Me("Sottoconto"), String)
            End Get
            Set(ByVal value As String)
                Me("Sottoconto") = value
            End Set
        End Property

        Public Property Contropartita() As String
            Get
                Return CType(Me("Contropartita"), String)
            End Get
            Set(ByVal value As String)
                Me("Contropartita") = value
            End Set
        End Property

        Public Property Imponibile() As Decimal
            Get
                Return CType(Me("Imponibile"), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me("Imponibile") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Four columns: Utente, Parametro and Valore as strings and TS as a date; ParametriRow has no
    ''' null tests, so each getter throws on DBNull.
    ''' </summary>
    Public Class ParametriDataTable
        Inherits TypedTable(Of ParametriRow)

        Public Sub New()
            MyBase.New("Parametri", "Utente,Parametro,Valore,TS",
                       GetType(String), GetType(String), GetType(String), GetType(Date))
        End Sub

        Public Function NewParametriRow() As ParametriRow
            Return CType(NewRow(), ParametriRow)
        End Function

        Public Sub AddParametriRow(ByVal row As ParametriRow)
            Rows.Add(row)
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New ParametriRow(builder)
        End Function
    End Class

    Public Class ParametriRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property Utente() As String
            Get
                Return CType(Me("Utente"), String)
            End Get
            Set(ByVal value As String)
                Me("Utente") = value
            End Set
        End Property

        Public Property Parametro() As String
            Get
                Return CType(Me("Parametro"), String)
            End Get
            Set(ByVal value As String)
                Me("Parametro") = value
            End Set
        End Property

        ''' <summary>
        ''' Valore is text whatever Parametro names, so a number or a date kept here has to be
        ''' converted by whoever reads it.
        ''' </summary>
        Public Property Valore() As String
            Get
                Return CType(Me("Valore"), String)
            End Get
            Set(ByVal value As String)
                Me("Valore") = value
            End Set
        End Property

        Public Property TS() As Date
            Get
                Return CType(Me("TS"), Date)
            End Get
            Set(ByVal value As Date)
                Me("TS") = value
            End Set
        End Property
    End Class

    Public Class ParametriGriglieDataTable
        Inherits TypedTable(Of ParametriGriglieRow)

        Public Sub New()
            ' Ten columns by position: Posizione and Larghezza Integer, SolaLettura and Visibile
            ' Boolean, TS Date, the rest String.
            MyBase.New("ParametriGriglie", "Utente,NomeGriglia,NomeColonna,Posizione,EtichettaPersonalizzata,SolaLettura,Visibile,Larghezza,Formula,TS",
                       GetType(String), GetType(String), GetType(String), GetType(Integer), GetType(String), GetType(Boolean), GetType(Boolean), GetType(Integer), GetType(String), GetType(Date))
        End Sub

        Public Function NewParametriGriglieRow() As ParametriGriglieRow
            Return CType(NewRow(), ParametriGriglieRow)
        End Function

        Public Sub AddParametriGriglieRow(ByVal row As ParametriGriglieRow)
            Rows.Add(row)
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New ParametriGriglieRow(builder)
        End Function
    End Class

    Public Class ParametriGriglieRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property Utente() As String
            Get
                Return CType(Me("Utente"), String)
            End Get
            Set(ByVal value As String)
                Me("Utente") = value
            End Set
        End Property

        Public Property NomeGriglia() As String
            Get
                Return CType(Me("NomeGriglia"), String)
            End Get
            Set(ByVal value As String)
                Me("NomeGriglia") = value
            End Set
        End Property

        Public Property NomeColonna() As String
            Get
                Return CType(Me("NomeColonna"), String)
            End Get
            Set(ByVal value As String)
                Me("NomeColonna") = value
            End Set
        End Property

        ''' <summary>
        ''' Posizione and Larghezza have no IsNull test, so a DBNull in either throws when read.
        ''' </summary>
        Public Property Posizione() As Integer
            Get
                Return CType(Me("Posizione"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("Posizione") = value
            End Set
        End Property

        Public Property EtichettaPersonalizzata() As String
            Get
                Return CType(Me("EtichettaPersonalizzata"), String)
            End Get
            Set(ByVal value As String)
                Me("EtichettaPersonalizzata") = value
            End Set
        End Property

        ''' <summary>
        ''' SolaLettura and Visibile are Boolean columns; a DBNull in either throws when read.
        ''' </summary>
        Public Property SolaLettura() As Boolean
            Get
                Return CType(Me("SolaLettura"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("SolaLettura") = value
            End Set
        End Property

        Public Property Visibile() As Boolean
            Get
                Return CType(Me("Visibile"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("Visibile") = value
            End Set
        End Property

        Public Property Larghezza() As Integer
            Get
                Return CType(Me("Larghezza"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("Larghezza") = value
            End Set
        End Property

        Public Property Formula() As String
            Get
                Return CType(Me("Formula"), String)
            End Get
            Set(ByVal value As String)
                Me("Formula") = value
            End Set
        End Property

        Public Property TS() As Date
            Get
                Return CType(Me("TS"), Date)
            End Get
            Set(ByVal value As Date)
                Me("TS") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Three columns; SottocontiRow offers IsDescrizioneNull and IsTSNull to test before reading.
    ''' </summary>
    Public Class SottocontiDataTable
        Inherits TypedTable(Of SottocontiRow)

        Public Sub New()
            MyBase.New("Sottoconti", "Sottoconto,Descrizione,TS",
                       GetType(String), GetType(String), GetType(Date))
        End Sub

        Public Function NewSottocontiRow() As SottocontiRow
            Return CType(NewRow(), SottocontiRow)
        End Function

        Public Sub AddSottocontiRow(ByVal row As SottocontiRow)
            Rows.Add(row)
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New SottocontiRow(builder)
        End Function
    End Class

    Public Class SottocontiRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property Sottoconto() As String
            Get
                Return CType(Me("Sottoconto"), String)
            End Get
            Set(ByVal value As String)
                Me("Sottoconto") = value
            End Set
        End Property

        Public Property Descrizione() As String
            Get
                Return CType(Me("Descrizione"), String)
            End Get
            Set(ByVal value As String)
                Me("Descrizione") = value
            End Set
        End Property

        ''' <summary>
        ''' Test this before reading Descrizione, whose getter throws when the field is DBNull.
        ''' </summary>
        Public Function IsDescrizioneNull() As Boolean
            Return IsNull("Descrizione")
        End Function

        Public Property TS() As Date
            Get
                Return CType(Me("TS"), Date)
            End Get
            Set(ByVal value As Date)
                Me("TS") = value
            End Set
        End Property

        Public Function IsTSNull() As Boolean
            Return IsNull("TS")
        End Function
    End Class

    Public Class UtentiDataTable
        Inherits TypedTable(Of UtentiRow)

        Public Sub New()
            ' IndTipologia is an Int16 column, matching the Short returned by its property.
            MyBase.New("Utenti", "Utente,Password,NomeCompleto,IndTipologia,TS",
                       GetType(String), GetType(String), GetType(String), GetType(Short), GetType(Date))
        End Sub

        Public Function NewUtentiRow() As UtentiRow
            Return CType(NewRow(), UtentiRow)
        End Function

        Public Sub AddUtentiRow(ByVal row As UtentiRow)
            Rows.Add(row)
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New UtentiRow(builder)
        End Function
    End Class

    Public Class UtentiRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property Utente() As String
            Get
                Return CType(Me("Utente"), String)
            End Get
            Set(ByVal value As String)
                Me("Utente") = value
            End Set
        End Property

        Public Property Password() As String
            Get
                Return CType(Me("Password"), String)
            End Get
            Set(ByVal value As String)
                Me("Password") = value
            End Set
        End Property

        ''' <summary>
        ''' Every column but Utente has an Is...Null test in UtentiRow.
        ''' </summary>
        Public Function IsPasswordNull() As Boolean
            Return IsNull("Password")
        End Function

        Public Property NomeCompleto() As String
            Get
                Return CType(Me("NomeCompleto"), String)
            End Get
            Set(ByVal value As String)
                Me("NomeCompleto") = value
            End Set
        End Property

        Public Function IsNomeCompletoNull() As Boolean
            Return IsNull("NomeCompleto")
        End Function

        Public Property IndTipologia() As Short
            Get
                Return CType(Me("IndTipologia"), Short)
            End Get
            Set(ByVal value As Short)
                Me("IndTipologia") = value
            End Set
        End Property

        Public Function IsIndTipologiaNull() As Boolean
            Return IsNull("IndTipologia")
        End Function

        Public Property TS() As Date
            Get
                Return CType(Me("TS"), Date)
            End Get
            Set(ByVal value As Date)
                Me("TS") = value
            End Set
        End Property

        Public Function IsTSNull() As Boolean
            Return IsNull("TS")
        End Function
    End Class

    Public Class CodiciIVADataTable
        Inherits TypedTable(Of CodiciIVARow)

        Public Sub New()
            ' Four columns: CodiceIVA and DescrizioneIVA String, AliquotaIVA Decimal, TS Date, the
            ' fields CodiciIVA sets before InsertCustom and UpdateCustom.
            MyBase.New("CodiciIVA", "CodiceIVA,DescrizioneIVA,AliquotaIVA,TS",
                       GetType(String), GetType(String), GetType(Decimal), GetType(Date))
        End Sub

        Public Function NewCodiciIVARow() As CodiciIVARow
            Return CType(NewRow(), CodiciIVARow)
        End Function

        Public Sub AddCodiciIVARow(ByVal row As CodiciIVARow)
            Rows.Add(row)
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New CodiciIVARow(builder)
        End Function
    End Class

    Public Class CodiciIVARow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property CodiceIVA() As String
            Get
                Return CType(Me("CodiceIVA"), String)
            End Get
            Set(ByVal value As String)
                Me("CodiceIVA") = value
            End Set
        End Property

        Public Property DescrizioneIVA() As String
            Get
                Return CType(Me("DescrizioneIVA"), String)
            End Get
            Set(ByVal value As String)
                Me("DescrizioneIVA") = value
            End Set
        End Property

        ''' <summary>
        ''' CodiciIVARow has Is...Null tests for every column but CodiceIVA, and no Set...Null
        ''' method.
        ''' </summary>
        Public Function IsDescrizioneIVANull() As Boolean
            Return IsNull("DescrizioneIVA")
        End Function

        Public Property AliquotaIVA() As Decimal
            Get
                Return CType(Me("AliquotaIVA"), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me("AliquotaIVA") = value
            End Set
        End Property

        Public Function IsAliquotaIVANull() As Boolean
            Return IsNull("AliquotaIVA")
        End Function

        Public Property TS() As Date
            Get
                ' CodiciIVA.Update reads the stored TS through Utilities.CheckDBNull on the raw
                ' field rather than through this getter, which would throw on DBNull.
                Return CType(Me("TS"), Date)
            End Get
            Set(ByVal value As Date)
                Me("TS") = value
            End Set
        End Property

        Public Function IsTSNull() As Boolean
            Return IsNull("TS")
        End Function
    End Class

    ''' <summary>
    ''' No typed row here: TRow is DataRow, so rows are read by column name and no NewRowFromBuilder
    ''' override is needed.
    ''' </summary>
    Public Class StampaFlussiCassaDataTable
        Inherits TypedTable(Of DataRow)

        Public Sub New()
            ' Thirteen names with thirteen types; next to FlussiCassa it adds
            ' DescrizioneSottoconto and DescrizioneIVA and has no Utente or TS.
            MyBase.New("StampaFlussiCassa", "ID,DataReg,Sottoconto,DescrizioneSottoconto,Operazione,NumeroDoc,DataDoc,Entrate,Uscite,Imponibile,CodiceIVA,DescrizioneIVA,Contropartita",
                       GetType(Integer), GetType(Date), GetType(String), GetType(String), GetType(String), GetType(String), GetType(Date), GetType(Decimal), GetType(Decimal), GetType(Decimal), GetType(String), GetType(String), GetType(String))
        End Sub
    End Class

End Class
