Imports System.IO

''' <summary>
''' An ini file: [sections] of key=value lines, names compared without case.
''' </summary>
Public Class IniHelper

    ''' <summary>
    ''' Maps each section name to its keys and values; both levels ignore case, so [DB] and [db] are
    ''' one section.
    ''' </summary>
    Private ReadOnly sections As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' Reads the file; with merge False the values held before are dropped first.
    ''' </summary>
    Public Sub Load(ByVal fileName As String, Optional ByVal merge As Boolean = False)
        ' With merge True, keys read from the file overwrite those already held and the others
        ' stay.
        If Not merge Then sections.Clear()
        ' Key lines before the first header go under a section with no name.
        Dim section As String = ""
        For Each line As String In File.ReadAllLines(fileName)
            Dim text As String = line.Trim()
            If text.StartsWith("[") AndAlso text.EndsWith("]") Then
                section = text.Substring(1, text.Length - 2).Trim()
            ElseIf text.Contains("=") AndAlso Not text.StartsWith(";") Then
                ' The split is at the first '=' only: "Conn=a=b" gives key "Conn" and value "a=b".
                Dim separator As Integer = text.IndexOf("="c)
                SetKeyValue(section, text.Substring(0, separator).Trim(), text.Substring(separator + 1).Trim())
            End If
        Next
    End Sub

    ''' <summary>
    ''' The value, or "" when the section or the key is missing.
    ''' </summary>
    Public Function GetKeyValue(ByVal section As String, ByVal key As String) As String
        Dim keys As Dictionary(Of String, String) = Nothing
        Dim value As String = Nothing
        If sections.TryGetValue(section, keys) AndAlso keys.TryGetValue(key, value) Then Return value
        Return ""
    End Function

    Public Sub SetKeyValue(ByVal section As String, ByVal key As String, ByVal value As String)
        If Not sections.ContainsKey(section) Then sections(section) = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        sections(section)(key) = value
    End Sub

    Public Sub Save(ByVal fileName As String)
        ' False overwrites the file; each section is written as its header followed by its
        ' key=value lines.
        Using writer As New StreamWriter(fileName, False)
            For Each section As KeyValuePair(Of String, Dictionary(Of String, String)) In sections
                writer.WriteLine("[" & section.Key & "]")
                For Each key As KeyValuePair(Of String, String) In section.Value
                    writer.WriteLine(key.Key & "=" & key.Value)
                Next
            Next
        End Using
    End Sub

End Class
