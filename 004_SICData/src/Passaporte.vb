Imports SIC.Objects

Public Class Passaporte
    Private Const TABLE_NAME As String = "Passaporte"
    ''' <summary>
    ''' Built by a field initializer, which runs before the constructor body. Geral.DatabaseInfo
    ''' must therefore already be set, and the token check in Database runs first.
    ''' </summary>
    Private _Database As New Database(Geral.DatabaseInfo)

#Region "Construtores"

    ''' <summary>
    ''' Performs the same public key token check as Database. Construction is refused when the entry
    ''' assembly's token differs from this assembly's.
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

    Public Function GetByCodigo(ByVal Value As Byte) As DataSet
        Try
            _Database.CommandText = "SELECT * FROM Passaporte WHERE Codigo=@PRM1"
            _Database.Create_Parameter("@PRM1", Value, DbType.Byte)

            GetByCodigo = _Database.Execute
        Catch
            Throw
        End Try
    End Function
    Public Function GetByPassaporte(ByVal Value As String) As DataSet
        Try
            _Database.CommandText = "SELECT * FROM Passaporte WHERE Passaporte=@PRM1"
            ' The value is hashed with Geral.Functions.MD5 before the comparison, the same
            ' function Insert applies to Senha.
            _Database.Create_Parameter("@PRM1", Geral.Functions.MD5(Value), DbType.String)

            GetByPassaporte = _Database.Execute
        Catch
            Throw
        End Try
    End Function
    Public Function GetByCode(ByVal Value As String) As DataSet
        Try
            _Database.CommandText = "SELECT * FROM Passaporte WHERE Code=@PRM1"
            _Database.Create_Parameter("@PRM1", Value, DbType.String)

            GetByCode = _Database.Execute
        Catch
            Throw
        End Try
    End Function

#End Region


    ''' <summary>
    ''' No column list is given, so values fill the table's columns in order. Parameters follow
    ''' placeholder order because OLE DB binds by position. The fifth and sixth values are the same
    ''' empty string and Date.MinValue that ClearCodeAndData writes to Code and Data.
    ''' </summary>
    Public Sub Insert(ByRef Item As SIC.Objects.Passaporte)
        Try
            _Database.CommandText = "INSERT INTO Passaporte VALUES (@PRM1,@PRM2,@PRM3,@PRM4,@PRM5,@PRM6,@PRM7)"
            _Database.Create_Parameter("@PRM1", Item.Codigo, DbType.Byte)
            _Database.Create_Parameter("@PRM2", Geral.Functions.MD5(Item.Senha), DbType.String)
            _Database.Create_Parameter("@PRM3", Item.Lembrete, DbType.String)
            _Database.Create_Parameter("@PRM4", Item.Email, DbType.String)
            _Database.Create_Parameter("@PRM5", String.Empty, DbType.String)
            _Database.Create_Parameter("@PRM6", Date.MinValue, DbType.DateTime)
            _Database.Create_Parameter("@PRM7", Item.Editar, DbType.Boolean)


            ' Goes through ExecuteNonQuery, so the insert joins the transaction when
            ' Geral.BeginTransaction has one open.
            _Database.ExecuteNonQuery()
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Runs through Execute, so it uses this object's own connection rather than any open Geral
    ''' transaction. An UPDATE returns no rows, so the DataSet has no tables. NOW() is evaluated by
    ''' the database engine.
    ''' </summary>
    Public Function UpdateCodeAndData(ByVal Code As String) As DataSet
        Try
            _Database.CommandText = "UPDATE Passaporte SET Code=@PRM1, Data=NOW()"
            _Database.Create_Parameter("@PRM1", Code, DbType.String)

            UpdateCodeAndData = _Database.Execute
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Writes the same empty values that Insert gives new rows, and applies to every row of the
    ''' table.
    ''' </summary>
    Public Function ClearCodeAndData() As DataSet
        Try
            _Database.CommandText = "UPDATE Passaporte SET Code=@PRM1, Data=@PRM2"
            _Database.Create_Parameter("@PRM1", String.Empty, DbType.String)
            _Database.Create_Parameter("@PRM2", Date.MinValue, DbType.DateTime)

            ClearCodeAndData = _Database.Execute
        Catch
            Throw
        End Try
    End Function
    Public Sub Delete(ByVal Codigo As Byte)
        Try
            _Database.CommandText = "DELETE * FROM Passaporte WHERE Codigo=@PRM1"
            _Database.Create_Parameter("@PRM1", Codigo, DbType.Byte)

            _Database.ExecuteNonQuery()
        Catch
            Throw
        End Try
    End Sub

#End Region

End Class
