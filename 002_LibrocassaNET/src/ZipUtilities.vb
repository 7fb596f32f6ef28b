' Writes a folder tree into a zip file. ZipFolder opens the output stream, sets compression and
' password, and computes how many characters of each path to strip. CompressFolder then walks the
' tree depth-first, adding each file under its path relative to the root.
Imports ICSharpCode.SharpZipLib
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports System.IO

Module ZipUtilities
    Public Sub ZipFolder(ByVal folderName As String, ByVal outPathname As String, Optional ByVal password As String = Nothing)
        Dim fsOut As FileStream = File.Create(outPathname)
        Dim zipStream As New ZipOutputStream(fsOut)
        zipStream.SetLevel(3)
        zipStream.Password = password
        ' This is how many leading characters to drop so entry names are relative. For "C:\data"
        ' (7 chars) it is 8, so "C:\data\sub\a.txt" becomes "sub\a.txt".
        Dim folderOffset As Integer = folderName.Length + (If(folderName.EndsWith("\"), 0, 1))
        Try
            CompressFolder(folderName, zipStream, folderOffset)
        Finally
            zipStream.IsStreamOwner = True
            ' Makes the Close also Close the underlying stream
            zipStream.Close()
        End Try
    End Sub

    Private Sub CompressFolder(ByVal path As String, ByVal zipStream As ZipOutputStream, ByVal folderOffset As Integer)
        Dim files As String() = Directory.GetFiles(path)

        For Each filename As String In files
            Dim fi As New FileInfo(filename)
            Dim entryName As String = filename.Substring(folderOffset)
            ' CleanName turns backslashes into the forward slashes zip names use. Only files get
            ' entries, so empty folders are not stored in the archive.
            entryName = ZipEntry.CleanName(entryName)
            Dim newEntry As New ZipEntry(entryName)
            newEntry.DateTime = fi.LastWriteTime
            newEntry.Size = fi.Length
            zipStream.PutNextEntry(newEntry)
            Dim buffer As Byte() = New Byte(4095) {}
            Using streamReader As FileStream = File.OpenRead(filename)
                StreamUtils.Copy(streamReader, zipStream, buffer)
            End Using
            zipStream.CloseEntry()
        Next
        Dim folders As String() = Directory.GetDirectories(path)

        For Each folder As String In folders
            CompressFolder(folder, zipStream, folderOffset)
        Next
    End Sub
End Module
