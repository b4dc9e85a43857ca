' Stand-in for the Computer class of the hardware-sensor library that 005 imports as
' OpenHardwareMonitor.Hardware (no package). Open finds this machine's devices: the processors in
' /proc/cpuinfo (load from /proc/stat, clock from /proc/cpuinfo), the memory in /proc/meminfo, the
' mounted disks in /proc/mounts, and the sensor chips under /sys/class/hwmon (processor chips join
' the processor, graphics chips become graphics cards, the rest sit under the mainboard).
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions

Namespace OpenHardwareMonitor.Hardware
    Public Class Computer
        ''' <summary>
        ''' Where sysfs is mounted.
        ''' </summary>
        Friend Shared SysPath As String = "/sys"

        Private ReadOnly found As New List(Of IHardware)

        Public Property MainboardEnabled As Boolean
        Public Property CPUEnabled As Boolean
        Public Property HDDEnabled As Boolean
        Public Property FanControllerEnabled As Boolean
        Public Property RAMEnabled As Boolean
        Public Property GPUEnabled As Boolean

        ''' <summary>
        ''' The devices found by Open whose kind is switched on. Stand-alone fan controllers (USB
        ''' devices) are not looked for, so FanControllerEnabled adds none.
        ''' </summary>
        Public ReadOnly Property Hardware As IHardware()
            Get
                Return found.Where(Function(hw) (hw.HardwareType = HardwareType.Mainboard AndAlso MainboardEnabled) OrElse
                                                (hw.HardwareType = HardwareType.CPU AndAlso CPUEnabled) OrElse
                                                (hw.HardwareType = HardwareType.RAM AndAlso RAMEnabled) OrElse
                                                (hw.HardwareType = HardwareType.HDD AndAlso HDDEnabled) OrElse
                                                ((hw.HardwareType = HardwareType.GpuAti OrElse hw.HardwareType = HardwareType.GpuNvidia) AndAlso GPUEnabled)).ToArray
            End Get
        End Property

        ''' <summary>
        ''' Forgets the devices found by Open; reading /proc and /sys holds no driver or handle.
        ''' </summary>
        Public Sub Close()
            found.Clear()
        End Sub

        Public Sub Open()
            found.Clear()
            Dim board As New Hardware("/mainboard", (ReadText(SysPath & "/class/dmi/id/board_vendor") & " " & ReadText(SysPath & "/class/dmi/id/board_name")).Trim, HardwareType.Mainboard)
            If board.Name = "" Then board = New Hardware("/mainboard", "Mainboard", HardwareType.Mainboard)
            found.Add(board)

            ' One processor per physical id, with a load and a clock sensor per core.
            Dim cpus As New List(Of Hardware)
            For Each package In CpuInfo().GroupBy(Function(b) Field(b, "physical id", "0"))
                Dim cpu As New Hardware("/cpu/" & cpus.Count, Field(package.First, "model name", "CPU"), HardwareType.CPU)
                Dim cores = package.GroupBy(Function(b) Field(b, "core id", b("processor"))).ToList
                cpu.Add(SensorType.Load, "CPU Total", LoadReader(package.Select(Function(b) "cpu" & b("processor")).ToArray))
                For i As Integer = 0 To cores.Count - 1
                    cpu.Add(SensorType.Load, "CPU Core #" & (i + 1), LoadReader(cores(i).Select(Function(b) "cpu" & b("processor")).ToArray))
                Next
                For i As Integer = 0 To cores.Count - 1
                    Dim processor As String = cores(i).First()("processor")
                    cpu.Add(SensorType.Clock, "CPU Core #" & (i + 1), Function() CpuInfo().Where(Function(b) b("processor") = processor AndAlso b.ContainsKey("cpu MHz")).Select(Function(b) CType(Single.Parse(b("cpu MHz"), CultureInfo.InvariantCulture), Single?)).FirstOrDefault)
                Next
                cpus.Add(cpu)
                found.Add(cpu)
            Next

            Dim ram As New Hardware("/ram", "Generic Memory", HardwareType.RAM)
            ram.Add(SensorType.Load, "Memory", Function() 100 * (1 - MemInfo("MemAvailable") / MemInfo("MemTotal")))
            ram.Add(SensorType.Data, "Used Memory", Function() (MemInfo("MemTotal") - MemInfo("MemAvailable")) / 1048576)
            ram.Add(SensorType.Data, "Available Memory", Function() MemInfo("MemAvailable") / 1048576)
            found.Add(ram)

            Dim cpuChips As Integer = 0
            Dim gpus As Integer = 0
            Dim hwmon As String = SysPath & "/class/hwmon"
            If Directory.Exists(hwmon) Then
                For Each chip As String In Directory.GetDirectories(hwmon).OrderBy(Function(d) d)
                    Dim chipName As String = ReadText(chip & "/name")
                    Dim hw As Hardware
                    Select Case chipName
                        Case "coretemp", "k10temp", "zenpower"
                            hw = cpus(Math.Min(cpuChips, cpus.Count - 1))
                            cpuChips += 1
                        Case "amdgpu", "radeon"
                            hw = New Hardware("/atigpu/" & gpus, chipName, HardwareType.GpuAti)
                        Case "nouveau"
                            hw = New Hardware("/nvidiagpu/" & gpus, chipName, HardwareType.GpuNvidia)
                        Case Else
                            hw = New Hardware("/lpc/" & chipName & "/" & board.SubList.Count, chipName, HardwareType.SuperIO)
                            board.SubList.Add(hw)
                    End Select
                    If hw.HardwareType = HardwareType.GpuAti OrElse hw.HardwareType = HardwareType.GpuNvidia Then
                        gpus += 1
                        found.Add(hw)
                    End If
                    AddChipSensors(hw, chip)
                Next
            End If

            ' One disk per mounted block device, with the share of its space in use.
            For Each dev In File.ReadAllLines("/proc/mounts").Select(Function(l) l.Split(" "c)).Where(Function(f) f(0).StartsWith("/dev/") AndAlso Not f(0).StartsWith("/dev/loop")).GroupBy(Function(f) f(0))
                Dim model As String = ReadText(SysPath & "/class/block/" & Path.GetFileName(dev.Key) & "/device/model")
                Dim disk As New Hardware("/hdd/" & found.Where(Function(h) h.HardwareType = HardwareType.HDD).Count, If(model = "", "Generic Hard Disk", model), HardwareType.HDD)
                Dim drive As New DriveInfo(dev.First()(1))
                disk.Add(SensorType.Load, "Used Space", Function() 100 * (1 - drive.TotalFreeSpace / drive.TotalSize))
                found.Add(disk)
            Next
        End Sub

        ''' <summary>
        ''' Adds a chip's temperature, voltage, fan, power and frequency inputs, named by their
        ''' label files or by kind and number.
        ''' </summary>
        Private Shared Sub AddChipSensors(hw As Hardware, chip As String)
            Dim inputs = Directory.GetFiles(chip).Select(Function(f) Regex.Match(Path.GetFileName(f), "^(temp|in|fan|power|freq)(\d+)_(input|average)$")).Where(Function(m) m.Success)
            For Each m As Match In inputs.OrderBy(Function(x) x.Groups(1).Value).ThenBy(Function(x) CInt(x.Groups(2).Value))
                Dim type As SensorType = SensorType.Temperature
                Dim divisor As Single = 1000
                Select Case m.Groups(1).Value
                    Case "in"
                        type = SensorType.Voltage
                    Case "fan"
                        type = SensorType.Fan
                        divisor = 1
                    Case "power"
                        type = SensorType.Power
                        divisor = 1000000
                    Case "freq"
                        type = SensorType.Clock
                        divisor = 1000000
                End Select
                Dim label As String = ReadText(chip & "/" & m.Groups(1).Value & m.Groups(2).Value & "_label")
                Dim inputFile As String = chip & "/" & m.Value
                hw.Add(type, If(label = "", type.ToString & " #" & m.Groups(2).Value, label), Function() If(ReadText(inputFile) = "", Nothing, CType(Single.Parse(ReadText(inputFile), CultureInfo.InvariantCulture) / divisor, Single?)))
            Next
        End Sub

        ''' <summary>
        ''' The busy share of the named processors since the last call (since boot on the first).
        ''' Within one clock tick the last value is kept.
        ''' </summary>
        Private Shared Function LoadReader(threads As String()) As Func(Of Single?)
            Dim lastIdle, lastTotal As Long
            Dim lastLoad As Single? = Nothing
            Return Function()
                       Dim idle, total As Long
                       For Each fields As String() In File.ReadAllLines("/proc/stat").Select(Function(l) l.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)).Where(Function(f) threads.Contains(f(0)))
                           ' user nice system idle iowait irq softirq steal
                           Dim ticks As Long() = fields.Skip(1).Take(8).Select(Function(t) Long.Parse(t)).ToArray
                           idle += ticks(3) + ticks(4)
                           total += ticks.Sum
                       Next
                       If total > lastTotal Then
                           lastLoad = CSng(100 * (1 - (idle - lastIdle) / (total - lastTotal)))
                       End If
                       lastIdle = idle
                       lastTotal = total
                       Return lastLoad
                   End Function
        End Function

        Private Shared Function CpuInfo() As List(Of Dictionary(Of String, String))
            Return File.ReadAllText("/proc/cpuinfo").Split({vbLf & vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(block) block.Split(CChar(vbLf)).Where(Function(l) l.Contains(":")).GroupBy(Function(l) l.Split(":"c)(0).Trim).ToDictionary(Function(g) g.Key, Function(g) g.First.Substring(g.First.IndexOf(":"c) + 1).Trim)).Where(Function(d) d.ContainsKey("processor")).ToList
        End Function

        Private Shared Function Field(block As Dictionary(Of String, String), key As String, fallback As String) As String
            Return If(block.ContainsKey(key), block(key), fallback)
        End Function

        ''' <summary>
        ''' A /proc/meminfo value in kB.
        ''' </summary>
        Private Shared Function MemInfo(key As String) As Double
            Return Double.Parse(File.ReadAllLines("/proc/meminfo").First(Function(l) l.StartsWith(key & ":")).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)(1))
        End Function

        ''' <summary>
        ''' A sysfs file's text, or "" when it is missing or cannot be read.
        ''' </summary>
        Private Shared Function ReadText(file As String) As String
            Try
                Return IO.File.ReadAllText(file).Trim
            Catch ex As Exception
                Return ""
            End Try
        End Function
    End Class
End Namespace
