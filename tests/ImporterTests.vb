Imports NUnit.Framework
Imports SIC.Importer

''' <summary>
''' SIC.Importer on small files in the layouts of the older programs.
''' </summary>
<TestFixture>
Public Class ImporterTests
    Inherits TestDatabase

    ''' <summary>
    ''' The oldest layout, also used by ImportarTests: a separate Categorias table, one free-text
    ''' Telefone field, a CNPJ column and a lower-case UF.
    ''' </summary>
    Friend Const ALRETIA_10 As String = "CREATE TABLE Categorias (Codigo INT, Descricao TEXT);" &
        "CREATE TABLE Contatos (Nome TEXT, Endereco TEXT, Cidade TEXT, UF TEXT, CEP TEXT, Telefone TEXT, Email TEXT, IE TEXT, Categoria INT, Site TEXT, Observacao TEXT, CNPJ TEXT);" &
        "INSERT INTO Categorias VALUES (7, 'Clientes');" &
        "INSERT INTO Contatos VALUES ('Padaria Pão Bom', 'Rua A, 10', 'Caxias do Sul', 'rs', '95010000', '3222-1010 / 9999-2020', 'pao@bom.com', '123', 7, 'www.paobom.com', 'Entrega às 6h', '11.222.333/0001-81');"
    ''' <summary>
    ''' The newer layout holds Tipo, CNPJCPF and DataNascimento but has no Categorias table.
    ''' </summary>
    Friend Const ALRETIA_15 As String = "CREATE TABLE Contatos (Nome TEXT, Tipo TINYINT, CNPJCPF TEXT, IERG TEXT, DataNascimento DATETIME, Endereco TEXT, Numero TEXT, Bairro TEXT, Cidade TEXT, UF TEXT, CEP TEXT, Telefone TEXT, Email TEXT, Site TEXT, Observacoes TEXT);" &
        "INSERT INTO Contatos VALUES ('Bruna Lima', 0, '111.444.777-35', '', '1990-05-04 00:00:00', 'Rua B', '20', 'Centro', 'Bento Gonçalves', 'RS', '95700-000', '3451-2222', 'bruna@lima.com', '', '');"
    ''' <summary>
    ''' A single Cartoes table with no category and no CNPJ/CPF columns, so its contacts carry only
    ''' name, address, phone, e-mail and a note.
    ''' </summary>
    Friend Const MYCARDFILE As String = "CREATE TABLE Cartoes (Nome TEXT, Endereco TEXT, Cidade TEXT, UF TEXT, CEP TEXT, Telefone TEXT, Email TEXT, Obs TEXT);" &
        "INSERT INTO Cartoes VALUES ('Carlos Dias', 'Rua C', 'Garibaldi', 'RS', '95720', '3462-3333', 'carlos@dias.com', 'Amigo');"

    <Test>
    Public Sub Each_older_layout_is_recognised_and_read()
        Dim Importer As New Geral
        ' The exit code names the layout that was found, and the file's tables are loaded into
        ' Categorias and Contatos with their own column names (CNPJ, not CNPJCPF).
        Assert.AreEqual(Geral.eExitCode.Ok_VersionOlder, Importer.ReadDatabase(NewFile("alretia10.mdb", ALRETIA_10)))
        Assert.AreEqual("Clientes", Importer.Categorias.Tables(0).Rows(0)("Descricao"))
        Assert.AreEqual("11.222.333/0001-81", Importer.Contatos.Tables(0).Rows(0)("CNPJ"))

        ' A new Geral is used for each file, so one file's tables cannot carry into the next.
        Importer = New Geral
        Assert.AreEqual(Geral.eExitCode.Ok_VersionNewer, Importer.ReadDatabase(NewFile("alretia15.mdb", ALRETIA_15)))
        ' The date stored as text in the file comes back as a Date value.
        Assert.AreEqual(#5/4/1990#, Importer.Contatos.Tables(0).Rows(0)("DataNascimento"))
        ' With no Categorias table in the file, the Categorias DataSet holds no tables at all.
        Assert.AreEqual(0, Importer.Categorias.Tables.Count)

        Importer = New Geral
        Assert.AreEqual(Geral.eExitCode.Ok, Importer.ReadDatabase(NewFile("mycardfile.mdb", MYCARDFILE)))
        ' The note is still under the file's own column name Obs, which ImportarTests shows
        ' becomes Observacoes.
        Assert.AreEqual("Amigo", Importer.Contatos.Tables(0).Rows(0)("Obs"))
    End Sub

    <Test>
    Public Sub Unknown_layout_and_missing_file_are_refused()
        ' The program's current database is passed as the file to read.
        Dim Importer As New Geral
        ' The program's own database is none of the older layouts.
        Assert.AreEqual(Geral.eExitCode.VersionNotRecognized, Importer.ReadDatabase(SIC.Business.Geral.DatabaseInfo.Filename))
        ' A missing file gives FailOpeningDatabase, which is kept apart from VersionNotRecognized.
        Assert.AreEqual(Geral.eExitCode.FailOpeningDatabase, Importer.ReadDatabase(IO.Path.Combine(Folder, "nao-existe.mdb")))
    End Sub

End Class
