Public Class DataGridViewDateTimePickerCell
    Inherits DataGridViewTextBoxCell


    ' Initializes a new instance of the DataGridViewDateTimePickerCell class.

    Public Sub New()
        Me.Style.Format = "d"
    End Sub

    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
        ' Set the value of the editing control to the current cell value.
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
        Dim ctl As DateTimePickerEditingControl = CType(DataGridView.EditingControl, DateTimePickerEditingControl)
        If Me.Value Is Nothing OrElse Convert.IsDBNull(Me.Value) Then
            ctl.Value = CType(Me.DefaultNewRowValue, Date)
        Else
            ctl.Value = CType(Me.Value, Date)
        End If

    End Sub

    ' Returns the type of the cell's editing control.
    Public Overrides ReadOnly Property EditType() As Type
        Get
            Return GetType(DateTimePickerEditingControl)
        End Get
    End Property

    ' Returns the type of the cell's value.
    Public Overrides ReadOnly Property ValueType() As Type
        Get
            Return GetType(Date)
        End Get
    End Property

    ' Returns the default value for the cell.
    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            ' Use the current date and time as the default value.
            Return Date.Now
        End Get
    End Property
End Class ' ################################### TERMINA FILA ###################################

Public Class DataGridViewDateTimePickerColumn
    Inherits DataGridViewColumn

    Public Sub New()
        MyBase.New(New DataGridViewDateTimePickerCell())
    End Sub

    Public Overrides Property CellTemplate() As DataGridViewCell
        Get
            Return MyBase.CellTemplate
        End Get
        Set(ByVal value As DataGridViewCell)

            ' Ensure that the cell used for the template is a
            ' DataGridViewDateTimePickerCell.
            If Not TypeOf value Is DataGridViewDateTimePickerCell Then
                Throw New InvalidCastException("Must be a DataGridViewDateTimePickerCell")
            End If
            MyBase.CellTemplate = value
        End Set
    End Property
End Class ' ################################### TERMINA COLUMNA ###################################

Public Class DateTimePickerEditingControl
    Inherits DateTimePicker
    Implements IDataGridViewEditingControl
    Dim gridView As DataGridView
    Dim valueIsChanged As Boolean = False
    Dim rowIndexNum As Integer

    Public Property EditingControlFormattedValue() As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            Return Me.Value.ToShortDateString()
        End Get
        Set(ByVal newValue As Object)
            If TypeOf newValue Is [String] Then
                Me.Value = DateTime.Parse(DirectCast(newValue, [String]))
            End If
        End Set
    End Property

    ' Implements the GetEditingControlFormattedValue method.
    Public Function GetEditingControlFormattedValue(ByVal context As DataGridViewDataErrorContexts) As Object Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
        Return Me.Value.ToShortDateString()
    End Function

    ' Implements the ApplyCellStyleToEditingControl method.
    Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As DataGridViewCellStyle) Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
        Me.Font = dataGridViewCellStyle.Font
        Me.CalendarForeColor = dataGridViewCellStyle.ForeColor
        Me.CalendarMonthBackground = dataGridViewCellStyle.BackColor
    End Sub

    ' Implements the EditingControlRowIndex property.
    Public Property EditingControlRowIndex() As Integer Implements IDataGridViewEditingControl.EditingControlRowIndex
        Get
            Return rowIndexNum
        End Get

        Set(ByVal value As Integer)
            rowIndexNum = value
        End Set
    End Property

    ' Implements the EditingControlWantsInputKey method.
    Public Function EditingControlWantsInputKey(ByVal key As Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements IDataGridViewEditingControl.EditingControlWantsInputKey

        ' Let the DateTimePicker handle the keys listed.
        Dim k As Keys = key And Keys.KeyCode
        Return (k = Keys.Left) Or (k = Keys.Up) Or (k = Keys.Down) Or (k = Keys.Right) Or (k = Keys.Home) Or (k = Keys.[End]) Or (k = Keys.PageDown) Or (k = Keys.PageUp) Or Not dataGridViewWantsInputKey
    End Function

    ' Implements the PrepareEditingControlForEdit method.
    Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
        ' No preparation needs to be done.
    End Sub

    ' Implements the RepositionEditingControlOnValueChange property.
    Public Property RepositionEditingControlOnValueChange() As Boolean Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    ' Implements the EditingControlDataGridView property.
    Public Property EditingControlDataGridView() As DataGridView Implements IDataGridViewEditingControl.EditingControlDataGridView
        Get
            Return gridView
        End Get

        Set(ByVal value As DataGridView)
            gridView = value
        End Set
    End Property

    ' Implements the EditingControlValueChanged property.
    Public Property EditingControlValueChanged() As Boolean Implements IDataGridViewEditingControl.EditingControlValueChanged
        Get
            Return valueIsChanged
        End Get

        Set(ByVal value As Boolean)
            valueIsChanged = value
        End Set
    End Property

    ' Implements the EditingPanelCursor property.
    Public ReadOnly Property EditingPanelCursor() As Cursor Implements IDataGridViewEditingControl.EditingPanelCursor
        Get
            Return MyBase.Cursor
        End Get
    End Property

    Protected Overrides Sub OnValueChanged(ByVal eventargs As EventArgs)

        ' Notify the DataGridView that the contents of the cell have changed.
        valueIsChanged = True
        Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
        MyBase.OnValueChanged(eventargs)
    End Sub

End Class 'DateTimePickerEditingControl 
