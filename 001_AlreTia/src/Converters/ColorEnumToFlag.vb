Imports SIC.Objects
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports System.Windows.Media.Imaging
Imports Calravan.UI

Namespace Converters
''' <summary>
''' Maps eCor to a flag image: 24 px by default, 16 px when the parameter is the string "16".
''' </summary>
Public Class ColorEnumToFlag
    Implements IValueConverter

    ''' <summary>
    ''' Shared by every instance and filled on the first Convert call.
    ''' </summary>
    Public Shared Flags24 As Dictionary(Of Categoria.eCor, BitmapFrame) = Nothing
    ''' <summary>
    ''' Holds the same seven colour keys as Flags24 but with 16 px frames. Convert reads it only
    ''' when the parameter is the string "16".
    ''' </summary>
    Public Shared Flags16 As Dictionary(Of Categoria.eCor, BitmapFrame) = Nothing

    ''' <summary>
    ''' Rebuilds both tables. Every eCor value passed to Convert needs an entry here, or the lookup
    ''' throws KeyNotFoundException.
    ''' </summary>
    Public Sub Carregar_Flags()

        ' Each table is replaced by a new Dictionary before it is filled. Calling this again
        ' therefore discards the old entries instead of making Add throw on a duplicate key.
        Flags24 = New Dictionary(Of Categoria.eCor, BitmapFrame)
        Flags24.Add(Categoria.eCor.Sem_Nenhuma, DPIHelpers.GetImageFromURI("pack://application:,,,/AlreTia;component/Resources/flag_white_24x24.tif"))
        Flags24.Add(Categoria.eCor.Azul, DPIHelpers.GetImageFromURI("pack://application:,,,/AlreTia;component/Resources/flag_blue_24x24.tif"))
        Flags24.Add(Categoria.eCor.Verde, DPIHelpers.GetImageFromURI("pack://application:,,,/AlreTia;component/Resources/flag_green_24x24.tif"))
        Flags24.Add(Categoria.eCor.Amarelo, DPIHelpers.GetImageFromURI("pack://application:,,,/AlreTia;component/Resources/flag_yellow_24x24.tif"))
        Flags24.Add(Categoria.eCor.Vermelho, DPIHelpers.GetImageFromURI("pack://application:,,,/AlreTia;component/Resources/flag_red_24x24.tif"))
        Flags24.Add(Categoria.eCor.Laranja, DPIHelpers.GetImageFromURI("pack://application:,,,/AlreTia;component/Resources/flag_orange_24x24.tif"))
        Flags24.Add(Categoria.eCor.Violeta, DPIHelpers.GetImageFromURI("pack://application:,,,/AlreTia;component/Resources/flag_violet_24x24.tif"))

        ' Keys here must match Flags24 exactly. A colour present in one table but not the other
        ' would convert at one size and throw at the other.
        Flags16 = New Dictionary(Of Categoria.eCor, BitmapFrame)
        Flags16.Add(Categoria.eCor.Sem_Nenhuma, DPIHelpers.GetImageFromURI("pack://application:,,,/AlreTia;component/Resources/flag_white_16x16.tif"))
        Flags16.Add(Categoria.eCor.Azul, DPIHelpers.GetImageFromURI("pack://application:,,,/AlreTia;component/Resources/flag_blue_16x16.tif"))
        Flags16.Add(Categoria.eCor.Verde, DPIHelpers.GetImageFromURI("pack://application:,,,/AlreTia;component/Resources/flag_green_16x16.tif"))
        Flags16.Add(Categoria.eCor.Amarelo, DPIHelpers.GetImageFromURI("pack://application:,,,/AlreTia;component/Resources/flag_yellow_16x16.tif"))
        Flags16.Add(Categoria.eCor.Vermelho, DPIHelpers.GetImageFromURI("pack://application:,,,/AlreTia;component/Resources/flag_red_16x16.tif"))
        Flags16.Add(Categoria.eCor.Laranja, DPIHelpers.GetImageFromURI("pack://application:,,,/AlreTia;component/Resources/flag_orange_16x16.tif"))
        Flags16.Add(Categoria.eCor.Violeta, DPIHelpers.GetImageFromURI("pack://application:,,,/AlreTia;component/Resources/flag_violet_16x16.tif"))

    End Sub

    ''' <summary>
    ''' Checks that the value is an eCor other than -1, builds the tables if needed, then looks the
    ''' colour up in the table chosen by the parameter.
    ''' </summary>
    Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert

        If TypeOf value Is Categoria.eCor Then

            Dim Do16 As Boolean = False
            ' The type test above guarantees that this assignment from Object cannot fail.
            Dim col As Categoria.eCor = value
            ' -1 stands for "no colour" and has no flag.
            If col = -1 Then Throw New ArgumentException()

            ' If either table is missing, both are rebuilt together, so every lookup after this
            ' line goes to a pair filled by the same call.
            If Flags16 Is Nothing Or Flags24 Is Nothing Then Carregar_Flags()

            ' Any other parameter, including the number 16 rather than the string, gives the 24 px
            ' flag.
            If Not parameter Is Nothing Then If TypeOf parameter Is String Then If CStr(parameter) = "16" Then Do16 = True

            If Do16 Then
                ' Example: Azul with parameter "16" returns the blue 16 px frame. Azul with no
                ' parameter falls to the Else branch and returns the blue 24 px frame.
                Return Flags16(col)
            Else
                Return Flags24(col)
            End If

        End If

        ' Reached for Nothing and for any value that is not an eCor, such as a plain Integer.
        Throw New ArgumentException()

    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        ' Only source-to-target conversion is supported, so a binding that writes back through
        ' this converter throws here.
        Throw New NotImplementedException
    End Function

End Class
End Namespace
