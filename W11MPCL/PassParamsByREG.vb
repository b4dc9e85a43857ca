Imports Microsoft.Win32

Namespace W11MPCL
    ''' <summary>
    ''' Hands values between the suite's programs through the current user's PassParams key: a
    ''' helper program writes its answer there as string values, which the caller reads back.
    ''' </summary>
    Public Class PassParamsByREG
        Private Const ParamsKey As String = "Software\W11MP\PassParams"
        Private Const RandomKeyName As String = "RandomKey"

        ''' <summary>
        ''' A new random key, named after the calling form, kept under PassParams as RandomKey. The
        ''' caller passes it to the helper, which answers only when it matches.
        ''' </summary>
        Public Shared Function GetRandomKey(owner As Form) As String
            DeleteParam()
            Dim key As String = owner.Name & "_" & Guid.NewGuid.ToString("N")
            Registry.SetValue(Registry.CurrentUser.Name & "\" & ParamsKey, RandomKeyName, key)
            Return key
        End Function

        ''' <summary>
        ''' The answer values in the order of their names, or Nothing when there is no answer.
        ''' </summary>
        Public Shared ReadOnly Property ReadWriteParam As List(Of String)
            Get
                Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(ParamsKey)
                    If key Is Nothing Then Return Nothing
                    Dim params As List(Of String) = key.GetValueNames.Where(Function(n) n <> RandomKeyName).OrderBy(Function(n) n).Select(Function(n) CStr(key.GetValue(n))).ToList
                    Return If(params.Count = 0, Nothing, params)
                End Using
            End Get
        End Property

        Public Shared Sub DeleteParam()
            Registry.CurrentUser.DeleteSubKeyTree(ParamsKey, False)
        End Sub
    End Class
End Namespace
