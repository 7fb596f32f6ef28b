Imports System
Imports System.Security.Cryptography
Imports System.Text
Imports System.Management 'riferimento a system.management



Namespace Security
''' <summary>
''' Builds a per-machine identifier string from WMI hardware properties and returns it either as
''' plain text or as a dashed hex rendering of its MD5 hash. The plain text is computed once and
''' kept in the shared idUnivocoPc field.
''' </summary>
Public Class IdPcHelper
    ''' <summary>
    ''' restituisce una stringa, univoca del pc.
    ''' "univoco" fino ad un certo punto... basta sostituire due schede video e il codice ritornato cambia.
    ''' </summary>
    Private Shared idUnivocoPc As String = String.Empty
    ''' <summary>
    ''' The cached string always contains the literals "CPU|" and "|HD|", so it is never empty after
    ''' the first build. WMI is therefore queried only on the first call to this method or to
    ''' ValoreInChiaro, while the hash is recomputed on every call.
    ''' </summary>
    Public Shared Function ValoreCriptato() As String
        If String.IsNullOrEmpty(idUnivocoPc) Then
            ' Only processor and disk data go into the identifier. A machine where every WMI read
            ' fails still yields "CPU||HD|", and that string is cached and hashed like any other.
            idUnivocoPc = "CPU|" & cpuId() & "|HD|" & diskid()
        End If
        Return GetHash(idUnivocoPc)
    End Function

    ''' <summary>
    ''' Uses the same lazy build and the same shared field as ValoreCriptato, so within one process
    ''' both methods work from the same string.
    ''' </summary>
    Public Shared Function ValoreInChiaro() As String
        If String.IsNullOrEmpty(idUnivocoPc) Then
            idUnivocoPc = "CPU|" & cpuId() & "|HD|" & diskid()
        End If
        Return idUnivocoPc
    End Function

    Private Shared Function GetHash(ByVal s As String) As String

        Dim sec As MD5 = New MD5CryptoServiceProvider()
        Dim enc As New ASCIIEncoding()
        ' ASCIIEncoding replaces every non-ASCII character with "?", so WMI values that differ
        ' only in such characters hash to the same bytes.
        Dim val As Byte() = CType(enc.GetBytes(s), Byte())
        'ritorna un valore md5 dell'identificativo del pc 
        Return GetHexString(sec.ComputeHash(val))
    End Function

    ''' <summary>
    ''' Turns each byte into two characters, and both come from the byte's low four bits only. The
    ''' second character is that nibble in hex, and the first is the nibble plus 4, wrapped into 0
    ''' to 15. Example: byte 58 (0x3A) gives n1 = 10, written "A", and n2 = 62 And 15 = 14, written
    ''' "E", so the pair is "EA".
    ''' </summary>
    Private Shared Function GetHexString(ByVal bt As Byte()) As String
        Dim s As String = String.Empty

        For i As Integer = 0 To bt.Length - 1
            Dim b As Byte = bt(i)
            Dim n As Integer, n1 As Integer, n2 As Integer
            n = CInt(b)
            n1 = n And 15
            n2 = (n + 4) And 15
            If n2 > 9 Then
                s += ChrW((n2 - 10 + AscW("A"))).ToString()
            Else
                s += n2.ToString()
            End If
            If n1 > 9 Then
                s += ChrW((n1 - 10 + AscW("A"))).ToString()
            Else
                s += n1.ToString()
            End If
            ' A dash follows every second byte except the last. A 16-byte MD5 hash therefore
            ' becomes 32 characters in eight groups of four, with seven dashes, for 39 characters
            ' in all.
            If (i + 1) <> bt.Length AndAlso (i + 1) Mod 2 = 0 Then
                s += "-"
            End If
        Next
        Return s
    End Function



