' Stand-in for the Janus controls, written for this project: a small replacement on standard WinForms controls, not the vendor's code.
Namespace Janus.Windows.CalendarCombo

    ''' <summary>A date drop-down: a DateTimePicker in short-date format (Value As Date, ValueChanged come from it).</summary>
    Public Class CalendarCombo
        Inherits DateTimePicker

        Public Sub New()
            Format = DateTimePickerFormat.Short
        End Sub
    End Class

End Namespace
