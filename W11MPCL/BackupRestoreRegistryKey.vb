Imports System.IO
Imports System.IO.Compression
Imports System.Text
Imports Microsoft.Win32

Namespace W11MPCL
    ''' <summary>
    ''' Backs a registry key up into a zip file that holds it as a registry (.reg) file, and
    ''' restores it from there.
    ''' </summary>
    Public Class BackupRestoreRegistryKey
        ''' <summary>
        ''' Every export starts with this line, and ImportRegKey rejects a backup whose first
        ''' non-empty line differs from it.
        ''' </summary>
        Private Const RegHeader As String = "Windows Registry Editor Version 5.00"

        ''' <summary>
        ''' Writes regKey, below the current user (or the local machine when localMachine), with its
        ''' values and subkeys. A key that does not exist is written empty.
        ''' </summary>
        Public Shared Function ExportRegKey(zipFile As String, regKey As String, localMachine As Boolean) As Boolean
            Try
                ' The whole text is built in memory before the zip file is created, so an
                ' exception while reading the registry leaves no file behind.
                Dim text As New StringBuilder(RegHeader & vbCrLf)
                WriteKey(text, If(localMachine, Registry.LocalMachine, Registry.CurrentUser), regKey)
                Using zip As New ZipArchive(File.Create(zipFile), ZipArchiveMode.Create)
                    ' The one entry is named after the zip (backup.zip holds backup.reg) and
                    ' written as UTF-16 with a byte order mark, which the import reader detects.
                    Using writer As New StreamWriter(zip.CreateEntry(Path.GetFileNameWithoutExtension(zipFile) & ".reg").Open(), Encoding.Unicode)
                        writer.Write(text.ToString)
                    End Using
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Writes depth-first, with a key's header and values before its subkeys, so on import the
        ''' first header is always the backed-up key itself; the header is written even when the key
        ''' is missing.
        ''' </summary>
        Private Shared Sub WriteKey(text As StringBuilder, root As RegistryKey, keyName As String)
            text.AppendLine().AppendLine("[" & root.Name & "\" & keyName & "]")
            Using key As RegistryKey = root.OpenSubKey(keyName)
                If key Is Nothing Then Return
                For Each Name As String In key.GetValueNames
                    ' Leaves names such as %SystemRoot% unexpanded so an ExpandString value is
                    ' saved as stored.
                    Dim value As Object = key.GetValue(Name, Nothing, RegistryValueOptions.DoNotExpandEnvironmentNames)
                    ' The unnamed default value is written as @.
                    text.AppendLine(If(Name = "", "@", Quote(Name)) & "=" & FormatValue(value, key.GetValueKind(Name)))
                Next
                For Each SubKey As String In key.GetSubKeyNames
                    ' Passes the full path from the root, e.g. Software\App\Sub, because each
                    ' header names its key from the root.
                    WriteKey(text, root, keyName & "\" & SubKey)
                Next
            End Using
        End Sub

        Private Shared Function Quote(text As String) As String
            ' Backslashes are escaped before quotes so the backslashes added for quotes are not
            ' doubled: a"b\c becomes "a\"b\\c".
            Return """" & text.Replace("\", "\\").Replace("""", "\""") & """"
        End Function

        ''' <summary>
        ''' Strings as quoted text, DWORDs as dword:, the other kinds as hex bytes.
        ''' </summary>
        Private Shared Function FormatValue(value As Object, kind As RegistryValueKind) As String
            Dim bytes As Byte()
            Select Case kind
                Case RegistryValueKind.String
                    Return Quote(value)
                Case RegistryValueKind.DWord
                    ' Negative values print as their 32-bit pattern, e.g. -1 gives dword:ffffffff,
                    ' which Convert.ToInt32 base 16 reads back as -1.
                    Return "dword:" & CInt(value).ToString("x8")
                Case RegistryValueKind.ExpandString
                    bytes = Encoding.Unicode.GetBytes(value & vbNullChar)
                Case RegistryValueKind.MultiString
                    ' Strings are joined by single nulls and closed by two, e.g. {"a","b"} becomes
                    ' a, null, b, null, null before encoding.
                    bytes = Encoding.Unicode.GetBytes(String.Join(vbNullChar, DirectCast(value, String())) & vbNullChar & vbNullChar)
                Case RegistryValueKind.QWord
                    bytes = BitConverter.GetBytes(CLng(value))
                Case Else
                    bytes = DirectCast(value, Byte())
            End Select
            ' Non-binary kinds carry their numeric kind in hex, e.g. ExpandString hex(2):,
            ' MultiString hex(7):, QWord hex(b):; bytes 1 and 255 print as 01,ff.
            Return If(kind = RegistryValueKind.Binary, "hex:", "hex(" & CInt(kind).ToString("x") & "):") & String.Join(",", bytes.Select(Function(b) b.ToString("x2")))
        End Function

        ''' <summary>
        ''' Restores the keys of the backup. The first key, the one that was backed up, replaces the
        ''' current key with that name, so values and subkeys added since are gone.
        ''' </summary>
        Public Shared Function ImportRegKey(zipFile As String) As Boolean
            Try
                Dim lines As String()
                Using zip As New ZipArchive(File.OpenRead(zipFile), ZipArchiveMode.Read)
                    ' First throws when the zip has no .reg entry, which ends in False.
                    Dim entry As ZipArchiveEntry = zip.Entries.First(Function(e) e.Name.EndsWith(".reg", StringComparison.OrdinalIgnoreCase))
                    Using reader As New StreamReader(entry.Open(), True)
                        ' Dropping empty entries removes the blank lines between keys, so lines(0)
                        ' is the header.
                        lines = reader.ReadToEnd.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                    End Using
                End Using
                If lines(0) <> RegHeader Then Return False
                Dim key As RegistryKey = Nothing
                ' key is the key being filled; each value line goes to the key of the last header
                ' above it, and a value line before any header throws, giving False.
                For Each line As String In lines.Skip(1)
                    If line.StartsWith("[") Then
                        Dim fullName As String = line.Substring(1, line.Length - 2)
                        Dim hive As String = fullName.Substring(0, fullName.IndexOf("\"c))
                        ' Only these two hives are accepted; any other name makes First throw.
                        Dim root As RegistryKey = {Registry.CurrentUser, Registry.LocalMachine}.First(Function(r) r.Name = hive)
                        Dim keyName As String = fullName.Substring(hive.Length + 1)
                        ' Only the first header deletes its whole tree, with False allowing a
                        ' missing key, so the restore replaces it; later headers are its subkeys
                        ' and are simply created after the previous key is released.
                        If key Is Nothing Then
                            root.DeleteSubKeyTree(keyName, False)
                        Else
                            key.Dispose()
                        End If
                        key = root.CreateSubKey(keyName)
                    Else
                        Dim pos As Integer
                        ' Unquote leaves pos after the name's closing quote, so an "=" inside a
                        ' quoted name is skipped; for @ pos stays 0.
                        Dim Name As String = If(line.StartsWith("@"), "", Unquote(line, pos))
                        ' "Size"=dword:0000000a gives data dword:0000000a.
                        Dim data As String = line.Substring(line.IndexOf("="c, pos) + 1)
                        ReadValue(key, Name, data)
                    End If
                Next
                key?.Dispose()
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' The quoted text that starts at text(0); pos is left just after the closing quote.
        ''' </summary>
        Private Shared Function Unquote(text As String, ByRef pos As Integer) As String
            Dim result As New StringBuilder
            ' Starts at 1 to skip the opening quote; a backslash makes the next character literal,
            ' so "a\"b\\c" gives a"b\c.
            pos = 1
            Do While text(pos) <> """"c
                If text(pos) = "\"c Then pos += 1
                result.Append(text(pos))
                pos += 1
            Loop
            pos += 1
            Return result.ToString
        End Function

        Private Shared Sub ReadValue(key As RegistryKey, name As String, data As String)
            If data.StartsWith("""") Then
                key.SetValue(name, Unquote(data, 0), RegistryValueKind.String)
            ElseIf data.StartsWith("dword:") Then
                key.SetValue(name, Convert.ToInt32(data.Substring(6), 16), RegistryValueKind.DWord)
            Else
                ' For hex(b): the text between position 4 and ")" is b, so the kind is 11, QWord.
                Dim kind As RegistryValueKind = If(data.StartsWith("hex:"), RegistryValueKind.Binary, CType(Convert.ToInt32(data.Substring(4, data.IndexOf(")"c) - 4), 16), RegistryValueKind))
                Dim hex As String = data.Substring(data.IndexOf(":"c) + 1)
                ' An empty list after the colon, e.g. hex:, gives no bytes.
                Dim bytes As Byte() = If(hex = "", New Byte() {}, hex.Split(","c).Select(Function(b) Convert.ToByte(b, 16)).ToArray)
                Select Case kind
                    Case RegistryValueKind.ExpandString
                        key.SetValue(name, Encoding.Unicode.GetString(bytes).TrimEnd(vbNullChar), kind)
                    Case RegistryValueKind.MultiString
                        ' Trailing nulls are trimmed before splitting on single nulls, so a, null,
                        ' b, null, null gives {"a","b"}.
                        key.SetValue(name, Encoding.Unicode.GetString(bytes).TrimEnd(vbNullChar).Split(vbNullChar), kind)
                    Case RegistryValueKind.QWord
                        key.SetValue(name, BitConverter.ToInt64(bytes, 0), kind)
                    Case Else
                        ' Binary and any other kind are stored as the raw bytes under the kind
                        ' read from the line.
                        key.SetValue(name, bytes, kind)
                End Select
            End If
        End Sub
    End Class
End Namespace
