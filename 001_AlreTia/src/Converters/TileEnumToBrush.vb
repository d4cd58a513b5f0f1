Imports SIC.Objects
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports System.Windows.Media
Imports Calravan.UI

Namespace Converters
''' <summary>
''' Paints a SolidColorBrush with the colour that Sistema.Tiles holds for an eCor value, in the
''' source-to-target direction only.
''' </summary>
Public Class TileEnumToBrush
    Implements IValueConverter

    ''' <summary>
    ''' Same rule as ColorEnumToBrush but reads Sistema.Tiles, and accepts eCor only, not Int64.
    ''' </summary>
    Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert

        If TypeOf value Is Categoria.eCor Then
            ' -1 marks no colour and is rejected before the lookup, so Sistema.Tiles is never
            ' asked for it.
            If CType(value, SByte) = -1 Then Throw New ArgumentException()
            Return New SolidColorBrush(Sistema.Tiles(CType(CType(value, SByte), Categoria.eCor)))
        End If

        ' Reached for Nothing and for any value that is not an eCor.
        Throw New ArgumentException()

    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        ' Any write-back from the target throws NotImplementedException.
        Throw New NotImplementedException
    End Function

End Class
End Namespace
