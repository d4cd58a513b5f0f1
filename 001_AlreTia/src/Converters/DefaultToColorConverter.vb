' Gives the default green for a value that parses as 1 and grey for any other integer, so 1 or "1"
' yields green and 2 yields grey. It returns a Color rather than a Brush, and conversion back is
' not supported.
Imports System.Globalization
Imports System.Windows.Data
Imports System.Windows.Media

Namespace Converters
Public Class DefaultToColorConverter
    Implements IValueConverter

    Private DEFAULT_COLOR As Color = Color.FromRgb(0, 160, 0)
    Private OTHER_COLOR As Color = Color.FromRgb(180, 180, 180)

    Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        ' The value is converted to text for Integer.Parse, so text that is not an integer throws.
        Return IIf(Integer.Parse(value) = 1, DEFAULT_COLOR, OTHER_COLOR)
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Throw New NotImplementedException
    End Function
End Class
End Namespace
