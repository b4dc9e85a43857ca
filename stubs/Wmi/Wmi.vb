' Stand-in for Windows Management Instrumentation as the code binds it, GetObject("winmgmts:").
' This host has no WMI, so ExecQuery answers the classes the callers ask for (Win32_Volume,
' Win32_DiskPartition, Win32_LogicalDiskToPartition, Win32_OperatingSystem) from this machine's
' block devices (/sys/class/block) and mounts (/proc/mounts), honouring a "[not] Name like"
' condition. Linux has no drive letters, so volumes are lettered as Windows letters those it
' mounts: the system volume (mounted at /) is C:, the other mounted volumes follow from D: in
' mount order, and a volume that is not mounted has no letter. A disk without a partition table
' counts as one partition covering the disk. Compiled into each project that binds WMI, where
' GetObject below takes precedence over Interaction.GetObject.

Imports System.IO
Imports System.Text.RegularExpressions

Friend Module WmiMoniker
    ''' <summary>
    ''' The code binds nothing but the WMI service through GetObject, whatever the moniker.
    ''' </summary>
    Friend Function GetObject(pathName As String) As Object
        Return New WmiService
    End Function
End Module

Friend Class Win32_Volume
    Public Property DriveLetter As String
    Public Property Label As String
    Public Property Name As String
End Class

Friend Class Win32_DiskPartition
    Public Property Name As String
    Public Property DeviceID As String
    Public Property DiskIndex As UInteger
    Public Property Bootable As Boolean
    Public Property Size As ULong
End Class

Friend Class Win32_LogicalDiskToPartition
    Public Property Antecedent As String
    Public Property Dependent As String
End Class

Friend Class Win32_OperatingSystem
    Public Property SystemDrive As String
End Class

Friend Class WmiService
    Private Const SysBlock As String = "/sys/class/block/"

    ''' <summary>A partition, or a disk without partitions, as found on this machine.</summary>
    Private Class BlockVolume
        Public Device As String
        Public DiskIndex As Integer
        Public PartitionIndex As Integer
        Public Size As ULong
        Public Bootable As Boolean
        Public Letter As String
        Public Label As String

        Public ReadOnly Property DeviceID As String
            Get
                Return "Disk #" & DiskIndex & ", Partition #" & PartitionIndex
            End Get
        End Property
    End Class

    Public Function ExecQuery(query As String) As List(Of Object)
        Dim className As String = Regex.Match(query, "\bfrom\s+(\w+)", RegexOptions.IgnoreCase).Groups(1).Value
        Dim items As IEnumerable(Of Object)
        Select Case className.ToLower
            Case "win32_volume"
                items = From v In ReadVolumes() Select New Win32_Volume With {.DriveLetter = v.Letter, .Label = v.Label,
                    .Name = If(v.Letter IsNot Nothing, v.Letter & "\", "\\?\Volume{" & VolumeGuid(v.Device).ToString & "}\")}
            Case "win32_diskpartition"
                items = From v In ReadVolumes() Select New Win32_DiskPartition With {.Name = v.DeviceID, .DeviceID = v.DeviceID,
                    .DiskIndex = CUInt(v.DiskIndex), .Bootable = v.Bootable, .Size = v.Size}
            Case "win32_logicaldisktopartition"
                Dim host As String = "\\" & Environment.MachineName & "\root\cimv2:"
                items = From v In ReadVolumes() Where v.Letter IsNot Nothing Select New Win32_LogicalDiskToPartition With {
                    .Antecedent = host & "Win32_DiskPartition.DeviceID=""" & v.DeviceID & """",
                    .Dependent = host & "Win32_LogicalDisk.DeviceID=""" & v.Letter & """"}
            Case "win32_operatingsystem"
                items = {New Win32_OperatingSystem With {.SystemDrive = "C:"}}
            Case Else
                Throw New ArgumentException("Invalid class: " & className)
        End Select
        Dim condition As Match = Regex.Match(query, "\bwhere\s+(not\s+)?(\w+)\s+like\s+'([^']*)'", RegexOptions.IgnoreCase)
        If condition.Success Then
            Dim pattern As String = LikePattern(condition.Groups(3).Value)
            Dim negate As Boolean = condition.Groups(1).Success
            items = items.Where(Function(item) (CStr(item.GetType().GetProperty(condition.Groups(2).Value,
                Reflection.BindingFlags.IgnoreCase Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(item)).ToUpper Like pattern) Xor negate)
        End If
        Return items.ToList
    End Function

    ''' <summary>A WQL LIKE pattern (% any run, _ one character) as a VB Like pattern, upper case.</summary>
    Private Shared Function LikePattern(wql As String) As String
        Dim result As New Text.StringBuilder
        For Each c As Char In wql.ToUpper
            Select Case c
                Case "%"c : result.Append("*"c)
                Case "_"c : result.Append("?"c)
                Case "*"c, "?"c, "#"c : result.Append("["c).Append(c).Append("]"c)
                Case Else : result.Append(c)
            End Select
        Next
        Return result.ToString
    End Function

    Private Shared Function VolumeGuid(device As String) As Guid
        Using md5 As Security.Cryptography.MD5 = Security.Cryptography.MD5.Create()
            Return New Guid(md5.ComputeHash(Text.Encoding.UTF8.GetBytes(device)))
        End Using
    End Function

    Private Shared Function Sectors(device As String) As ULong
        Return CULng(File.ReadAllText(SysBlock & device & "/size").Trim)
    End Function

    ''' <summary>
    ''' Disks are the block devices with a size that are no partition and no swap, hardware first.
    ''' </summary>
    Private Shared Function ReadVolumes() As List(Of BlockVolume)
        Dim swaps As String = If(File.Exists("/proc/swaps"), File.ReadAllText("/proc/swaps"), "")
        Dim disks = From dir In Directory.GetDirectories(SysBlock) Let device = Path.GetFileName(dir)
                    Where Not File.Exists(dir & "/partition") AndAlso Sectors(device) > 0 AndAlso Not swaps.Contains("/dev/" & device & " ")
                    Order By Directory.Exists(dir & "/device") Descending, device Select device
        Dim volumes As New List(Of BlockVolume)
        Dim diskIndex As Integer = 0
        For Each disk As String In disks
            Dim partitions = From dir In Directory.GetDirectories(SysBlock & disk) Where File.Exists(dir & "/partition")
                             Let number = CInt(File.ReadAllText(dir & "/partition").Trim) Order By number
                             Select Device = Path.GetFileName(dir), Number = number
            If Not partitions.Any() Then
                volumes.Add(New BlockVolume With {.Device = disk, .DiskIndex = diskIndex, .Size = Sectors(disk) * 512UL})
            End If
            For Each part In partitions
                volumes.Add(New BlockVolume With {.Device = part.Device, .DiskIndex = diskIndex, .PartitionIndex = part.Number - 1,
                    .Size = Sectors(part.Device) * 512UL, .Bootable = ActiveInMbr(disk, part.Number)})
            Next
            diskIndex += 1
        Next
        ' Letters in mount order, the volume mounted at / taking C:.
        Dim nextLetter As Char = "D"c
        For Each mount As String() In From line In File.ReadAllLines("/proc/mounts") Select line.Split(" "c)
            Dim volume As BlockVolume = volumes.Find(Function(v) "/dev/" & v.Device = mount(0))
            If volume Is Nothing OrElse volume.Letter IsNot Nothing Then Continue For
            If mount(1) = "/" Then
                volume.Letter = "C:"
            ElseIf nextLetter <= "Z"c Then
                volume.Letter = nextLetter & ":"
                nextLetter = ChrW(AscW(nextLetter) + 1)
            End If
        Next
        If Directory.Exists("/dev/disk/by-label") Then
            For Each link As String In Directory.GetFiles("/dev/disk/by-label")
                Dim target(255) As Byte
                Dim length As Integer = readlink(link, target, New IntPtr(target.Length)).ToInt32
                If length <= 0 Then Continue For
                Dim volume As BlockVolume = volumes.Find(Function(v) v.Device = Path.GetFileName(Text.Encoding.UTF8.GetString(target, 0, length)))
                If volume IsNot Nothing Then volume.Label = Path.GetFileName(link).Replace("\x20", " ")
            Next
        End If
        Return volumes
    End Function

    ''' <summary>A label's link in /dev/disk/by-label names its device.</summary>
    <Runtime.InteropServices.DllImport("libc")>
    Private Shared Function readlink(path As String, buffer As Byte(), size As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' The boot flag of one of the four primary entries of an MBR; False when the disk can't be
    ''' read (it needs root) or has no MBR.
    ''' </summary>
    Private Shared Function ActiveInMbr(disk As String, partitionNumber As Integer) As Boolean
        Try
            Dim mbr(511) As Byte
            Using stream As New FileStream("/dev/" & disk, FileMode.Open, FileAccess.Read)
                stream.Read(mbr, 0, 512)
            End Using
            Return partitionNumber <= 4 AndAlso mbr(510) = &H55 AndAlso mbr(511) = &HAA AndAlso mbr(446 + 16 * (partitionNumber - 1)) = &H80
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
