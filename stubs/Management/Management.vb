' Stand-in for WMI (System.Management), which Mono does not implement: the classes and members
' that LibrocassaNET calls, answering from this machine's own facts: Win32_Processor from
' /proc/cpuinfo, Win32_DiskDrive from /sys/block, Win32_LogicalDisk's VolumeSerialNumber from the
' identifier of the root filesystem. A property that is not known here reads as Nothing.
Imports System.IO

Namespace Global.System.Management

    Public Class ManagementObject
        Private ReadOnly _properties As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New()
        End Sub

        ''' <summary>
        ''' A path such as Win32_LogicalDisk.DeviceID="C:".
        ''' </summary>
        Public Sub New(ByVal path As String)
            ' The DeviceID in the path is not read: any Win32_LogicalDisk path gets the serial of
            ' the root filesystem.
            If path.StartsWith("Win32_LogicalDisk.", StringComparison.OrdinalIgnoreCase) Then
                Dim stat As Mono.Unix.Native.Statvfs = Nothing
                If Mono.Unix.Native.Syscall.statvfs("/", stat) = 0 Then
                    _properties("VolumeSerialNumber") = (stat.f_fsid And &HFFFFFFFFUL).ToString("X8")
                End If
            End If
        End Sub

        ''' <summary>
        ''' A name not held here reads as Nothing, whereas System.Management throws a
        ''' ManagementException for a property the class does not define.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                Dim value As Object = Nothing
                _properties.TryGetValue(propertyName, value)
                Return value
            End Get
        End Property

        Public Function GetPropertyValue(ByVal propertyName As String) As Object
            Return Me(propertyName)
        End Function

        Friend Sub SetProperty(ByVal propertyName As String, ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then _properties(propertyName) = value.Trim()
        End Sub
    End Class

    Public Class ManagementObjectCollection
        Inherits List(Of ManagementObject)
    End Class

    Public Class ManagementClass
        Private ReadOnly _className As String

        Public Sub New(ByVal className As String)
            _className = className
        End Sub

        Public Function GetInstances() As ManagementObjectCollection
            Dim result As New ManagementObjectCollection
            ' Any other class name gives an empty collection, whereas System.Management throws a
            ' ManagementException for a class that does not exist.
            Select Case _className.ToLowerInvariant()
                Case "win32_processor"
                    ' The first processor of /proc/cpuinfo.
                    Dim cpu As New ManagementObject
                    For Each line As String In File.ReadAllLines("/proc/cpuinfo").TakeWhile(Function(l) l.Trim() <> "")
                        Dim parts() As String = line.Split(New Char() {":"c}, 2)
                        If parts.Length < 2 Then Continue For
                        Select Case parts(0).Trim()
                            Case "model name" : cpu.SetProperty("Name", parts(1))
                            Case "vendor_id", "CPU implementer" : cpu.SetProperty("Manufacturer", parts(1))
                        End Select
                    Next
                    result.Add(cpu)
                Case "win32_diskdrive"
                    ' The disks of /sys/block, without loop and RAM devices.
                    For Each device As String In Directory.GetDirectories("/sys/block").OrderBy(Function(d) d)
                        Dim name As String = Path.GetFileName(device)
                        If name.StartsWith("loop") OrElse name.StartsWith("ram") OrElse name.StartsWith("zram") Then Continue For
                        Dim disk As New ManagementObject
                        disk.SetProperty("Model", FirstFile(device, "device/model", "device/modalias"))
                        disk.SetProperty("SerialNumber", FirstFile(device, "serial", "device/serial"))
                        result.Add(disk)
                    Next
            End Select
            Return result
        End Function

        Private Shared Function FirstFile(ByVal folder As String, ByVal ParamArray names() As String) As String
            For Each name As String In names
                If File.Exists(Path.Combine(folder, name)) Then Return File.ReadAllText(Path.Combine(folder, name))
            Next
            Return ""
        End Function
    End Class

End Namespace
