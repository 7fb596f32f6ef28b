''' <summary>
''' Classe per permettere di visualizzare numeri in formato amgricano nel DataGridView
''' </summary>
Public Class DataGridViewTextBoxNumericColumn
    Inherits DataGridViewColumn
    ''' <summary>
    ''' Costruttore della classe
    ''' </summary>
    Public Sub New()
        ' The base constructor installs a fresh numeric cell as the template, so new rows get
        ' cells cloned from it, and the template already exists when NumeroDecimali is read on the
        ' next line.
        MyBase.New(New DataGridViewTextBoxNumericCell())
        ' NumeroDecimali still reads the new template's 0 here, so the column style gets format
        ' "###,###,###,##0". Later changes to NumeroDecimali do not rebuild this style.
        DefaultCellStyle = DataGridViewStyles.GetNumericFieldStyle(DataGridViewContentAlignment.MiddleRight, NumeroDecimali, True, Nothing)
    End Sub

    ''' <summary>
    ''' DataGridViewCell oggetto che fa da cella
    ''' </summary>
    Public Overrides Property CellTemplate() As DataGridViewCell
        Get
            Return MyBase.CellTemplate
        End Get
        Set(ByVal value As DataGridViewCell)
            ' Nothing is accepted, and so are subclasses of the numeric cell; any other cell type
            ' is rejected.
            If Not value Is Nothing AndAlso Not GetType(DataGridViewTextBoxNumericCell).IsAssignableFrom(value.GetType()) Then
                Throw New InvalidCastException("Must be a DataGridViewTextBoxNumericCell")
            End If
            MyBase.CellTemplate = value
        End Set
    End Property

    ''' <summary>
    ''' Oggetto testbox della cella
    ''' </summary>
    Private ReadOnly Property TextBoxNumericCellTemplate() As DataGridViewTextBoxNumericCell
        Get
            Return CType(CellTemplate, DataGridViewTextBoxNumericCell)
        End Get
    End Property

    ''' <summary>
    ''' The base Clone does not know the validating type, so it is copied by hand. NumeroDecimali is
    ''' carried by the cloned template cell, whose own Clone copies it.
    ''' </summary>
    Public Overrides Function Clone() As Object
        Dim column As DataGridViewTextBoxNumericColumn = CType(MyBase.Clone, DataGridViewTextBoxNumericColumn)
        column.ValidatingType = Me.ValidatingType
        Return column
    End Function
    ' tipo di dato validato dalle celle della colonna
    Dim _validatingType As Type = GetType(Decimal)
    ''' <summary>
    ''' A cell returns this from ValueType only after InitializeEditingControl has linked it to its
    ''' column. Before that, the cell reports Decimal.
    ''' </summary>
    Public Property ValidatingType() As Type
        Get
            Return _validatingType
        End Get
        Set(ByVal Value As Type)
            _validatingType = Value
        End Set
    End Property

    ''' <summary>
    ''' Numero dei decimali della colonna, predefinito 0
    ''' </summary>
    Public Property NumeroDecimali() As Object
        Get
            If TextBoxNumericCellTemplate Is Nothing Then
                Throw New InvalidOperationException("Operation cannot be completed because this DataGridViewColumn does not have a CellTemplate.")
            End If
            Return TextBoxNumericCellTemplate.NumeroDecimali
        End Get
        Set(ByVal value As Object)
            If TextBoxNumericCellTemplate Is Nothing Then
                Throw New InvalidOperationException("Operation cannot be completed because this DataGridViewColumn does not have a CellTemplate.")
            End If
            ' Storing the value on the template makes rows added later start with it.
            TextBoxNumericCellTemplate.NumeroDecimali = value

            If Not Me.DataGridView Is Nothing Then
                Dim dataGridViewRows As DataGridViewRowCollection = Me.DataGridView.Rows
                Dim rowCount As Integer = dataGridViewRows.Count
                For rowIndex As Integer = 0 To rowCount - 1
                    ' SharedRow reads the row without unsharing it, so the index is passed
                    ' explicitly. SetNumeroDecimali also updates the open editor when it is on
                    ' that row.
                    Dim dataGridViewRow As DataGridViewRow = dataGridViewRows.SharedRow(rowIndex)
                    Dim dataGridViewCell As DataGridViewTextBoxNumericCell = CType(dataGridViewRow.Cells(Name), DataGridViewTextBoxNumericCell)
                    If Not dataGridViewCell Is Nothing Then
                        dataGridViewCell.SetNumeroDecimali(rowIndex, value)
                    End If
                    ' Repainting makes GetFormattedValue redraw the existing values with the new
                    ' decimal count.
                    Me.DataGridView.InvalidateColumn(Me.Index)
                Next rowIndex
            End If

        End Set
    End Property

End Class
