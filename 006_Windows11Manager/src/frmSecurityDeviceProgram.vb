' Declares the controls of a form and builds its starting state when an instance is created. The
' state is a set of strings read from StringTable by numeric ID, an empty list, two file paths
' under the user temp folder, an object returned by GetObject, and one
' Module_Function.MyClsSysSecurity instance. Field initializers run in declaration order during
' construction, before InitializeComponent, so every instance reads these values again.
Imports W11MPCL
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports System.Resources

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSecurityDeviceProgram
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent creates and sets up the controls declared below, so they are Nothing
    ''' until this call returns.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form releases its window and handle even if
        ' disposing the container throws.
        Try
            ' Components are released only on an explicit Dispose; during finalization disposing
            ' is False and managed objects are left alone. The null check covers a form whose
            ' designer added no container components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses receive these controls' events, and assigning a
    ''' new object to one of these fields moves those handlers to that object.
    ''' </summary>
    Friend WithEvents chDIImmunized As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents NodeConnector5 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle8 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents ElementStyle9 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents btnXImmunize As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnXUnimmunize As DevComponents.DotNetBar.ButtonX
    Friend WithEvents cbImmunitySelectAll As System.Windows.Forms.CheckBox
    Friend WithEvents stiDiskImmunity As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents sbHidePartitionHelp As DevComponents.DotNetBar.Controls.SymbolBox
    Friend WithEvents sbRestrictAppHelp As DevComponents.DotNetBar.Controls.SymbolBox
    Friend WithEvents sbAppCanRunHelp As DevComponents.DotNetBar.Controls.SymbolBox
    Friend WithEvents sbImmunityHelp As DevComponents.DotNetBar.Controls.SymbolBox
    Friend WithEvents sbUnmountPartitionHelp As DevComponents.DotNetBar.Controls.SymbolBox
    Friend WithEvents gbUnmount As System.Windows.Forms.GroupBox
    Friend WithEvents btnxMount As DevComponents.DotNetBar.ButtonX
    Friend WithEvents epUnmountPartition As DevComponents.DotNetBar.ExpandablePanel
    Friend WithEvents btnxCancelAssignLetter As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnxOKAssignLetter As DevComponents.DotNetBar.ButtonX
    Friend WithEvents cbUnusedLetters As System.Windows.Forms.ComboBox
    Friend WithEvents atVolume As DevComponents.AdvTree.AdvTree
    Friend WithEvents NodeConnector6 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle10 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents btnxUnmount As DevComponents.DotNetBar.ButtonX
    Friend WithEvents sbDiskWriteProtection As DevComponents.DotNetBar.Controls.SymbolBox
    Friend WithEvents gbDiskWriteProtection As System.Windows.Forms.GroupBox
    Friend WithEvents atDiskWP As DevComponents.AdvTree.AdvTree
    Friend WithEvents chDiskName As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chDiskPartition As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chDiskType As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chDiskSize As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents NodeConnector2 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle2 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents ElementStyle3 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents btnXEnableDiskWriteProtection As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnXRestoreDiskWriteProtection As DevComponents.DotNetBar.ButtonX

    ''' <summary>
    ''' One instance is created per form, during construction, and lives as long as the form.
    ''' </summary>
    Private o_MyClsSysSecurity As New Module_Function.MyClsSysSecurity
    ''' <summary>
    ''' 检查所有子节点
    ''' </summary>
    ''' <remarks></remarks>
    Private checkingAll As Boolean

    ' Hide partition =================================================================
    Dim str1 As String = StringTable.GetString(83462)
    ''' <summary>
    ''' Each lookup runs once for every new form, so a new ID must exist in StringTable before the
    ''' form is created.
    ''' </summary>
    Dim str2 As String = StringTable.GetString(84002)
    Dim str3 As String = StringTable.GetString(84262)
    Dim str4 As String = StringTable.GetString(84762)
    Dim str5 As String = StringTable.GetString(84914)
    Dim str6 As String = StringTable.GetString(85172)
    Dim str7 As String = StringTable.GetString(85700)

    ' Restrict programs =================================================================
    Dim str8 As String = StringTable.GetString(85834)
    ''' <summary>
    ''' This group follows the same rules, looked up once per instance in declaration order.
    ''' </summary>
    Dim str9 As String = StringTable.GetString(85859)
    Dim str10 As String = StringTable.GetString(85884)
    Dim str11 As String = StringTable.GetString(85913)
    Dim str12 As String = StringTable.GetString(5852)
    Dim str13 As String = StringTable.GetString(5755)
    Dim str14 As String = StringTable.GetString(86032)
    Dim str16 As String = StringTable.GetString(86063)
    Dim str17 As String = StringTable.GetString(86084)
    Dim str18 As String = StringTable.GetString(86113)
    Dim str19 As String = StringTable.GetString(86128)
    Dim str20 As String = StringTable.GetString(86338)
    Dim str21 As String = StringTable.GetString(86343)

    ''' <summary>
    ''' The list starts empty and, as an ArrayList, holds untyped Object items.
    ''' </summary>
    Dim listUsedLetters As New ArrayList

    ''' <summary>
    ''' The &amp; operator joins the folder path and the table string with no separator added, so
    ''' the result depends on how those two values meet.
    ''' </summary>
    Dim diskReadOnlyFileName As String = KnownFolder.Folder_UserTemp & StringTable.GetString(86350)
    Dim diskRestoreFileName As String = KnownFolder.Folder_UserTemp & StringTable.GetString(86385)
    ''' <summary>
    ''' GetObject runs during construction, so if it fails, creating the form fails. Because the
    ''' field is typed Object, its members are bound late and are checked only at run time.
    ''' </summary>
    Dim objWMI As Object = GetObject(StringTable.GetString(62428))

End Class
