' Upgrades a password-protected Jet database to the 2015 schema as a step run from the command
' line, with no visible window. Form_Load reads a language number and a database path, opens the
' file exclusively, starts one transaction and calls DoUpdate. DoUpdate reads the stored version
' from the Sistema row with Codigo 1, runs the UpdateTo steps in order from that version onward,
' then writes the new version. Every command uses the form-level Connection and Transaction
' fields, so a failure anywhere rolls back the whole run and the process exits with ERROR_CODE
' instead of OK_CODE.
Imports System.Data.OleDb

Public Class FrmUpdate

    ''' <summary>
    ''' Every method below uses this connection and its single transaction; each step replaces
    ''' Command but must enlist it in Transaction.
    ''' </summary>
    Dim Connection As OleDbConnection = Nothing
    Dim Command As OleDbCommand = Nothing
    Dim Reader As OleDbDataReader = Nothing
    Dim Transaction As OleDbTransaction = Nothing

    ''' <summary>
    ''' Used as the process exit code: 0 after a committed upgrade, 1 after any failure.
    ''' </summary>
    Const OK_CODE As Integer = 0
    Const ERROR_CODE As Integer = 1

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The form is not meant to be seen; the only visible output is the error box in the catch
        ' block.
        Me.Hide()

        Me.Text = TITLE

        Try
            If My.Application.CommandLineArgs.Count >= 2 Then

                ' ** Idioma atual
                Dim IdiomaAtual As String = My.Application.CommandLineArgs(0)
                ' If the argument is not a number, TryParse sets Idioma to 0, and the
                ' CurrentLanguage setter maps 0 to Portuguese without changing the culture.
                Dim Idioma As Byte = CurrentLanguage
                Byte.TryParse(IdiomaAtual, Idioma)
                CurrentLanguage = Idioma

                ' ** Banco de Dados a ser atualizado
                Dim DatabaseFile As String = My.Application.CommandLineArgs(1)

                If IO.File.Exists(DatabaseFile) = True Then

                    ' ** Conectando ao Banco de Dados
                    Connection = New OleDbConnection
                    ' Share Exclusive keeps other processes off the file while the schema changes;
                    ' the password is produced by decrypting Code.
                    Connection.ConnectionString = "Provider=Microsoft.JET.OLEDB.4.0;Data Source=" & DatabaseFile & ";Mode=Share Exclusive ;Jet OLEDB:Database Password=" & Security.Decrypt(Code, Nothing) & ";"
                    Connection.Open()

                    ' ** Criando Transação
                    Transaction = Connection.BeginTransaction()

                    ' ** Atualizando Banco de Dados
                    DoUpdate()

                    ' Commit runs only when DoUpdate returns without throwing; a database already
                    ' at 2015 also reaches this point with nothing changed.
                    Transaction.Commit()
                    Connection.Close()

                    ' Environment.Exit ends the process here, so the Close after it is not
                    ' reached.
                    Environment.Exit(OK_CODE)
                    Me.Close()

                Else
                    Throw New Exception(My.Resources.Strings.DB_NOT_FOUND)
                End If

            Else
                Throw New Exception(My.Resources.Strings.PARAMETROS_INVALIDOS)
            End If

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical, TITLE)

            ' Rollback is possible only while the connection is open and a transaction was begun;
            ' if Open fails, neither condition holds.
            If Connection IsNot Nothing Then
                If Connection.State <> ConnectionState.Closed Then

                    If Transaction IsNot Nothing Then
                        Transaction.Rollback()
                    End If

                    Connection.Close()
                End If
            End If

            Environment.Exit(ERROR_CODE)
            Me.Close()
        End Try
    End Sub


    Private Sub DoUpdate()

        Dim CurrentVersionMajor As String = String.Empty
        Dim CurrentVersionMinor As String = String.Empty
        Dim CurrentVersionRevision As String = String.Empty

        ' Command.Transaction must be set, because OleDb refuses to run a command on a connection
        ' with a pending transaction unless the command is enlisted in it.
        Command = Connection.CreateCommand
        Command.Transaction = Transaction
        Command.CommandText = "SELECT * FROM Sistema WHERE Codigo=1"
        Reader = Command.ExecuteReader

        If Reader.HasRows Then

            Reader.Read()

            ' Each branch starts the chain at the first step the stored minor version lacks and
            ' then runs every later step, since each step assumes the earlier ones ran. For
            ' example, a database at 2014.1 gets UpdateTo2, UpdateTo3 and UpdateTo2015, and is
            ' then stamped 2015.0.0.
            If Reader("Version_Major") = "2014" Then
                If Reader("Version_Minor") = "0" Then
                    Try
                        ' The reader is closed before the ALTER statements run on the same
                        ' connection.
                        Reader.Close()
                        UpdateTo1()
                        UpdateTo2()
                        UpdateTo3()
                        UpdateTo2015()
                    Catch ex As Exception
                        ' Any error raised by a step is replaced by one localized message, which
                        ' Form_Load shows before rolling back.
                        Throw New Exception(My.Resources.Strings.IMPOSSIVEL_ATUALIZAR)
                    End Try

                ElseIf Reader("Version_Minor") = "1" Then
                    Try
                        Reader.Close()
                        UpdateTo2()
                        UpdateTo3()
                        UpdateTo2015()
                    Catch ex As Exception
                        Throw New Exception(My.Resources.Strings.IMPOSSIVEL_ATUALIZAR)
                    End Try

                ElseIf Reader("Version_Minor") = "2" Then
                    Try
                        Reader.Close()
                        UpdateTo3()
                        UpdateTo2015()
                    Catch ex As Exception
                        Throw New Exception(My.Resources.Strings.IMPOSSIVEL_ATUALIZAR)
                    End Try
                ElseIf Reader("Version_Minor") > "2" Then
                    Try
                        Reader.Close()
                        UpdateTo2015()
                    Catch ex As Exception
                        Throw New Exception(My.Resources.Strings.IMPOSSIVEL_ATUALIZAR)
                    End Try
                Else
                    Throw New Exception(My.Resources.Strings.VERSAO_NAO_RECONHECIDA)
                End If

                ' ** Atualizando Versão
                Command = Connection.CreateCommand
                Command.Transaction = Transaction
                ' With no WHERE clause, every Sistema row gets the new version. OleDb binds these
                ' parameters by position, so the AddWithValue calls must follow the order of the
                ' placeholders.
                Command.CommandText = "UPDATE Sistema SET Version_Major=@PRM1, Version_Minor=@PRM2, Version_Revision=@PRM3"
                Command.Parameters.AddWithValue("@PRM1", VERSION_MAJOR)
                Command.Parameters.AddWithValue("@PRM2", VERSION_MINOR)
                Command.Parameters.AddWithValue("@PRM3", VERSION_REVISION)
                Command.ExecuteNonQuery()

            ElseIf Reader("Version_Major") = "2015" Then

            Else
                Throw New Exception(My.Resources.Strings.DB_INVALID)
            End If

        Else
            ' With no Sistema row where Codigo is 1, the file is rejected as invalid.
            Throw New Exception(My.Resources.Strings.DB_INVALID)
        End If

    End Sub

    Private Sub UpdateTo1()

        'Alterando tamanho da descrição da categoria
        Command = Connection.CreateCommand
        Command.Transaction = Transaction
        Command.CommandText = "ALTER TABLE Categorias ALTER COLUMN Descricao TEXT(30)"
        Command.ExecuteNonQuery()

    End Sub

    Private Sub UpdateTo2()

        'Adicionando a coluna Cargo a tabela ContatosTelefones
        Command = Connection.CreateCommand
        Command.Transaction = Transaction
        Command.CommandText = "ALTER TABLE ContatosTelefones ADD COLUMN Cargo TEXT(50)"
        Command.ExecuteNonQuery()

        Command = Connection.CreateCommand
        Command.Transaction = Transaction
        ' Fills the new column with an empty string on existing rows, so no row keeps a null
        ' Cargo.
        Command.CommandText = "UPDATE ContatosTelefones SET Cargo=@PRM1"
        Command.Parameters.AddWithValue("@PRM1", String.Empty)
        Command.ExecuteNonQuery()

    End Sub

    Private Sub UpdateTo3()

        'Alterando o tamanho da coluna Nome da tabela ContatosTelefones
        Command = Connection.CreateCommand
        Command.Transaction = Transaction
        ' On the paths from 2014.0 to 2014.2, UpdateTo2015 later widens this 40-character column
        ' to 100.
        Command.CommandText = "ALTER TABLE ContatosTelefones ALTER COLUMN Nome TEXT(40)"
        Command.ExecuteNonQuery()

    End Sub

    Private Sub UpdateTo2015()

        'Alterando o tamanho da coluna Nome da tabela ContatosTelefones
        Command = Connection.CreateCommand
        Command.Transaction = Transaction
        Command.CommandText = "ALTER TABLE ContatosTelefones ALTER COLUMN Nome TEXT(100)"
        Command.ExecuteNonQuery()

        'Alterando o tamanho da coluna Telefone da tabela ContatosTelefones
        Command = Connection.CreateCommand
        Command.Transaction = Transaction
        Command.CommandText = "ALTER TABLE ContatosTelefones ALTER COLUMN Telefone TEXT(100)"
        Command.ExecuteNonQuery()

        'Adicionando coluna Favorito na tabela Contatos
        Command = Connection.CreateCommand
        Command.Transaction = Transaction
        ' Both new flag columns default to 0.
        Command.CommandText = "ALTER TABLE Contatos ADD COLUMN Favorito BIT DEFAULT 0 NOT NULL"
        Command.ExecuteNonQuery()

        'Adicionando coluna Editar na tabela Passaporte
        Command = Connection.CreateCommand
        Command.Transaction = Transaction
        Command.CommandText = "ALTER TABLE Passaporte ADD COLUMN Editar BIT DEFAULT 0 NOT NULL"
        Command.ExecuteNonQuery()
    End Sub
    ''' <summary>
    ''' Every path through Form_Load ends the process, so this button only matters if the form is
    ''' ever shown.
    ''' </summary>
    Private Sub BtnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

End Class
