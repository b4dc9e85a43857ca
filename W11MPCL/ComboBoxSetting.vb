Namespace W11MPCL
    Public Class ComboBoxSetting
        ''' <summary>
        ''' Fills comboBox from "Display=Value" items, replacing what it held: the part before the
        ''' first "=" is shown and the part after it is the item's SelectedValue.
        ''' </summary>
        Public Shared Sub AddDataToComboBox(comboBox As ComboBox, data As ArrayList)
            Dim items As New List(Of KeyValuePair(Of String, String))
            For Each item As String In data
                Dim separator As Integer = item.IndexOf("="c)
                items.Add(New KeyValuePair(Of String, String)(item.Substring(0, separator), item.Substring(separator + 1)))
            Next
            comboBox.DataSource = Nothing
            comboBox.DisplayMember = "Key"
            comboBox.ValueMember = "Value"
            comboBox.DataSource = items
        End Sub
    End Class
End Namespace
