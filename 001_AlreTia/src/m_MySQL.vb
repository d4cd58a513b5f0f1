Module m_MySQL

    ''' <summary>
    ''' A database value read as Boolean: a Boolean as it is, a number as non-zero (Jet keeps True as
    ''' -1, MySQL as 1), Null as False.
    ''' </summary>
    Public Function [True](ByVal Value As Object) As Boolean
        If Value Is Nothing OrElse Value Is DBNull.Value Then Return False
        Return CBool(Value)
    End Function

End Module
