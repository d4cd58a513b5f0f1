''' <summary>
''' MonthCalendar that raises its own DoubleClick when two date selections fall within the system
''' double-click time, measured with Environment.TickCount milliseconds. The last tick is updated
''' only when no event is raised.
''' </summary>
Public Class MyCalendar
    Inherits MonthCalendar

    Public Event DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)

    Private LastClickTick As System.Int32 = Environment.TickCount - SystemInformation.DoubleClickTime

    Protected Overrides Sub OnDateSelected(ByVal drevent As System.Windows.Forms.DateRangeEventArgs)
        MyBase.OnDateSelected(drevent)

        ' Verify double click
        Dim NowTickCount As System.Int32 = Environment.TickCount

        If (NowTickCount - LastClickTick) <= SystemInformation.DoubleClickTime Then
            RaiseEvent DoubleClick(Me, EventArgs.Empty)
        Else
            LastClickTick = NowTickCount
        End If
    End Sub

End Class
