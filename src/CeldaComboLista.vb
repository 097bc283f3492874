''' <summary>
''' The grid drop-down cell that llenarcbodatagrid_id binds to a list: it shows the DisplayMember of
''' the code it holds, stores the ValueMember of a pick, and keeps its value when it is entered and
''' left. .NET's cell does this itself; Mono's shows and stores the text and, on entering, selects
''' the first item of the list.
''' </summary>
Public Class CeldaComboLista
    Inherits DataGridViewComboBoxCell

    ''' <summary>The row of the bound list whose column holds texto; Nothing if none.</summary>
    Private Function FilaDeLista(ByVal columna As String, ByVal texto As Object) As DataRow
        Dim dt As DataTable = TryCast(DataSource, DataTable)
        If dt Is Nothing OrElse texto Is Nothing OrElse Not dt.Columns.Contains(columna) Then Return Nothing
        Return dt.Rows.Cast(Of DataRow).FirstOrDefault(Function(x) Convert.ToString(x(columna)) = Convert.ToString(texto))
    End Function

    Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, ByVal valueTypeConverter As ComponentModel.TypeConverter, ByVal formattedValueTypeConverter As ComponentModel.TypeConverter, ByVal context As DataGridViewDataErrorContexts) As Object
        Dim texto As Object = MyBase.GetFormattedValue(value, rowIndex, cellStyle, valueTypeConverter, formattedValueTypeConverter, context)
        Dim fila As DataRow = FilaDeLista(ValueMember, value)
        If fila IsNot Nothing AndAlso Convert.ToString(texto) = Convert.ToString(value) Then Return Convert.ToString(fila(DisplayMember))
        Return texto
    End Function

    Public Overrides Function ParseFormattedValue(ByVal formattedValue As Object, ByVal cellStyle As DataGridViewCellStyle, ByVal formattedValueTypeConverter As ComponentModel.TypeConverter, ByVal valueTypeConverter As ComponentModel.TypeConverter) As Object
        Dim fila As DataRow = FilaDeLista(DisplayMember, formattedValue)
        If fila IsNot Nothing Then Return fila(ValueMember)
        Return MyBase.ParseFormattedValue(formattedValue, cellStyle, formattedValueTypeConverter, valueTypeConverter)
    End Function

    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
        Dim combo As ComboBox = TryCast(DataGridView.EditingControl, ComboBox)
        If combo IsNot Nothing AndAlso DataSource IsNot Nothing Then combo.SelectedIndex = combo.FindStringExact(Convert.ToString(initialFormattedValue))
    End Sub
End Class
