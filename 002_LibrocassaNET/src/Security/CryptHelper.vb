Imports System.Security.Cryptography
Imports System.Text
Imports System.IO
Namespace Security
Public Class CryptHelper

    Private lbtVector As Byte() = New Byte(7) {240, 3, 45, 29, 0, 76, &HAD, 59}
    Private lscryptoKey As String = "CHANGE_ME_CRYPTO_KEY"

    Public Shared Function getMD5Hash(ByVal strToHash As String) As String
        Dim md5Obj As New MD5CryptoServiceProvider()
        Dim bytesToHash() As Byte = System.Text.Encoding.ASCII.GetBytes(strToHash)

        bytesToHash = md5Obj.ComputeHash(bytesToHash)

        Dim strResult As String = ""

        For Each b As Byte In bytesToHash
            strResult += b.ToString("x2")
        Next

        Return strResult
    End Function
    Public Shared Function getSHA1Hash(ByVal strToHash As String) As String
        Dim sha1Obj As New SHA1CryptoServiceProvider()
        Dim bytesToHash() As Byte = System.Text.Encoding.ASCII.GetBytes(strToHash)

        bytesToHash = sha1Obj.ComputeHash(bytesToHash)

        Dim strResult As String = ""

        For Each b As Byte In bytesToHash
            strResult += b.ToString("x2")
        Next

        Return strResult
    End Function

    ''' <summary>
    ''' This routine will decrypt a string using DES encryption
    ''' Don't forget to change the Crytpo private sharedkey
    ''' </summary>
    ''' <param name="sQueryString">Encrypted QueryString</param>
    ''' <returns>UnEncrypted Value</returns>
    Public Function DecryptStringToString(ByVal sQueryString As String) As String

        Dim buffer() As Byte
        Dim des As TripleDESCryptoServiceProvider = New TripleDESCryptoServiceProvider()
        Dim MD5 As MD5CryptoServiceProvider = New MD5CryptoServiceProvider
        Dim Value As String = ""
        Try

            buffer = System.Convert.FromBase64String(sQueryString)

            ' Create MD5 Hash
            des.Key = MD5.ComputeHash(System.Text.Encoding.ASCII.GetBytes(lscryptoKey))
            des.IV = lbtVector

            Value = System.Text.Encoding.ASCII.GetString(des.CreateDecryptor().TransformFinalBlock(buffer, 0, buffer.Length))

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Metodo DecryptStringToString")
        Finally


            des.Clear()
            MD5.Clear()
            des = Nothing
            MD5 = Nothing


        End Try

        Return Value
    End Function

    ''' <summary>
    ''' This routine will Encrypt a string using DES Encryption
    ''' Don't forget to change the Crytpo private shared key
    ''' </summary>
    ''' <param name="sInputVal">String to encrypt</param>
    ''' <returns>Encrypted String</returns>
    Public Function EncryptStringToString(ByVal sInputVal As String) As String

        Dim buffer() As Byte
        Dim des As TripleDESCryptoServiceProvider = New TripleDESCryptoServiceProvider()
        Dim MD5 As MD5CryptoServiceProvider = New MD5CryptoServiceProvider
        Dim Value As String = ""

        Try
            buffer = System.Text.Encoding.ASCII.GetBytes(sInputVal)

            ' Create MD5 Hash
            des.Key = MD5.ComputeHash(System.Text.Encoding.ASCII.GetBytes(lscryptoKey))
            des.IV = lbtVector

            sInputVal = System.Convert.ToBase64String(des.CreateEncryptor().TransformFinalBlock(buffer, 0, buffer.Length))

            Value = sInputVal

        Catch ex As System.Security.Cryptography.CryptographicException
            MsgBox(ex.Message, MsgBoxStyle.Information, "Metodo EncryptStringToString")
        Catch ex As FormatException
            MsgBox(ex.Message, MsgBoxStyle.Information, "Metodo EncryptStringToString")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Metodo EncryptStringToString")
        Finally

            des.Clear()
            MD5.Clear()
            des = Nothing
            MD5 = Nothing


        End Try

        Return Value
    End Function

    '***************************************************************************************
    '*                                                                                     *
    '* funzione per crittare una stringa con chiave interna al cms                         *
    '*                                                                                     *
    '***************************************************************************************
    Public Function EncryptStringToBytes(ByVal plainText As String, _
       ByVal Key As Byte(), ByVal IV As Byte()) As Byte()
        ' Controlli parametri
        If plainText Is Nothing OrElse plainText.Length <= 0 Then
            Throw New ArgumentNullException("plainText")
        End If
        If Key Is Nothing OrElse Key.Length <= 0 Then
            Throw New ArgumentNullException("Key")
        End If
        If IV Is Nothing OrElse IV.Length <= 0 Then
            Throw New ArgumentNullException("IV")
        End If

        Dim retval As Byte()

        ' Istanziazione dell'oggetto.
        Using rij As New RijndaelManaged
            ' Definzione delle chiavi.
            rij.Key = Key
            rij.IV = IV

            ' Creazione IcriptNor usando le chiavi iniziali e creando
            Dim encryptor As ICryptoTransform = _
               rij.CreateEncryptor(rij.Key, rij.IV)

            ' creazione dello stream di cifratura che conterrà i dati criptati.
            Using mstream As New MemoryStream

                ' Creazione dello stream di cifratura
                Using csEncrypt As _
                  New CryptoStream(mstream, encryptor, CryptoStreamMode.Write)

                    ' Creazione della stream Writer.
                    Using swEncrypt As New StreamWriter(csEncrypt)

                        ' Scrittura dei dati nella stream.
                        swEncrypt.Write(plainText)
                    End Using

                    retval = mstream.ToArray
                End Using
            End Using
        End Using

        Return retval
    End Function 'EncryptString...

    Public Function DecryptStringFromBytes(ByVal cipherText As Byte(), _
       ByVal Key As Byte(), ByVal IV As Byte()) As String
        ' controllo parametri.
        If cipherText Is Nothing OrElse cipherText.Length <= 0 Then
            Throw New ArgumentNullException("cipherText")
        End If
        If Key Is Nothing OrElse Key.Length <= 0 Then
            Throw New ArgumentNullException("Key")
        End If
        If IV Is Nothing OrElse IV.Length <= 0 Then
            Throw New ArgumentNullException("IV")
        End If

        Dim retval As String = Nothing

        ' Istanziazione dell'oggetto.
        Using rij As New RijndaelManaged
            ' Definzione delle chiavi.
            rij.Key = Key
            rij.IV = IV

            ' Creazione IcriptNor usando le chiavi iniziali e creando
            Dim decryptor As ICryptoTransform = _
               rij.CreateDecryptor(rij.Key, rij.IV)

            ' creazione dello stream di cifratura che conterrà i dati criptati.
            Using msDecrypt As New MemoryStream(cipherText)

                ' Creazione dello stream di cifratura
                Using csDecrypt As _
                   New CryptoStream(msDecrypt, decryptor, _
                                    CryptoStreamMode.Read)

                    ' Creazione della stream Reader.
                    Using srDecrypt As New StreamReader(csDecrypt)

                        ' Scrittura dei dati nella stream.
                        retval = srDecrypt.ReadToEnd
                    End Using
                End Using
            End Using
        End Using

        Return retval
    End Function 'DecryptString...

End Class
End Namespace
