Imports SIC.Objects

Public Class Backups
    Private Const TABLE_NAME As String = "Backups"
    ''' <summary>
    ''' Every method of this instance runs on this one Database object, built from the connection
    ''' settings in Geral.DatabaseInfo, and sets its CommandText and parameters before executing.
    ''' </summary>
    Private _Database As New Database(Geral.DatabaseInfo)

#Region "Construtores"

    ''' <summary>
    ''' Throws ApplicationException unless the entry assembly carries the same public key token as
    ''' this assembly, compared byte by byte. The class can therefore only be created under a
    ''' program whose token matches.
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

    Public Function GetAll() As DataSet
        Try
            ' Newest backups come first.
            _Database.CommandText = "SELECT * FROM Backups ORDER BY Data DESC"
            Return _Database.Execute
        Catch
            Throw
        End Try
    End Function

    Public Sub Insert(ByRef Item As Backup)
        Try
            ' VALUES without a column list, so the parameters must follow the table's column
            ' order: Data, Tipo, Arquivo, Computador.
            _Database.CommandText = "INSERT INTO Backups VALUES (@PRM1,@PRM2,@PRM3,@PRM4)"
            _Database.Create_Parameter("@PRM1", Item.Data, DbType.DateTime)
            _Database.Create_Parameter("@PRM2", Item.Tipo, DbType.Byte)
            _Database.Create_Parameter("@PRM3", Item.Arquivo, DbType.String)
            _Database.Create_Parameter("@PRM4", Item.Computador, DbType.String)

            _Database.ExecuteNonQuery()
        Catch
            Throw
        End Try
    End Sub

#End Region

End Class
