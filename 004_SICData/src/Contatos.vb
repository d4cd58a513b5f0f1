' Reads and writes contact records and their phone/e-mail rows through a single `Database` object
' opened with `Geral.DatabaseInfo`. Each method first sets `CommandText` on that shared instance,
' then adds its parameters, then runs `Execute` (returning a `DataSet`) or `ExecuteNonQuery`. Most
' listing and report queries inner-join `Contatos` to `ContatosTelefones`, which yields one row
' per phone entry and drops contacts that have none. They also left-join `Categorias` and keep
' rows whose category is active or that have no category. An optional `Categoria` of -1 means no
' category filter. The nested `Telefones` class keeps its own `Database` instance for the phone
' table alone.
Imports SIC.Objects

Public Class Contatos

    Private Const TABLE_NAME As String = "Contatos"
    ''' <summary>
    ''' How many most recently accessed contacts `GetRecentes` takes; it is concatenated into the
    ''' TOP clause, not passed as a parameter.
    ''' </summary>
    Private Const COUNT_HISTORICO As Integer = 50

    ''' <summary>
    ''' Shared by every method of the outer class, so each call overwrites the command text set by
    ''' the previous one.
    ''' </summary>
    Private _Database As Database

    Public Sub New()
        _Database = New Database(Geral.DatabaseInfo)

        ' Verifica a chamada
        Dim PKToken1() As Byte = System.Reflection.Assembly.GetExecutingAssembly().GetName().GetPublicKeyToken()
        ' The constructor refuses to build the object unless the entry assembly has the same
        ' public key token as this assembly, compared byte by byte.
        Dim PKToken2() As Byte = System.Reflection.Assembly.GetEntryAssembly().GetName().GetPublicKeyToken()
        ' The length check comes first so the index loop below cannot run past the shorter array.
        If PKToken1.Length <> PKToken2.Length Then
            Throw New ApplicationException("Acesso negado.")
        End If
        For i As Integer = 0 To PKToken1.Length - 1
            If PKToken1(i) <> PKToken2(i) Then
                Throw New ApplicationException("Acesso negado.")
            End If
        Next
    End Sub

