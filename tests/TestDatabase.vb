Imports System.IO
Imports LibrocassaNET

''' <summary>
''' A fresh copy of the program's database template, in a folder of its own, made the database
''' that the program's table adapters use.
''' </summary>
Public Module TestDatabase

    Public Function Fresh() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "librocassa-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Dim database As String = Path.Combine(folder, "LibrocassaNET.mdb")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LibrocassaNET.mdb"), database)
        Dim connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & database & ";Persist Security Info=True"
        Call New ConnectionHelper().SetConnectionString(connectionString)
        Return connectionString
    End Function

End Module
