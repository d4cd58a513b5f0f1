' Forwards reads, inserts and deletes of a contact's phone and e-mail entries to the data layer's
' Contatos.Telefones, one call per method, and rethrows any failure unchanged. It holds no state
' besides its own data object. It runs no validation or transaction of its own, so callers that
' need the changes to be atomic must wrap these calls in a transaction.
Partial Public Class Contatos
    Public Class Telefones
        Private Data As New Data.Contatos.Telefones
        Public Function GetByContato(ByVal Contato As UInteger) As DataSet
            Try
                Return Data.GetByContato(Contato)
            Catch
                Throw
            End Try
        End Function
        Public Function GetTopNomes() As DataSet
            Try
                Return Data.GetTopNomes
            Catch
                Throw
            End Try
        End Function
        Public Sub Insert(ByVal Contato As UInteger, ByRef Item As SIC.Objects.Contato.Telefone)
            Try
                Data.Insert(Contato, Item)
            Catch
                Throw
            End Try
        End Sub
        Public Sub DeleteByContato(ByVal Contato As UInteger)
            Try
                Data.DeleteByContato(Contato)
            Catch
                Throw
            End Try
        End Sub
        Public Sub DeleteAll()
            Try
                Data.DeleteAll()
            Catch
                Throw
            End Try
        End Sub
    End Class
End Class
