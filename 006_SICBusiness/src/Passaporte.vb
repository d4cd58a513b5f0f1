' Passport records pass through this class on their way to a Data.Passaporte instance held in
' _Data, and each public member forwards its argument and rethrows any exception unchanged. Insert
' runs Verificar_Erros first, so an invalid item never reaches the data layer. Construction fails
' unless the entry assembly's public key token equals this assembly's.
Imports SIC
Imports System.Data

Public Class Passaporte

    Private _Data As New Data.Passaporte

    ''' <summary>
    ''' A length mismatch or any differing byte between the two tokens throws ApplicationException.
    ''' </summary>
    Public Sub New()
        Dim tokenAtual() As Byte = System.Reflection.Assembly.GetExecutingAssembly.GetName.GetPublicKeyToken
        Dim tokenEntrada() As Byte = System.Reflection.Assembly.GetEntryAssembly.GetName.GetPublicKeyToken
        If tokenAtual.Length <> tokenEntrada.Length Then Throw New ApplicationException("Acesso negado.")
        For i As Integer = 0 To tokenAtual.Length - 1
            If tokenAtual(i) <> tokenEntrada(i) Then Throw New ApplicationException("Acesso negado.")
        Next
    End Sub

#Region "Functions"
    Public Function GetByCodigo(ByVal Value As Byte) As DataSet
        Try
            Return _Data.GetByCodigo(Value)
        Catch
            Throw
        End Try
    End Function

    Public Function GetByPassaporte(ByVal Value As String) As DataSet
        Try
            Return _Data.GetByPassaporte(Value)
        Catch
            Throw
        End Try
    End Function

    Public Function GetByCode(ByVal Value As String) As DataSet
        Try
            Return _Data.GetByCode(Value)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Procedures"
    Public Sub Insert(ByRef Item As Objects.Passaporte)
        Try
            Verificar_Erros(Item, True)
            _Data.Insert(Item)
        Catch
            Throw
        End Try
    End Sub

    Public Sub UpdateCodeAndData(ByVal Code As String)
        Try
            _Data.UpdateCodeAndData(Code)
        Catch
            Throw
        End Try
    End Sub

    Public Sub ClearCodeAndData()
        Try
            _Data.ClearCodeAndData()
        Catch
            Throw
        End Try
    End Sub

    Public Sub Delete(ByVal Codigo As Byte)
        Try
            _Data.Delete(Codigo)
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Internals"
    ''' <summary>
    ''' Each failed rule appends a resource message and a newline, and one exception carrying all of
    ''' them is thrown at the end. For example, Codigo 0 with Senha "ab" gives CODIGO_INVALIDO and
    ''' PASSAPORTE_INVALIDO under the ERROS header.
    ''' </summary>
    Private Sub Verificar_Erros(ByRef Item As Objects.Passaporte, ByVal Novo As Boolean)
        Dim Erros As String = ""
        Try
            If Item.Codigo > 0 Then
                ' And does not short-circuit, so the lookup runs even when Novo is False, but a
                ' duplicate only counts for new items.
                If _Data.GetByCodigo(Item.Codigo).Tables(0).Rows.Count > 0 And Novo Then
                    Erros &= My.Resources.Strings.CODIGO_EXISTENTE & vbNewLine
                End If
            Else
                Erros &= My.Resources.Strings.CODIGO_INVALIDO & vbNewLine
            End If

            If Item.Senha.Length < 3 Then
                Erros &= My.Resources.Strings.PASSAPORTE_INVALIDO & vbNewLine
            End If

            ' VB string equality treats Nothing as String.Empty, so a missing reminder also fails.
            If Item.Lembrete = String.Empty Then
                Erros &= My.Resources.Strings.LEMBRETE_INVALIDO & vbNewLine
            End If

            If Erros.Length > 0 Then Throw New Exception(My.Resources.Strings.ERROS & ":" & vbNewLine & Erros)
        Catch
            Throw
        End Try
    End Sub
#End Region

End Class
