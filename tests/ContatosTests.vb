Imports NUnit.Framework
Imports SIC.Objects

''' <summary>
''' Contacts and their phones through SIC.Business and SIC.Data on a fresh database.
''' </summary>
<TestFixture>
Public Class ContatosTests
    Inherits TestDatabase

    ''' <summary>
    ''' Keeps list order, so each assertion also checks the order of the results.
    ''' </summary>
    Private Shared Function Nomes(ByVal List As List(Of Contato)) As String()
        Return List.Select(Function(Item) Item.Nome).ToArray
    End Function

    <Test>
    Public Sub Contato_with_phones_inserted_read_updated_and_deleted()
        Dim Contatos As New SIC.Business.Contatos
        ' The date, the photo bytes and both phones, one with an email, are read back below
        ' unchanged.
        Dim Item As New Contato With {.Nome = "Ana Sílvia", .DataNascimento = #3/15/1980#, .Foto = New Byte() {1, 2, 3}}
        Item.Telefones.Add(New Contato.Telefone With {.Item = 1, .Nome = "Trabalho", .Numero = "3333-1111", .Email = "ana@alre.pt"})
        Item.Telefones.Add(New Contato.Telefone With {.Item = 2, .Nome = "Casa", .Numero = "2222-1111"})
        Contatos.Insert(Item)

        Dim Lido As Contato = Contatos.GetContato("Ana Sílvia")
        ' The first contact stored gets code 1.
        Assert.AreEqual(1UI, Lido.Codigo)
        Assert.AreEqual(#3/15/1980#, Lido.DataNascimento)
        Assert.AreEqual(New Byte() {1, 2, 3}, Lido.Foto)
        ' Phones come back in Item order.
        Assert.AreEqual({"Trabalho", "Casa"}, Lido.Telefones.Select(Function(T) T.Nome).ToArray)
        Assert.AreEqual("ana@alre.pt", Lido.Telefones(0).Email)

        Item.Nome = "Ana Souza"
        ' Update replaces the whole phone set: the removed phone is gone, and the old name no
        ' longer finds anything.
        Item.Telefones.RemoveAt(1)
        Contatos.Update(Item.Codigo, Item)
        Assert.IsNull(Contatos.GetContato("Ana Sílvia"))
        Assert.AreEqual(1, Contatos.GetContato("Ana Souza").Telefones.Count)

        ' Delete also removes the contact's phones.
        Contatos.Delete(Item.Codigo)
        Assert.AreEqual(0, Contatos.GetByCodigo(Item.Codigo).Tables(0).Rows.Count)
        Assert.AreEqual(0, New SIC.Business.Contatos.Telefones().GetByContato(Item.Codigo).Tables(0).Rows.Count)
    End Sub

    <Test>
    Public Sub By_letter_and_category()
        NewCategoria(1, "Amigos", True)
        NewContato("ana", 1)
        NewContato("Bruno")
        NewContato("1 Pizzaria")
        Dim Contatos As New SIC.Business.Contatos

        ' Letters ignore case, so "A" finds "ana", and "*" gathers the names that do not start
        ' with a letter.
        Assert.AreEqual({"ana"}, Nomes(Contatos.GetByLetraAndCategoria("A")))
        Assert.AreEqual({"1 Pizzaria"}, Nomes(Contatos.GetByLetraAndCategoria("*")))
        Assert.AreEqual({"ana"}, Nomes(Contatos.GetByLetraAndCategoria("A", 1)))
        ' Bruno has no category, so B under category 1 is empty.
        Assert.IsEmpty(Contatos.GetByLetraAndCategoria("B", 1))
        ' Returned contacts carry T_Categoria filled in from their category.
        Assert.AreEqual("Amigos", Contatos.GetByLetraAndCategoria("A")(0).T_Categoria.Descricao)
    End Sub

    <Test>
    Public Sub Search_by_name_phone_or_email_blind_to_accents_and_case()
        NewContato("Ána Sílvia", Email:="ana@alre.pt")
        NewContato("João")
        Dim Contatos As New SIC.Business.Contatos

        ' Accents and case are ignored on both sides: "ANA silvia" finds "Ána Sílvia" and "joao"
        ' finds "João".
        Assert.AreEqual({"Ána Sílvia"}, Nomes(Contatos.SearchByNome("ANA silvia")))
        Assert.AreEqual({"João"}, Nomes(Contatos.SearchByNome("joao")))
        ' Neither name contains "3333-4", so João is matched through his phone; the next term is
        ' matched through Ana's email.
        Assert.AreEqual({"João"}, Nomes(Contatos.SearchByNome("3333-4")))
        Assert.AreEqual({"Ána Sílvia"}, Nomes(Contatos.SearchByNome("ALRE.PT")))
    End Sub

    <Test>
    Public Sub Recent_after_an_access()
        Dim Item As Contato = NewContato("Ana")
        NewContato("Bruno")
        Dim Contatos As New SIC.Business.Contatos

        ' One access sets Acessos to 1 and UltimoAcesso to about now. Bruno was never accessed, so
        ' he is not listed as recent.
        Contatos.UpdateAcesso(Item.Codigo)
        Dim Recentes As List(Of Contato) = Contatos.GetRecentes()
        Assert.AreEqual({"Ana"}, Nomes(Recentes))
        Assert.AreEqual(1, Recentes(0).Acessos)
        Assert.That(Recentes(0).UltimoAcesso, [Is].EqualTo(Date.Now).Within(1).Minutes)
    End Sub

    <Test>
    Public Sub Favourites()
        NewContato("Ana")
        Dim Bruno As Contato = NewContato("Bruno")
        Dim Contatos As New SIC.Business.Contatos

        Assert.IsEmpty(Contatos.GetFavoritos())
        ' The flag can be set and cleared, and GetFavoritos lists only flagged contacts.
        Contatos.UpdateFavorito(Bruno.Codigo, True)
        Assert.AreEqual({"Bruno"}, Nomes(Contatos.GetFavoritos()))
        Assert.IsTrue(Contatos.GetFavoritos()(0).Favorito)
        Contatos.UpdateFavorito(Bruno.Codigo, False)
        Assert.IsEmpty(Contatos.GetFavoritos())
    End Sub

    <Test>
    Public Sub Birthdays_by_day_and_month_of_any_year()
        NewContato("Ana", Nascimento:=#3/15/1980#)
        NewContato("Bruno", Nascimento:=#3/16/1990#)
        NewContato("Carla")
        Dim Contatos As New SIC.Business.Contatos

        ' Only day and month are compared. A date in another year finds Ana, and Bruno, one day
        ' later, is not listed.
        Assert.AreEqual({"Ana"}, Nomes(Contatos.GetBirthdays(#3/15/2024#)))
        ' Two distinct birthdays: Carla has none and adds no row.
        Assert.AreEqual(2, Contatos.GetDistinctBirthdays().Tables(0).Rows.Count)
    End Sub

    <Test>
    Public Sub Rule_errors_duplicate_name_and_no_phones()
        NewContato("Ana")
        ' The name clash ignores case, so "ANA" is refused against "Ana".
        Dim Erro As Exception = Assert.Catch(Sub() NewContato("ANA"))
        StringAssert.Contains(Message("NOME_EXISTENTE"), Erro.Message)

        Erro = Assert.Catch(Sub() Call New SIC.Business.Contatos().Insert(New Contato With {.Nome = "Bruno"}))
        StringAssert.Contains(Message("SEM_TELEFONES"), Erro.Message)
    End Sub

    <Test>
    Public Sub Rule_errors_gathered_one_a_line_under_the_heading()
        NewCategoria(1, "Antigos", False)
        ' Each field breaks a different rule, and the contact has no phones.
        Dim Item As New Contato With {.Nome = "", .CNPJCPF = "111.222.333-44", .Categoria = 1, .DataNascimento = Date.MaxValue}

        Dim Erro As Exception = Assert.Catch(Sub() Call New SIC.Business.Contatos().Insert(Item))
        ' All failures are gathered into one message, in a fixed order under the "ERROS:" heading,
        ' each on its own line. The trailing empty string makes the join end with a last vbCrLf,
        ' so every entry, the last one included, is followed by a line break.
        Assert.AreEqual(String.Join(vbCrLf, Message("ERROS") & ":", Message("NOME_INVALIDO"), Message("CPF_INVALIDO"), Message("CATEGORIA_INATIVA"), Message("DATA_NASCIMENTO_INVALIDA"), Message("SEM_TELEFONES"), ""), Erro.Message)
        ' For a contact the RowID is empty.
        Assert.AreEqual("", CType(Erro, SIC.Objects.Geral.BusinessException).RowID)
    End Sub

    <Test>
    Public Sub Rule_errors_CNPJ_for_companies_missing_category_and_the_check_turned_off()
        Dim Contatos As New SIC.Business.Contatos
        ' A JURIDICA contact is checked as a CNPJ, so a valid-looking CPF still fails; category 9
        ' does not exist.
        Dim Item As New Contato With {.Nome = "Pizzaria", .Tipo = Contato.eTipo.JURIDICA, .CNPJCPF = "529.982.247-25", .Categoria = 9}
        Item.Telefones.Add(New Contato.Telefone With {.Item = 1, .Numero = "1"})

        Dim Erro As Exception = Assert.Catch(Sub() Contatos.Insert(Item))
        StringAssert.Contains(Message("CNPJ_INVALIDO") & vbCrLf & Message("CATEGORIA_NAO_ENCONTRADA"), Erro.Message)
        ' Category 0 means none and is accepted. With VerificarCNPJCPF False the document check is
        ' skipped, so the same contact is stored.
        Item.Categoria = 0
        Contatos.VerificarCNPJCPF = False
        Contatos.Insert(Item)
        Assert.AreEqual(1, Contatos.GetTotalContatos())
    End Sub

    <Test>
    Public Sub Update_rules_own_name_taken_code_and_code_zero()
        Dim Ana As Contato = NewContato("Ana")
        NewContato("Bruno")
        Dim Contatos As New SIC.Business.Contatos

        ' Updating with its own name and code is no clash.
        Contatos.Update(Ana.Codigo, Ana)
        ' Code 2 belongs to Bruno, who was stored second.
        Ana.Codigo = 2
        StringAssert.Contains(Message("CODIGO_EXISTENTE"), Assert.Catch(Sub() Contatos.Update(1, Ana)).Message)
        Ana.Codigo = 0
        StringAssert.Contains(Message("CODIGO_INVALIDO"), Assert.Catch(Sub() Contatos.Update(1, Ana)).Message)
    End Sub

    <Test>
    Public Sub Letters_blind_to_accents_and_star_leaves_accented_initials_out()
        ' Accented initials count under their base letter, so "*" finds only the name that starts
        ' with a digit.
        NewContato("Érica")
        NewContato("Ágata")
        NewContato("9 Vidas")
        Dim Contatos As New SIC.Business.Contatos

        Assert.AreEqual({"Érica"}, Nomes(Contatos.GetByLetraAndCategoria("E")))
        Assert.AreEqual({"Ágata"}, Nomes(Contatos.GetByLetraAndCategoria("A")))
        Assert.AreEqual({"9 Vidas"}, Nomes(Contatos.GetByLetraAndCategoria("*")))
    End Sub

    <Test>
    Public Sub Search_keeps_word_order_and_category_and_hides_inactive_categories()
        NewCategoria(1, "Amigos", True)
        NewCategoria(2, "Antigos", True)
        NewContato("Ana Sílvia", 1)
        NewContato("Ana Bela")
        NewContato("Ana Velha", 2)
        ' The category is deactivated after Ana Velha is stored, and she then drops out of every
        ' search below.
        Call New SIC.Business.Categorias().Update(2, New Categoria With {.Codigo = 2, .Descricao = "Antigos", .Status = False})
        Dim Contatos As New SIC.Business.Contatos

        ' Results are in name order, not insert order. Word order matters, so "silvia ana" finds
        ' nothing.
        Assert.AreEqual({"Ana Bela", "Ana Sílvia"}, Nomes(Contatos.SearchByNome("ana")))
        Assert.IsEmpty(Contatos.SearchByNome("silvia ana"))
        Assert.AreEqual({"Ana Sílvia"}, Nomes(Contatos.SearchByNome("ana", 1)))
        ' Category 0 narrows the search to contacts without a category.
        Assert.AreEqual({"Ana Bela"}, Nomes(Contatos.SearchByNome("ana", 0)))
    End Sub

    <Test>
    Public Sub Insert_rolled_back_is_gone()
        SIC.Business.Geral.BeginTransaction()
        NewContato("Ana")
        ' RollBack undoes the contact and its phones together.
        SIC.Business.Geral.RollBack()

        Assert.AreEqual(0, New SIC.Business.Contatos().GetTotalContatos())
        Assert.AreEqual(0, New SIC.Business.Contatos.Telefones().GetByContato(1).Tables(0).Rows.Count)
    End Sub

    <Test>
    Public Sub Report_by_letter_puts_letters_first_with_Jet_column_names()
        NewCategoria(1, "Amigos", True)
        NewContato("Bruno", 1)
        NewContato("1 Pizzaria")
        NewContato("ana")

        Dim Rows As DataRowCollection = New SIC.Business.Contatos().RelatorioByLetra(Nothing).Tables(0).Rows
        ' Names starting with a letter come first, ordered regardless of case, then the rest.
        ' Columns shared by the joined tables carry their table prefix.
        Assert.AreEqual({"ana", "Bruno", "1 Pizzaria"}, Rows.Cast(Of DataRow).Select(Function(Row) Row("Contatos.Nome")).ToArray)
        Assert.IsTrue(Rows(0)("Letra") = True)
        Assert.IsTrue(Rows(2)("Letra") = False)
        Assert.AreEqual(1, Rows(1)("Categorias.Codigo"))
        Assert.AreEqual("Amigos", Rows(1)("Descricao"))
        ' Contato in the phone columns matches Contatos.Codigo, and the phone is the Trabalho one
        ' that NewContato gives.
        Assert.AreEqual(Rows(1)("Contatos.Codigo"), Rows(1)("Contato"))
        Assert.AreEqual("Trabalho", Rows(1)("ContatosTelefones.Nome"))
    End Sub

End Class
