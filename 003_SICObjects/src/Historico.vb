' Holds three plain values (an unsigned number, a date and a string) behind simple read/write
' properties, but gates construction: creating an instance throws unless the process's entry
' assembly carries the same public key token as the assembly containing this class.
Namespace SIC.Objects
    Public Class Historico

        Public Sub New()
            Dim oAssyCaller As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
            Dim oAssyCallee As Reflection.Assembly = Reflection.Assembly.GetEntryAssembly
            Dim bytAssyCaller As Byte() = oAssyCaller.GetName.GetPublicKeyToken
            Dim bytAssyCallee As Byte() = oAssyCallee.GetName.GetPublicKeyToken
            ' A length mismatch throws before the loop, so the byte-by-byte comparison below never
            ' indexes past the end of the shorter array.
            If bytAssyCaller.Length <> bytAssyCallee.Length Then
                Throw New ApplicationException("Acesso negado.")
            End If
            For i As Int32 = 0 To bytAssyCaller.Length - 1
                If bytAssyCaller(i) <> bytAssyCallee(i) Then
                    Throw New ApplicationException("Acesso negado.")
                End If
            Next
        End Sub

        Private _Contato As UInt32 = 0
        Public Property Contato() As UInt32
            Get
                Return _Contato
            End Get
            Set(ByVal value As UInt32)
                _Contato = value
            End Set
        End Property

        ''' <summary>
        ''' Assigning Nothing gives Date's default value, 01/01/0001 00:00:00, until a caller sets
        ''' it.
        ''' </summary>
        Private _Acesso As Date = Nothing
        Public Property Acesso() As Date
            Get
                Return _Acesso
            End Get
            Set(ByVal value As Date)
                _Acesso = value
            End Set
        End Property


        ''' <summary>
        ''' Starts empty rather than Nothing, though the setter accepts Nothing.
        ''' </summary>
        Private _Nome As String = String.Empty
        Public Property Nome() As String
            Get
                Return _Nome
            End Get
            Set(ByVal value As String)
                _Nome = value
            End Set
        End Property

    End Class
End Namespace
