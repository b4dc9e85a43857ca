' Stand-in for the Windows hotkey and global atom API (user32 RegisterHotKey and UnregisterHotKey,
' kernel32 GlobalAddAtom and GlobalDeleteAtom), which can't be loaded here. Registrations and atoms
' are kept in tables, and a registered combination pressed while this program has focus is
' delivered to the registering window as WM_HOTKEY (786) with the hotkey id in wParam. The file is
' compiled into the program, so its calls reach these functions unchanged.
Imports System.Reflection

Public Module NativeMethods
    Private Class Registration
        Public HWnd As IntPtr
        Public Id As Integer
        Public Modifiers As Integer
        Public Vk As Integer
    End Class

    Private ReadOnly registrations As New List(Of Registration)
    ' Atom number, its name and its reference count. String atoms are numbered from &HC000.
    Private ReadOnly atoms As New Dictionary(Of Integer, KeyValuePair(Of String, Integer))
    Friend ReadOnly Listener As New HotkeyListener

    ''' <summary>
    ''' Refuses a combination that is already registered and an id the window already uses.
    ''' </summary>
    Public Function RegisterHotKey(hWnd As IntPtr, id As Integer, fsModifiers As Integer, vk As Integer) As Boolean
        SyncLock registrations
            If registrations.Any(Function(r) (r.Modifiers = fsModifiers AndAlso r.Vk = vk) OrElse (r.HWnd = hWnd AndAlso r.Id = id)) Then Return False
            registrations.Add(New Registration With {.HWnd = hWnd, .Id = id, .Modifiers = fsModifiers, .Vk = vk})
        End SyncLock
        Return True
    End Function

    Public Function UnregisterHotKey(hWnd As IntPtr, id As Integer) As Boolean
        SyncLock registrations
            Return registrations.RemoveAll(Function(r) r.HWnd = hWnd AndAlso r.Id = id) > 0
        End SyncLock
    End Function

    ''' <summary>
    ''' Returns the atom of the name (case-insensitive), adding a reference, or 0 for a name
    ''' Windows refuses (empty or longer than 255 characters) or a full table.
    ''' </summary>
    Public Function GlobalAddAtom(lpString As String) As Integer
        If String.IsNullOrEmpty(lpString) OrElse lpString.Length > 255 Then Return 0
        SyncLock atoms
            For Each atom In atoms
                If String.Equals(atom.Value.Key, lpString, StringComparison.OrdinalIgnoreCase) Then
                    atoms(atom.Key) = New KeyValuePair(Of String, Integer)(atom.Value.Key, atom.Value.Value + 1)
                    Return atom.Key
                End If
            Next
            For number As Integer = &HC000 To &HFFFF
                If Not atoms.ContainsKey(number) Then
                    atoms(number) = New KeyValuePair(Of String, Integer)(lpString, 1)
                    Return number
                End If
            Next
        End SyncLock
        Return 0
    End Function

    ''' <summary>
    ''' Drops one reference; returns 0 on success and the atom itself when it is not in the table.
    ''' </summary>
    Public Function GlobalDeleteAtom(nAtom As Integer) As Integer
        SyncLock atoms
            Dim entry As KeyValuePair(Of String, Integer)
            If Not atoms.TryGetValue(nAtom, entry) Then Return nAtom
            If entry.Value > 1 Then
                atoms(nAtom) = New KeyValuePair(Of String, Integer)(entry.Key, entry.Value - 1)
            Else
                atoms.Remove(nAtom)
            End If
        End SyncLock
        Return 0
    End Function

    ''' <summary>
    ''' Sees the key presses of this program's windows; a key down whose key and held modifiers
    ''' (Alt 1, Ctrl 2, Shift 4) match a registration is delivered to its window and swallowed.
    ''' </summary>
    Friend Class HotkeyListener
        Implements IMessageFilter

        Public Sub New()
            Application.AddMessageFilter(Me)
        End Sub

        Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            ' WM_KEYDOWN and WM_SYSKEYDOWN (keys pressed with Alt).
            If m.Msg <> &H100 AndAlso m.Msg <> &H104 Then Return False
            Dim vk As Integer = m.WParam.ToInt32 And &HFFFF
            Dim held As Keys = Control.ModifierKeys
            Dim modifiers As Integer = If(held.HasFlag(Keys.Alt), 1, 0) Or If(held.HasFlag(Keys.Control), 2, 0) Or If(held.HasFlag(Keys.Shift), 4, 0)
            Dim found As Registration
            SyncLock registrations
                found = registrations.FirstOrDefault(Function(r) r.Modifiers = modifiers AndAlso r.Vk = vk)
            End SyncLock
            If found Is Nothing Then Return False
            Dim target As Control = Control.FromHandle(found.HWnd)
            If target Is Nothing Then Return False
            Dim hotkey As Message = Message.Create(found.HWnd, 786, New IntPtr(found.Id), New IntPtr((vk << 16) Or modifiers))
            GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {hotkey})
            Return True
        End Function
    End Class
End Module
