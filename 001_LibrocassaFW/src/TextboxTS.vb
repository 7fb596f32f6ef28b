''' <summary>
''' Text box holding a date and time, such as a record's last-change timestamp (TS).
''' </summary>
Public Class TextboxTS
    Inherits TextBoxDate

    Friend Const FORMATO_TS As String = "dd/MM/yyyy HH:mm:ss"

    Protected Overrides ReadOnly Property FormatoData() As String
        Get
            Return FORMATO_TS
        End Get
    End Property

End Class
