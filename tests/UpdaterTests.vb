Imports NUnit.Framework
Imports Mono.Data.Sqlite
Imports System.Text.RegularExpressions

''' <summary>
''' SIC.Updater.exe run as AlreTia runs it, "<language> <database>", on databases of each older layout.
''' </summary>
<TestFixture>
Public Class UpdaterTests
    Inherits TestDatabase

    ''' <summary>
    ''' A 2014.Minor database: the 2015 layout less Contatos.Favorito and Passaporte.Editar, and
    ''' before 2014.2 (UpdateTo2 adds it) less ContatosTelefones.Cargo; with one contact and its phone.
    ''' </summary>
    Private Function Antigo(ByVal Minor As Integer) As String
        ' The pattern also takes the comma before each BIT column, so the CREATE TABLE lists stay
        ' valid without Favorito and Editar.
        Dim Sql As String = Regex.Replace(Schema, ",\s*(Favorito|Editar) BIT NOT NULL DEFAULT 0", "")
        If Minor < 2 Then Sql = Regex.Replace(Sql, ",\s*Cargo TEXT\(50\)", "")
        ' The version row becomes '2014', Minor, '0'; for example, Minor 3 gives '2014', '3', '0'.
        ' The Contatos insert has one value fewer, matching the removed Favorito. The phone insert
        ' gets a sixth value only when Cargo exists.
        Sql = Sql.Replace("'2015', '0', '0'", "'2014', '" & Minor & "', '0'") &
              "INSERT INTO Contatos VALUES (1,'Ana',0,'','',0,NULL,'','','','','','','','',NULL,NULL,0);" &
              "INSERT INTO ContatosTelefones VALUES (1,1,'Casa','555-1234','ana@example.com'" & If(Minor < 2, "", ",'Gerente'") & ");"
        Return NewFile("2014." & Minor & ".mdb", Sql)
    End Function

    ''' <summary>
    ''' Runs the updater and answers its message box, if it shows one, with Enter.
    ''' </summary>
    Private Shared Function Atualizar(ByVal Arquivo As String) As Integer
        ' mono runs the updater with language "1" and the quoted database path.
        Dim Updater As Process = Process.Start(New ProcessStartInfo("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SIC.Updater.exe") & """ 1 """ & Arquivo & """") With {.UseShellExecute = False})
        ' While the updater runs, a Return key press is sent every 2 seconds to answer any message
        ' box. The exit code is read only once it has ended.
        While Not Updater.WaitForExit(2000)
            Process.Start("xdotool", "key Return").WaitForExit()
        End While
        Return Updater.ExitCode
    End Function

    Private Shared Function Ler(ByVal Arquivo As String, ByVal Sql As String) As String
        Using Connection As New SqliteConnection("Data Source=" & Arquivo)
            Connection.Open()
            Using Command As SqliteCommand = Connection.CreateCommand()
                Command.CommandText = Sql
                Return CStr(Command.ExecuteScalar())
            End Using
        End Using
    End Function

    <Test>
    Public Sub Each_older_layout_becomes_2015_with_its_data()
        ' Each minor from 0 to 3 gets its own file, 2014.<minor>.mdb, updated from scratch.
        For Minor As Integer = 0 To 3
            Dim Arquivo As String = Antigo(Minor)
            Assert.AreEqual(0, Atualizar(Arquivo), "2014." & Minor)
            Assert.AreEqual("2015.0.0", Ler(Arquivo, "SELECT Version_Major || '.' || Version_Minor || '.' || Version_Revision FROM Sistema"))
            ' "Ana|0|0" means the name was kept, Favorito was added as 0, and Passaporte has no
            ' non-null Editar.
            Assert.AreEqual("Ana|0|0", Ler(Arquivo, "SELECT Nome || '|' || Favorito || '|' || (SELECT COUNT(Editar) FROM Passaporte) FROM Contatos"))
            ' In SQLite, || with NULL gives NULL, so "555-1234|" requires the Cargo added for
            ' minors 0 and 1 to be an empty string.
            Assert.AreEqual(If(Minor < 2, "555-1234|", "555-1234|Gerente"), Ler(Arquivo, "SELECT Telefone || '|' || Cargo FROM ContatosTelefones"))
        Next
    End Sub

    <Test>
    Public Sub Missing_and_foreign_databases_are_refused()
        ' Both a missing file and a 2010 database must give exit code 1, and the 2010 one must
        ' keep its version.
        Assert.AreEqual(1, Atualizar(IO.Path.Combine(Folder, "nao-existe.mdb")))
        Dim Outro As String = NewFile("outro.mdb", Schema.Replace("'2015', '0', '0'", "'2010', '1', '0'"))
        Assert.AreEqual(1, Atualizar(Outro))
        Assert.AreEqual("2010", Ler(Outro, "SELECT Version_Major FROM Sistema"))
    End Sub

End Class
