' Turns a Categoria.eCor or Int64 value into a new SolidColorBrush, using the colour stored for
' that value in Sistema.Cores. The value is narrowed to SByte first, -1 is rejected, and any other
' input type throws ArgumentException.
Imports SIC.Objects
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports System.Windows.Media

Namespace Converters
Public Class ColorEnumToBrush
    Implements IValueConverter

    Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert

        If TypeOf value Is Categoria.eCor Or TypeOf value Is Int64 Then
            ' Narrowing an Int64 outside -128 to 127 to SByte raises OverflowException before this
            ' check.
            If CType(value, SByte) = -1 Then Throw New ArgumentException()
            Return New SolidColorBrush(Sistema.Cores(CType(CType(value, SByte), Categoria.eCor)))
        End If

        Throw New ArgumentException()

    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Throw New NotImplementedException
    End Function

End Class
End Namespace
