Imports NUnit.Framework
Imports SIC.Objects

''' <summary>
''' Import of an older database (FrmImportar): its worker, past the licence check, run on the test's
''' thread on small files in each layout SIC.Importer knows (ImporterTests' files).
''' </summary>
<TestFixture>
Public Class ImportarTests
    Inherits TestDatabase

    ''' <summary>
    ''' Trabalhar runs the form's worker method on this thread and returns Nothing on success or the
    ''' message of the exception it throws; the form is disposed afterwards.
    ''' </summary>
    Private Shared Function Importar(ByVal Arquivo As String) As String
        Using Janela As New AlreTia.FrmImportar
            Return Trabalhar(Janela, "Importar_DoWork", Arquivo)
        End Using
    End Function

    Private Shared Function Lido(ByVal Nome As String) As Contato
        Return New SIC.Business.Contatos().GetContato(Nome)
    End Function

    ''' <summary>
    ''' The contact's columns Campos as stored.
    ''' </summary>
    Private Shared Function Colunas(ByVal Nome As String, ByVal ParamArray Campos() As String) As Object()
        ' Only the first row of the lookup is read, so the contact must exist; values come back as
        ' stored, which lets formatted fields be checked as text.
        Dim Row As DataRow = New SIC.Business.Contatos().GetByNome(Nome).Tables(0).Rows(0)
        Return Campos.Select(Function(Campo) Row(Campo)).ToArray
    End Function

    Private Shared Function Numeros(ByVal Nome As String) As String()
        ' The numbers are returned in the order the contact's phones hold them, which the split
        ' tests depend on.
        Return Lido(Nome).Telefones.Select(Function(Telefone) Telefone.Numero).ToArray
    End Function

    Private Shared Function Descricoes() As String()
        ' These are the descriptions of every stored category, used to see which categories an
        ' import has left.
        Return New SIC.Business.Categorias().GetAll().Tables(0).Rows.Cast(Of DataRow).Select(Function(Row) CStr(Row("Descricao"))).ToArray
    End Function

    ''' <summary>
    ''' What the import replaces: a category and a contact of the program's own.
    ''' </summary>
    Private Shared Sub Dados_Atuais()
        ' A category and a contact that none of the imported files contain, so after a successful
        ' import their absence shows that it replaced the data rather than adding to it.
        NewCategoria(2, "Velha", True)
        Dim Item As New Contato With {.Nome = "Zé Atual", .Categoria = 2}
        Item.Telefones.Add(New Contato.Telefone With {.Item = 1, .Nome = "Casa", .Numero = "1111-1111"})
        Call New SIC.Business.Contatos().Insert(Item)
    End Sub

    <Test>
    Public Sub Each_older_layout_replaces_the_contacts_and_categories()
        Dados_Atuais()
        ' Rita's CPF lost its leading zero where it was stored as a number.
        Assert.IsNull(Importar(NewFile("alretia10.mdb", ImporterTests.ALRETIA_10 & "INSERT INTO Contatos VALUES ('Rita Souza', 'Rua E', 'Caxias do Sul', 'RS', '95010000', '3222-3333', NULL, NULL, 7, NULL, NULL, '1234567890');")))
        ' Padaria is the file's first contact, so it gets code 1, and it keeps category 7 as
        ' written in the file.
        Dim Padaria As Contato = Lido("Padaria Pão Bom")
        Assert.AreEqual({1UI, 7UI}, {Padaria.Codigo, Padaria.Categoria})
        ' Only the file's category remains, and the program's own "Velha" is gone.
        Assert.AreEqual({"Clientes"}, Descricoes())
        Assert.AreEqual(Contato.eTipo.JURIDICA, Padaria.Tipo)
        ' UF 'rs' is upper-cased, CEP '95010000' gains its dash, and the old IE and Observacao
        ' columns land in IERG and Observacoes.
        Assert.AreEqual({"11.222.333/0001-81", "123", "RS", "95010-000", "www.paobom.com", "Entrega às 6h"}, Colunas("Padaria Pão Bom", "CNPJCPF", "IERG", "UF", "CEP", "Site", "Observacoes"))
        ' '3222-1010 / 9999-2020' is 21 characters, one over 20, so it is split at "/" and each
        ' part is trimmed.
        Assert.AreEqual({"3222-1010", "9999-2020"}, Numeros("Padaria Pão Bom"))
        ' The contact's single e-mail goes on its first phone.
        Assert.AreEqual("pao@bom.com", Padaria.Telefones(0).Email)
        ' Rita's ten digits are stored unformatted and make her a person, while Padaria's fourteen
        ' make it a company, in line with the 11-digit rule of CNPJCPF_Editado.
        Assert.AreEqual({Contato.eTipo.FISICA, "1234567890"}, {Lido("Rita Souza").Tipo, Colunas("Rita Souza", "CNPJCPF")(0)})
        Assert.IsNull(Lido("Zé Atual"))

        ' Dora's empty columns are NULL.
        Assert.IsNull(Importar(NewFile("alretia15.mdb", ImporterTests.ALRETIA_15 & "INSERT INTO Contatos VALUES ('Dora Reis', 0, NULL, NULL, NULL, 'Rua D', NULL, NULL, 'Farroupilha', 'RS', '95180-000', '3268-1111', NULL, NULL, NULL);")))
        ' The second import replaces the first, and the text date '1990-05-04 00:00:00' is stored
        ' as a date.
        Assert.AreEqual({"111.444.777-35", #5/4/1990#, "20", "Centro", "95700-000"}, Colunas("Bruna Lima", "CNPJCPF", "DataNascimento", "Numero", "Bairro", "CEP"))
        Assert.AreEqual({"3268-1111"}, Numeros("Dora Reis"))
        ' The newer layout has no Categorias table, so after this import no categories are left.
        Assert.IsEmpty(Descricoes())

        Assert.IsNull(Importar(NewFile("mycardfile.mdb", ImporterTests.MYCARDFILE)))
        ' The file's Obs column becomes Observacoes, and the five-digit CEP '95720' is padded to
        ' 95720-000.
        Assert.AreEqual({"Amigo", "95720-000"}, Colunas("Carlos Dias", "Observacoes", "CEP"))
        Assert.AreEqual({"3462-3333"}, Numeros("Carlos Dias"))
        ' Carlos is the only contact left, because each of the three imports replaced all the
        ' contacts before it.
        Assert.AreEqual(1, New SIC.Business.Contatos().GetTotalContatos())
    End Sub

    ''' <summary>
    ''' The old single phone field: up to 20 characters stays whole (even empty); a longer one is
    ''' split at ";", "|" or "/", or cut at a space near 20 characters. Contacts are numbered from 1
    ''' in the file's row order.
    ''' </summary>
    <Test>
    Public Sub Phones_are_split_and_contacts_numbered_in_row_order()
        Dados_Atuais()
        ' Splitting MYCARDFILE at the first ";" keeps only its CREATE TABLE, so Carlos is dropped
        ' and the four rows below are the only contacts.
        Assert.IsNull(Importar(NewFile("cartoes.mdb", ImporterTests.MYCARDFILE.Split(";"c)(0) & "; INSERT INTO Cartoes (Nome, Telefone, Email) VALUES " &
            "('Zeca', '', NULL), ('Ana', '3222-1010; 9999-2020| 3333-4444', 'ana@alre.pt'), ('Bia', 'Casa 3222-1010 Celular 9999-2020', NULL), ('Caio', '123456789012345678901234567890', NULL);")))
        ' Codes follow the row order of the file, not the alphabetical order of the names.
        Assert.AreEqual({1UI, 2UI, 3UI, 4UI}, {"Zeca", "Ana", "Bia", "Caio"}.Select(Function(Nome) Lido(Nome).Codigo).ToArray)
        ' An empty phone field is still kept as a single phone with an empty number.
        Assert.AreEqual({""}, Numeros("Zeca"))
        ' Ana's 32 characters are split at both ";" and "|", and the spaces around each part are
        ' trimmed.
        Assert.AreEqual({"3222-1010", "9999-2020", "3333-4444"}, Numeros("Ana"))
        ' Bia's 31 characters hold no separator, so the field is cut at the space before the 20th
        ' character, after "Casa 3222-1010" (14 characters).
        Assert.AreEqual({"Casa 3222-1010", "Celular 9999-2020"}, Numeros("Bia"))
        ' Caio's 30 characters hold neither a separator nor a space, so the field is cut at
        ' exactly 20, leaving 10 characters for the second phone.
        Assert.AreEqual({"12345678901234567890", "1234567890"}, Numeros("Caio"))
        ' Each split phone is named with the TELEFONE text of the current language, followed by "
        ' #" and its position from 1.
        Assert.AreEqual({Texto("TELEFONE") & " #1", Texto("TELEFONE") & " #2", Texto("TELEFONE") & " #3"}, Lido("Ana").Telefones.Select(Function(Telefone) Telefone.Nome).ToArray)
        ' Only the first phone keeps the e-mail; the others get an empty string, not Nothing.
        Assert.AreEqual({"ana@alre.pt", "", ""}, Lido("Ana").Telefones.Select(Function(Telefone) Telefone.Email).ToArray)
    End Sub

    <Test>
    Public Sub Unknown_layout_missing_file_or_failed_import_leave_the_data()
        Dados_Atuais()
        ' A file with none of the known tables is refused with VERSAO_NAO_RECONHECIDA.
        Assert.AreEqual(Texto("VERSAO_NAO_RECONHECIDA"), Importar(NewFile("fichas.mdb", "CREATE TABLE Fichas (Nome TEXT);")))
        ' A path that does not exist is reported as DB_NOT_FOUND, a different message from an
        ' unknown layout.
        Assert.AreEqual(Texto("DB_NOT_FOUND"), Importar(IO.Path.Combine(Folder, "nao-existe.mdb")))
        ' This file adds a second category 7 next to the one ALRETIA_10 already inserts, and the
        ' import fails with IMPOSSIVEL_IMPORTAR.
        Assert.AreEqual(Texto("IMPOSSIVEL_IMPORTAR"), Importar(NewFile("repetida.mdb", ImporterTests.ALRETIA_10 & "INSERT INTO Categorias VALUES (7, 'Repetida');")))
        ' After all three failures the earlier data is unchanged, so a failed import does not
        ' leave contacts or categories half replaced.
        Assert.AreEqual("1111-1111", Numeros("Zé Atual").Single)
        Assert.AreEqual({"Velha"}, Descricoes())
    End Sub

End Class
