' Maps a Boolean to the localized ATIVO or INATIVO text from the resources. Any value that is not
' a Boolean throws ArgumentException, and conversion back is not supported.
Imports System.Globalization
Imports System.Windows.Data

Namespace Converters
Public Class BooleanToStatusConverter
    Implements IValueConverter

    Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        If TypeOf value Is Boolean Then
            ' IIf evaluates both resource lookups before it picks one.
            Return IIf(CType(value, Boolean), My.Resources.Language.ATIVO, My.Resources.Language.INATIVO)
        Else
            Throw New ArgumentException()
        End If
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Throw New NotImplementedException
    End Function
End Class
End Namespace
