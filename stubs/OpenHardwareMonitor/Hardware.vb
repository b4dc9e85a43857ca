' Stand-in for the hardware side of the hardware-sensor library that 005 imports as
' OpenHardwareMonitor.Hardware (no package): a device with its sensors and sub-devices.
Namespace OpenHardwareMonitor.Hardware
    ''' <summary>
    ''' A device keeps its own sensors and sub-devices. Add numbers each new sensor by how many of
    ''' its type the device already holds. Update re-reads only its own sensors, not those of
    ''' sub-devices.
    ''' </summary>
    Public Enum HardwareType
        Mainboard
        SuperIO
        CPU
        RAM
        GpuNvidia
        GpuAti
        HDD
    End Enum

    Public Interface IHardware
        ReadOnly Property Identifier As String
        ReadOnly Property Name As String
        ReadOnly Property HardwareType As HardwareType
        ReadOnly Property SubHardware As IHardware()
        ReadOnly Property Sensors As ISensor()
        Sub Update()
    End Interface

    Friend Class Hardware
        Implements IHardware

        Private ReadOnly sensorList As New List(Of Sensor)
        Friend ReadOnly SubList As New List(Of IHardware)

        Friend Sub New(id As String, hwName As String, type As HardwareType)
            Identifier = id
            Name = hwName
            HardwareType = type
        End Sub

        Public ReadOnly Property Identifier As String Implements IHardware.Identifier
        Public ReadOnly Property Name As String Implements IHardware.Name
        Public ReadOnly Property HardwareType As HardwareType Implements IHardware.HardwareType

        Public ReadOnly Property SubHardware As IHardware() Implements IHardware.SubHardware
            Get
                Return SubList.ToArray
            End Get
        End Property

        Public ReadOnly Property Sensors As ISensor() Implements IHardware.Sensors
            Get
                Return sensorList.ToArray
            End Get
        End Property

        ''' <summary>
        ''' Adds a sensor that takes the next index of its type on this device.
        ''' </summary>
        Friend Sub Add(type As SensorType, sensorName As String, read As Func(Of Single?))
            sensorList.Add(New Sensor(Me, type, sensorList.Where(Function(s) s.SensorType = type).Count, sensorName, read))
        End Sub

        Public Sub Update() Implements IHardware.Update
            For Each s As Sensor In sensorList
                s.Update()
            Next
        End Sub
    End Class
End Namespace
