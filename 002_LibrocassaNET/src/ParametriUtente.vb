''' <summary>
''' Holds one user's session settings: name, password, connection title, decimals for amounts
''' (default 2) and three proposed codes.
''' </summary>
Public Class ParametriUtente

    Public Property nomeUtente As String = ""
    Public Property password As String = ""
    Public Property connectionTitle As String = ""
    Public Property numeroDecimaliImporti As Integer = 2
    Public Property sottocontoProposto As String = ""
    Public Property codiceIVAProposto As String = ""
    Public Property contropartitaProposta As String = ""

End Class
