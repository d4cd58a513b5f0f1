Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data

Namespace Converters
''' <summary>
''' Turns a Boolean into a WPF Visibility that hides the bound element for True and shows it for
''' False, in the source-to-target direction only.
''' </summary>
Public Class InverseBooleanToVisibilityConverter
    Implements IValueConverter

    ''' <summary>
    ''' IIf returns the chosen Visibility boxed as Object, which is the form the binding takes from
    ''' Convert.
    ''' </summary>
    Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        If TypeOf value Is Boolean Then
            ' True collapses and False shows. Collapsed means the element takes no layout space.
            ' Nothing or a non-Boolean throws.
            Return IIf(CType(value, Boolean), Visibility.Collapsed, Visibility.Visible)
        Else
            Throw New ArgumentException()
        End If
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        ' Any write-back from the target throws NotImplementedException.
        Throw New NotImplementedException
    End Function
End Class
End Namespace
