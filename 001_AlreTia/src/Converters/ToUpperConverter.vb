Imports System.Globalization
Imports System.Windows.Data

Namespace Converters
''' <summary>
''' Upper-cases a String value for display, in the source-to-target direction only.
''' </summary>
Public Class ToUpperConverter
    Implements IValueConverter

    Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        If TypeOf value Is String Then
            ' Upper-casing uses the current culture, not the culture argument. Nothing throws.
            Return value.ToString.ToUpper()
        Else
            ' Non-String values such as numbers are not passed through ToString. They throw here.
            Throw New ArgumentException()
        End If
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        ' The original casing cannot be recovered from upper-cased text, and any write-back throws
        ' NotImplementedException.
        Throw New NotImplementedException
    End Function

End Class
End Namespace
