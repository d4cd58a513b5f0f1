Imports SIC.Objects

''' <summary>
''' SQL access to the Categorias table. Each method sets its query and parameters on the shared
''' _Database and returns a DataSet or executes. Errors are rethrown unchanged.
''' </summary>
Public Class Categorias
    Private Const TABLE_NAME As String = "Categorias"
    Private _Database As New Database(Geral.DatabaseInfo)

#Region "Construtores"

    ''' <summary>
    ''' Same check as the other data classes: the entry assembly's public key token must equal this
    ''' assembly's, byte for byte, or ApplicationException is thrown.
    ''' </summary>
    Public Sub New()
        Dim executingAssemblyToken() As Byte = Reflection.Assembly.GetExecutingAssembly.GetName.GetPublicKeyToken
        Dim entryAssemblyToken() As Byte = Reflection.Assembly.GetEntryAssembly.GetName.GetPublicKeyToken

        If executingAssemblyToken.Length <> entryAssemblyToken.Length Then
            Throw New ApplicationException("Acesso negado.")
        End If

        For Index As Integer = 0 To executingAssemblyToken.Length - 1
            If executingAssemblyToken(Index) <> entryAssemblyToken(Index) Then
                Throw New ApplicationException("Acesso negado.")
            End If
        Next
    End Sub

#End Region

#Region "Manipulação de dados"

#Region "R (Read)"

    Public Function GetTotalCategorias() As DataSet
        Try
            ' COUNT always yields exactly one row, even on an empty table, so callers may read
            ' Rows(0) directly.
            _Database.CommandText = "SELECT COUNT(Codigo) AS Total FROM Categorias"
            Return _Database.Execute
        Catch
            Throw
        End Try
    End Function

    Public Function GetLastByCodigo() As DataSet
        Try
            ' The row with the highest Codigo. An empty table returns no rows, which
            ' Proximo_Codigo in the business class turns into code 1.
            _Database.CommandText = "SELECT TOP 1 * FROM Categorias ORDER BY Codigo DESC"
            Return _Database.Execute
        Catch
            Throw
        End Try
    End Function

    Public Function GetByCodigo(ByVal Value As Integer) As DataSet
        Try
            _Database.CommandText = "SELECT * FROM Categorias WHERE Codigo=@PRM1"
            _Database.Create_Parameter("@PRM1", Value, DbType.Int32)
            Return _Database.Execute
        Catch
            Throw
        End Try
    End Function

    Public Function GetAll() As DataSet
        Try
            _Database.CommandText = "SELECT * FROM Categorias ORDER BY Descricao"
            Return _Database.Execute
        Catch
            Throw
        End Try
    End Function

    Public Function GetByStatus(ByVal Value As Boolean) As DataSet
        Try
            _Database.CommandText = "SELECT * FROM Categorias WHERE Status=@PRM1 ORDER BY Descricao"
            _Database.Create_Parameter("@PRM1", Value, DbType.Boolean)
            Return _Database.Execute
        Catch
            Throw
        End Try
    End Function

    Public Function Search(ByVal Value As String) As DataSet
        Try
            _Database.CommandText = "SELECT * FROM Categorias WHERE Descricao LIKE @PRM1 ORDER BY Descricao"
            ' Geral.Texto_Pesquisa turns the typed text into the LIKE pattern.
            _Database.Create_Parameter("@PRM1", Geral.Texto_Pesquisa(Value), DbType.String)
            Return _Database.Execute
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' One row per category with its number of contacts in Total, and a first row with a null
    ''' Codigo that counts the contacts without a category.
    ''' </summary>
    Public Function Relatorio() As DataSet
        Try
            ' LEFT JOIN keeps categories that have no contacts. COUNT(Contatos.Codigo) ignores the
            ' nulls of unmatched rows, so such a category totals 0. For example, category 1 with 3
            ' contacts, category 2 with none, and 4 contacts whose Categoria is 0 give (NULL,…,4),
            ' (1,…,3), (2,…,0).
            _Database.CommandText = "SELECT Categorias.Codigo AS Codigo, Categorias.Descricao, Categorias.Cor, Categorias.Status, COUNT(Contatos.Codigo) AS Total " & _
                                    "FROM Categorias LEFT JOIN Contatos ON Contatos.Categoria=Categorias.Codigo " & _
                                    "GROUP BY Categorias.Codigo, Categorias.Descricao, Categorias.Cor, Categorias.Status " & _
                                    "UNION ALL SELECT NULL, NULL, NULL, NULL, COUNT(Codigo) FROM Contatos WHERE Categoria=@PRM1 " & _
                                    "ORDER BY Codigo"
            ' Categoria 0 is the value the business Delete gives to contacts of a removed
            ' category. The second SELECT therefore counts contacts without one.
            _Database.Create_Parameter("@PRM1", 0, DbType.Int32)
            Return _Database.Execute
        Catch
            Throw
        End Try
    End Function

#End Region

    Public Sub Insert(ByRef Item As Categoria)
        Try
            ' Positional VALUES in table order: Codigo, Descricao, Cor (a Byte), Status. The
            ' caller supplies Codigo, usually from Proximo_Codigo.
            _Database.CommandText = "INSERT INTO Categorias VALUES (@PRM1,@PRM2,@PRM3,@PRM4)"
            _Database.Create_Parameter("@PRM1", Item.Codigo, DbType.Int32)
            _Database.Create_Parameter("@PRM2", Item.Descricao, DbType.String)
            _Database.Create_Parameter("@PRM3", Item.Cor, DbType.Byte)
            _Database.Create_Parameter("@PRM4", Item.Status, DbType.Boolean)

            _Database.ExecuteNonQuery()
        Catch
            Throw
        End Try
    End Sub

    Public Sub Update(ByVal Codigo As Integer, ByRef Item As Categoria)
        Try
            ' Codigo is the stored key and Item.Codigo the new one, so a category can be
            ' renumbered here. Contacts pointing at the old code are not touched by this method.
            _Database.CommandText = "UPDATE Categorias SET Codigo=@PRM1, Descricao=@PRM2, Cor=@PRM3, Status=@PRM4 WHERE Codigo=@PRM5"
            _Database.Create_Parameter("@PRM1", Item.Codigo, DbType.Int32)
            _Database.Create_Parameter("@PRM2", Item.Descricao, DbType.String)
            _Database.Create_Parameter("@PRM3", Item.Cor, DbType.Byte)
            _Database.Create_Parameter("@PRM4", Item.Status, DbType.Boolean)
            _Database.Create_Parameter("@PRM5", Codigo, DbType.Int32)

            _Database.ExecuteNonQuery()
        Catch
            Throw
        End Try
    End Sub

    Public Sub Delete(ByVal Codigo As Integer)
        Try
            ' Removes only the category row. Its contacts keep their Categoria value unless the
            ' caller updates them, as the business Delete does.
            _Database.CommandText = "DELETE * FROM Categorias WHERE Codigo=@PRM1"
            _Database.Create_Parameter("@PRM1", Codigo, DbType.Int32)

            _Database.ExecuteNonQuery()
        Catch
            Throw
        End Try
    End Sub

    Public Sub DeleteAll()
        Try
            ' Empties the table without touching Contatos.
            _Database.CommandText = "DELETE * FROM Categorias"
            _Database.ExecuteNonQuery()
        Catch
            Throw
        End Try
    End Sub

#End Region

End Class
