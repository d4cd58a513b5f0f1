Imports System.Data.OleDb

''' <summary>
''' Reads a database of an older program (AlreTia 1.0, AlreTia 1.5 or MyCardFile) into Categorias
''' and Contatos, with the columns FrmImportar takes from each. The file is recognised by its
''' tables and columns.
''' </summary>
Public Class Geral

    ''' <summary>
    ''' Result of ReadDatabase. The first three values mean success and name the program whose
    ''' layout matched. The others mean nothing usable was read.
    ''' </summary>
    Public Enum eExitCode As Byte
        Ok                  ' MyCardFile
        Ok_VersionOlder     ' AlreTia 1.0
        Ok_VersionNewer     ' AlreTia 1.5
        FailOpeningDatabase
        VersionNotRecognized
        FailImporting
    End Enum

    ''' <summary>
    ''' Columns every supported format has. Each constant below adds the columns that identify one
    ''' program.
    ''' </summary>
    Private Const COLUNAS As String = "Nome,Endereco,Cidade,UF,CEP,Telefone,Email"
    Private Const COLUNAS_10 As String = COLUNAS & ",IE,Categoria,Site,Observacao,CNPJ"
    Private Const COLUNAS_15 As String = COLUNAS & ",Tipo,CNPJCPF,IERG,DataNascimento,Numero,Bairro,Site,Observacoes"
    Private Const COLUNAS_MYCARDFILE As String = COLUNAS & ",Obs"

    ''' <summary>
    ''' Filled only for an AlreTia 1.0 file; no other format is read into it.
    ''' </summary>
    Public Property Categorias As New DataSet
    Public Property Contatos As New DataSet

    Public Function ReadDatabase(ByVal Filename As String) As eExitCode
        Dim Connection As New OleDbConnection
        ' Opened with the Jet 4.0 OLE DB provider, so the file must be an Access database that
        ' provider can read.
        Connection.ConnectionString = "Provider=Microsoft.JET.OLEDB.4.0;Data Source=" & Filename & ";"
        Try
            Connection.Open()
        Catch
            ' A file that cannot be opened is reported by exit code rather than by an exception.
            Return eExitCode.FailOpeningDatabase
        End Try

        Try
            Dim ExitCode As eExitCode
            Dim Tabela As String = "Contatos"
            ' The order of the checks matters. A file whose Contatos table holds both the 1.0 and
            ' the 1.5 columns, and that also has Categorias, is taken as 1.0.
            If Tem_Colunas(Connection, "Contatos", COLUNAS_10) AndAlso Tem_Colunas(Connection, "Categorias", "Codigo,Descricao") Then
                ExitCode = eExitCode.Ok_VersionOlder
            ElseIf Tem_Colunas(Connection, "Contatos", COLUNAS_15) Then
                ExitCode = eExitCode.Ok_VersionNewer
            ElseIf Tem_Colunas(Connection, "Cartoes", COLUNAS_MYCARDFILE) Then
                ExitCode = eExitCode.Ok
                ' MyCardFile keeps its contacts in Cartoes instead of Contatos.
                Tabela = "Cartoes"
            Else
                ' Returning here still runs the Finally block below, closing the connection.
                Return eExitCode.VersionNotRecognized
            End If

            Try
                Contatos = Ler(Connection, "SELECT * FROM " & Tabela)
                If ExitCode = eExitCode.Ok_VersionOlder Then Categorias = Ler(Connection, "SELECT * FROM Categorias")
            Catch
                ' A read failure after recognition returns FailImporting; Contatos may already
                ' have been replaced.
                Return eExitCode.FailImporting
            End Try
            Return ExitCode
        Finally
            ' Closes the connection on every path once it has opened, including the early returns.
            Connection.Close()
        End Try
    End Function

    Private Function Ler(ByVal Connection As OleDbConnection, ByVal SQL As String) As DataSet
        Dim Command As OleDbCommand = Connection.CreateCommand
        Command.CommandText = SQL
        Dim DataAdapter As New OleDbDataAdapter
        Dim DS As New DataSet
        DataAdapter.SelectCommand = Command
        DataAdapter.Fill(DS)
        Return DS
    End Function

    ''' <summary>
    ''' True when the table exists and holds every column of the comma-separated list.
    ''' </summary>
    Private Function Tem_Colunas(ByVal Connection As OleDbConnection, ByVal Tabela As String, ByVal Colunas As String) As Boolean
        Try
            ' WHERE 1=0 returns no rows but does return the table's columns. A missing table makes
            ' the query throw, which counts as False.
            Dim Tabela_Lida As DataTable = Ler(Connection, "SELECT * FROM " & Tabela & " WHERE 1=0").Tables(0)
            For Each Coluna As String In Colunas.Split(","c)
                If Not Tabela_Lida.Columns.Contains(Coluna) Then Return False
            Next
            Return True
        Catch
            Return False
        End Try
    End Function

End Class
