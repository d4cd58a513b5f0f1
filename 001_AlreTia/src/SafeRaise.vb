''' <summary>
''' Raises an event delegate only when it is not Nothing, so callers need no null check when no
''' handlers are attached. Overloads pass EventArgs.Empty, caller-supplied arguments, or arguments
''' built by a GetEventArgs callback, which runs only when the delegate is not Nothing, so the
''' arguments are never built when there are no subscribers.
''' </summary>
Friend NotInheritable Class SafeRaise
    Public Sub New()
    End Sub
    Public Shared Sub Raise(ByVal eventToRaise As EventHandler, ByVal sender As Object)
        If eventToRaise IsNot Nothing Then eventToRaise(sender, EventArgs.Empty)
    End Sub
    Public Shared Sub Raise(ByVal eventToRaise As EventHandler(Of EventArgs), ByVal sender As Object)
        Raise(eventToRaise, sender, EventArgs.Empty)
    End Sub
    Public Shared Sub Raise(Of T As EventArgs)(ByVal eventToRaise As EventHandler(Of T), ByVal sender As Object, ByVal args As T)
        If eventToRaise IsNot Nothing Then eventToRaise(sender, args)
    End Sub
    Public Shared Sub Raise(Of T As EventArgs)(ByVal eventToRaise As EventHandler(Of T), ByVal sender As Object, ByVal getEventArgs As GetEventArgs(Of T))
        If eventToRaise IsNot Nothing Then eventToRaise(sender, getEventArgs())
    End Sub
    Public Delegate Function GetEventArgs(Of T As EventArgs)() As T
End Class
