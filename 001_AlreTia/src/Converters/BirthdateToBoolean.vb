' Turns a Date into True when its month and day match the shared SelectedDate, ignoring the year;
' for example, 15 March 1990 against a SelectedDate of 15 March 2015 gives True. Any other input
' type, including Nothing, throws ArgumentException, and conversion back is not supported.
Imports System.Globalization
Imports System.Windows.Data

Namespace Converters
Public Class BirthdateToBoolean
    Implements IValueConverter

    ''' <summary>
    ''' Shared by every instance and set to Today when the type initializes, so a change affects all
    ''' later conversions.
    ''' </summary>
    Public Shared SelectedDate As Date = Today

    Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        If TypeOf value Is Date Then

            Dim d As Date = CType(value, Date)

            If d.Month = SelectedDate.Month And d.Day = SelectedDate.Day Then
                Return True
            Else
                Return False
            End If

        Else
            Throw New ArgumentException()
        End If
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Throw New NotImplementedException
    End Function
End Class
End Namespace
