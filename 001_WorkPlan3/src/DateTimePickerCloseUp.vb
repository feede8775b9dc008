Imports System.Reflection

''' <summary>
''' Stands in for DateTimePicker.CloseUp under Mono. Mono's picker closes its drop-down calendar
''' (a date clicked, or a click elsewhere) without ever raising CloseUp, so the forms' CloseUp
''' handlers, which write the picked date back, never ran. JoinCloseUp raises CloseUp when that calendar
''' hides, posted twice: Mono focuses the picker again after hiding it, and the forms' GotFocus handlers
''' then send it F4, so only then does a handler's Select hold and the F4 stays with the picker. On
''' .NET, whose picker has no such calendar field and raises CloseUp itself, it does nothing.
''' </summary>
Friend Module DateTimePickerCloseUp
    Friend Sub JoinCloseUp(picker As DateTimePicker)
        Dim field As FieldInfo = GetType(DateTimePicker).GetField("month_calendar", BindingFlags.NonPublic Or BindingFlags.Instance)
        If field Is Nothing Then Exit Sub
        Dim calendar As Control = CType(field.GetValue(picker), Control)
        Dim closeUp As Action = Sub() GetType(DateTimePicker).GetMethod("OnCloseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(picker, {EventArgs.Empty})
        AddHandler calendar.VisibleChanged,
            Sub()
                If Not calendar.Visible Then picker.BeginInvoke(Sub() picker.BeginInvoke(closeUp))
            End Sub
    End Sub
End Module
