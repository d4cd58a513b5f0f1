' Stand-in for the Jet 4.0 OLE DB provider (System.Data.OleDb) over SQLite, for Mono, where
' System.Data.OleDb is not implemented. Only the classes and members AlreTia calls; the work goes
' to Mono.Data.Sqlite and the .mdb file is a SQLite file. JetSql.vb turns Jet SQL into SQLite's.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection

        Shared Sub New()
            SqliteFunction.RegisterFunction(GetType(JetLike))
            SqliteFunction.RegisterFunction(GetType(JetInStr))
        End Sub

        Friend Sqlite As SqliteConnection

        ''' <summary>
        ''' Only Data Source is read; Provider, Password and Mode are ignored.
        ''' </summary>
        Public Property ConnectionString() As String

        Public ReadOnly Property State() As ConnectionState
            Get
                If Sqlite Is Nothing Then Return ConnectionState.Closed
                Return Sqlite.State
            End Get
        End Property

        ''' <summary>
        ''' Fails when the file does not exist, as Jet does (SQLite would create it).
        ''' </summary>
        Public Sub Open()
            Dim File As String = Regex.Match(ConnectionString, "(?:^|;)\s*Data Source\s*=\s*([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value.Trim
            JetSql.RequireFile(File)
            Sqlite = New SqliteConnection("Data Source=" & File)
            Sqlite.Open()
        End Sub

        Public Sub Close()
            If Sqlite IsNot Nothing Then Sqlite.Dispose()
            Sqlite = Nothing
        End Sub

        Public Function CreateCommand() As OleDbCommand
            Return New OleDbCommand With {.Connection = Me}
        End Function

        Public Function BeginTransaction() As OleDbTransaction
            Return New OleDbTransaction(Sqlite.BeginTransaction())
        End Function

    End Class

    Public Class OleDbTransaction

        Friend ReadOnly Sqlite As SqliteTransaction

        Friend Sub New(ByVal Transaction As SqliteTransaction)
            Sqlite = Transaction
        End Sub

        Public Sub Commit()
            Sqlite.Commit()
        End Sub

        Public Sub Rollback()
            Sqlite.Rollback()
        End Sub

    End Class

    Public Class OleDbCommand

        Public Property Connection() As OleDbConnection
        Public Property CommandText() As String
        Public Property CommandType() As CommandType = CommandType.Text
        Public Property Transaction() As OleDbTransaction

        Private _Parameters As New OleDbParameterCollection
        Public ReadOnly Property Parameters() As OleDbParameterCollection
            Get
                Return _Parameters
            End Get
        End Property

        ''' <summary>
        ''' SELECT * INTO and ALTER COLUMN are done here; everything else is translated and run.
        ''' </summary>
        Public Function ExecuteNonQuery() As Integer
            Dim Into As Match = Regex.Match(CommandText, "^\s*SELECT \* INTO (.+) FROM (\w+)\s*$", RegexOptions.IgnoreCase)
            Dim Alter As Match = Regex.Match(CommandText, "^\s*ALTER TABLE (\w+) ALTER COLUMN (\w+) ", RegexOptions.IgnoreCase)

            If Into.Success Then Return SelectInto(Into.Groups(1).Value, Into.Groups(2).Value)
            ' SQLite text has no length: the column only has to exist.
            If Alter.Success Then Return Run("SELECT [" & Alter.Groups(2).Value & "] FROM [" & Alter.Groups(1).Value & "] LIMIT 0")

            Return Run(JetSql.Translate(CommandText))
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(Create(JetSql.Translate(CommandText)))
        End Function

        ''' <summary>
        ''' The new table is made from the source's CREATE statement, so it keeps the declared types
        ''' that decide the .NET types read back. A target [';PWD=...;DATABASE=file'].Name lies in
        ''' another file, attached for the copy.
        ''' </summary>
        Private Function SelectInto(ByVal Target As String, ByVal Source As String) As Integer
            Dim External As Match = Regex.Match(Target, "^\[';.*DATABASE=([^;']*).*'\]\.(\w+)$", RegexOptions.IgnoreCase)
            Dim Definition As Object

            Using Command As SqliteCommand = Create("SELECT sql FROM sqlite_master WHERE type='table' AND name=@Jet_Table")
                Command.Parameters.Add(New SqliteParameter("@Jet_Table", Source))
                Definition = Command.ExecuteScalar()
            End Using
            If Definition Is Nothing Then Throw New Exception("The Microsoft Jet database engine cannot find the input table or query '" & Source & "'.")

            If External.Success Then
                JetSql.RequireFile(External.Groups(1).Value)
                Run("ATTACH DATABASE '" & External.Groups(1).Value.Replace("'", "''") & "' AS Jet_External")
                Target = "Jet_External." & External.Groups(2).Value
            End If
            Try
                Run(Regex.Replace(CStr(Definition), "^CREATE TABLE\s+(""[^""]*""|\[[^\]]*\]|\w+)", "CREATE TABLE " & Target, RegexOptions.IgnoreCase))
                Return Run("INSERT INTO " & Target & " SELECT * FROM " & Source)
            Finally
                If External.Success Then Run("DETACH DATABASE Jet_External")
            End Try
        End Function

        Private Function Run(ByVal Sql As String) As Integer
            Using Command As SqliteCommand = Create(Sql)
                Return Command.ExecuteNonQuery()
            End Using
        End Function

        Private Function Create(ByVal Sql As String) As SqliteCommand
            Dim Command As SqliteCommand = Connection.Sqlite.CreateCommand()

            Command.CommandText = Sql
            If Transaction IsNot Nothing Then Command.Transaction = Transaction.Sqlite
            For Each Parameter As OleDbParameter In Parameters.Items
                Command.Parameters.Add(New SqliteParameter(Parameter.Name, Parameter.SqliteValue))
            Next

            Return Command
        End Function

    End Class

    Public Class OleDbParameterCollection

        Friend ReadOnly Items As New List(Of OleDbParameter)

        Public Sub Add(ByVal Parameter As OleDbParameter)
            Items.Add(Parameter)
        End Sub

        Public Function AddWithValue(ByVal Name As String, ByVal Value As Object) As OleDbParameter
            Dim Parameter As New OleDbParameter(Name, Value)

            Items.Add(Parameter)
            Return Parameter
        End Function

    End Class

    ''' <summary>
    ''' Bound by name (@PRMn), so a name that stands twice in a statement takes one value.
    ''' </summary>
    Public Class OleDbParameter

        Friend ReadOnly Name As String
        Friend ReadOnly Value As Object

        ''' <summary>
        ''' Without a DbType set, the value's type decides, as with AddWithValue.
        ''' </summary>
        Public Property DbType() As DbType = DbType.Object

        Public Sub New(ByVal Name As String, ByVal Value As Object)
            Me.Name = Name
            Me.Value = Value
            If TypeOf Value Is Boolean Then DbType = DbType.Boolean
            If TypeOf Value Is Date Then DbType = DbType.DateTime
        End Sub

        ''' <summary>
        ''' Booleans as Jet's -1 and 0; dates as the text NOW() also writes.
        ''' </summary>
        Friend Function SqliteValue() As Object
            If Value Is Nothing OrElse Value Is DBNull.Value Then Return DBNull.Value

            Select Case DbType
                Case DbType.Boolean
                    Return If(CBool(Value), -1, 0)
                Case DbType.Date, DbType.DateTime
                    Return CDate(Value).ToString(JetSql.DATE_FORMAT, Globalization.CultureInfo.InvariantCulture)
                Case DbType.Byte, DbType.Int32, DbType.UInt32
                    Return Convert.ToInt64(Value)
            End Select

            Return Value
        End Function

    End Class

    ''' <summary>
    ''' A column that the result holds twice is named after its table (Contatos.Codigo), as Jet
    ''' names it; any other column keeps its bare name.
    ''' </summary>
    Public Class OleDbDataReader

        Private ReadOnly _Command As SqliteCommand
        Private ReadOnly _Reader As SqliteDataReader
        Private ReadOnly _Names() As String

        Friend Sub New(ByVal Command As SqliteCommand)
            Dim Bare() As String
            Dim Schema As DataTable = Nothing

            _Command = Command
            _Reader = Command.ExecuteReader()
            ReDim Bare(_Reader.FieldCount - 1)
            For Index As Integer = 0 To Bare.Length - 1
                ' SQLite marks a repeated name from a derived table as Name:1.
                Bare(Index) = Regex.Replace(_Reader.GetName(Index), ":\d+$", String.Empty)
            Next

            _Names = CType(Bare.Clone, String())
            For Index As Integer = 0 To Bare.Length - 1
                If Array.IndexOf(Bare, Bare(Index)) <> Array.LastIndexOf(Bare, Bare(Index)) Then
                    If Schema Is Nothing Then Schema = _Reader.GetSchemaTable()
                    _Names(Index) = Schema.Rows(Index).Item("BaseTableName") & "." & Bare(Index)
                End If
            Next
        End Sub

        Public ReadOnly Property HasRows() As Boolean
            Get
                Return _Reader.HasRows
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Name As String) As Object
            Get
                Return _Reader.GetValue(Array.IndexOf(_Names, Name))
            End Get
        End Property

        Public Function Read() As Boolean
            Return _Reader.Read()
        End Function

        Public Sub Close()
            _Reader.Close()
            _Command.Dispose()
        End Sub

        ''' <summary>
        ''' Adds the rows as the table "Table", typed by the declared column types; a statement
        ''' without columns adds no table.
        ''' </summary>
        Friend Function Fill(ByVal DataSet As DataSet) As Integer
            Dim Values(_Names.Length - 1) As Object

            If _Names.Length = 0 Then Return 0

            Dim Table As DataTable = DataSet.Tables.Add("Table")
            For Index As Integer = 0 To _Names.Length - 1
                Table.Columns.Add(_Names(Index), _Reader.GetFieldType(Index))
            Next
            While _Reader.Read()
                _Reader.GetValues(Values)
                Table.Rows.Add(Values)
            End While

            Return Table.Rows.Count
        End Function

    End Class

    Public Class OleDbDataAdapter

        Public Property SelectCommand() As OleDbCommand

        Public Function Fill(ByVal DataSet As DataSet) As Integer
            Dim Reader As OleDbDataReader = SelectCommand.ExecuteReader()

            Try
                Return Reader.Fill(DataSet)
            Finally
                Reader.Close()
            End Try
        End Function

    End Class

End Namespace