#Region "GET METHODS"

    ''' <summary>
    ''' Returns a one-row `DataSet` with a single column, `Total`, counting contacts whose `Codigo`
    ''' is not null.
    ''' </summary>
    Public Function GetTotalContatos() As DataSet
        Try
            _Database.CommandText = "SELECT COUNT(Codigo) AS Total FROM Contatos"
            Return _Database.Execute
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Gives the row with the highest `Codigo`, or an empty table when there are no contacts.
    ''' </summary>
    Public Function GetLastByCodigo() As DataSet
        Try
            _Database.CommandText = "SELECT TOP 1 * FROM Contatos ORDER BY Codigo DESC"
            Return _Database.Execute
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' TOP 1 has no ORDER BY here, so which matching contact comes back is not fixed when several
    ''' share the category.
    ''' </summary>
    Public Function GetFirstByCategoria(ByVal Categoria As UInt32) As DataSet
        Try
            _Database.CommandText = "SELECT TOP 1 * FROM Contatos WHERE Categoria=@PRM1"
            _Database.Create_Parameter("@PRM1", Categoria, DbType.UInt32)
            Return _Database.Execute
        Catch
            Throw
        End Try
    End Function

    Public Function GetByCodigo(ByVal Value As UInt32) As DataSet

        Try

            _Database.CommandText = "SELECT * FROM Contatos WHERE Codigo=@PRM1"
            _Database.Create_Parameter("@PRM1", Value, DbType.UInt32)
            Return _Database.Execute

        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' `Value` goes to LIKE unchanged, so any wildcards must already be in it.
    ''' </summary>
    Public Function GetByNome(ByVal Value As String) As DataSet

        Try

            _Database.CommandText = "SELECT * FROM Contatos WHERE Nome LIKE @PRM1"
            _Database.Create_Parameter("@PRM1", Value, DbType.String)
            Return _Database.Execute

        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' One row per phone entry of each matching contact; a contact without phone rows gives nothing
    ''' because of the inner join. `Nome` is used as the LIKE pattern as given.
    ''' </summary>
    Public Function GetContato(ByVal Nome As String) As DataSet

        Try

            Dim SQL As String = "SELECT * " & _
                                            "FROM Contatos " & _
                                                "INNER JOIN ContatosTelefones ON ContatosTelefones.Contato=Contatos.Codigo " & _
                                            "WHERE " & _
                                                "Contatos.Nome LIKE @PRM1"
            _Database.CommandText = SQL
            _Database.Create_Parameter("@PRM1", Nome, DbType.String)
            Return _Database.Execute

        Catch
            Throw
        End Try


    End Function

    ''' <summary>
    ''' `Letra` of "*" selects names that do not begin with any of the letters built below; any
    ''' other value selects names matching a pattern derived from it. A `Categoria` below 0 leaves
    ''' categories unfiltered.
    ''' </summary>
    Public Function GetByLetraAndCategoria(ByVal Letra As String, Optional ByVal Categoria As Integer = -1) As DataSet

        Try

            ' The parentheses around the first join nest it before the LEFT JOIN; the WHERE keeps
            ' contacts in active categories and contacts with no category row.
            Dim SQL As String = "SELECT * " & _
                                            "FROM " & _
                                                "(Contatos INNER JOIN ContatosTelefones ON ContatosTelefones.Contato=Contatos.Codigo) " & _
                                                "LEFT JOIN Categorias ON Categorias.Codigo=Contatos.Categoria " & _
                                            "WHERE (Categorias.Status=TRUE OR Categorias.Codigo IS NULL) "
            Dim Pesquisa As String = ""

            If Letra <> "*" Then
                SQL &= "AND Contatos.Nome LIKE @PRM1 "
                ' Mid is 1-based, so start 2 with length Length-1 keeps everything after the first
                ' character; for a 5-character result, characters 2 to 5 remain.
                Pesquisa = Geral.Texto_Pesquisa(Letra)
                Pesquisa = Mid(Pesquisa, 2, Pesquisa.Length - 1)
            Else
                SQL &= "AND Contatos.Nome NOT LIKE @PRM1 "
                ' Runs the alphabet through `Texto_Pesquisa` and strips brackets, commas and
                ' percent signs so only the characters themselves remain for the set built next.
                Dim Letras As String = Geral.Texto_Pesquisa("ABCDEFGHIJKLMNOPQRSTUVWXYZ").Replace("[", String.Empty).Replace("]", String.Empty).Replace(",", String.Empty).Replace("%", String.Empty)
                ' Builds a bracketed character set followed by %; for `Letras` = "AB" the loop
                ' gives "[A,B,", Left drops the trailing comma and "]%" is appended, giving
                ' "[A,B]%".
                Pesquisa = "["
                For Each L As Char In Letras
                    Pesquisa &= L.ToString & ","
                Next
                Pesquisa = Left(Pesquisa, Pesquisa.Length - 1) & "]%"
            End If

            ' The AND clause is added only for category 0 or above, keeping the SQL in step with
            ' the optional @PRM2 created below.
            If Categoria > -1 Then
                SQL &= "AND Contatos.Categoria=@PRM2 "
            End If

            SQL &= "ORDER BY Contatos.Nome, ContatosTelefones.Item"

            _Database.CommandText = SQL

            ' Both branches use @PRM1, so it is always created; @PRM2 exists only when the
            ' category clause was added.
            _Database.Create_Parameter("@PRM1", Pesquisa, DbType.String)
            If Categoria > -1 Then _Database.Create_Parameter("@PRM2", Categoria, DbType.UInt32)

            Return _Database.Execute

        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' No join to `Categorias`, so contacts in inactive categories are returned too.
    ''' </summary>
    Public Function GetByCategoria(ByVal Categoria As UInt32) As DataSet

        Try

            _Database.CommandText = "SELECT * FROM Contatos WHERE Categoria=@PRM1"
            _Database.Create_Parameter("@PRM1", Categoria, DbType.UInt32)
            Return _Database.Execute

        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' One row per contact, since phones are not joined; contacts with no category still appear,
    ''' with null category columns.
    ''' </summary>
    Public Function GetAll() As DataSet
        Try
            _Database.CommandText = "SELECT * FROM Contatos LEFT JOIN Categorias ON Categorias.Codigo=Contatos.Categoria ORDER BY Contatos.Nome"
            Return _Database.Execute
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Matches contacts whose birth month and day equal those of `Data`, ignoring the year; null
    ''' birth dates are excluded explicitly.
    ''' </summary>
    Public Function GetBirthdays(ByVal Data As Date, Optional ByVal Categoria As Integer = -1) As DataSet
        Try
            Dim SQL As String = "SELECT * " & _
                                                "FROM " & _
                                                    "((Contatos INNER JOIN ContatosTelefones ON ContatosTelefones.Contato=Contatos.Codigo) " & _
                                                    "LEFT JOIN Categorias ON Categorias.Codigo=Contatos.Categoria) " & _
                                                "WHERE " & _
                                                    "MONTH(Contatos.DataNascimento)=MONTH(@PRM1) AND DAY(Contatos.DataNascimento)=DAY(@PRM1) " & _
                                                            "AND (Categorias.Status=TRUE OR Categorias.Codigo IS NULL) AND Contatos.DataNascimento IS NOT NULL "

            If Categoria > -1 Then
                SQL &= "AND Contatos.Categoria=@PRM2 "
            End If

            SQL &= "ORDER BY Contatos.Nome, ContatosTelefones.Item"

            _Database.CommandText = SQL

            _Database.Create_Parameter("@PRM1", Data, DbType.Date)
            If Categoria > -1 Then _Database.Create_Parameter("@PRM2", Categoria, DbType.UInt32)

            Return _Database.Execute

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Lists each distinct day/month pair among birth dates of contacts in active or no category;
    ''' phones are not joined, so contacts without phone rows still count.
    ''' </summary>
    Public Function GetDistinctBirthdays(Optional ByVal Categoria As Integer = -1)

        Dim SQL As String = "SELECT DISTINCT DAY(DataNascimento) AS Dia, MONTH(DataNascimento) AS Mes " & _
                                            "FROM Contatos LEFT JOIN Categorias ON Categorias.Codigo=Contatos.Categoria " & _
                                            "WHERE (Categorias.Status=TRUE OR Categorias.Codigo IS NULL) AND Contatos.DataNascimento IS NOT NULL "

        If Categoria > -1 Then
            SQL &= "AND Contatos.Categoria=@PRM1"
        End If

        _Database.CommandText = SQL

        If Categoria > -1 Then _Database.Create_Parameter("@PRM1", Categoria, DbType.UInt32)

        Return _Database.Execute

    End Function

    ''' <summary>
    ''' The inner query takes the `COUNT_HISTORICO` contacts with the latest `UltimoAcesso` over all
    ''' categories. Phones, categories and the optional category filter apply afterwards, so the
    ''' filter narrows those contacts rather than picking that many from the category.
    ''' </summary>
    Public Function GetRecentes(Optional ByVal Categoria As Integer = -1) As DataSet
        Try
            Dim SQL As String = "SELECT * " & _
                                        "FROM " & _
                                            "((SELECT TOP " & COUNT_HISTORICO & " * " & _
                                            "FROM Contatos " & _
                                            "WHERE UltimoAcesso IS NOT NULL " & _
                                            "ORDER BY UltimoAcesso DESC) AS Contatos INNER JOIN ContatosTelefones ON ContatosTelefones.Contato=Contatos.Codigo) " & _
                                            "LEFT JOIN Categorias ON Categorias.Codigo=Contatos.Categoria " & _
                                        "WHERE (Categorias.Status=TRUE OR Categorias.Codigo IS NULL) "

            If Categoria > -1 Then
                SQL &= "AND Contatos.Categoria=@PRM1"
            End If

            ' The leading space is needed because the category clause above ends without one.
            SQL &= " ORDER BY Contatos.UltimoAcesso DESC, Contatos.Nome, ContatosTelefones.Item"

            _Database.CommandText = SQL

            If Categoria > -1 Then _Database.Create_Parameter("@PRM1", Categoria, DbType.UInt32)

            Return _Database.Execute
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only contacts flagged `Favorito`, one row per phone entry, ordered by name then phone item.
    ''' </summary>
    Public Function GetFavoritos(Optional ByVal Categoria As Integer = -1) As DataSet
        Try
            Dim SQL As String = "SELECT * FROM ((Contatos INNER JOIN ContatosTelefones ON ContatosTelefones.Contato=Contatos.Codigo) " & _
                          "LEFT JOIN Categorias ON Categorias.Codigo=Contatos.Categoria) " & _
                          "WHERE (Categorias.Status=TRUE OR Categorias.Codigo IS NULL) AND Contatos.Favorito=TRUE "

            If Categoria > -1 Then
                SQL &= "AND Contatos.Categoria=@PRM1"
            End If

            ' Leading space keeps ORDER BY apart from the category clause, which has no trailing
            ' space.
            SQL &= " ORDER BY Contatos.Nome, ContatosTelefones.Item"

            _Database.CommandText = SQL

            If Categoria > -1 Then _Database.Create_Parameter("@PRM1", Categoria, DbType.UInt32)

            Return _Database.Execute
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The derived column `Letra` is TRUE when INSTR finds the first character of the name in A–Z;
    ''' ordering by it first separates names starting with those letters from all others. The outer
    ''' SELECT wraps the joined rows as a derived table.
    ''' </summary>
    Public Function RelatorioByLetra(ByRef Categorias As Collection)
        Try
            Dim SQL As String = "SELECT * " & _
                                        "FROM " & _
                                            "(SELECT Contatos.*, ContatosTelefones.*, Categorias.*, IIF(INSTR('ABCDEFGHIJKLMNOPQRSTUVWXYZ',LEFT(Contatos.Nome,1))>0, TRUE, FALSE) AS Letra " & _
                                            "FROM ((Contatos INNER JOIN ContatosTelefones ON ContatosTelefones.Contato=Contatos.Codigo) LEFT JOIN Categorias ON Categorias.Codigo=Contatos.Categoria) " & _
                                            "WHERE (Categorias.Status=TRUE OR Categorias.Codigo IS NULL)"

            ' Category codes are written straight into an IN list; a `Nothing` or empty collection
            ' means no category restriction. For codes 2 and 5 the loop yields "IN (2,5,", Left
            ' drops the last comma and ") " closes the list.
            If Categorias IsNot Nothing AndAlso Categorias.Count > 0 Then
                SQL &= " AND Contatos.Categoria IN ("
                For Each Item As DefaultItem In Categorias
                    SQL &= Item.Codigo & ","
                Next
                SQL = Left(SQL, SQL.Length - 1) & ") "
            End If

            ' The ")" closes the derived table opened after FROM above.
            SQL &= ") ORDER BY Letra, Contatos.Nome, ContatosTelefones.Item"

            _Database.CommandText = SQL

            Return _Database.Execute
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same rows as `RelatorioByLetra`, but grouped by category description first, then by `Letra`
    ''' and name.
    ''' </summary>
    Public Function RelatorioByCategoria(ByRef Categorias As Collection)
        Try
            Dim SQL As String = "SELECT * " & _
                                        "FROM " & _
                                            "(SELECT Contatos.*, ContatosTelefones.*, Categorias.*, IIF(INSTR('ABCDEFGHIJKLMNOPQRSTUVWXYZ',LEFT(Contatos.Nome,1))>0, TRUE, FALSE) AS Letra " & _
                                            "FROM ((Contatos INNER JOIN ContatosTelefones ON ContatosTelefones.Contato=Contatos.Codigo) LEFT JOIN Categorias ON Categorias.Codigo=Contatos.Categoria) " & _
                                            "WHERE (Categorias.Status=TRUE OR Categorias.Codigo IS NULL)"

            If Categorias IsNot Nothing AndAlso Categorias.Count > 0 Then
                SQL &= " AND Contatos.Categoria IN ("
                For Each Item As DefaultItem In Categorias
                    SQL &= Item.Codigo & ","
                Next
                SQL = Left(SQL, SQL.Length - 1) & ") "
            End If

            SQL &= ") ORDER BY Categorias.Descricao, Letra, Contatos.Nome, ContatosTelefones.Item"

            _Database.CommandText = SQL

            Return _Database.Execute
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same report shape as `RelatorioByLetra`, limited to contacts flagged `Favorito`.
    ''' </summary>
    Public Function RelatorioFavoritos(ByRef Categorias As Collection)
        Try
            Dim SQL As String = "SELECT * " & _
                                        "FROM " & _
                                            "(SELECT Contatos.*, ContatosTelefones.*, Categorias.*, IIF(INSTR('ABCDEFGHIJKLMNOPQRSTUVWXYZ',LEFT(Contatos.Nome,1))>0, TRUE, FALSE) AS Letra " & _
                                            "FROM ((Contatos INNER JOIN ContatosTelefones ON ContatosTelefones.Contato=Contatos.Codigo) LEFT JOIN Categorias ON Categorias.Codigo=Contatos.Categoria) " & _
                                            "WHERE (Categorias.Status=TRUE OR Categorias.Codigo IS NULL) AND Contatos.Favorito=TRUE"

            If Categorias IsNot Nothing AndAlso Categorias.Count > 0 Then
                SQL &= " AND Contatos.Categoria IN ("
                For Each Item As DefaultItem In Categorias
                    SQL &= Item.Codigo & ","
                Next
                SQL = Left(SQL, SQL.Length - 1) & ") "
            End If

            SQL &= ") ORDER BY Letra, Contatos.Nome, ContatosTelefones.Item"

            _Database.CommandText = SQL

            Return _Database.Execute
        Catch
            Throw
        End Try
    End Function

    Public Function RelatorioAniversariantesByMes(ByVal Month As Integer, ByRef Categorias As Collection) As DataSet
        Try
            Dim SQL As String = "SELECT * " & _
                                "FROM " & _
                                "(SELECT Contatos.*, ContatosTelefones.*, Categorias.*, IIF(INSTR('ABCDEFGHIJKLMNOPQRSTUVWXYZ',LEFT(Contatos.Nome,1))>0, TRUE, FALSE) AS Letra  " & _
                                "FROM ((Contatos INNER JOIN ContatosTelefones ON ContatosTelefones.Contato=Contatos.Codigo) " & _
                                    "LEFT JOIN Categorias ON Categorias.Codigo=Contatos.Categoria) WHERE (Categorias.Status=TRUE OR Categorias.Codigo IS NULL) AND Contatos.DataNascimento IS NOT NULL "

            If Month > 0 Then ' Todos
                SQL &= "AND MONTH(Contatos.DataNascimento)=@PRM1 "
            End If

            If Categorias IsNot Nothing AndAlso Categorias.Count > 0 Then
                SQL &= " AND Contatos.Categoria IN ("
                For Each Item As DefaultItem In Categorias
                    SQL &= Item.Codigo & ","
                Next
                SQL = Left(SQL, SQL.Length - 1) & ") "
            End If

            SQL &= ") ORDER BY MONTH(Contatos.DataNascimento), Letra, Contatos.Nome, ContatosTelefones.Item"

            _Database.CommandText = SQL

            If Month > 0 Then ' Todos
                ' Created only when the month clause was added, so the parameter count matches the
                ' placeholders.
                _Database.Create_Parameter("@PRM1", Month, DbType.Byte)
            End If

            Return _Database.Execute
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Filters by contact `Codigo` rather than by category. A `Nothing` or empty collection drops
    ''' the filter, returning every contact with phone rows in an active or no category.
    ''' </summary>
    Public Function RelatorioSelecionados(ByRef Contatos As Collection)
        Try
            Dim SQL As String = "SELECT Contatos.*, ContatosTelefones.*, Categorias.* " & _
                                        "FROM ((Contatos INNER JOIN ContatosTelefones ON ContatosTelefones.Contato=Contatos.Codigo) LEFT JOIN Categorias ON Categorias.Codigo=Contatos.Categoria) " & _
                                        "WHERE (Categorias.Status=TRUE OR Categorias.Codigo IS NULL)"

            If Contatos IsNot Nothing AndAlso Contatos.Count > 0 Then
                SQL &= " AND Contatos.Codigo IN ("
                For Each Item As DefaultItem In Contatos
                    SQL &= Item.Codigo & ","
                Next
                SQL = Left(SQL, SQL.Length - 1) & ") "
            End If

            SQL &= "ORDER BY Contatos.Nome, ContatosTelefones.Item"

            _Database.CommandText = SQL

            Return _Database.Execute
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The whole `Texto_Pesquisa` result is the LIKE pattern here; `GetByLetraAndCategoria` drops
    ''' its first character instead. Phones are not joined, so there is one row per contact.
    ''' </summary>
    Public Function Search(ByVal Value As String) As DataSet
        Try

            _Database.CommandText = "SELECT * FROM Contatos LEFT JOIN Categorias ON Categorias.Codigo=Contatos.Categoria WHERE Contatos.Nome LIKE @PRM1 ORDER BY Contatos.Nome"
            _Database.Create_Parameter("@PRM1", Geral.Texto_Pesquisa(Value), DbType.String)
            Return _Database.Execute

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The subquery collects codes of contacts whose name, or any phone entry's `Nome`, `Telefone`
    ''' or `Email`, matches the pattern. The outer query then returns every phone row of those
    ''' contacts, not only the matching ones. -1 for `Categoria` means no category filter.
    ''' </summary>
    Public Function SearchByNome(ByVal Value As String, ByVal Categoria As Integer) As DataSet

        Try

            Dim SQL As String = "SELECT * " & _
                                "FROM " & _
                                    "((Contatos INNER JOIN ContatosTelefones ON ContatosTelefones.Contato=Contatos.Codigo) " & _
                                    "LEFT JOIN Categorias ON Categorias.Codigo=Contatos.Categoria) WHERE Contatos.Codigo IN " & _
                                    "(SELECT DISTINCT Contatos.Codigo " & _
                                    "FROM (Contatos INNER JOIN ContatosTelefones ON ContatosTelefones.Contato=Contatos.Codigo) " & _
                                    "WHERE (Contatos.Nome LIKE @PRM1 OR ContatosTelefones.Nome LIKE @PRM1 OR ContatosTelefones.Telefone LIKE @PRM1 OR ContatosTelefones.Email LIKE @PRM1)) " & _
                                    "AND (Categorias.Status=TRUE OR Categorias.Codigo IS NULL) "

            If Categoria > -1 Then
                SQL &= "AND Contatos.Categoria=@PRM2 "
            End If

            SQL &= "ORDER BY Contatos.Nome, ContatosTelefones.Item"

            Dim Pesquisa As String = Geral.Texto_Pesquisa(Value)
            ' Spaces in the search text become %, so words match in order with anything between
            ' them; "rua centro" would become "rua%centro".
            Pesquisa = Pesquisa.Replace(Space(1), "%")

            _Database.CommandText = SQL

            _Database.Create_Parameter("@PRM1", Pesquisa, DbType.String)
            If Categoria > -1 Then _Database.Create_Parameter("@PRM2", Categoria, DbType.UInt32)

            Return _Database.Execute

        Catch
            Throw
        End Try

    End Function

#End Region

    ''' <summary>
    ''' VALUES is positional, so the table's column order must match this list. The literal NULL and
    ''' 0 fill the two columns between `Foto` and `Favorito`. `Codigo` comes from the caller; it is
    ''' not generated here.
    ''' </summary>
    Public Sub Insert(ByRef Item As Contato)

        Try

            _Database.CommandText = "INSERT INTO Contatos VALUES (@PRM1,@PRM2,@PRM3,@PRM4,@PRM5,@PRM6,@PRM7,@PRM8,@PRM9,@PRM10,@PRM11,@PRM12,@PRM13,@PRM14,@PRM15,@PRM16,NULL,0,@PRM17)"
            _Database.Create_Parameter("@PRM1", Item.Codigo, DbType.UInt32)
            _Database.Create_Parameter("@PRM2", Item.Nome, DbType.String)
            _Database.Create_Parameter("@PRM3", Item.Tipo, DbType.Byte)
            _Database.Create_Parameter("@PRM4", Item.CNPJCPF, DbType.String)
            _Database.Create_Parameter("@PRM5", Item.IERG, DbType.String)
            _Database.Create_Parameter("@PRM6", Item.Categoria, DbType.UInt32)
            ' A `DataNascimento` equal to the default Date is stored as a database null, which the
            ' birthday queries exclude with IS NOT NULL; no DbType is passed for this one.
            _Database.Create_Parameter("@PRM7", IIf(Item.DataNascimento = Nothing, DBNull.Value, Item.DataNascimento))
            _Database.Create_Parameter("@PRM8", Item.Endereco, DbType.String)
            _Database.Create_Parameter("@PRM9", Item.Numero, DbType.String)
            _Database.Create_Parameter("@PRM10", Item.Cidade, DbType.String)
            _Database.Create_Parameter("@PRM11", Item.Bairro, DbType.String)
            _Database.Create_Parameter("@PRM12", Item.UF, DbType.String)
            _Database.Create_Parameter("@PRM13", Item.CEP, DbType.String)
            _Database.Create_Parameter("@PRM14", Item.Site, DbType.String)
            _Database.Create_Parameter("@PRM15", Item.Observacoes, DbType.String)
            ' A missing photo is written as a database null instead of an empty binary.
            _Database.Create_Parameter("@PRM16", IIf(Item.Foto Is Nothing, DBNull.Value, Item.Foto), DbType.Binary)
            _Database.Create_Parameter("@PRM17", Item.Favorito, DbType.Boolean)

            _Database.ExecuteNonQuery()

        Catch
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' `Codigo` selects the row and `Item.Codigo` is written over it, so the key can change.
    ''' Nothing here updates `ContatosTelefones.Contato`, whose rows join on the old value.
    ''' </summary>
    Public Sub Update(ByVal Codigo As UInt32, ByRef Item As Contato)

        Try

            _Database.CommandText = "UPDATE Contatos SET Codigo=@PRM1, Nome=@PRM2, Tipo=@PRM3, CNPJCPF=@PRM4, IERG=@PRM5, Categoria=@PRM6, " & _
                                                        "DataNascimento=@PRM7, Endereco=@PRM8, Numero=@PRM9, Cidade=@PRM10, Bairro=@PRM11, UF=@PRM12, " & _
                                                        "CEP=@PRM13, Site=@PRM14, Observacoes=@PRM15, Foto=@PRM16, Favorito=@PRM17 WHERE Codigo=@PRM18"
            _Database.Create_Parameter("@PRM1", Item.Codigo, DbType.UInt32)
            _Database.Create_Parameter("@PRM2", Item.Nome, DbType.String)
            _Database.Create_Parameter("@PRM3", Item.Tipo, DbType.Byte)
            _Database.Create_Parameter("@PRM4", Item.CNPJCPF, DbType.String)
            _Database.Create_Parameter("@PRM5", Item.IERG, DbType.String)
            _Database.Create_Parameter("@PRM6", Item.Categoria, DbType.UInt32)
            _Database.Create_Parameter("@PRM7", IIf(Item.DataNascimento = Nothing, DBNull.Value, Item.DataNascimento))
            _Database.Create_Parameter("@PRM8", Item.Endereco, DbType.String)
            _Database.Create_Parameter("@PRM9", Item.Numero, DbType.String)
            _Database.Create_Parameter("@PRM10", Item.Cidade, DbType.String)
            _Database.Create_Parameter("@PRM11", Item.Bairro, DbType.String)
            _Database.Create_Parameter("@PRM12", Item.UF, DbType.String)
            _Database.Create_Parameter("@PRM13", Item.CEP, DbType.String)
            _Database.Create_Parameter("@PRM14", Item.Site, DbType.String)
            _Database.Create_Parameter("@PRM15", Item.Observacoes, DbType.String)
            _Database.Create_Parameter("@PRM16", IIf(Item.Foto Is Nothing, DBNull.Value, Item.Foto), DbType.Binary)
            _Database.Create_Parameter("@PRM17", Item.Favorito, DbType.Boolean)
            ' The current key is the last parameter, matching @PRM18 at the end of the WHERE
            ' clause.
            _Database.Create_Parameter("@PRM18", Codigo, DbType.UInt32)

            _Database.ExecuteNonQuery()

        Catch
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Moves every contact in category `Categoria` to `NewValue` in one statement.
    ''' </summary>
    Public Sub UpdateByCategoria(ByVal Categoria As UInt32, ByVal NewValue As UInt32)

        Try

            _Database.CommandText = "UPDATE Contatos SET Categoria=@PRM1 WHERE Categoria=@PRM2"
            _Database.Create_Parameter("@PRM1", NewValue, DbType.UInt32)
            _Database.Create_Parameter("@PRM2", Categoria, DbType.UInt32)
            _Database.ExecuteNonQuery()

        Catch
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Stamps the current time and increments the access count; `GetRecentes` selects and orders by
    ''' this `UltimoAcesso` value.
    ''' </summary>
    Public Sub UpdateAcesso(ByVal Contato As UInt32)
        Try
            _Database.CommandText = "UPDATE Contatos SET UltimoAcesso=NOW(), Acessos=(Acessos+1) WHERE Codigo=@PRM1"
            _Database.Create_Parameter("@PRM1", Contato, DbType.UInt32)
            _Database.ExecuteNonQuery()
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Sets the flag that `GetFavoritos` and `RelatorioFavoritos` filter on.
    ''' </summary>
    Public Sub UpdateFavorito(ByVal Contato As UInt32, ByVal Favorito As Boolean)
        Try
            _Database.CommandText = "UPDATE Contatos SET Favorito=@PRM1 WHERE Codigo=@PRM2"
            _Database.Create_Parameter("@PRM1", Favorito, DbType.Boolean)
            _Database.Create_Parameter("@PRM2", Contato, DbType.UInt32)
            _Database.ExecuteNonQuery()
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Removes only the contact row; its phone rows stay until `Telefones.DeleteByContato` is
    ''' called for the same code.
    ''' </summary>
    Public Sub Delete(ByVal Codigo As UInt32)

        Try

            _Database.CommandText = "DELETE * FROM Contatos WHERE Codigo=@PRM1"
            _Database.Create_Parameter("@PRM1", Codigo, DbType.UInt32)
            _Database.ExecuteNonQuery()

        Catch
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Clears every contact; the phone table is cleared separately by `Telefones.DeleteAll`.
    ''' </summary>
    Public Sub DeleteAll()
        Try
            _Database.CommandText = "DELETE * FROM Contatos"
            _Database.ExecuteNonQuery()
        Catch
            Throw
        End Try
    End Sub

#Region "SUB CLASS: Contatos Telefones"

    ''' <summary>
    ''' Works on the phone/e-mail table keyed by contact code and item number. Its constructor opens
    ''' its own `Database` without the public key token check done by the outer class.
    ''' </summary>
    Public Class Telefones

        Private Const TABLE_NAME As String = "ContatosTelefones"
        Private _Database As Database

        Public Sub New()

            _Database = New Database(Geral.DatabaseInfo)

        End Sub

        ''' <summary>
        ''' Rows come back in `Item` order, the same order the joined queries of the outer class
        ''' use.
        ''' </summary>
        Public Function GetByContato(ByVal Contato As UInt32) As DataSet

            Try

                _Database.CommandText = "SELECT * FROM ContatosTelefones WHERE Contato=@PRM1 ORDER BY Item"
                _Database.Create_Parameter("@PRM1", Contato, DbType.UInt32)
                Return _Database.Execute

            Catch
                Throw
            End Try

        End Function

        ''' <summary>
        ''' The ten `Nome` values most often used across all phone entries, each with its number of
        ''' uses in `Quantidade`.
        ''' </summary>
        Public Function GetTopNomes() As DataSet

            Try

                _Database.CommandText = "SELECT TOP 10 Nome, COUNT(Nome) AS Quantidade FROM ContatosTelefones GROUP BY Nome ORDER BY COUNT(Nome) DESC"
                Return _Database.Execute

            Catch
                Throw
            End Try

        End Function

        ''' <summary>
        ''' Positional VALUES: contact code, item number, then `Nome`, `Numero`, `Email`, `Cargo`
        ''' must follow the table's column order.
        ''' </summary>
        Public Sub Insert(ByVal Contato As UInt32, ByRef Item As Contato.Telefone)

            Try

                _Database.CommandText = "INSERT INTO ContatosTelefones VALUES (@PRM1,@PRM2,@PRM3,@PRM4,@PRM5,@PRM6)"
                _Database.Create_Parameter("@PRM1", Contato, DbType.UInt32)
                _Database.Create_Parameter("@PRM2", Item.Item, DbType.UInt32)
                _Database.Create_Parameter("@PRM3", Item.Nome, DbType.String)
                _Database.Create_Parameter("@PRM4", Item.Numero, DbType.String)
                _Database.Create_Parameter("@PRM5", Item.Email, DbType.String)
                _Database.Create_Parameter("@PRM6", Item.Cargo, DbType.String)

                _Database.ExecuteNonQuery()

            Catch
                Throw
            End Try

        End Sub

        ''' <summary>
        ''' Deletes every phone row of one contact, leaving the contact row itself in place.
        ''' </summary>
        Public Sub DeleteByContato(ByVal Contato As UInt32)

            Try

                _Database.CommandText = "DELETE * FROM ContatosTelefones WHERE Contato=@PRM1"
                _Database.Create_Parameter("@PRM1", Contato, DbType.UInt32)
                _Database.ExecuteNonQuery()

            Catch
                Throw
            End Try

        End Sub

        ''' <summary>
        ''' Empties the phone table for all contacts at once.
        ''' </summary>
        Public Sub DeleteAll()
            Try
                _Database.CommandText = "DELETE * FROM ContatosTelefones"
                _Database.ExecuteNonQuery()
            Catch
                Throw
            End Try
        End Sub

    End Class

#End Region

End Class
