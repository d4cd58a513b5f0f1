Imports NUnit.Framework
Imports SIC.Objects
Imports System.ComponentModel
Imports System.Windows.Forms

''' <summary>
''' Categories, the contacts that follow them, and the backup history.
''' </summary>
<TestFixture>
Public Class CategoriasTests
    Inherits TestDatabase

    ''' <summary>
    ''' Every contact is named "Ana", so a test can store only one before the duplicate-name rule
    ''' refuses the next; each test here keeps to that.
    ''' </summary>
    Private Function InsertContato(ByVal Categoria As UInteger) As UInteger
        Dim Item As New Contato With {.Nome = "Ana", .Categoria = Categoria}

        ' Insert refuses a contact without phones, so one is added.
        Item.Telefones.Add(New Contato.Telefone With {.Item = 1, .Numero = "1"})
        Call New SIC.Business.Contatos().Insert(Item)
        Return Item.Codigo
    End Function

    ''' <summary>
    ''' Rows(0) throws if the contact is gone, so this is only asked about contacts that are still
    ''' stored.
    ''' </summary>
    Private Shared Function CategoriaDe(ByVal Contato As UInteger) As Object
        Return New SIC.Business.Contatos().GetByCodigo(Contato).Tables(0).Rows(0)("Categoria")
    End Function

    ''' <summary>
    ''' Find with True also searches nested containers; index 0 throws when nothing matches, and the
    ''' Object result lets callers set properties by late binding.
    ''' </summary>
    Private Shared Function Controle(ByVal Form As Form, ByVal Nome As String) As Object
        Return Form.Controls.Find(Nome, True)(0)
    End Function

    ''' <summary>
    ''' Types a code and Enter in FrmCategorias, then a description, and confirms.
    ''' </summary>
    Private Shared Sub Gravar(ByVal Form As AlreTia.FrmCategorias, ByVal Codigo As String, ByVal Descricao As String)
        Controle(Form, "TxtCodigo").Text = Codigo
        ' Ler comes between code and description, as Enter on the code box does. The tests use
        ' this for new codes (8, 4) and for the existing 3.
        Form.Ler()
        Controle(Form, "TxtDescricao").Text = Descricao
        Form.Confirmar()
    End Sub

    <Test>
    Public Sub Job_create_search_change_code_deactivate_and_delete_through_FrmCategorias()
        NewCategoria(7, "Trabalho", True)
        Dim Contato As UInteger = InsertContato(7)
        Using Form As New AlreTia.FrmCategorias, Respostas As New Mensagens(DialogResult.Yes)
            Form.Show()
            Dim Codigo As Object = Controle(Form, "TxtCodigo")
            Codigo.Text = ""
            ' With only code 7 stored, Proximo_Codigo fills the emptied box with 8.
            Form.Proximo_Codigo()
            Assert.AreEqual("8", Codigo.Text)
            ' The colour is chosen before Gravar and is stored as VERMELHO, so Ler on the new code
            ' 8 keeps the chosen colour.
            Controle(Form, "CmbCor").SelectedIndex = 3
            Gravar(Form, "8", "Amigos")
            Dim Nova As DataRow = New SIC.Business.Categorias().GetByCodigo(8).Tables(0).Rows(0)
            Assert.AreEqual({"Amigos", CByte(Categoria.eCor.VERMELHO), True}, {Nova("Descricao"), Nova("Cor"), Nova("Status")})

            Controle(Form, "BtnLocalizar").PerformClick()
            ' The worker's handlers run directly on the test thread. DoWork leaves the rows for
            ' "TRAB" in Busca.Result, and "TRAB" finds "Trabalho" regardless of case.
            Dim Busca As New DoWorkEventArgs("TRAB")
            Form.Localizar_DoWork(Nothing, Busca)
            Form.Localizar_RunWorkerCompleted(Nothing, New RunWorkerCompletedEventArgs(Busca.Result, Nothing, False))
            Form.Retornar_Item()
            Assert.AreEqual("Trabalho", Controle(Form, "TxtDescricao").Text)
            Form.Trocar_Codigo()
            ' Code 7 becomes 5 and inactive in one Confirmar, and its contact follows to 5.
            Codigo.Text = "5"
            Controle(Form, "RadInativo").Checked = True
            Form.Confirmar()
            Assert.AreEqual(5, CategoriaDe(Contato))
            Assert.AreEqual(False, New SIC.Business.Categorias().GetByCodigo(5).Tables(0).Rows(0)("Status"))

            Codigo.Text = "8"
            Form.Ler()
            Form.Excluir()
            Assert.AreEqual(0, New SIC.Business.Categorias().GetByCodigo(8).Tables(0).Rows.Count)
            ' Every recorded text names Amigos. So the deletion question, answered Yes, was the
            ' only message in the whole test.
            Assert.IsEmpty(Respostas.Textos.Where(Function(Mensagem) Not Mensagem.Contains("Amigos")))

            ' A search cancelled before its first row finds nothing.
            Chamar(Padrao("FrmCarregando"), "BtnCancelar_Click", Nothing, EventArgs.Empty)
            Form.Localizar_DoWork(Nothing, Busca)
            Form.Localizar_RunWorkerCompleted(Nothing, New RunWorkerCompletedEventArgs(Busca.Result, Nothing, False))
            ' An empty search still leaves one list item, holding the SEM_RESULTADOS text.
            Assert.AreEqual(Texto("SEM_RESULTADOS"), Controle(Form, "LstResultados").Items(0).Text)
        End Using
    End Sub

    <Test>
    Public Sub Trial_refuses_a_fourth_category_and_still_edits_the_three()
        ' Three stored categories reach the trial limit.
        NewCategoria(1, "Amigos", True)
        NewCategoria(2, "Casa", True)
        NewCategoria(3, "Trabalho", True)
        Using Form As New AlreTia.FrmCategorias, Respostas As New Mensagens
            Form.Show()
            Gravar(Form, "4", "Vizinhos")
            Assert.AreEqual({Texto("NUMERO_MAX_CATEGORIAS")}, Respostas.Textos)
            Assert.AreEqual(3, New SIC.Business.Categorias().GetTotalCategorias())

            ' Cancelar drops the refused entry, and editing the existing code 3 is still allowed
            ' at the limit.
            Form.Cancelar()
            Gravar(Form, "3", "Escritório")
            Assert.AreEqual("Escritório", New SIC.Business.Categorias().GetByCodigo(3).Tables(0).Rows(0)("Descricao"))
        End Using
    End Sub

    <Test>
    Public Sub Rule_errors_code_taken_or_invalid_and_description_over_30()
        NewCategoria(1, "Amigos", True)
        NewCategoria(2, "Casa", True)
        Dim Categorias As New SIC.Business.Categorias

        StringAssert.Contains(Message("CODIGO_EXISTENTE"), Assert.Catch(Sub() NewCategoria(1, "Outra", True)).Message)
        ' Updating 1 onto the taken code 2 fails just as a new 1 does. Updating 1 with its own
        ' code, further down, is no clash.
        StringAssert.Contains(Message("CODIGO_EXISTENTE"), Assert.Catch(Sub() Categorias.Update(1, New Categoria With {.Codigo = 2, .Descricao = "Amigos"})).Message)
        StringAssert.Contains(Message("CODIGO_INVALIDO"), Assert.Catch(Sub() NewCategoria(0, "Nenhuma", True)).Message)
        ' 31 characters is refused and 30 is stored in full, so 30 is the longest description.
        StringAssert.Contains(Message("NOME_INVALIDO"), Assert.Catch(Sub() NewCategoria(3, New String("x"c, 31), True)).Message)
        Categorias.Update(1, New Categoria With {.Codigo = 1, .Descricao = New String("x"c, 30), .Status = True})
        Assert.AreEqual(30, Categorias.GetByCodigo(1).Tables(0).Rows(0)("Descricao").ToString.Length)
    End Sub

    <Test>
    Public Sub Rule_error_contact_under_an_inactive_or_missing_category()
        NewCategoria(2, "Antigos", False)

        ' Each contact has its phone, so only the category rule fails; Contains allows for the
        ' error-list heading around the message.
        StringAssert.Contains(Message("CATEGORIA_INATIVA"), Assert.Catch(Sub() InsertContato(2)).Message)
        StringAssert.Contains(Message("CATEGORIA_NAO_ENCONTRADA"), Assert.Catch(Sub() InsertContato(9)).Message)
    End Sub

    <Test>
    Public Sub By_status()
        NewCategoria(1, "Amigos", True)
        NewCategoria(2, "Antigos", False)
        Dim Categorias As New SIC.Business.Categorias

        Dim Ativas As DataTable = Categorias.GetByStatus(True).Tables(0)
        Assert.AreEqual(1, Ativas.Rows.Count)
        Assert.AreEqual("Amigos", Ativas.Rows(0)("Descricao"))
        Assert.AreEqual(True, Ativas.Rows(0)("Status"))
        Assert.AreEqual("Antigos", Categorias.GetByStatus(False).Tables(0).Rows(0)("Descricao"))
    End Sub

    <Test>
    Public Sub Change_of_code_moves_its_contacts()
        NewCategoria(1, "Amigos", True)
        Dim Contato As UInteger = InsertContato(1)

        ' Update is keyed by the old code 1 and takes the new code 5 from the object; the
        ' contact's Categoria follows.
        Call New SIC.Business.Categorias().Update(1, New Categoria With {.Codigo = 5, .Descricao = "Amigos", .Status = True})
        Assert.AreEqual(5, CategoriaDe(Contato))
    End Sub

    <Test>
    Public Sub Delete_leaves_its_contacts_without_category()
        NewCategoria(1, "Amigos", True)
        Dim Contato As UInteger = InsertContato(1)
        Dim Categorias As New SIC.Business.Categorias

        ' Deleting a category keeps its contacts and sets their Categoria to 0.
        Categorias.Delete(1)
        Assert.AreEqual(0, Categorias.GetByCodigo(1).Tables(0).Rows.Count)
        Assert.AreEqual(0, CategoriaDe(Contato))
    End Sub

    <Test>
    Public Sub Rule_error_empty_description()
        ' An empty description fails with the same NOME_INVALIDO as one over 30 characters.
        Dim Erro As Exception = Assert.Catch(Sub() NewCategoria(1, "", True))
        StringAssert.Contains(Message("NOME_INVALIDO"), Erro.Message)
    End Sub

    <Test>
    Public Sub Backup_history_newest_first()
        Dim Backups As New SIC.Business.Backups
        ' The second insert has the later Data, and GetAll lists it first. So rows follow Data,
        ' newest first, not insertion order.
        Backups.Insert(New Backup With {.Data = #1/2/2015 10:30:15 AM#, .Tipo = Backup.eTipo.CRIACAO, .Arquivo = "/tmp/a.bkp", .Computador = "pc"})
        Backups.Insert(New Backup With {.Data = #3/4/2015 8:00:00 PM#, .Tipo = Backup.eTipo.RESTAURACAO, .Arquivo = "/tmp/b.bkp", .Computador = "pc"})

        Dim Rows As DataRowCollection = Backups.GetAll().Tables(0).Rows
        Assert.AreEqual(#3/4/2015 8:00:00 PM#, Rows(0)("Data"))
        ' Tipo is stored as a Byte, hence the CByte on the enum.
        Assert.AreEqual(CByte(Backup.eTipo.RESTAURACAO), Rows(0)("Tipo"))
        Assert.AreEqual("/tmp/a.bkp", Rows(1)("Arquivo"))
    End Sub

End Class
