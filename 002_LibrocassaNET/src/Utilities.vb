Imports Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.Reflection
Imports LibrocassaNET.Convert.ByteArray
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.IO
Imports System.Windows.Forms
Imports System.Management

Public Module Utilities

    Public Enum statiForm As Integer
        nuovoCodice = 0
        modificaCodice = 1
    End Enum


    ''' <summary>
    ''' ANSI user-name call from advapi32; VBByRefStr lets a VB String serve as the buffer the API
    ''' writes into, and nSize passes in the buffer length.
    ''' </summary>
    <DllImport("advapi32.dll", EntryPoint:="GetUserNameA", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Function GetUserName( _
         <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpBuffer As String, _
         ByRef nSize As Integer) As Integer
    End Function

    'ritorna Utente non di rete
    Public Function GetUserName() As String
        Dim dll_res As Integer
        Dim n As String
        Dim lenght As Integer

        ' Fifty spaces give the API a 50-character buffer; the name it writes there ends with a
        ' null character.
        n = New String(" "c, 50)
        lenght = 50
        dll_res = GetUserName(n, lenght)
        ' The name is everything before the first Chr(0); if no null character is written, IndexOf
        ' gives -1 and Substring throws. dll_res is not examined.
        GetUserName = n.Substring(0, n.IndexOf(Chr(0)))
    End Function

    'ritorna il nome computer
    Public Function GetComputerName() As String
        Return System.Environment.MachineName
    End Function

    Public Function GetDomainName() As String
        Return SystemInformation.UserDomainName.ToString
    End Function

    Public Function GetDriveSerialNumber(ByVal driveLetter As String) As String
        ' WMI lookup of a logical disk by DeviceID, which takes a drive letter with its colon,
        ' such as "C:".
        Dim disk As New ManagementObject("Win32_LogicalDisk.DeviceID=""" + driveLetter + """")
        Return disk.GetPropertyValue("VolumeSerialNumber").ToString
    End Function

    Public Function GetClientName() As String
        Dim osDrive As String
        ' The first two characters of the system directory are its drive letter and colon, e.g.
        ' "C:" from "C:\Windows\system32".
        osDrive = Left(System.Environment.SystemDirectory, 2)
        ' Joins the machine name, the literal "_HDS_" and the volume serial number of the system
        ' drive.
        Return GetComputerName() + "_HDS_" + GetDriveSerialNumber(osDrive)
    End Function

    ''' <summary>
    ''' Can return False only in demo mode; outside it the answer is always True. errorMessage is
    ''' reset on every call and filled only when False is returned, and showMessage also beeps and
    ''' shows it in a message box.
    ''' </summary>
    Public Function IsAutorizzatoSave(ByRef parametriAttivazione As ParametriAttivazione, ByRef errorMessage As String, Optional ByVal dataVerificaExpiration As Nullable(Of Date) = Nothing, Optional ByVal showMessage As Boolean = False, Optional ByVal messageTitle As String = "", Optional ByVal messageExecution As Boolean = False) As Boolean
        errorMessage = ""
        If parametriAttivazione.IsInDemoMode Then
            If Not dataVerificaExpiration.HasValue Then
                ' With no date given, today's date is checked.
                dataVerificaExpiration = Now.Date
            End If
            If IsDate(parametriAttivazione.ExpirationDateDemo) Then
                ' The check date must be strictly after the expiry to fail, so on the expiry day
                ' itself the call is still allowed.
                If dataVerificaExpiration > parametriAttivazione.ExpirationDateDemo Then
                    If messageExecution Then
                        ' messageExecution picks the wording about running a process instead of
                        ' the one about saving.
                        errorMessage = String.Format("Software avviato in versione dimostrativa, per poter lanciare l'elaborazione richiesta è necessario attivare il software.", messageTitle)
                    Else
                        errorMessage = String.Format("Software avviato in versione dimostrativa, per poter salvare i dati è necessario attivarlo.", messageTitle)
                    End If
                    If showMessage Then
                        Beep()
                        MsgBox(errorMessage, MsgBoxStyle.Information, messageTitle)
                    End If
                    Return False
                End If
            Else
                ' A demo expiry that is not a date refuses every call made in demo mode.
                If messageExecution Then
                    errorMessage = String.Format("Software avviato in versione dimostrativa, per poter lanciare l'elaborazione richiesta è necessario attivarlo.", messageTitle)
                Else
                    errorMessage = String.Format("Software avviato in versione dimostrativa, per poter salvare i dati è necessario attivarlo.", messageTitle)
                End If
                If showMessage Then
                    Beep()
                    MsgBox(errorMessage, MsgBoxStyle.Information, messageTitle)
                End If
                Return False
            End If
        End If
        Return True
    End Function

    Public Function HasPermissionToWriteFile(ByVal strPath As String) As Boolean
        Dim blnReturn As Boolean = True
        If Not Directory.Exists(strPath) Then
            blnReturn = False
        Else
            Try
                ' A test file is created and then deleted in the folder; any exception, whether on
                ' create or on delete, makes the answer False. File.Create overwrites an existing
                ' file of that name.
                Dim objFs As FileStream = File.Create(strPath + "\~WrTest.txt")
                objFs.Close()
                File.Delete(strPath + "\~WrTest.txt")
            Catch ex As Exception
                blnReturn = False
            End Try
        End If
        Return blnReturn
    End Function

    ''' <summary>
    ''' Builds an Access date literal in month/day/year order between "#" signs, with the time
    ''' dropped by DateValue; Nothing, or any value IsDate rejects (DBNull included), gives the text
    ''' "Null".
    ''' </summary>
    Public Function FormatDataAccess(ByVal avar_Data As Object) As String
        If avar_Data Is Nothing Then
            FormatDataAccess = "Null"
        ElseIf IsDate(avar_Data) Then
            FormatDataAccess = "#" & Format(DateValue(avar_Data), "MM/dd/yyyy") & "#"
        Else
            FormatDataAccess = "Null"
        End If
        Exit Function
    End Function

    Public Function FormatDataOraAccess(ByVal avar_Data As Object) As String
        If avar_Data Is Nothing Then
            FormatDataOraAccess = "Null"
        ElseIf IsDate(avar_Data) Then
            ' "/" in the pattern becomes the current culture's date separator while "." stays
            ' literal, so a time of 14:05:09 appears as 14.05.09. Utenti compares two such strings
            ' to check timestamps, which makes that comparison exact only to the second.
            FormatDataOraAccess = "#" & Format(avar_Data, "MM/dd/yyyy HH.mm.ss") & "#"
        Else
            FormatDataOraAccess = "Null"
        End If
        Exit Function
    End Function

    Public Function FormatOraAccess(ByVal avar_Data As Object) As String
        If avar_Data Is Nothing Then
            formatOraAccess = "Null"
        ElseIf IsDate(avar_Data) Then
            ' TimeValue keeps only the time of day.
            formatOraAccess = "#" & Format(TimeValue(avar_Data), "HH.mm.ss") & "#"
        Else
            formatOraAccess = "Null"
        End If
        Exit Function
    End Function

    Public Function formatDecimalValueAccess(ByVal decimalValue As Decimal) As String
        ' in accesso i decimali vanno inseriti nella forma a.bbb
        Dim alStrDecimalSeparatorUserLocale As String = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        Dim alStrGroupSeparatorUserLocale As String = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator
        Dim decimalValueAccess As String = "0"
        If IsNumeric(decimalValue) Then
            ' The pattern has no group separator and keeps up to nine decimals; the culture's
            ' decimal separator is then replaced by ".", so with a comma culture 1234,5 becomes
            ' "1234.5" and 0,5 becomes ".5".
            decimalValueAccess = Replace(Format(decimalValue, "###############.#########"), alStrDecimalSeparatorUserLocale, ".")
            ' For zero the pattern yields an empty string, which Replace returns as Nothing, so
            ' zero ends up as "0".
            If decimalValueAccess Is Nothing Then decimalValueAccess = "0"
        End If
        formatDecimalValueAccess = decimalValueAccess
    End Function

    Public Function IsZeroOrNothing(ByVal value As Object) As Boolean
        If value Is Nothing Then Return True
        ' The comparison is late-bound, so a boxed zero of any numeric type counts as zero.
        If value = 0 Then Return True
        Return False
    End Function

    Public Function IsStringEmptyOrNothing(ByVal value As Object) As Boolean
        If value Is Nothing Then Return True
        If value = "" Then Return True
        If value Is String.Empty Then Return True
        Return False
    End Function

    Public Function StringOrNothing(ByVal stringValue As String) As String
        ' In VB both Nothing and "" compare equal to "", so each gives Nothing; any other text
        ' comes back unchanged.
        If stringValue = "" Then Return Nothing
        Return stringValue
    End Function

    ''' <summary>
    ''' Maps 0 to Nothing and leaves Nothing and non-zero values as they are; the three functions
    ''' below do the same for Single, Double and Decimal.
    ''' </summary>
    Public Function IntegerNotZeroOrNothing(ByVal integerValue As Integer?) As Integer?
        If Not integerValue Is Nothing AndAlso integerValue = 0 Then Return Nothing
        Return integerValue
    End Function

    Public Function SingleNotZeroOrNothing(ByVal SingleValue As Single?) As Single?
        If Not SingleValue Is Nothing AndAlso SingleValue = 0 Then Return Nothing
        Return SingleValue
    End Function

    Public Function DoubleNotZeroOrNothing(ByVal DoubleValue As Double?) As Double?
        If Not DoubleValue Is Nothing AndAlso DoubleValue = 0 Then Return Nothing
        Return DoubleValue
    End Function

    Public Function DecimalNotZeroOrNothing(ByVal DecimalValue As Decimal?) As Decimal?
        If Not DecimalValue Is Nothing AndAlso DecimalValue = 0 Then Return Nothing
        Return DecimalValue
    End Function

    Public Enum enumObjectType As Integer
        StringType
        IntegerType
        LongType
        SingleType
        DoubleType
        DateTimeType
        BytesType
        DecimalType
        BooleanType
    End Enum

    ''' <summary>
    ''' Returns obj unchanged unless it is DBNull, in which case it gives the empty value of the
    ''' requested type: "" for strings (the default), zero for numbers, False for Boolean and
    ''' Nothing for DateTimeType.
    ''' </summary>
    Public Function CheckDBNull(ByVal obj As Object, Optional ByVal ObjectType As enumObjectType = enumObjectType.StringType) As Object

        CheckDBNull = obj
        If ObjectType = enumObjectType.StringType And IsDBNull(obj) Then
            CheckDBNull = ""
        ElseIf ObjectType = enumObjectType.IntegerType And IsDBNull(obj) Then
            CheckDBNull = 0
        ElseIf ObjectType = enumObjectType.LongType And IsDBNull(obj) Then
            CheckDBNull = 0L
        ElseIf ObjectType = enumObjectType.SingleType And IsDBNull(obj) Then
            CheckDBNull = 0.0F
        ElseIf ObjectType = enumObjectType.DoubleType And IsDBNull(obj) Then
            CheckDBNull = 0.0R
        ElseIf ObjectType = enumObjectType.DecimalType And IsDBNull(obj) Then
            CheckDBNull = 0D
        ElseIf ObjectType = enumObjectType.BooleanType And IsDBNull(obj) Then
            CheckDBNull = False
        ElseIf ObjectType = enumObjectType.DateTimeType And IsDBNull(obj) Then
            CheckDBNull = Nothing
        ElseIf ObjectType = enumObjectType.BytesType And IsDBNull(obj) Then
            ' "0" has nothing after the two characters HexStringToByte skips, so this gives eight
            ' zero bytes.
            CheckDBNull = HexStringToByte("0")
        End If

        Exit Function
    End Function

    ''' <summary>
    ''' Writes "0x" followed by two uppercase hex digits per byte, padding single digits with 0:
    ''' {10, 255} gives "0x0AFF", and an empty array gives "0x".
    ''' </summary>
    Public Function ByteToHexString(ByVal bytes() As Byte) As String
        Dim alStr_HexString As String = "0x"

        Dim i As Integer

        For i = 0 To bytes.Length - 1
            If Hex(bytes(i)).Length = 1 Then
                alStr_HexString = alStr_HexString & 0 & Hex(bytes(i))
            Else
                alStr_HexString = alStr_HexString & Hex(bytes(i))
            End If
        Next

        ByteToHexString = alStr_HexString
    End Function

    ''' <summary>
    ''' Reads ByteToHexString output back into a fixed eight-byte buffer: the first two characters
    ''' are skipped as the "0x" prefix and each following pair is parsed as hex, so "0x0AFF" gives
    ''' {10, 255, 0, 0, 0, 0, 0, 0}. More than eight pairs run past the buffer and throw, and an odd
    ''' number of digits throws at the last Substring.
    ''' </summary>
    Public Function HexStringToByte(ByVal hexStr As String) As Byte()
        Dim retVal(7) As Byte
        retVal(0) = 0
        retVal(1) = 0
        retVal(2) = 0
        retVal(3) = 0
        retVal(4) = 0
        retVal(5) = 0
        retVal(6) = 0
        retVal(7) = 0

        Dim i As Integer
        Dim index As Integer = 0

        For i = 2 To hexStr.Length - 1 Step 2
            Dim byteValue As String = hexStr.Substring(i, 2)
            retVal(index) = System.Convert.ToInt32(byteValue, 16)
            index += 1          ' movimento il bufferpointer
        Next i

        Return retVal
    End Function

    Public Sub CursoreCroce()
        ' Sets the arrow cursor.
        Cursor.Current = Cursors.Arrow
    End Sub

    Public Sub CursoreClessidra()
        Cursor.Current = Cursors.WaitCursor
    End Sub

    Public Sub CursoreDefault()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' One separator is forced between the parts, because Path.Combine returns path2 alone when it
    ''' starts with "\": "C:\Data" and "\file.txt" give "C:\Data\file.txt". Only one leading "\" is
    ''' removed from path2.
    ''' </summary>
    Public Function PathCombine(ByVal path1 As String, ByVal path2 As String) As String
        If Right(path1, 1) <> "\" Then
            path1 = path1 & "\"
        End If
        If Left(path2, 1) = "\" Then
            path2 = Mid(path2, 2)
        End If
        Return System.IO.Path.Combine(path1, path2)
    End Function

End Module
