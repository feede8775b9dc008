Imports System.Reflection

''' <summary>
''' Stands in for DateTimePicker.CloseUp under Mono. Mono's picker closes its drop-down calendar
''' (a date clicked, or a click elsewhere) without ever raising CloseUp, so the forms' CloseUp
''' handlers, which write the picked date back, never ran. JoinCloseUp raises CloseUp when that calendar
''' hides; on .NET, whose picker has no such calendar field and raises CloseUp itself, it does nothing.
''' </summary>
Friend Module DateTimePickerCloseUp
    Friend Sub JoinCloseUp(picker As DateTimePicker)
        Dim field As FieldInfo = GetType(DateTimePicker).GetField("month_calendar", BindingFlags.NonPublic Or BindingFlags.Instance)
        If field Is Nothing Then Exit Sub
        Dim calendar As Control = CType(field.GetValue(picker), Control)
        AddHandler calendar.VisibleChanged,
            Sub()
                If Not calendar.Visible Then GetType(DateTimePicker).GetMethod("OnCloseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(picker, {EventArgs.Empty})
            End Sub
    End Sub
End Module
