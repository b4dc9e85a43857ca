''' <summary>
''' One event record as read by GetAllEventsByLogName; GroupEvent groups these by _ID.
''' </summary>
Public Class EventInfo
    ''' <summary>
    ''' All six fields are read-only and set once in the constructor, so a record never changes
    ''' after it is built.
    ''' </summary>
    Public ReadOnly _ID As String
    Public ReadOnly _Level As Integer
    Public ReadOnly _LevelDisplayName As String
    Public ReadOnly _ProviderName As String
    Public ReadOnly _TimeCreated As DateTime
    Public ReadOnly _FormatDescription As String

    ''' <summary>
    ''' Arguments are stored as given, with no checks or conversion.
    ''' </summary>
    Public Sub New(ID As String, Level As Integer, LevelDisplayName As String, ProviderName As String, TimeCreated As DateTime, FormatDescription As String)
        _ID = ID
        _Level = Level
        _LevelDisplayName = LevelDisplayName
        _ProviderName = ProviderName
        _TimeCreated = TimeCreated
        _FormatDescription = FormatDescription
    End Sub
End Class
