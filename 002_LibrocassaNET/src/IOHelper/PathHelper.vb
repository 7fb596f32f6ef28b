' Static helpers for files and URLs: create a directory if it is missing, pick an unused file name
' by adding a counter, test whether a file is locked, and test whether a URL can be opened. The
' methods share no state, and two of them report failures in a message box instead of throwing.
Imports System.IO
Imports System.Net


Namespace IOHelper
Public Class PathHelper

    Public Shared Function ForceExistsPath(ByVal requiredPath As String) As Boolean
        Try
            If Directory.Exists(requiredPath) Then
                Return True
            End If
            ' CreateDirectory also creates any missing parent folders. Any exception beeps, shows
            ' its message and returns False instead of propagating.
            Directory.CreateDirectory(requiredPath)
            Return True
        Catch ex As Exception
            Beep()
            MsgBox(ex.Message, MsgBoxStyle.Information, "Metodo ForceExistsPath")
            Return False
        End Try
    End Function

    Public Shared Function GetFileNameVerifingIfExists(ByVal requiredFileName As String) As String
        Dim countDuplicate As Integer = 0
        Dim newFileName As String = requiredFileName

        While File.Exists(newFileName)
            countDuplicate += 1
            ' The counter goes after the whole name, extension included: if "a.txt" exists the
            ' result is "a.txt(1)", then "a.txt(2)" if that exists too.
            newFileName = String.Format("{0}({1})", requiredFileName, countDuplicate.ToString())
        End While

        Return newFileName

    End Function

    Public Shared Function IsFileInUse(ByVal nomefile As String) As Boolean
        If File.Exists(nomefile) Then
            Try
                ' Opening with FileShare.None fails while any other handle is open. Every
                ' exception, including access denied on a read-only file, counts as in use, and a
                ' missing file counts as not in use.
                Dim fs As New FileStream(nomefile, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                fs.Close()
                Return False
            Catch ex As Exception
                Return True
            End Try
        End If
        Return False

    End Function

    Public Shared Function WebFileExists(ByVal url As String) As Boolean
        Try
            Using client As New WebClient()
                ' OpenRead succeeds only if the server answers. Any failure, such as a 404
                ' WebException, shows a message box and returns False.
                Dim stream As Stream = client.OpenRead(url)
                stream.Close()
            End Using
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Metodo WebFileExists")
            Return False
        End Try

        Return True
    End Function

End Class
End Namespace
