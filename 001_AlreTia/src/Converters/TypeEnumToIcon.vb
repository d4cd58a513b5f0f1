Imports SIC.Objects
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports System.Windows.Media.Imaging
Imports Calravan.UI

Namespace Converters
''' <summary>
''' Maps eTipo to an icon: 24 px by default, 16 px when the parameter is the string "16".
''' </summary>
Public Class TypeEnumToIcon
    Implements IValueConverter

    ''' <summary>
    ''' Loaded once, when the type is first used, and shared by every instance.
    ''' </summary>
    Public Shared Factory24 As BitmapFrame = DPIHelpers.GetImageFromURI("pack://application:,,,/AlreTia;component/Resources/factory_24x24.tif")
    ''' <summary>
    ''' Pessoa_Fisica maps to the user frames and Pessoa_Juridica to the factory frames, with one
    ''' frame for each size.
    ''' </summary>
    Public Shared Factory16 As BitmapFrame = DPIHelpers.GetImageFromURI("pack://application:,,,/AlreTia;component/Resources/factory_16x16.tif")
    Public Shared User24 As BitmapFrame = DPIHelpers.GetImageFromURI("pack://application:,,,/AlreTia;component/Resources/user_24x24.tif")
    Public Shared User16 As BitmapFrame = DPIHelpers.GetImageFromURI("pack://application:,,,/AlreTia;component/Resources/user_16x16.tif")

    ''' <summary>
    ''' Nothing is loaded lazily here, unlike in ColorEnumToFlag. The frames already exist, so the
    ''' method only picks a size and then a frame.
    ''' </summary>
    Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert

        If TypeOf value Is Contato.eTipo Then

            Dim Do16 As Boolean = False
            Dim tipo As Contato.eTipo = value

            ' Only the string "16" selects 16 px. Nothing, "24" or a boxed number 16 all leave
            ' Do16 False and give the 24 px icon.
            If Not parameter Is Nothing Then If TypeOf parameter Is String Then If CStr(parameter) = "16" Then Do16 = True

            If Do16 Then
                ' Example: Pessoa_Juridica with parameter "16" returns Factory16, and the same
                ' value with no parameter returns Factory24.
                Select Case tipo
                    Case Contato.eTipo.Pessoa_Fisica : Return User16
                    Case Contato.eTipo.Pessoa_Juridica : Return Factory16
                    ' Only Pessoa_Fisica and Pessoa_Juridica have icons; any other eTipo value
                    ' throws.
                    Case Else : Throw New ArgumentException()
                End Select
            Else
                Select Case tipo
                    Case Contato.eTipo.Pessoa_Fisica : Return User24
                    Case Contato.eTipo.Pessoa_Juridica : Return Factory24
                    ' The 24 px branch rejects other eTipo values in the same way as the 16 px
                    ' branch.
                    Case Else : Throw New ArgumentException()
                End Select
            End If

        End If

        ' Reached for Nothing and for any value that is not an eTipo.
        Throw New ArgumentException()

    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        ' Any write-back from the target throws NotImplementedException.
        Throw New NotImplementedException
    End Function

End Class
End Namespace
