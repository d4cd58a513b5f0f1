' System records pass through this class on their way to a Data.Sistema instance in _Data, and its
' members forward their arguments and rethrow unchanged. Insert validates through Verificar_Erros
' before calling the data layer. Construction requires the entry and executing assemblies to have
' matching public key tokens.
Imports SIC
Imports System.Data

Public Class Sistema
    Private _Data As New Data.Sistema

    ''' <summary>
    ''' The token check matches Passaporte's: unequal length or any differing byte throws
    ''' ApplicationException.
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
#End Region

#Region "Procedures"
    ''' <summary>
    ''' Insert always passes Novo as True, so an existing Codigo is reported as a duplicate.
    ''' </summary>
    Public Sub Insert(ByRef Item As Objects.Sistema)
        Try
            Verificar_Erros(Item, True)
            _Data.Insert(Item)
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
    ''' Messages are fixed Portuguese literals, not resources. All failures accumulate and are
    ''' thrown once, so an empty Nome and Developer produce two lines under "Erros:".
    ''' </summary>
    Private Sub Verificar_Erros(ByRef Item As Objects.Sistema, ByVal Novo As Boolean)
        Dim Erros As String = ""
        Try
            If Item.Codigo > 0 Then
                If _Data.GetByCodigo(Item.Codigo).Tables(0).Rows.Count > 0 And Novo Then
                    Erros &= "Código já existente." & vbNewLine
                End If
            Else
                Erros &= "Código inválido." & vbNewLine
            End If

            ' Comparing with "" also catches Nothing, so unset Nome and version fields fail the
            ' same way as empty ones.
            If Item.Nome = "" Then
                Erros &= "Nome inválido." & vbNewLine
            End If

            If Item.Version_Major = "" Then
                Erros &= "Version Major inválida." & vbNewLine
            End If

            If Item.Version_Minor = "" Then
                Erros &= "Version Minor inválida." & vbNewLine
            End If

            If Item.Version_Revision = "" Then
                Erros &= "Version Revision inválida." & vbNewLine
            End If

            If Item.Developer = "" Then
                Erros &= "Developer inválido." & vbNewLine
            End If

            If Erros.Length > 0 Then
                Throw New Exception("Erros: " & vbNewLine & Erros)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

End Class
