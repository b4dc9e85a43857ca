Imports W11MPCL

Module Module_Options
    ''' <summary>
    ''' Read from the shared library's SoftwareInfo when the module is first used.
    ''' </summary>
    Public configKeyName As String = SoftwareInfo.SubProgramRegistryConfigKey
End Module
