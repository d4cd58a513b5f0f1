Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data

Namespace Converters
''' <summary>
''' Turns a Double size into an Integer minus an amount given as the converter parameter.
''' </summary>
Public Class MaxSizeConverter
    Implements IValueConverter

    Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert

        If TypeOf value Is Double Then
            ' Converting Double to Integer rounds. Example: 300.6 with parameter "20" gives 301 -
            ' 20 = 281. A missing or unparsable parameter subtracts 0.
            Dim MaxSize As Integer = CType(value, Double)

            Dim ValueToSubtract As Integer = 0
            ' A fractional parameter is rounded into the Integer, so "2.5" gives 2 and "3.5" gives
            ' 4. Parsing uses the current culture.
            Double.TryParse(CStr(parameter), ValueToSubtract)

            ' No floor is applied, so a size smaller than the amount gives a negative result: 10.0
            ' with "20" returns -10.
            Return MaxSize - ValueToSubtract
        Else
            Throw New ArgumentException()
        End If

    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Throw New NotImplementedException
    End Function
End Class
End Namespace
