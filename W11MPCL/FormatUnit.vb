Namespace W11MPCL
    Public Class FormatUnit
        ''' <summary>
        ''' A byte count as {number, unit} in steps of 1024, e.g. 1610612736 gives {"1.5", "GB"}.
        ''' </summary>
        Public Shared Function FormatBytes(bytes As Double) As String()
            Dim units() As String = {"B", "KB", "MB", "GB", "TB", "PB"}
            Dim unit As Integer = 0
            While bytes >= 1024 AndAlso unit < units.Length - 1
                bytes /= 1024
                unit += 1
            End While
            Return {bytes.ToString("0.##"), units(unit)}
        End Function
    End Class
End Namespace
