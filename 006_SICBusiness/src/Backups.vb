Imports SIC
Imports System.Data

''' <summary>
''' Passes backup reads and inserts through to Data.Backups, rethrowing any error unchanged.
''' </summary>
Public Class Backups

    Private _Data As New Data.Backups

    ''' <summary>
    ''' The field initialiser creates Data.Backups, which runs its own token check before this body
    ''' does. Both must pass.
    ''' </summary>
    Public Sub New()
        Dim tokenAtual() As Byte = System.Reflection.Assembly.GetExecutingAssembly.GetName.GetPublicKeyToken
        Dim tokenEntrada() As Byte = System.Reflection.Assembly.GetEntryAssembly.GetName.GetPublicKeyToken
        If tokenAtual.Length <> tokenEntrada.Length Then Throw New ApplicationException("Acesso negado.")
        For i As Integer = 0 To tokenAtual.Length - 1
            If tokenAtual(i) <> tokenEntrada(i) Then Throw New ApplicationException("Acesso negado.")
        Next
    End Sub

    Public Function GetAll() As DataSet
        Try
            Return _Data.GetAll()
        Catch
            Throw
        End Try
    End Function

    Public Sub Insert(ByRef Item As Objects.Backup)
        Try
            _Data.Insert(Item)
        Catch
            Throw
        End Try
    End Sub

End Class
