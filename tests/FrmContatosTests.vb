Imports System.ComponentModel
Imports System.Windows.Forms
Imports NUnit.Framework
Imports SIC.Objects

''' <summary>
''' Adding, editing and deleting a contact with phones and photo through the
''' program's FrmContatos, FrmTelefones, FrmAjustarFoto and FrmCarregando on a fresh database.
''' </summary>
<TestFixture>
Public Class FrmContatosTests
    Inherits TestDatabase

    ''' <summary>
    ''' Set by Abrir and read by Caixa, Clicar and Linhas, so every test opens the form before using
    ''' them.
    ''' </summary>
    Private Janela As AlreTia.FrmContatos

    ''' <summary>
    ''' The program's FrmContatos, shown; a name is looked up as Enter in the name box does.
    ''' </summary>
    Private Sub Abrir(Optional ByVal Nome As String = "")
        ' Janela is replaced on each call, so a test may open it again after other windows, as the
        ' photo test does.
        Janela = Padrao("FrmContatos")
        Janela.Show()
        ' With no name nothing is looked up, which leaves an empty form for the search tab.
        If Nome = "" Then Return
        Caixa("TxtNome").Text = Nome
        Janela.Ler()
    End Sub

    ''' <summary>
    ''' The Object returned by Controle converts implicitly to TextBox; a control of another type
    ''' fails the cast.
    ''' </summary>
    Private Function Caixa(ByVal Nome As String) As TextBox
        Return Controle(Janela, Nome)
    End Function

    Private Sub Clicar(ByVal Botao As String)
        CType(Controle(Janela, Botao), Button).PerformClick()
    End Sub

    ''' <summary>
    ''' Each row reads as Item, Nome and Numero joined by spaces, e.g. "1 Celular 9999". They are
    ''' taken from the item text and its first two subitems.
    ''' </summary>
    Private Function Linhas() As String()
        Return CType(Controle(Janela, "LstTelefones"), ListView).Items.Cast(Of ListViewItem).Select(Function(Item) Item.Text & " " & Item.SubItems(1).Text & " " & Item.SubItems(2).Text).ToArray
    End Function

    ''' <summary>
    ''' Fills FrmTelefones in and presses its Confirmar.
    ''' </summary>
    Private Shared Sub Preencher(ByVal Telefones As Form, ByVal Nome As String, ByVal Numero As String, Optional ByVal Padrao As Boolean = False)
        ' Inside this method the parameter Padrao hides the Padrao helper.
        CType(Controle(Telefones, "TxtNome"), TextBox).Text = Nome
        CType(Controle(Telefones, "TxtTelefone"), TextBox).Text = Numero
        CType(Controle(Telefones, "ChkPadrao"), CheckBox).Checked = Padrao
        ' When FrmTelefones refuses the values, the dialog stays usable, so a second call can fill
        ' it again, as the phone-edit test does.
        CType(Controle(Telefones, "BtnConfirmar"), Button).PerformClick()
    End Sub

    Private Sub Adicionar(ByVal Nome As String, ByVal Numero As String)
        ' The handler given to Quando fills the FrmTelefones that BtnAdicionar brings up; the
        ' Using keeps it in force only for that click.
        Using Dialogo As IDisposable = Quando("FrmTelefones", Sub(Telefones) Preencher(Telefones, Nome, Numero))
            Clicar("BtnAdicionar")
        End Using
    End Sub

    Private Shared Function Gravado(ByVal Nome As String) As DataRow
        ' Rows(0) throws when no contact has the name.
        Return New SIC.Business.Contatos().GetByNome(Nome).Tables(0).Rows(0)
    End Function

    <TearDown>
    Public Sub Fechar()
        ' Closing every window after each test keeps forms from carrying over into the next test.
        Fechar_Janelas()
    End Sub

    <Test>
    Public Sub Add_a_new_name_with_a_phone()
        Using Respostas As New Mensagens
            Abrir("Al")
            Caixa("TxtNome").Text = "Ana Sílvia"
            Janela.Ler()
            ' This Confirmar has no phones yet and is refused; the one after Adicionar stores the
            ' contact.
            Janela.Confirmar()
            Adicionar("Casa", "2222-1111")
            Janela.Confirmar()

            ' There are exactly two messages: NOME_INVALIDO alone first, then the gathered list
            ' with SEM_TELEFONES. The successful save shows none.
            Assert.AreEqual(Texto("NOME_INVALIDO"), Respostas.Textos(0))
            StringAssert.Contains(Message("SEM_TELEFONES"), Respostas.Textos(1))
            Assert.AreEqual(2, Respostas.Textos.Count)
        End Using
        Dim Ana As Contato = New SIC.Business.Contatos().GetContato("Ana Sílvia")
        Assert.AreEqual({"Casa 2222-1111"}, Ana.Telefones.Select(Function(T) T.Nome & " " & T.Numero).ToArray)
        ' After a successful save the form clears the name box.
        Assert.AreEqual("", Caixa("TxtNome").Text)
    End Sub

    <Test>
    Public Sub Trial_takes_the_tenth_contact_refuses_the_eleventh_and_still_edits()
        ' Nine contacts are stored here, so Décimo is the tenth and is accepted.
        For Numero As Integer = 1 To 9
            NewContato("Contato " & Numero)
        Next
        Using Respostas As New Mensagens
            Abrir("Décimo")
            Adicionar("Casa", "1")
            Janela.Confirmar()
            Caixa("TxtNome").Text = "Onze"
            Janela.Ler()
            Adicionar("Casa", "2")
            Janela.Confirmar()
            ' Onze, the eleventh, is refused with this single message.
            Assert.AreEqual({Texto("NUMERO_MAX_CONTATOS")}, Respostas.Textos)

            ' Cancelar drops the refused entry. Editing an existing contact at the limit then adds
            ' no message.
            Janela.Cancelar()
            Caixa("TxtNome").Text = "Contato 1"
            Janela.Ler()
            Caixa("TxtEndereco").Text = "Rua A"
            Janela.Confirmar()
            Assert.AreEqual(1, Respostas.Textos.Count)
        End Using
        Assert.AreEqual(10, New SIC.Business.Contatos().GetTotalContatos())
        Assert.AreEqual("Rua A", Gravado("Contato 1")("Endereco"))
    End Sub

    <Test>
    Public Sub Edit_and_rename_keep_the_phones_and_the_favourite_flag()
        Dim Bruno As Contato = NewContato("Bruno")
        Call New SIC.Business.Contatos().UpdateFavorito(Bruno.Codigo, True)
        Abrir("Bruno")

        ' Trocar_Nome lets the loaded contact's name change. The stored row keeps its code, its
        ' favourite flag and its phone.
        Janela.Trocar_Nome()
        Caixa("TxtNome").Text = "Bruno Costa"
        Janela.Confirmar()
        Dim Linha As DataRow = Gravado("Bruno Costa")
        Assert.AreEqual(Bruno.Codigo, Linha("Codigo"))
        Assert.AreEqual(True, Linha("Favorito"))
        Assert.AreEqual(1, New SIC.Business.Contatos.Telefones().GetByContato(Bruno.Codigo).Tables(0).Rows.Count)
    End Sub

    <Test>
    Public Sub Delete_after_asking()
        Dim Ana As Contato = NewContato("Ana")
        Abrir("Ana")

        ' Answers are used in order. No to the first Excluir leaves the contact, and Yes to the
        ' second deletes it with its phones and clears the form.
        Using Respostas As New Mensagens(DialogResult.No, DialogResult.Yes)
            Janela.Excluir()
            Assert.AreEqual(1, New SIC.Business.Contatos().GetTotalContatos())
            Janela.Excluir()
        End Using
        Assert.AreEqual(0, New SIC.Business.Contatos().GetTotalContatos())
        Assert.AreEqual(0, New SIC.Business.Contatos.Telefones().GetByContato(Ana.Codigo).Tables(0).Rows.Count)
        Assert.AreEqual("", Caixa("TxtNome").Text)
    End Sub

    <Test>
    Public Sub Search_tab_finds_opens_and_cancels()
        NewContato("Ana Sílvia")
        NewContato("Bruno")
        Abrir()
        Dim Resultados As ListView = Controle(Janela, "LstResultados")
        ' Tab 2 holds the search.
        CType(Controle(Janela, "Telas"), TabControl).SelectedIndex = 2

        Dim Pesquisar = Function(Busca As String) As String()
                            Caixa("TxtLocalizar").Text = Busca
                            ' Clearing first keeps Esperar from seeing earlier results. The search
                            ' fills the list through its worker, so the lambda waits for at least
                            ' one item.
                            Resultados.Items.Clear()
                            Clicar("BtnPesquisar")
                            Esperar(Function() Resultados.Items.Count > 0)
                            Return Resultados.Items.Cast(Of ListViewItem).Select(Function(Item) Item.Text).ToArray
                        End Function
        ' No match still gives one item, the SEM_RESULTADOS text.
        Assert.AreEqual({Texto("SEM_RESULTADOS")}, Pesquisar("xyz"))
        Assert.AreEqual({"Ana Sílvia"}, Pesquisar("silvia"))
        ' Retornar_Item loads the chosen result and returns to tab 0.
        Janela.Retornar_Item()
        Assert.AreEqual("Ana Sílvia", Caixa("TxtNome").Text)
        Assert.AreEqual(0, CType(Controle(Janela, "Telas"), TabControl).SelectedIndex)

        ' With FrmCarregando's cancel pressed first, DoWork run directly leaves an empty result.
        ' The completion handler shows that as SEM_RESULTADOS.
        Chamar(Padrao("FrmCarregando"), "BtnCancelar_Click", Nothing, EventArgs.Empty)
        Dim Trabalho As New DoWorkEventArgs("")
        Janela.Localizar_DoWork(Nothing, Trabalho)
        Assert.IsEmpty(Trabalho.Result)
        Janela.Localizar_RunWorkerCompleted(Nothing, New RunWorkerCompletedEventArgs(Trabalho.Result, Nothing, False))
        Assert.AreEqual({Texto("SEM_RESULTADOS")}, Resultados.Items.Cast(Of ListViewItem).Select(Function(Item) Item.Text).ToArray)
    End Sub

    <Test>
    Public Sub Phones_suggested_made_default_moved_and_removed()
        Dim Ana As Contato = NewContato("Ana")
        Abrir("Ana")
        Dim Sugestoes As String() = Nothing

        Using Dialogo As IDisposable = Quando("FrmTelefones", Sub(Telefones)
                                                                  ' The name suggestions are captured before filling
                                                                  ' in. Here they hold only Trabalho, the name of the
                                                                  ' phone NewContato gave Ana.
                                                                  Sugestoes = CType(Controle(Telefones, "TxtNome"), TextBox).AutoCompleteCustomSource.Cast(Of String).ToArray
                                                                  Preencher(Telefones, "Celular", "9999", True)
                                                              End Sub)
            Clicar("BtnAdicionar")
        End Using
        Assert.AreEqual({"Trabalho"}, Sugestoes)
        ' Marked as default, the new phone takes Item 1 and Trabalho moves to 2.
        Assert.AreEqual({"1 Celular 9999", "2 Trabalho 3333-3"}, Linhas())

        Dim Fones As ListView = Controle(Janela, "LstTelefones")
        Fones.Items(0).Selected = True
        ' Moving down swaps the two rows and renumbers their Items.
        Clicar("BtnTelefoneDown")
        Assert.AreEqual({"1 Trabalho 3333-3", "2 Celular 9999"}, Linhas())
        Fones.Items(0).Selected = True
        Clicar("BtnRemover")
        ' After Trabalho is removed, the remaining phone is stored renumbered as 1.
        Janela.Confirmar()
        Dim Gravados As DataRowCollection = New SIC.Business.Contatos.Telefones().GetByContato(Ana.Codigo).Tables(0).Rows
        Assert.AreEqual({"1 Celular"}, Gravados.Cast(Of DataRow).Select(Function(Linha) Linha("Item") & " " & Linha("Nome")).ToArray)
    End Sub

    <Test>
    Public Sub Phone_edit_refuses_the_name_or_number_of_another_row_but_not_its_own()
        NewContato("Ana")
        Abrir("Ana")
        Adicionar("Casa", "2222")
        Dim Fones As ListView = Controle(Janela, "LstTelefones")
        ' Row 2, the Casa just added, is made current before the double-click handler opens its
        ' FrmTelefones.
        Fones.Items(1).Focused = True
        Fones.Items(1).Selected = True

        Using Respostas As New Mensagens, Dialogo As IDisposable = Quando("FrmTelefones", Sub(Telefones)
                                                                                             ' The first fill copies row 1's name and number and
                                                                                             ' is refused, with both errors in one message. The
                                                                                             ' second keeps the row's own name Casa with a new
                                                                                             ' number and is accepted.
                                                                                             Preencher(Telefones, "Trabalho", "3333-3")
                                                                                             Preencher(Telefones, "Casa", "2222-1")
                                                                                         End Sub)
            Chamar(Janela, "LstTelefones_DoubleClick", Nothing, EventArgs.Empty)
            Assert.AreEqual({Texto("ERROS") & ":" & vbCrLf & Texto("NOME_EXISTENTE") & vbCrLf & Texto("TELEFONE_EXISTENTE") & vbCrLf}, Respostas.Textos)
        End Using
        ' Only row 2 changed; row 1 is untouched.
        Assert.AreEqual({"1 Trabalho 3333-3", "2 Casa 2222-1"}, Linhas())
    End Sub

    <Test>
    Public Sub Photo_framed_saved_on_a_retry_shown_as_thumbnail_and_cleared()
        NewContato("Ana")
        Dim Arquivo As String = IO.Path.Combine(Folder, "foto.png")
        ' A 400 by 300 PNG with a drawn circle gives the photo dialogs real image data to work on.
        Using Imagem As New Drawing.Bitmap(400, 300), Desenho As Drawing.Graphics = Drawing.Graphics.FromImage(Imagem)
            Desenho.FillEllipse(Drawing.Brushes.Yellow, 150, 100, 80, 80)
            Imagem.Save(Arquivo)
        End Using
        Abrir("Ana")
        ' The invalid CPF makes the first Confirmar fail, so the photo must survive that refusal
        ' to be stored on the retry.
        Caixa("TxtCNPJCPF").Text = "111.222.333-44"
        Dim Previa As Byte()

        Using Respostas As New Mensagens,
              Arquivos As IDisposable = Quando("DialogForm", Sub(Dialogo)
                                                                 ' The open-file dialog is driven through its
                                                                 ' controls: the path goes into its editable combo
                                                                 ' box and its Open button is pressed.
                                                                 Dialogo.Controls.OfType(Of ComboBox).First(Function(Caixa) Caixa.DropDownStyle = ComboBoxStyle.DropDown).Text = Arquivo
                                                                 Dialogo.Controls.OfType(Of Button).First(Function(Botao) Botao.Text = "Open").PerformClick()
                                                             End Sub),
              Ajuste As IDisposable = Quando("FrmAjustarFoto", Sub(Foto)
                                                                   Chamar(Foto, "PicPlus_Click", Nothing, EventArgs.Empty)
                                                                   CType(Controle(Foto, "BtnConfirmar"), Button).PerformClick()
                                                               End Sub)
            Chamar(Janela, "LblProcurarFoto_Click", Nothing, EventArgs.Empty)
            ' Previa is the PNG encoding of the picture shown on the form. The stored Foto is
            ' asserted to be byte for byte equal to it.
            Previa = AlreTia.Sistema.ToPNGByteArray(CType(Controle(Janela, "PicFoto"), PictureBox).Image)
            Janela.Confirmar()
            Caixa("TxtCNPJCPF").Text = ""
            Janela.Confirmar()
            ' The CPF error is the only message across both Confirmar calls.
            StringAssert.Contains(Message("CPF_INVALIDO"), Respostas.Textos.Single)
        End Using
        Assert.AreEqual(Previa, Gravado("Ana")("Foto"))

        Dim Principal As New AlreTia.FrmPrincipal
        Principal.Show()
        ' The main list's items carry a 120 by 150 thumbnail and no full Foto.
        Dim Listado As Contato = CType(Controle(Principal, "LstContatos"), ListBox).Items(0)
        Assert.AreEqual(New Drawing.Size(120, 150), Listado.T_Thumbnail.Size)
        Assert.IsNull(Listado.Foto)

        Abrir("Ana")
        Using Respostas As New Mensagens(DialogResult.Yes)
            ' Clearing the photo asks first. Yes is given, and after Confirmar the stored Foto is
            ' DBNull.
            Chamar(Janela, "LblLimparFoto_Click", Nothing, EventArgs.Empty)
        End Using
        Janela.Confirmar()
        Assert.AreEqual(DBNull.Value, Gravado("Ana")("Foto"))
    End Sub

    <Test>
    Public Sub Site_handed_to_the_system_to_open()
        Dim Marca As String = IO.Path.Combine(Folder, "aberto")
        Dim Site As String = IO.Path.Combine(Folder, "navegador.sh")
        ' A shell script that creates a marker file stands in the site box. The button hands that
        ' text to the system to open, and the marker shows it ran.
        IO.File.WriteAllText(Site, "#!/bin/sh" & vbLf & "touch '" & Marca & "'" & vbLf)
        ' chmod makes the script executable, and WaitForExit finishes that before the click.
        Process.Start("chmod", "+x " & Site).WaitForExit()
        NewContato("Ana")
        Abrir("Ana")

        ' Tab 1 holds the site box.
        CType(Controle(Janela, "Telas"), TabControl).SelectedIndex = 1
        Caixa("TxtSite").Text = Site
        Clicar("BtnAbrirSite")
        Esperar(Function() IO.File.Exists(Marca))
        ' This assertion fails the test if the marker never appeared during the wait.
        Assert.IsTrue(IO.File.Exists(Marca))
    End Sub

    <Test>
    Public Sub CPF_and_CNPJ_formatted_and_checked_unless_the_option_is_off()
        NewContato("Ana")
        Abrir("Ana")
        Dim Documento As TextBox = Caixa("TxtCNPJCPF")
        ' Sets the text and raises the LostFocus handler directly. It returns the resulting text,
        ' with " !" added when the box is not on the normal window colour, which marks a rejected
        ' value.
        Dim Formatado = Function(Digitado As String) As String
                            Documento.Text = Digitado
                            Chamar(Janela, "Texto_LostFocus", Documento, EventArgs.Empty)
                            Return Documento.Text & If(Documento.BackColor = Drawing.SystemColors.Window, "", " !")
                        End Function

        ' Eleven digits are formatted as a CPF. "11122233344" is formatted too, but flagged.
        ' Fourteen digits become a CNPJ.
        Assert.AreEqual("529.982.247-25", Formatado("52998224725"))
        Assert.AreEqual("111.222.333-44 !", Formatado("11122233344"))
        Assert.AreEqual("11.222.333/0001-81", Formatado("11222333000181"))
        Dim Opcao As CheckBox = Controle(Janela, "ChkCNPJCPF")
        Try
            Opcao.Checked = False
            ' With the check off, the label switches to the general text, and free text is neither
            ' formatted nor flagged.
            Assert.AreEqual(Texto("CNPJCPF_GERAL") & ":", CType(Controle(Janela, "LblCNPJCPF"), Label).Text)
            Assert.AreEqual("RG 12", Formatado("RG 12"))
            Janela.Confirmar()
        Finally
            ' Finally turns the check back on even when an assertion above fails.
            Opcao.Checked = True
        End Try
        Assert.AreEqual("RG 12", Gravado("Ana")("CNPJCPF"))
    End Sub

End Class
