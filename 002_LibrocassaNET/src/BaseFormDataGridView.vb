Public Class BaseFormDataGridView
    Public Overridable Function SalvaDati(row As DataGridViewRow) As Boolean
        Return False
    End Function

    Public Overridable Function SalvaDati() As Boolean
        Return False
    End Function

    Public Overridable Function CaricaDati() As Boolean
        Return False
    End Function

    Public Overridable Function CancellaDati(row As DataGridViewRow) As Boolean
        Return False
    End Function

End Class
