Imports NUnit.Framework
Imports Mono.Data.Sqlite

''' <summary>
''' Gives each test a fresh database made from AlreTia.sql in a temp folder of its own, set as
''' SIC.Business.Geral.DatabaseInfo.
''' </summary>
Public MustInherit Class TestDatabase

    Protected Folder As String

    ''' <summary>
    ''' The program's empty database, as AlreTia.sql makes it.
    ''' </summary>
    Protected Shared ReadOnly Property Schema As String
        Get
            Return IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AlreTia.sql"))
        End Get
    End Property

    <SetUp>
    Public Sub CreateDatabase()
        Folder = IO.Path.Combine(IO.Path.GetTempPath(), "AlreTia.Tests." & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        SIC.Business.Geral.DatabaseInfo = New SIC.Objects.Database.OleDBDatabase("Microsoft.JET.OLEDB.4.0", NewFile("AlreTia.mdb", Schema), "")
    End Sub

    ''' <summary>
    ''' A SQLite file in the test's folder, made by running Sql.
    ''' </summary>
    Protected Function NewFile(ByVal Name As String, ByVal Sql As String) As String
        Dim File As String = IO.Path.Combine(Folder, Name)
        Using Connection As New SqliteConnection("Data Source=" & File)
            Connection.Open()
            Using Command As SqliteCommand = Connection.CreateCommand()
                Command.CommandText = Sql
                Command.ExecuteNonQuery()
            End Using
        End Using
        Return File
    End Function

    <TearDown>
    Public Sub DeleteDatabase()
        If Not SIC.Business.Geral.AutoCommit Then SIC.Business.Geral.RollBack()
        IO.Directory.Delete(Folder, True)
    End Sub

    ''' <summary>
    ''' A message of SIC.Business's Strings, as the rules put it in their errors.
    ''' </summary>
    Protected Shared Function Message(ByVal Name As String) As String
        Return New Resources.ResourceManager("SIC.Business.Strings", GetType(SIC.Business.Contatos).Assembly).GetString(Name)
    End Function

    ''' <summary>
    ''' A contact inserted through SIC.Business with one phone "Trabalho" 3333-(length of Nome).
    ''' </summary>
    Protected Shared Function NewContato(ByVal Nome As String, Optional ByVal Categoria As UInteger = 0, Optional ByVal Email As String = "", Optional ByVal Nascimento As Date = Nothing) As SIC.Objects.Contato
        Dim Item As New SIC.Objects.Contato With {.Nome = Nome, .Categoria = Categoria, .DataNascimento = Nascimento}

        Item.Telefones.Add(New SIC.Objects.Contato.Telefone With {.Item = 1, .Nome = "Trabalho", .Numero = "3333-" & Nome.Length, .Email = Email})
        Call New SIC.Business.Contatos().Insert(Item)
        Return Item
    End Function

    Protected Shared Sub NewCategoria(ByVal Codigo As Integer, ByVal Descricao As String, ByVal Status As Boolean)
        Call New SIC.Business.Categorias().Insert(New SIC.Objects.Categoria With {.Codigo = Codigo, .Descricao = Descricao, .Cor = SIC.Objects.Categoria.eCor.AZUL, .Status = Status})
    End Sub

End Class
