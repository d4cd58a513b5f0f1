' Business layer for contacts: it validates and saves a contact together with its list of phones
' and e-mails through the data layer, and rebuilds Contato objects from joined query rows.
' Construction stops unless the entry assembly has the same public key token as this assembly.
' Writes run Insert/Update, then Verificar_Erros, then the data insert or update, then
' Insert_Telefones, with the contact row and its phone rows placed inside transactions handled
' through SIC.Data.Geral. The list readers share FillList, which merges consecutive rows with the
' same contact code into one contact with several phones.
Imports System.Reflection
Imports SIC.Objects
Imports SIC.Objects.Geral

Partial Public Class Contatos
    ''' <summary>
    ''' Data-layer objects held per instance. The phone object is used directly rather than the
    ''' nested business Telefones class, so phone rows are written between the same BeginTransaction
    ''' and Commit as the contact row.
    ''' </summary>
    Private Data As New Data.Contatos
    Private ContatosTelefones As New Data.Contatos.Telefones

    ''' <summary>
    ''' When True, Insert and Update skip Verificar_Erros entirely and write the item as given.
    ''' VerificarCNPJCPF only turns off the CPF/CNPJ check inside that validation.
    ''' </summary>
    Public Property ByPassVerification() As Boolean = False
    Public Property VerificarCNPJCPF() As Boolean = True

    ''' <summary>
    ''' Compares the public key tokens of this assembly and of the process entry assembly byte by
    ''' byte. A length mismatch or any differing byte throws before the object can be used, so only
    ''' an entry assembly with a matching token can construct it.
    ''' </summary>
    Public Sub New()
        Dim ExecutingAssemblyPublicKey As Byte() = Assembly.GetExecutingAssembly().GetName().GetPublicKeyToken()
        Dim EntryAssemblyPublicKey As Byte() = Assembly.GetEntryAssembly().GetName().GetPublicKeyToken()
        If ExecutingAssemblyPublicKey.Length <> EntryAssemblyPublicKey.Length Then Throw New ApplicationException("Acesso negado.")
        For i As Integer = 0 To ExecutingAssemblyPublicKey.Length - 1
            If ExecutingAssemblyPublicKey(i) <> EntryAssemblyPublicKey(i) Then Throw New ApplicationException("Acesso negado.")
        Next
    End Sub
    ''' <summary>
    ''' The next free code is the Codigo of the first row returned by GetLastByCodigo plus one, so
    ''' 41 gives 42; an empty table gives 1. Reading the property twice without an insert in between
    ''' returns the same number.
    ''' </summary>
    Public ReadOnly Property Proximo_Codigo() As UInteger
        Get
            Try
                Dim DataSet As DataSet = Data.GetLastByCodigo
                If DataSet.Tables(0).Rows.Count > 0 Then Return DataSet.Tables(0).Rows(0).Item("Codigo") + 1
                Return 1
            Catch
                Throw
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Returns the Total column of the first row, or 0 when the query returns no rows.
    ''' </summary>
    Public Function GetTotalContatos() As UInteger
        Try
            Dim DataSet As DataSet = Data.GetTotalContatos()
            If DataSet.Tables(0).Rows.Count > 0 Then Return DataSet.Tables(0).Rows(0).Item("Total")
            Return 0
        Catch
            Throw
        End Try
    End Function
    Public Function GetByCodigo(ByVal Value As UInteger) As DataSet
        Try
            Return Data.GetByCodigo(Value)
        Catch
            Throw
        End Try
    End Function
    Public Function GetByNome(ByVal Value As String) As DataSet
        Try
            Return Data.GetByNome(Value)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The rows come from a join of contacts and phones, one row per phone. The outer loop starts a
    ''' contact at row i, and the inner loop consumes each following row with the same Codigo,
    ''' adding one phone per row. Each contact's rows must therefore be adjacent.
    ''' </summary>
    Public Function GetContato(ByVal Nome As String) As Contato
        Dim DataSet As DataSet, DataTable As DataTable
        Dim Item As Contato
        Dim ContatoTelefone As Contato.Telefone
        Try
            DataSet = Data.GetContato(Nome)
            ' Item stays Nothing when no row matches. It is replaced on every outer pass, so the
            ' last group read is returned: rows with codes 7, 7, 9 build contact 7 with two
            ' phones, then contact 9 with one, and 9 is returned.
            Item = Nothing
            DataTable = DataSet.Tables(0)
            Dim i As Integer = 0
            While i < DataTable.Rows.Count
                Item = New Contato()
                Item.Codigo = DataTable.Rows(i).Item("Codigo")
                Item.Nome = DataTable.Rows(i).Item("Contatos.Nome")
                Item.CNPJCPF = DataTable.Rows(i).Item("CNPJCPF")
                Item.Categoria = DataTable.Rows(i).Item("Categoria")
                ' Optional columns are copied only when they are not DBNull; otherwise the Contato
                ' keeps its own default.
                If DataTable.Rows(i).Item("DataNascimento") IsNot DBNull.Value Then Item.DataNascimento = DataTable.Rows(i).Item("DataNascimento")
                Item.Tipo = DataTable.Rows(i).Item("Tipo")
                If DataTable.Rows(i).Item("UltimoAcesso") IsNot DBNull.Value Then Item.UltimoAcesso = DataTable.Rows(i).Item("UltimoAcesso")
                Item.Acessos = DataTable.Rows(i).Item("Acessos")
                If DataTable.Rows(i).Item("Foto") IsNot DBNull.Value Then Item.Foto = DataTable.Rows(i).Item("Foto")
                ' The row that supplied the contact fields also becomes its first phone, because
                ' the inner loop starts at the same i. Exit While leaves i on the next contact's
                ' first row for the outer loop to pick up.
                While i < DataTable.Rows.Count
                    If DataTable.Rows(i).Item("Codigo") = Item.Codigo Then
                        ContatoTelefone = New Contato.Telefone()
                        ContatoTelefone.Item = DataTable.Rows(i).Item("Item")
                        ContatoTelefone.Nome = DataTable.Rows(i).Item("ContatosTelefones.Nome")
                        ContatoTelefone.Numero = DataTable.Rows(i).Item("Telefone")
                        ContatoTelefone.Email = DataTable.Rows(i).Item("Email")
                        Item.Telefones.Add(ContatoTelefone)
                    Else
                        Exit While
                    End If
                    i += 1
                End While
            End While
            DataTable = Nothing

            Return Item
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Categoria defaults to -1 and is passed unchanged to the data query. Every list reader here
    ''' hands its DataSet to FillList.
    ''' </summary>
    Public Function GetByLetraAndCategoria(ByVal Letra As String, Optional ByVal Categoria As Integer = -1) As List(Of Contato)
        Try
            Dim DataSet As DataSet = Data.GetByLetraAndCategoria(Letra, Categoria)
            Return FillList(DataSet)
        Catch
            Throw
        End Try
    End Function
    Public Function SearchByNome(ByVal Value As String, Optional ByVal Categoria As Integer = -1) As List(Of Contato)
        Try
            Dim DataSet As DataSet = Data.SearchByNome(Value, Categoria)
            Return FillList(DataSet)
        Catch
            Throw
        End Try
    End Function
    Public Function GetBirthdays(ByVal DataAniversariantes As Date, Optional ByVal Categoria As Integer = -1) As List(Of Contato)
        Try
            Dim DataSet As DataSet = Data.GetBirthdays(DataAniversariantes, Categoria)
            Return FillList(DataSet)
        Catch
            Throw
        End Try
    End Function
    Public Function GetRecentes(Optional ByVal Categoria As Integer = -1) As List(Of Contato)
        Try
            Dim DataSet As DataSet = Data.GetRecentes(Categoria)
            Return FillList(DataSet)
        Catch
            Throw
        End Try
    End Function
    Public Function GetFavoritos(Optional ByVal Categoria As Integer = -1) As List(Of Contato)
        Try
            Dim DataSet As DataSet = Data.GetFavoritos(Categoria)
            Return FillList(DataSet)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Builds the list with the same row grouping as GetContato, but groups on the Contatos.Codigo
    ''' column and also fills Favorito and the category object. An empty table gives an empty list.
    ''' Each group is added once, after its inner loop ends.
    ''' </summary>
    Private Function FillList(ByRef DataSet As DataSet)
        Dim Item As Contato
        Dim ContatoTelefone As Contato.Telefone

        Dim List As New List(Of Contato)
        Dim DataTable As DataTable = DataSet.Tables(0)
        If DataTable.Rows.Count > 0 Then
            Dim i As Integer = 0
            While i < DataTable.Rows.Count
                Item = New Contato()
                Item.Codigo = DataTable.Rows(i).Item("Contatos.Codigo")
                Item.Nome = DataTable.Rows(i).Item("Contatos.Nome")
                Item.CNPJCPF = DataTable.Rows(i).Item("CNPJCPF")
                Item.Categoria = DataTable.Rows(i).Item("Categoria")
                If DataTable.Rows(i).Item("DataNascimento") IsNot DBNull.Value Then Item.DataNascimento = DataTable.Rows(i).Item("DataNascimento")
                Item.Tipo = DataTable.Rows(i).Item("Tipo")
                If DataTable.Rows(i).Item("UltimoAcesso") IsNot DBNull.Value Then Item.UltimoAcesso = DataTable.Rows(i).Item("UltimoAcesso")
                Item.Acessos = DataTable.Rows(i).Item("Acessos")
                Item.Favorito = DataTable.Rows(i).Item("Favorito")
                If DataTable.Rows(i).Item("Foto") IsNot DBNull.Value Then Item.Foto = DataTable.Rows(i).Item("Foto")
                Dim T_Categoria As New Categoria
                ' A positive category code means the joined category columns are read. Any other
                ' code gets a placeholder category with the SEM_CATEGORIA text, colour NENHUMA and
                ' active status, and those columns are not touched.
                If Item.Categoria > 0 Then
                    T_Categoria.Codigo = DataTable.Rows(i).Item("Categoria")
                    T_Categoria.Descricao = DataTable.Rows(i).Item("Descricao")
                    T_Categoria.Cor = DataTable.Rows(i).Item("Cor")
                    T_Categoria.Status = DataTable.Rows(i).Item("Status")
                Else
                    T_Categoria.Codigo = 0
                    T_Categoria.Descricao = My.Resources.Strings.SEM_CATEGORIA
                    T_Categoria.Cor = Categoria.eCor.NENHUMA
                    T_Categoria.Status = True
                End If
                Item.T_Categoria = T_Categoria
                While i < DataTable.Rows.Count
                    If DataTable.Rows(i).Item("Contatos.Codigo") = Item.Codigo Then
                        ContatoTelefone = New Contato.Telefone()
                        ContatoTelefone.Item = DataTable.Rows(i).Item("Item")
                        ContatoTelefone.Nome = DataTable.Rows(i).Item("ContatosTelefones.Nome")
                        ContatoTelefone.Numero = DataTable.Rows(i).Item("Telefone")
                        ContatoTelefone.Email = DataTable.Rows(i).Item("Email")
                        Item.Telefones.Add(ContatoTelefone)
                    Else
                        Exit While
                    End If
                    i += 1
                End While
                List.Add(Item)
            End While
        End If
        DataTable = Nothing
        Return List
    End Function
    Public Function GetDistinctBirthdays(Optional ByVal Categoria As Integer = -1) As DataSet
        Try
            Return Data.GetDistinctBirthdays(Categoria)
        Catch
            Throw
        End Try
    End Function
    Public Function GetFirstByCategoria(ByVal Categoria As UInteger) As DataSet
        Try
            Return Data.GetFirstByCategoria(Categoria)
        Catch
            Throw
        End Try

    End Function
    Public Function GetByCategoria(ByVal Categoria As UInteger) As DataSet
        Try
            Return Data.GetByCategoria(Categoria)
        Catch
            Throw
        End Try

    End Function
    Public Function GetAll() As DataSet
        Try
            Return Data.GetAll
        Catch
            Throw
        End Try

    End Function
    Public Function Search(ByVal Value As String) As DataSet
        Try
            Return Data.Search(Value)
        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Report readers pass the caller's Collection straight to the data layer and return its
    ''' DataSet untouched. The Collection holds categories here and contacts for
    ''' RelatorioSelecionados.
    ''' </summary>
    Public Function RelatorioByLetra(ByRef Categorias As Collection) As DataSet
        Try
            Return Data.RelatorioByLetra(Categorias)
        Catch
            Throw
        End Try

    End Function
    Public Function RelatorioByCategoria(ByRef Categorias As Collection) As DataSet
        Try
            Return Data.RelatorioByCategoria(Categorias)
        Catch
            Throw
        End Try

    End Function
    Public Function RelatorioFavoritos(ByRef Categorias As Collection) As DataSet
        Try
            Return Data.RelatorioFavoritos(Categorias)
        Catch
            Throw
        End Try

    End Function
    Public Function RelatorioAniversariantesByMes(ByVal Month As Integer, ByRef Categorias As Collection) As DataSet
        Try
            Return Data.RelatorioAniversariantesByMes(Month, Categorias)
        Catch
            Throw
        End Try

    End Function
    Public Function RelatorioSelecionados(ByRef Contatos As Collection) As DataSet
        Try
            Return Data.RelatorioSelecionados(Contatos)
        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' A missing code (0) is filled from Proximo_Codigo before validation, so Verificar_Erros sees
    ''' the final code. The validation queries run before any transaction is opened.
    ''' </summary>
    Public Sub Insert(ByRef Item As Contato)
        Dim StartedTransaction As Boolean = False
        Try
            ' A transaction is opened here only when AutoCommit is True. Otherwise this method
            ' neither commits nor rolls back, leaving both to whoever opened the current
            ' transaction.
            If Geral.AutoCommit Then StartedTransaction = True

            If Item.Codigo = 0 Then Item.Codigo = Proximo_Codigo
            If Not ByPassVerification Then Verificar_Erros(Item, True)
            If StartedTransaction Then SIC.Data.Geral.BeginTransaction()

            Data.Insert(Item)
            Insert_Telefones(Item)

            If StartedTransaction Then SIC.Data.Geral.Commit()
        Catch
            ' Rolls back only if this method started the transaction and AutoCommit now reads
            ' False, then rethrows the original exception.
            If StartedTransaction And Not AutoCommit Then SIC.Data.Geral.RollBack()
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Codigo is the contact's stored code. It is passed to Verificar_Erros so the item's own code
    ''' and name are not reported as duplicates of itself.
    ''' </summary>
    Public Sub Update(ByVal Codigo As UInteger, ByRef Item As Contato)
        Try
            If Not ByPassVerification Then Verificar_Erros(Item, False, Codigo)

            ' Unlike Insert, Update always opens its own transaction, whatever AutoCommit says.
            SIC.Data.Geral.BeginTransaction()

            Data.Update(Codigo, Item)

            ' Phones are replaced as a whole. Every row stored under Codigo is deleted, and
            ' Item.Telefones is reinserted under Item.Codigo, which may differ from Codigo.
            ' Entries removed from the list therefore disappear.
            ContatosTelefones.DeleteByContato(Codigo)
            Insert_Telefones(Item)

            SIC.Data.Geral.Commit()
        Catch
            ' Rolls back only when AutoCommit reads False at the moment of failure.
            If Not AutoCommit Then SIC.Data.Geral.RollBack()
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Each phone is inserted with the owning contact's Codigo, so Item.Codigo must already be
    ''' final when this runs.
    ''' </summary>
    Private Sub Insert_Telefones(ByRef Item As Contato)
        'Cadastrar telefones/e-mails do contato
        For Each ContatoTelefone In Item.Telefones
            ContatosTelefones.Insert(Item.Codigo, ContatoTelefone)
        Next
    End Sub
    ''' <summary>
    ''' The contact row and its phone rows are removed inside one transaction. A failure in either
    ''' step rolls back under the same AutoCommit check as Update.
    ''' </summary>
    Public Sub Delete(ByVal Codigo As UInteger)
        Try
            SIC.Data.Geral.BeginTransaction()
            Data.Delete(Codigo)
            ContatosTelefones.DeleteByContato(Codigo)
            SIC.Data.Geral.Commit()
        Catch ex As Exception
            If Not AutoCommit Then SIC.Data.Geral.RollBack()
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Runs both deletes without opening a transaction: contacts first, then phones.
    ''' </summary>
    Public Sub DeleteAll()
        Try
            Data.DeleteAll()
            ContatosTelefones.DeleteAll()
        Catch
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Collects every failed check into one message instead of stopping at the first. It then
    ''' throws a single BusinessException carrying that text and the contact's name. Codigo is the
    ''' code being updated, or 0 for an insert.
    ''' </summary>
    Private Sub Verificar_Erros(ByRef Item As Contato, ByVal Novo As Boolean, Optional ByVal Codigo As UInteger = 0)
        Dim Erros As String = ""
        Try
            'Validando códigos existentes
            If Item.Codigo > 0 Then
                ' A positive code is looked up only when it differs from Codigo. Inserting code 5
                ' when 5 already exists fails, while updating contact 5 and keeping code 5 skips
                ' the lookup.
                If Item.Codigo <> Codigo Then
                    Dim DataSet As DataSet = Data.GetByCodigo(Item.Codigo)
                    If DataSet.Tables(0).Rows.Count > 0 Then Erros &= My.Resources.Strings.CODIGO_EXISTENTE & vbCrLf
                End If
            Else
                Erros &= My.Resources.Strings.CODIGO_INVALIDO & vbCrLf
            End If

            'Validando nomes existentes
            If Item.Nome <> String.Empty Then
                Dim DataTable As DataTable = Data.GetByNome(Item.Nome).Tables(0)
                ' Only the first row with the same name is compared. On insert Codigo is 0, so any
                ' existing row with that name counts as a duplicate; on update the match must be
                ' the contact itself.
                If DataTable.Rows.Count > 0 AndAlso Codigo <> DataTable.Rows(0).Item("Codigo") Then Erros &= My.Resources.Strings.NOME_EXISTENTE & vbCrLf
                DataTable = Nothing
            Else
                Erros &= My.Resources.Strings.NOME_INVALIDO & vbCrLf
            End If

            'Validando CNPJ/CPF
            If VerificarCNPJCPF AndAlso Item.CNPJCPF <> String.Empty Then
                ' Tipo FISICA is checked as a CPF and any other type as a CNPJ. An empty document
                ' skips the check.
                If Item.Tipo = Contato.eTipo.FISICA Then
                    If Not Geral.Functions.CPF_Correto(Item.CNPJCPF) Then Erros &= My.Resources.Strings.CPF_INVALIDO & vbCrLf
                Else
                    If Not Geral.Functions.CNPJ_Correto(Item.CNPJCPF) Then Erros &= My.Resources.Strings.CNPJ_INVALIDO & vbCrLf
                End If
            End If

            'Validando categoria
            If Item.Categoria > 0 Then
                ' A positive category must exist and have Status True. Category 0 needs no lookup.
                Dim DataTable As DataTable = New Categorias().GetByCodigo(Item.Categoria).Tables(0)
                If DataTable.Rows.Count > 0 Then
                    If DataTable.Rows(0).Item("Status") = False Then Erros &= My.Resources.Strings.CATEGORIA_INATIVA & vbCrLf
                Else
                    Erros &= My.Resources.Strings.CATEGORIA_NAO_ENCONTRADA & vbCrLf
                End If
                DataTable = Nothing
            End If

            'Validando data de aniversário
            If Item.DataNascimento = Date.MaxValue Then Erros &= My.Resources.Strings.DATA_NASCIMENTO_INVALIDA & vbCrLf

            'Validando telefones
            If Item.Telefones.Count = 0 Then Erros &= My.Resources.Strings.SEM_TELEFONES & vbCrLf

            ' A birth date equal to Date.MaxValue and an empty phone list are also errors. The
            ' message starts with the ERROS title, followed by one line per failure.
            If Erros.Length > 0 Then Throw New SIC.Objects.Geral.BusinessException(My.Resources.Strings.ERROS & ":" & vbCrLf & Erros, DirectCast(Item.Nome, Object))
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Passes the old and new category codes to the data layer without validating NewValue.
    ''' </summary>
    Public Sub UpdateByCategoria(ByVal Categoria As UInteger, ByVal NewValue As UInteger)
        Try
            Data.UpdateByCategoria(Categoria, NewValue)
        Catch
            Throw
        End Try
    End Sub
    Public Sub UpdateAcesso(ByVal Contato As UInteger)
        Try
            Data.UpdateAcesso(Contato)
        Catch
            Throw
        End Try
    End Sub
    Public Sub UpdateFavorito(ByVal Contato As UInteger, ByVal Favorito As Boolean)
        Try
            Data.UpdateFavorito(Contato, Favorito)
        Catch
            Throw
        End Try
    End Sub
End Class
