Imports DevComponents.AdvTree
Imports Microsoft.Win32
Imports W11MPCL

Module Module_Config
    Public configKeyName As String = SoftwareInfo.SubProgramRegistryConfigKey

    ''' <summary>
    ''' The four options are kept as registry DWORDs under the current user's config key; the
    ''' switches as 1 or 0.
    ''' </summary>
    Public Property MinToTray As Boolean
        Get
            ' Reads default to 1, so the option is on while the value is missing, and any nonzero
            ' DWORD counts as on.
            Return OperateRegistry.REG_DWORD_GetValue(Registry.CurrentUser, configKeyName, "MinToTray", 1) <> 0
        End Get
        Set(value As Boolean)
            OperateRegistry.REG_DWORD_SetValue(Registry.CurrentUser, configKeyName, "MinToTray", If(value, 1, 0), -2)
        End Set
    End Property

    Public Property AlarmWhenTemperatureHigh As Boolean
        Get
            ' Like MinToTray, this defaults to on until a value has been written.
            Return OperateRegistry.REG_DWORD_GetValue(Registry.CurrentUser, configKeyName, "AlarmWhenTemperatureHigh", 1) <> 0
        End Get
        Set(value As Boolean)
            OperateRegistry.REG_DWORD_SetValue(Registry.CurrentUser, configKeyName, "AlarmWhenTemperatureHigh", If(value, 1, 0), -2)
        End Set
    End Property

    Public Property AlarmTemperatureCEL As Integer
        Get
            ' Returned as stored, with no range check, and 80 is used until a value is saved.
            Return OperateRegistry.REG_DWORD_GetValue(Registry.CurrentUser, configKeyName, "AlarmTemperatureCEL", 80)
        End Get
        Set(value As Integer)
            ' Any integer is written; the options form passes its spin box value, which keeps it
            ' within that control's range.
            OperateRegistry.REG_DWORD_SetValue(Registry.CurrentUser, configKeyName, "AlarmTemperatureCEL", value, -2)
        End Set
    End Property

    Public Property PlayWarningSound As Boolean
        Get
            ' Also defaults to on when the value is missing.
            Return OperateRegistry.REG_DWORD_GetValue(Registry.CurrentUser, configKeyName, "PlayWarningSound", 1) <> 0
        End Get
        Set(value As Boolean)
            OperateRegistry.REG_DWORD_SetValue(Registry.CurrentUser, configKeyName, "PlayWarningSound", If(value, 1, 0), -2)
        End Set
    End Property

    ''' <summary>
    ''' The DataKeys saved by WriteExpandedNodeIDs, or Nothing when nothing was saved yet.
    ''' </summary>
    Public Function GetAllExpandedNodeIDs() As List(Of String)
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(configKeyName)
            ' Nothing, not an empty list, tells the caller that no expansion state was ever saved.
            If key Is Nothing OrElse key.GetValue("ExpandedNodeIDs") Is Nothing Then Return Nothing
            ' The cast relies on the value being a multi-string, as WriteExpandedNodeIDs writes
            ' it; a value of another kind would make CType throw.
            Return CType(key.GetValue("ExpandedNodeIDs"), String()).ToList
        End Using
    End Function

    ''' <summary>
    ''' Saves the DataKeys of all expanded nodes of the tree, parents before children.
    ''' </summary>
    Public Sub WriteExpandedNodeIDs(tree As AdvTree)
        Dim NodeIDs As New List(Of String)
        ' The walk is depth-first from the roots, so a root R that is expanded, with an expanded
        ' child C, gives {R, C}.
        AddExpandedNodeIDs(tree.Nodes, NodeIDs)
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(configKeyName)
            ' Each call replaces the whole saved list, and a tree with nothing expanded stores an
            ' empty list.
            key.SetValue("ExpandedNodeIDs", NodeIDs.ToArray, RegistryValueKind.MultiString)
        End Using
    End Sub

    Private Sub AddExpandedNodeIDs(Nodes As NodeCollection, NodeIDs As List(Of String))
        ' Children are visited even under a collapsed node, so an expanded child of a collapsed
        ' parent is still saved.
        For Each SubNode As Node In Nodes
            If SubNode.Expanded Then
                ' Each expanded node needs a DataKey set, since its text form is what gets stored.
                NodeIDs.Add(SubNode.DataKey.ToString)
            End If
            AddExpandedNodeIDs(SubNode.Nodes, NodeIDs)
        Next
    End Sub
End Module
