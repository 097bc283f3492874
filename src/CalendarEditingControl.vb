''' <summary>
''' A DateTimePicker that a DataGridView hosts as the editor of a date cell, showing dates as day,
''' month and four-digit year. The grid hands it its row index and owning grid through the interface
''' properties and reads the value back as text. When the user changes the date, OnValueChanged sets
''' the changed flag and marks the grid's current cell dirty. That call goes through
''' EditingControlDataGridView, so the grid must be assigned before any value change happens.
''' </summary>
Friend Class CalendarEditingControl
    Inherits DateTimePicker
    Implements IDataGridViewEditingControl
#Region "DataGridView Props"
    Private dataGridViewControl As DataGridView
    ''' <summary>
    ''' Set to True by OnValueChanged and exposed through EditingControlValueChanged, where the grid
    ''' can read or reset it.
    ''' </summary>
    Private valueIsChanged As Boolean = False
    Private rowIndexNum As Integer
#End Region

    Public Sub New()
        ' Takes effect only because Format is set to Custom on the next line; day and month are
        ' zero padded to two digits.
        Me.CustomFormat = "dd/MM/yyyy"
        Me.Format = DateTimePickerFormat.Custom
    End Sub

#Region "IDataGridViewEditingControl Implementation Members"

    Property EditingControlFormattedValue() As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            ' ToShortDateString follows the current culture's pattern, which can differ from the
            ' dd/MM/yyyy shown in the control.
            Return Me.Value.ToShortDateString()
        End Get
        Set(ByVal value As Object)
            ' Values that are not strings are ignored; DateTime.Parse throws FormatException for
            ' text it cannot read as a date.
            If TypeOf value Is String Then
                Me.Value = DateTime.Parse(CStr(value))
            End If
        End Set
    End Property

    Public Function GetEditingControlFormattedValue(ByVal context As DataGridViewDataErrorContexts) As Object Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
        ' Ignores context and returns Value.ToString(), which includes the time part, unlike the
        ' EditingControlFormattedValue getter.
        Return Me.Value.ToString()
    End Function

    Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As DataGridViewCellStyle) Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
        ' The cell colours go to the drop-down calendar; the picker's text area keeps its own
        ' colours.
        Me.Font = dataGridViewCellStyle.Font
        Me.CalendarForeColor = dataGridViewCellStyle.ForeColor
        Me.CalendarMonthBackground = dataGridViewCellStyle.BackColor
    End Sub

    Property EditingControlRowIndex() As Integer Implements IDataGridViewEditingControl.EditingControlRowIndex
        Get
            Return rowIndexNum
        End Get
        Set(ByVal value As Integer)
            rowIndexNum = value
        End Set
    End Property

    Public Function EditingControlWantsInputKey(ByVal key As Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements IDataGridViewEditingControl.EditingControlWantsInputKey
        ' Let the DateTimePicker handle the keys listed.
        Select Case key And Keys.KeyCode
            ' Masking with Keys.KeyCode strips modifiers, so Shift+Left also matches; these
            ' navigation keys always stay with the picker.
            Case Keys.Left, Keys.Up, Keys.Down, Keys.Right, _
                Keys.Home, Keys.End, Keys.PageDown, Keys.PageUp

                Return True
            Case Else
                ' Any other key goes to the picker only when the grid does not claim it.
                Return Not dataGridViewWantsInputKey
        End Select
    End Function

    Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) _
        Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
    End Sub


    ReadOnly Property RepositionEditingControlOnValueChange() As Boolean _
        Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
        Get
            ' The grid leaves the editor in place when its value changes.
            Return False
        End Get
    End Property


    Property EditingControlDataGridView() As DataGridView _
        Implements IDataGridViewEditingControl.EditingControlDataGridView
        Get
            Return dataGridViewControl
        End Get
        Set(ByVal value As DataGridView)
            dataGridViewControl = value
        End Set
    End Property


    Property EditingControlValueChanged() As Boolean _
        Implements IDataGridViewEditingControl.EditingControlValueChanged
        Get
            Return valueIsChanged
        End Get
        Set(ByVal value As Boolean)
            valueIsChanged = value
        End Set
    End Property


    ReadOnly Property EditingPanelCursor() As Cursor _
        Implements IDataGridViewEditingControl.EditingPanelCursor
        Get
            Return Me.Cursor
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The flag is set before notifying the grid so the dirty state is visible when the grid
    ''' reacts; the base call then raises ValueChanged.
    ''' </summary>
    Protected Overloads Overrides Sub OnValueChanged( _
        ByVal eventargs As EventArgs)

        'force the event to bubble
        valueIsChanged = True

        'this makes sure the EditingControlValueChanged event is raised
        Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
        MyBase.OnValueChanged(eventargs)
    End Sub

End Class
