' Stand-in for the licence client library (namespace cls_Check_Client_Status): ClientStatusRequest
' asks the vendor's licence server for a customer code's status, Gate guards a paid feature, and
' cSerialCode reads the machine identifiers the customer codes are built from.
' There is no licence server here, so the stand-in always refuses: every code is
' "Status_Unregistered", and nothing (no setting, file or test) makes it answer otherwise. The
' trial and licence checks of the program stay in force.
Imports System.Net.NetworkInformation
Imports System.Runtime.InteropServices

Namespace cls_Check_Client_Status

    Public Class ClientStatusRequest

        ''' <summary>
        ''' Raised when a clients-list request has completed.
        ''' </summary>
        Public Event Clients_List_Downloaded()

        Private myClientsListDownloaded As Boolean = False

        Public Property prWeb_Address As String = ""
        Public Property prKey As Integer()
        Public Property prMainPath As String = ""
        Public Property prLocalFilename As String = ""

        Public ReadOnly Property prClientsListDownloaded As Boolean
            Get
                Return myClientsListDownloaded
            End Get
        End Property

        ''' <summary>
        ''' Completes at once: there is no list to fetch, and the empty one registers nobody.
        ''' </summary>
        Public Sub clients_List_request()
            myClientsListDownloaded = True
            RaiseEvent Clients_List_Downloaded()
        End Sub

        ''' <summary>
        ''' "Status_Unregistered" for every code. The date, id and other outputs are left as given.
        ''' </summary>
        Public Function GetClientStatus(Code As String, ByRef attempts As String, ByRef Date_Limit As Date, ByRef Last_Checked As Date, ByRef Client_ID As String, ByRef IsStopped As Boolean) As String
            Return "Status_Unregistered"
        End Function

    End Class

    ''' <summary>
    ''' A gate to a paid feature, by name. It keeps its name and grants nothing.
    ''' </summary>
    Public Class Gate

        Private ReadOnly myName As String

        Public Sub New(name As String)
            myName = name
        End Sub

    End Class

    ''' <summary>
    ''' The machine's identifiers: MAC addresses, processor id, drive serials, machine id. Each is
    ''' "_Error" where the platform has none.
    ''' </summary>
    Public Class cSerialCode

        Private Const NoValue As String = "_Error"

        Private Shared ReadOnly Property IsWindows As Boolean
            Get
                Return Environment.OSVersion.Platform = PlatformID.Win32NT
            End Get
        End Property

        ''' <summary>
        ''' The MAC address of the Index-th network adapter (1 = first) that has one, loopback and
        ''' tunnels left out, as 12 hex digits, e.g. "00155D010203".
        ''' </summary>
        Public Function GetMacAddress_codeproject_com_Questions_505957(Index As Integer) As String
            Try
                Dim n As Integer = 0
                For Each Nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                    If Nic.NetworkInterfaceType = NetworkInterfaceType.Loopback OrElse Nic.NetworkInterfaceType = NetworkInterfaceType.Tunnel Then Continue For
                    Dim Mac As String = Nic.GetPhysicalAddress().ToString()
                    If Mac = "" OrElse Mac.Trim("0"c) = "" Then Continue For
                    n += 1
                    If n = Index Then Return Mac
                Next
            Catch ex As Exception
            End Try
            Return NoValue
        End Function

        ''' <summary>
        ''' The processor id: Win32_Processor.ProcessorId on Windows, the "Serial" line of
        ''' /proc/cpuinfo elsewhere.
        ''' </summary>
        Public Function Get_ProcessorId() As String
            Try
                If IsWindows Then
                    Dim Id As String = WmiProcessorId()
                    If Id <> "" Then Return Id
                ElseIf IO.File.Exists("/proc/cpuinfo") Then
                    For Each Line As String In IO.File.ReadAllLines("/proc/cpuinfo")
                        Dim Parts() As String = Line.Split(":"c)
                        If Parts.Length = 2 AndAlso Parts(0).Trim = "Serial" AndAlso Parts(1).Trim.Trim("0"c) <> "" Then Return Parts(1).Trim
                    Next
                End If
            Catch ex As Exception
            End Try
            Return NoValue
        End Function

        Private Shared Function WmiProcessorId() As String
            Using Searcher As New System.Management.ManagementObjectSearcher("SELECT ProcessorId FROM Win32_Processor")
                For Each Mo As System.Management.ManagementObject In Searcher.Get()
                    Dim Id As Object = Mo("ProcessorId")
                    If Id IsNot Nothing AndAlso Id.ToString.Trim <> "" Then Return Id.ToString.Trim
                Next
            End Using
            Return ""
        End Function

        ''' <summary>
        ''' The serial of the drive at Index in DriveInfo.GetDrives order: the volume serial number
        ''' (8 hex digits) on Windows, the file-system UUID elsewhere.
        ''' </summary>
        Public Function GetSerialCode(Index As Short) As String
            Try
                Dim Drives() As IO.DriveInfo = IO.DriveInfo.GetDrives()
                If Index < 0 OrElse Index >= Drives.Length Then Return NoValue
                Dim Root As String = Drives(Index).Name
                If IsWindows Then
                    Dim Serial As UInteger, MaxLen As UInteger, Flags As UInteger
                    If GetVolumeInformation(Root, Nothing, 0, Serial, MaxLen, Flags, Nothing, 0) Then Return Serial.ToString("X8")
                Else
                    Dim Uuid As String = UnixVolumeUuid(Root)
                    If Uuid <> "" Then Return Uuid
                End If
            Catch ex As Exception
            End Try
            Return NoValue
        End Function

        <DllImport("kernel32.dll", CharSet:=CharSet.Unicode, SetLastError:=True)>
        Private Shared Function GetVolumeInformation(lpRootPathName As String, lpVolumeNameBuffer As Text.StringBuilder, nVolumeNameSize As Integer,
                                                     ByRef lpVolumeSerialNumber As UInteger, ByRef lpMaximumComponentLength As UInteger,
                                                     ByRef lpFileSystemFlags As UInteger, lpFileSystemNameBuffer As Text.StringBuilder, nFileSystemNameSize As Integer) As Boolean
        End Function

        <DllImport("libc", SetLastError:=True)>
        Private Shared Function readlink(path As String, buf As Byte(), bufsiz As IntPtr) As IntPtr
        End Function

        ''' <summary>
        ''' The UUID of the device mounted at MountPoint: /proc/mounts gives the device, and the
        ''' /dev/disk/by-uuid link that leads to it gives the UUID. "" when there is none.
        ''' </summary>
        Private Shared Function UnixVolumeUuid(MountPoint As String) As String
            Const ByUuid As String = "/dev/disk/by-uuid"
            If Not IO.File.Exists("/proc/mounts") OrElse Not IO.Directory.Exists(ByUuid) Then Return ""
            Dim Device As String = ""
            For Each Line As String In IO.File.ReadAllLines("/proc/mounts")
                Dim Parts() As String = Line.Split(" "c)
                If Parts.Length >= 2 AndAlso Parts(1).Replace("\040", " ") = MountPoint.TrimEnd("/"c).PadRight(1, "/"c) Then Device = Parts(0)
            Next
            If Not Device.StartsWith("/dev/") Then Return ""
            Dim DeviceName As String = IO.Path.GetFileName(LinkTarget(Device))
            For Each Link As String In IO.Directory.GetFiles(ByUuid)
                If IO.Path.GetFileName(LinkTarget(Link)) = DeviceName Then Return IO.Path.GetFileName(Link)
            Next
            Return ""
        End Function

        Private Shared Function LinkTarget(Path As String) As String
            Dim Buf(4095) As Byte
            Dim n As Long = readlink(Path, Buf, New IntPtr(Buf.Length)).ToInt64
            If n <= 0 Then Return Path
            Return Text.Encoding.UTF8.GetString(Buf, 0, CInt(n))
        End Function

        ''' <summary>
        ''' The machine's id: MachineGuid of the registry on Windows, /etc/machine-id elsewhere.
        ''' </summary>
        Public Function GetWindowsID() As String
            Try
                If IsWindows Then
                    Using Key = Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, Microsoft.Win32.RegistryView.Registry64).OpenSubKey("SOFTWARE\Microsoft\Cryptography")
                        If Key IsNot Nothing Then
                            Dim Id As Object = Key.GetValue("MachineGuid")
                            If Id IsNot Nothing AndAlso Id.ToString.Trim <> "" Then Return Id.ToString.Trim
                        End If
                    End Using
                Else
                    For Each FileName As String In {"/etc/machine-id", "/var/lib/dbus/machine-id"}
                        If IO.File.Exists(FileName) Then
                            Dim Id As String = IO.File.ReadAllText(FileName).Trim
                            If Id <> "" Then Return Id
                        End If
                    Next
                End If
            Catch ex As Exception
            End Try
            Return NoValue
        End Function

    End Class

End Namespace
