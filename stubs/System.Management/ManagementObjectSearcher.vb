' Stand-in for Windows' WMI (System.Management), which Mono lacks. It answers the three queries
' that MainForm makes (Win32_Processor, Win32_NetworkAdapterConfiguration, Win32_DiskDrive)
' from this machine's own data; a value that doesn't exist here is Nothing, as WMI gives it.
Public Class ManagementObjectSearcher
    Private ReadOnly className As String

    Public Sub New(queryString As String)
        Dim at As Integer = queryString.ToLower().LastIndexOf(" from ")
        ' Everything after the last " from " becomes the class name. A query with a WHERE clause
        ' therefore fails in Get in this stub, where WMI would filter the results.
        className = queryString.Substring(at + 6).Trim().ToLower()
    End Sub

    Public Function [Get]() As ManagementObjectCollection
        Select Case className
            Case "win32_processor"
                Return New ManagementObjectCollection({Processor()})
            Case "win32_networkadapterconfiguration"
                Return New ManagementObjectCollection(NetworkAdapters())
            Case "win32_diskdrive"
                Return New ManagementObjectCollection(DiskDrives())
        End Select
        ' An unknown class throws NotSupportedException in this stub. WMI reports it as a
        ' ManagementException.
        Throw New NotSupportedException("Invalid class " & className)
    End Function

    ' ProcessorId as WMI forms it from CPUID leaf 1: EDX (feature bits) then EAX (signature).
    Private Shared Function Processor() As ManagementObject
        Dim info As New Dictionary(Of String, String)
        For Each line In File.ReadAllLines("/proc/cpuinfo")
            Dim colon As Integer = line.IndexOf(":"c)
            If colon > 0 AndAlso Not info.ContainsKey(line.Substring(0, colon).Trim()) Then
                info(line.Substring(0, colon).Trim()) = line.Substring(colon + 1).Trim()
            End If
        Next
        Dim id As String = Nothing
        If info.ContainsKey("cpu family") Then
            Dim family As Integer = CInt(info("cpu family")), model As Integer = CInt(info("model"))
            Dim eax As Long = CInt(info("stepping")) Or ((model And &HF) << 4) Or (Math.Min(family, 15) << 8)
            If family = 6 Or family >= 15 Then eax = eax Or ((model >> 4) << 16)
            If family >= 15 Then eax = eax Or ((family - 15) << 20)
            Dim bits() As String = ("fpu vme de pse tsc msr pae mce cx8 apic - sep mtrr pge mca cmov " &
                "pat pse36 pn clflush - dts acpi mmx fxsr sse sse2 ss ht tm ia64 pbe").Split(" "c)
            Dim flags() As String = If(info.ContainsKey("flags"), info("flags"), "").Split(" "c)
            Dim edx As Long = 0
            For bit = 0 To 31
                If flags.Contains(bits(bit)) Then edx = edx Or (1L << bit)
            Next
            id = edx.ToString("X8") & eax.ToString("X8")
        ElseIf info.ContainsKey("CPU implementer") Then
            ' ARM: the main ID register, rebuilt from its fields
            Dim midr As Long = (Convert.ToInt64(info("CPU implementer"), 16) << 24) Or
                (Convert.ToInt64(info("CPU variant"), 16) << 20) Or (&HFL << 16) Or
                (Convert.ToInt64(info("CPU part"), 16) << 4) Or CLng(info("CPU revision"))
            id = midr.ToString("X16")
        End If
        Return New ManagementObject(New Dictionary(Of String, Object) From {{"ProcessorId", id}})
    End Function

    Private Shared Function NetworkAdapters() As IEnumerable(Of ManagementObject)
        Return From nic In Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
               Where nic.NetworkInterfaceType <> Net.NetworkInformation.NetworkInterfaceType.Loopback
               Let mac = String.Join(":", nic.GetPhysicalAddress().GetAddressBytes().Select(Function(b) b.ToString("X2")))
               Select New ManagementObject(New Dictionary(Of String, Object) From {
                   {"IPEnabled", nic.GetIPProperties().UnicastAddresses.Count > 0},
                   {"MACAddress", If(mac = "", Nothing, mac)}})
    End Function

    ' Signature: the MBR disk signature (bytes 440-443); Nothing for a GPT disk or one that can't be read.
    Private Shared Function DiskDrives() As IEnumerable(Of ManagementObject)
        Dim disks As New List(Of ManagementObject)
        For Each block In Directory.GetDirectories("/sys/block").OrderBy(Function(d) d)
            If Not Directory.Exists(Path.Combine(block, "device")) Then Continue For
            Dim signature As Object = Nothing
            Try
                Dim sector(511) As Byte
                Using disk = File.OpenRead("/dev/" & Path.GetFileName(block))
                    disk.Read(sector, 0, 512)
                End Using
                If sector(510) = &H55 And sector(511) = &HAA And sector(450) <> &HEE Then
                    signature = BitConverter.ToUInt32(sector, 440)
                End If
            Catch ex As Exception When TypeOf ex Is IOException Or TypeOf ex Is UnauthorizedAccessException
            End Try
            disks.Add(New ManagementObject(New Dictionary(Of String, Object) From {{"signature", signature}}))
        Next
        Return disks
    End Function
End Class

Public Class ManagementObjectCollection
    Inherits List(Of ManagementObject)

    Public Sub New(objects As IEnumerable(Of ManagementObject))
        MyBase.New(objects)
    End Sub
End Class

Public Class ManagementObject
    Private ReadOnly properties As Dictionary(Of String, Object)

    Public Sub New(properties As Dictionary(Of String, Object))
        Me.properties = properties
    End Sub

    Default Public ReadOnly Property Item(propertyName As String) As Object
        Get
            ' A property that is not in the dictionary throws KeyNotFoundException in this stub.
            ' WMI throws ManagementException instead.
            Return properties(propertyName)
        End Get
    End Property
End Class
