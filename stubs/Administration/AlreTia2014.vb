' Stand-in for the maker's licensing library SIC.Administration.AlreTia2014, which can't be had.
' It is a licence check that always refuses: no key validates, so AlreTia runs in its trial mode.
Imports System.Runtime.Serialization

Namespace AlreTia2014

    ''' <summary>
    ''' A product key as typed in FrmKey. Validate refuses every key.
    ''' </summary>
    Public Class Key
        Private _Text As String = String.Empty

        Public Sub Import(ByVal Text As String)
            _Text = Text
        End Sub

        Public Function Validate() As Boolean
            Return False
        End Function

        Public Overrides Function ToString() As String
            Return _Text
        End Function
    End Class

    ''' <summary>
    ''' The licence the activation service hands back; an empty Key means refused.
    ''' </summary>
    <DataContract()>
    Public Class License
        <DataMember()> Public Property Nome As String = String.Empty
        <DataMember()> Public Property Key As String = String.Empty
    End Class

    Public NotInheritable Class Geral
        ''' <summary>
        ''' The authentication the program sends to the web service, encrypted with
        ''' SIC.Functions.Sistema.Encrypt as the program decrypts it.
        ''' </summary>
        Public Shared ReadOnly Property AUTH_PASSPORT As Integer()
            Get
                Return New SIC.Functions.Sistema().Encrypt("AlreTia stand-in")
            End Get
        End Property
    End Class

End Namespace
