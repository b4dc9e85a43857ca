' Stand-in for the Windows Event Log reader (System.Diagnostics.Eventing.Reader), which Mono lacks.
' Compiled into the program that reads logs; it reads Mono's EventLog store (MONO_EVENTLOG_TYPE).
Namespace Global.System.Diagnostics.Eventing.Reader

    Public Enum PathType
        LogName = 1
    End Enum

    Public Class EventLogQuery
        Friend ReadOnly Path As String

        Public Sub New(path As String, pathType As PathType)
            Me.Path = path
        End Sub
    End Class

    ''' <summary>
    ''' Hands out the entries of the queried log one at a time, oldest first; Nothing after the last.
    ''' </summary>
    Public Class EventLogReader
        Implements IDisposable

        Private ReadOnly log As EventLog
        Private ReadOnly entries As EventLogEntryCollection
        Private position As Integer

        Public Sub New(eventQuery As EventLogQuery)
            log = New EventLog(eventQuery.Path)
            entries = log.Entries
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            log.Dispose()
        End Sub

        Public Function ReadEvent() As EventRecord
            If position >= entries.Count Then Return Nothing
            position += 1
            Return New EventRecord(entries(position - 1))
        End Function
    End Class

    Public Class EventRecord
        Implements IDisposable

        Private ReadOnly entry As EventLogEntry

        Friend Sub New(entry As EventLogEntry)
            Me.entry = entry
        End Sub

        ''' <summary>
        ''' A record read from Mono's store holds no handle of its own.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        ''' <summary>
        ''' The event ID without the qualifier bits a classic entry keeps above it.
        ''' </summary>
        Public ReadOnly Property Id As Integer
            Get
                Return CInt(entry.InstanceId And &HFFFF)
            End Get
        End Property

        ''' <summary>
        ''' 2 Error, 3 Warning, 4 Information (audit entries count as information).
        ''' </summary>
        Public ReadOnly Property Level As Byte?
            Get
                Select Case entry.EntryType
                    Case EventLogEntryType.Error
                        Return 2
                    Case EventLogEntryType.Warning
                        Return 3
                    Case Else
                        Return 4
                End Select
            End Get
        End Property

        Public ReadOnly Property LevelDisplayName As String
            Get
                Select Case Level
                    Case 2
                        Return "Error"
                    Case 3
                        Return "Warning"
                    Case Else
                        Return "Information"
                End Select
            End Get
        End Property

        Public ReadOnly Property ProviderName As String
            Get
                Return entry.Source
            End Get
        End Property

        ''' <summary>
        ''' The store keeps local time; it is marked as such so that ToLocalTime leaves it alone.
        ''' </summary>
        Public ReadOnly Property TimeCreated As DateTime?
            Get
                Return DateTime.SpecifyKind(entry.TimeGenerated, DateTimeKind.Local)
            End Get
        End Property

        Public Function FormatDescription() As String
            Return entry.Message
        End Function
    End Class

End Namespace
