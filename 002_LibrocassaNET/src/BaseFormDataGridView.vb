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

    ''' <summary>
    ''' Mono's ContainerControl.Validate is not implemented (it validates nothing and returns True),
    ''' while .NET's validation of the active control makes a grid being typed in end its edit: the
    ''' grid that holds the active control ends it here, then the form validates as it does.
    ''' </summary>
    Public Shadows Function Validate() As Boolean
        Dim attivo As Control = Me.ActiveControl
        Do While TypeOf attivo Is ContainerControl AndAlso CType(attivo, ContainerControl).ActiveControl IsNot Nothing
            attivo = CType(attivo, ContainerControl).ActiveControl
        Loop
        Do While attivo IsNot Nothing AndAlso Not TypeOf attivo Is DataGridView
            attivo = attivo.Parent
        Loop
        If attivo IsNot Nothing AndAlso Not CType(attivo, DataGridView).EndEdit() Then Return False
        Return MyBase.Validate()
    End Function

End Class
