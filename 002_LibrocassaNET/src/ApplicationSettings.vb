' Stores one connection string as XML in a file under the current working directory by serializing
' this class itself. Setting a different value raises a change flag that gates saving; loading
' deserializes a throwaway instance and copies its string across.
Imports System.Xml.Serialization
Imports System.IO
Public Class ApplicationSettings
    Private appSettingsChanged As Boolean

    Private m_ConnectionString As String
    Public Property ConnectionString() As String
        Get
            Return m_ConnectionString
        End Get
        Set(ByVal value As String)
            ' VB's <> treats Nothing and an empty string as equal, so neither replaces the other
            ' or marks a change.
            If value <> m_ConnectionString Then
                m_ConnectionString = value
                appSettingsChanged = True
            End If
        End Set
    End Property
    Public Function SaveAppSettings() As Boolean
        If appSettingsChanged Then
            Dim sm As XmlSerializer = Nothing
            Dim writer As TextWriter = Nothing
            Try
                sm = New XmlSerializer(GetType(ApplicationSettings))
                ' False truncates any existing file.
                writer = New StreamWriter(".\SpecialSettings.config", False)
                sm.Serialize(writer, Me)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                Return False
            Finally
                If writer IsNot Nothing Then
                    writer.Close()
                End If
            End Try
        End If
        ' Returns whether anything had changed and was written. The flag is never cleared, so
        ' every later call rewrites the file.
        Return appSettingsChanged
    End Function
    Public Function LoadAppSettings() As Boolean
        Dim xsSettings As XmlSerializer = Nothing
        Dim fs As FileStream = Nothing
        Dim loadOk As Boolean = False
        Try
            xsSettings = New XmlSerializer(GetType(ApplicationSettings))
            Dim fi As New FileInfo(".\SpecialSettings.config")
            ' A missing file is not an error: the current value is kept and False is returned.
            If fi.Exists Then
                fs = fi.OpenRead()
                Dim dummyConfig As ApplicationSettings = DirectCast(xsSettings.Deserialize(fs), ApplicationSettings)
                ' Writing the field, not the property, keeps a load from raising the change flag.
                m_ConnectionString = dummyConfig.ConnectionString
                loadOk = True
            End If
        Catch ex As Exception
            ' On a read or parse failure the current value stays unchanged.
            MessageBox.Show(ex.Message)
        Finally
            If fs IsNot Nothing Then
                fs.Close()
            End If
        End Try

        Return loadOk
    End Function
    Public Function ReloadAppSettings() As Boolean
        Return LoadAppSettings()
    End Function
End Class
