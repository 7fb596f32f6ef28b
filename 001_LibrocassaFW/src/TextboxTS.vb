''' <summary>
''' Text box holding a date and time, such as a record's last-change timestamp (TS).
''' </summary>
Public Class TextboxTS
    Inherits TextBoxDate

    Protected Overrides ReadOnly Property FormatoData() As String
        Get
            Return "dd/MM/yyyy HH:mm:ss"
        End Get
    End Property

End Class
