Imports System.Reflection

Namespace W11MPCL
    Public Class SoftwareInfo
        ''' <summary>
        ''' Per-program settings key under HKCU, named after the running program.
        ''' </summary>
        Public Shared ReadOnly Property SubProgramRegistryConfigKey As String
            Get
                Dim asm As Assembly = If(Assembly.GetEntryAssembly(), Assembly.GetExecutingAssembly())
                Return "Software\W11MP\" & asm.GetName().Name
            End Get
        End Property
    End Class
End Namespace
