Imports System.Data.OleDb
Imports SIC.Objects

Public Class Database

#Region "Construtores"

    ''' <summary>
    ''' Allows construction only when the executing and entry assemblies share a public key token,
    ''' compared byte by byte after the lengths are compared.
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
    ''' <summary>
    ''' Me.New() runs the token check first. A Jet OLE DB connection string is then built from the
    ''' provider, file name and database password, and a Nothing argument throws.
    ''' </summary>
    Public Sub New(ByVal DatabaseInfo As SIC.Objects.Database.OleDBDatabase)
        Me.New()

        Try
            If Not DatabaseInfo Is Nothing Then
                Me.Connection.ConnectionString = "Provider=" & DatabaseInfo.Provider & ";Data Source=" & DatabaseInfo.Filename & ";Jet OLEDB:Database Password=" & DatabaseInfo.Password & ";"
            Else
                Throw New Exception("Informações de banco de dados não inicializadas.")
            End If
        Catch

            Throw
        End Try
    End Sub

#End Region

#Region "Propriedades"

    ''' <summary>
    ''' One connection per instance, used by every command this object creates.
    ''' </summary>
    Private _Connection As New OleDbConnection
    Public ReadOnly Property Connection() As OleDbConnection
        Get
            Return _Connection
        End Get
    End Property

    Private _Command As New OleDbCommand
    Public Overloads Property Command() As OleDbCommand
        Get
            Return _Command
        End Get
        Set(ByVal Value As OleDbCommand)
            ' Rebinding the connection lets Database.ExecuteNonQuery hand its command to
            ' Geral.TransactionDatabase, so the command runs on the transaction's open connection.
            _Command = Value
            _Command.Connection = Connection
        End Set
    End Property
    Public Overloads Property CommandText() As String
        Get
            Return Command.CommandText
        End Get
        Set(ByVal Value As String)
            ' Each assignment creates a fresh command and drops earlier parameters, so CommandText
            ' must be set before calling Create_Parameter.
            Command = Connection.CreateCommand()
            Command.CommandType = CommandType.Text
            Command.CommandText = Value
        End Set
    End Property

#End Region

#Region "Metodos"

    ''' <summary>
    ''' OLE DB binds parameters by position, not by name, so they must be added in the order their
    ''' placeholders appear in the SQL. This overload forces the DbType instead of inferring it from
    ''' Value.
    ''' </summary>
    Public Sub Create_Parameter(ByVal Name As String, ByVal Value As Object, ByVal Type As DbType)
        Dim TempParameter As New OleDbParameter(Name, Value)
        TempParameter.DbType = Type

        Command.Parameters.Add(TempParameter)
    End Sub
    Public Sub Create_Parameter(ByVal Name As String, ByVal Value As Object)
        Command.Parameters.AddWithValue(Name, Value)
    End Sub

    ''' <summary>
    ''' Fill puts one table per result set into a new DataSet. Finally closes the connection whether
    ''' the call succeeds or fails.
    ''' </summary>
    Public Overridable Function Execute() As DataSet
        Try
            Dim DataAdapter As New OleDbDataAdapter
            Dim DS As New DataSet

            If Connection.State = ConnectionState.Closed Then Connection.Open()
            DataAdapter.SelectCommand = Command
            DataAdapter.Fill(DS)

            Return DS
        Catch
            Throw
        Finally
            Connection.Close()
        End Try
    End Function
    ''' <summary>
    ''' Fills the caller's DataSet instead of a new one, so its existing tables are kept. Nothing is
    ''' rejected before the connection opens.
    ''' </summary>
    Public Sub Execute(ByRef DataSet As DataSet)
        Try
            Dim DataAdapter As New OleDbDataAdapter

            If DataSet Is Nothing Then Throw New ArgumentNullException("DataSet")

            If Connection.State = ConnectionState.Closed Then Connection.Open()
            DataAdapter.SelectCommand = Command
            DataAdapter.Fill(DataSet)
        Catch
            Throw
        Finally
            Connection.Close()
        End Try
    End Sub
    ''' <summary>
    ''' When Geral.AutoCommit is True, the command runs on this connection, which is then closed.
    ''' Otherwise it is handed to Geral.TransactionDatabase, whose override attaches the transaction
    ''' and leaves the connection open until Commit or RollBack. Returns the affected row count.
    ''' </summary>
    Public Overridable Function ExecuteNonQuery() As Integer
        Try
            If Geral.AutoCommit Then
                If Connection.State = ConnectionState.Closed Then Connection.Open()
                Try
                    ExecuteNonQuery = Command.ExecuteNonQuery()
                Finally
                    Connection.Close()
                End Try
            Else
                Geral.TransactionDatabase.Command = Command

                ExecuteNonQuery = Geral.TransactionDatabase.ExecuteNonQuery
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Geral.BeginTransaction creates this class. Its constructor opens the connection and begins a
    ''' transaction, and queries through Execute are refused.
    ''' </summary>
    Public Class TransactionDatabase
        Inherits Database

#Region "Construtores"

        Public Sub New(ByVal DatabaseInfo As SIC.Objects.Database.OleDBDatabase)
            MyBase.New(DatabaseInfo)

            Connection.Open()
            Transaction = Connection.BeginTransaction
        End Sub

#End Region

#Region "Propriedades"

        Private _Transaction As OleDbTransaction
        Public Property Transaction() As OleDbTransaction
            Get
                Return _Transaction
            End Get
            Set(ByVal Value As OleDbTransaction)
                _Transaction = Value
            End Set
        End Property

#End Region

#Region "Metodos"

        Public Overrides Function Execute() As System.Data.DataSet
            Throw New Exception("Operação não disponível em uma transação.")
        End Function
        Public Overrides Function ExecuteNonQuery() As Integer
            Try
                ' The transaction must be assigned to each command before it runs on this
                ' connection. The connection is not closed here.
                Command.Transaction = Transaction

                ExecuteNonQuery = Command.ExecuteNonQuery()
            Catch ex As Exception
                Throw
            End Try
        End Function

#End Region

    End Class
End Class
