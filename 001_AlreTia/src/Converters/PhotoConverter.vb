' Turns stored photo bytes into a BitmapImage for binding. Nothing yields the shared placeholder
' image, a Byte array is decoded through BytesToImage, and any other type throws
' ArgumentException.
Imports System.Globalization
Imports System.IO
Imports System.Windows.Data
Imports System.Windows.Media.Imaging

Namespace Converters
Public Class PhotoConverter
    Implements IValueConverter

    ''' <summary>
    ''' Loaded once from the application's resources when the type initializes; every Nothing value
    ''' gets this same instance.
    ''' </summary>
    Public Shared No_Photo As BitmapImage = New BitmapImage(New Uri("pack://application:,,,/AlreTia;component/Resources/no_photo.png", UriKind.Absolute))

    Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert

        If Not value Is Nothing Then
            If TypeOf value Is Byte() Then
                Dim Bytes() As Byte = CType(value, Byte())
                Return BytesToImage(Bytes)
            Else
                Throw New ArgumentException()
            End If
        Else
            Return No_Photo
        End If

    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Throw New NotImplementedException
    End Function

    ''' <summary>
    ''' Decodes the bytes through a MemoryStream set as StreamSource between BeginInit and EndInit.
    ''' The stream is not closed here because the BitmapImage keeps it as its source.
    ''' </summary>
    Private Function BytesToImage(ByVal Bytes() As Byte) As BitmapImage
        Dim Stream As New MemoryStream(Bytes)
        Dim Photo As New BitmapImage()
        Photo.BeginInit()
        Photo.StreamSource = Stream
        Photo.EndInit()
        Return Photo
    End Function

End Class
End Namespace