#Region "Funzioni brutali"
    ''' <summary>
    ''' Returns wmiProperty from the first instance of wmiClass whose wmiMustBeTrue property reads
    ''' as "True". An instance whose property read throws is skipped, and "" comes back when no
    ''' instance qualifies.
    ''' </summary>
    Private Shared Function identifier(ByVal wmiClass As String, ByVal wmiProperty As String, ByVal wmiMustBeTrue As String) As String

        Dim result As String = ""

        Dim mc As System.Management.ManagementClass = New System.Management.ManagementClass(wmiClass)

        Dim moc As System.Management.ManagementObjectCollection = mc.GetInstances()

        For Each mo As System.Management.ManagementObject In moc

            ' This flag check sits outside the Try, so an exception raised while reading or
            ' converting the flag reaches the caller.
            If mo(wmiMustBeTrue).ToString() = "True" Then
                'Only get the first one
                If result = "" Then
                    Try
                        result = mo(wmiProperty).ToString()
                        ' The loop ends as soon as a value is assigned, even when that value is an
                        ' empty string.
                        Exit For
                    Catch
                    End Try
                End If
            End If
        Next

        Return result
    End Function
    ''' <summary>
    ''' Same as the filtered overload, but it takes the first instance whose property can be read
    ''' and converted. Every call enumerates the WMI class again.
    ''' </summary>
    Private Shared Function identifier(ByVal wmiClass As String, ByVal wmiProperty As String) As String

        Dim result As String = ""

        Dim mc As System.Management.ManagementClass = New System.Management.ManagementClass(wmiClass)

        Dim moc As System.Management.ManagementObjectCollection = mc.GetInstances()

        For Each mo As System.Management.ManagementObject In moc

            'Only get the first one
            If result = "" Then
                Try
                    result = mo(wmiProperty).ToString()
                    Exit For
                Catch
                End Try
            End If


        Next

        Return result
    End Function
    ''' <summary>
    ''' Each fallback step is a separate WMI query, so a processor without UniqueId costs up to four
    ''' enumerations of Win32_Processor.
    ''' </summary>
    Private Shared Function cpuId() As String
        'Uses first CPU identifier available in order of preference
        'Don't get all identifiers, as it is very time consuming
        Dim retVal As String
        retVal = identifier("Win32_Processor", "UniqueId")
        If retVal = "" Then
            'If no UniqueID, use ProcessorID
            retVal = identifier("Win32_Processor", "ProcessorId")
            If retVal = "" Then
                'If no ProcessorId, use Name
                retVal = identifier("Win32_Processor", "Name")
                If retVal = "" Then
                    'If no Name, use Manufacturer
                    retVal = identifier("Win32_Processor", "Manufacturer")
                End If
            End If
        End If
        Return retVal
    End Function

    Private Shared Function biosId() As String
        ' The six values are joined with no separator, and a property that can't be read adds "".
        ' Each value is read by its own query.
        Return identifier("Win32_BIOS", "Manufacturer") + _
        identifier("Win32_BIOS", "SMBIOSBIOSVersion") + _
        identifier("Win32_BIOS", "IdentificationCode") + _
        identifier("Win32_BIOS", "SerialNumber") + _
        identifier("Win32_BIOS", "ReleaseDate") + _
        identifier("Win32_BIOS", "Version")

    End Function

    Private Shared Function diskid() As String
        ' Model, serial number and head count are joined with no separator. Because each comes
        ' from its own query, with several drives each part comes from the first drive where that
        ' particular property could be read.
        Return identifier("win32_diskdrive", "model") + identifier("win32_diskdrive", "SerialNumber") + _
            identifier("win32_diskdrive", "totalheads")
    End Function
    Private Shared Function baseId() As String
        ' Uses the same pattern as diskid: four independent reads of Win32_BaseBoard joined
        ' without separators.
        Return identifier("Win32_BaseBoard", "Model") + identifier("Win32_BaseBoard", "Manufacturer") + _
        identifier("Win32_BaseBoard", "Name") + _
        identifier("Win32_BaseBoard", "SerialNumber")
    End Function
    Private Shared Function videoId() As String
        ' potrebbe restituire lo stesso valore se si sostituisce la scheda video con uno stesso modello
        Return identifier("Win32_VideoController", "DriverVersion") + _
                identifier("Win32_VideoController", "Name")

    End Function

    Private Shared Function macId() As String
        ' Returns the MAC address of the first network adapter configuration whose IPEnabled flag
        ' is True.
        Return identifier("Win32_NetworkAdapterConfiguration", _
            "MACAddress", "IPEnabled")
    End Function
#End Region

End Class

End Namespace
