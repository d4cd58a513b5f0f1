Imports SIC.Objects

Public Class Sistema
    Private Const TABLE_NAME As String = "Sistema"
    ''' <summary>
    ''' Created at field initialization from Geral.DatabaseInfo, before the constructor's token
    ''' check runs.
    ''' </summary>
    Private _Database As New Database(Geral.DatabaseInfo)

#Region "Construtores"

    ''' <summary>
    ''' Refuses construction when the entry assembly's public key token does not match this
    ''' assembly's, byte for byte.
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

    ''' <summary>
    ''' Codigo is a Byte, so valid keys run from 0 to 255. The returned DataSet holds one table with
    ''' the matching rows, which is empty when none match.
    ''' </summary>
    Public Function GetByCodigo(ByVal Value As Byte) As DataSet
        Try
            _Database.CommandText = "SELECT * FROM Sistema WHERE Codigo=@PRM1"
            _Database.Create_Parameter("@PRM1", Value, DbType.Byte)

            GetByCodigo = _Database.Execute
        Catch
            Throw
        End Try
    End Function

#End Region


    ''' <summary>
    ''' Values go in table column order because there is no column list, and the version parts are
    ''' passed as strings.
    ''' </summary>
    Public Sub Insert(ByRef Item As SIC.Objects.Sistema)
        Try
            _Database.CommandText = "INSERT INTO Sistema VALUES (@PRM1,@PRM2,@PRM3,@PRM4,@PRM5,@PRM6,@PRM7)"
            _Database.Create_Parameter("@PRM1", Item.Codigo, DbType.Byte)
            _Database.Create_Parameter("@PRM2", Item.Nome, DbType.String)
            _Database.Create_Parameter("@PRM3", Item.Version_Major, DbType.String)
            _Database.Create_Parameter("@PRM4", Item.Version_Minor, DbType.String)
            _Database.Create_Parameter("@PRM5", Item.Version_Revision, DbType.String)
            _Database.Create_Parameter("@PRM6", Item.Developer, DbType.String)
            _Database.Create_Parameter("@PRM7", Item.Registro, DbType.String)

            _Database.ExecuteNonQuery()
        Catch
            Throw
        End Try
    End Sub
    Public Sub Update(ByRef Item As SIC.Objects.Sistema)
        Try
            ' The placeholders follow SET order with the key last. The Create_Parameter calls
            ' below must keep this order because OLE DB ignores the names.
            _Database.CommandText = "UPDATE Sistema SET Nome=@PRM1, Version_Major=@PRM2, Version_Minor=@PRM3, Version_Revision=@PRM4, Developer=@PRM5, Registro=@PRM6 WHERE Codigo=@PRM7"
            _Database.Create_Parameter("@PRM1", Item.Nome, DbType.String)
            _Database.Create_Parameter("@PRM2", Item.Version_Major, DbType.String)
            _Database.Create_Parameter("@PRM3", Item.Version_Minor, DbType.String)
            _Database.Create_Parameter("@PRM4", Item.Version_Revision, DbType.String)
            _Database.Create_Parameter("@PRM5", Item.Developer, DbType.String)
            _Database.Create_Parameter("@PRM6", Item.Registro, DbType.String)
            _Database.Create_Parameter("@PRM7", Item.Codigo, DbType.Byte)

            ' The affected row count is discarded, so a Codigo that matches no row passes
            ' silently.
            _Database.ExecuteNonQuery()
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Jet accepts DELETE * syntax. The delete runs inside the open Geral transaction if there is
    ''' one, and otherwise on this object's own connection.
    ''' </summary>
    Public Sub Delete(ByVal Codigo As Byte)
        Try
            _Database.CommandText = "DELETE * FROM Sistema WHERE Codigo=@PRM1"
            _Database.Create_Parameter("@PRM1", Codigo, DbType.Byte)

            _Database.ExecuteNonQuery()
        Catch
            Throw
        End Try
    End Sub

#End Region

End Class
