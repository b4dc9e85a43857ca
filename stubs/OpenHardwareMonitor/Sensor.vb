' Stand-in for the sensor side of the hardware-sensor library that 005 imports as
' OpenHardwareMonitor.Hardware (no package): a sensor reads its value from this machine on each
' Update of its hardware and keeps the highest value seen as Max.
Namespace OpenHardwareMonitor.Hardware
    Public Enum SensorType
        Voltage
        Clock
        Temperature
        Load
        Fan
        Flow
        Control
        Level
        Factor
        Power
        Data
        SmallData
    End Enum

    Public Interface ISensor
        ReadOnly Property Identifier As String
        ReadOnly Property Name As String
        ReadOnly Property SensorType As SensorType
        ReadOnly Property Hardware As IHardware
        ReadOnly Property Value As Single?
        ReadOnly Property Max As Single?
    End Interface

    Friend Class Sensor
        Implements ISensor

        Private ReadOnly reader As Func(Of Single?)

        ''' <summary>
        ''' The identifier is the hardware's followed by the type and the index within that type,
        ''' for example "/cpu/0/load/1".
        ''' </summary>
        Friend Sub New(hw As Hardware, type As SensorType, index As Integer, sensorName As String, read As Func(Of Single?))
            Hardware = hw
            SensorType = type
            Name = sensorName
            Identifier = hw.Identifier & "/" & type.ToString.ToLower & "/" & index
            reader = read
        End Sub

        Public ReadOnly Property Identifier As String Implements ISensor.Identifier
        Public ReadOnly Property Name As String Implements ISensor.Name
        Public ReadOnly Property SensorType As SensorType Implements ISensor.SensorType
        Public ReadOnly Property Hardware As IHardware Implements ISensor.Hardware
        Public Property Value As Single? Implements ISensor.Value
        Public Property Max As Single? Implements ISensor.Max

        Friend Sub Update()
            Value = reader()
            If Value.HasValue AndAlso (Not Max.HasValue OrElse Value.Value > Max.Value) Then
                Max = Value
            End If
        End Sub
    End Class
End Namespace
