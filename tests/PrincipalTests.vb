Imports System.Windows.Forms
Imports NUnit.Framework
Imports SIC.Objects

''' <summary>
''' The main window's list of contacts through FrmPrincipal on a fresh database.
''' </summary>
<TestFixture>
Public Class PrincipalTests
    Inherits TestDatabase

    ''' <summary>
    ''' Set by Abrir and read by Lista, Nomes, Regiao and Menu, so a test must call Abrir before
    ''' using any of them.
    ''' </summary>
    Private Janela As AlreTia.FrmPrincipal

    Private Function Abrir() As AlreTia.FrmPrincipal
        Janela = New AlreTia.FrmPrincipal
        Janela.Show()
        Return Janela
    End Function

    Private ReadOnly Property Lista As ListBox
        Get
            Return Controle(Janela, "LstContatos")
        End Get
    End Property

    Private Function Nomes() As String()
        ' Every item is cast to Contato, and the names keep the list's own order, which the
        ' assertions compare exactly.
        Return Lista.Items.Cast(Of Contato).Select(Function(Item) Item.Nome).ToArray
    End Function

    ''' <summary>
    ''' A click on region Indice (0 Contatos, 1 Historico, 2 Favoritos, 3 Aniversariantes) of the
    ''' top buttons.
    ''' </summary>
    Private Sub Regiao(ByVal Indice As Integer)
        Dim Botoes As AlreTia.RegionButton = Controle(Janela, "ButtonsTop")
        ' The mouse is moved to the centre of region Indice before OnClick. For example, a
        ' rectangle at X 100 with width 51 gives X 100 + 51 \ 2 = 125, using integer division.
        Dim Lugar As Drawing.Rectangle = Botoes.Regions(Indice).ToRectangle()
        Chamar(Botoes, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, Lugar.X + Lugar.Width \ 2, Lugar.Y + Lugar.Height \ 2, 0))
        Chamar(Botoes, "OnClick", EventArgs.Empty)
    End Sub

    Private Sub Menu(ByVal Item As String)
        ' "get_" & Item is the getter of the property named Item. Chamar calls it, so Item must be
        ' a property of FrmPrincipal that returns a ToolStripMenuItem.
        CType(Chamar(Janela, "get_" & Item), ToolStripMenuItem).PerformClick()
    End Sub

    <TearDown>
    Public Sub Fechar()
        Fechar_Janelas()
    End Sub

    <Test>
    Public Sub Letters_and_star()
        NewContato("Ana Sílvia")
        NewContato("Bruno")
        NewContato("1 Pizzaria")
        Abrir()

        ' At first only the name starting with A is listed. The name starting with a digit shows
        ' after LblLetras_Click runs with LblOutros as its sender.
        Assert.AreEqual({"Ana Sílvia"}, Nomes())
        Chamar(Janela, "LblLetras_Click", Controle(Janela, "LblOutros"), EventArgs.Empty)
        Assert.AreEqual({"1 Pizzaria"}, Nomes())
    End Sub

    <Test>
    Public Sub Active_categories_filter_the_list()
        NewCategoria(1, "Amigos", True)
        NewCategoria(2, "Antigos", False)
        NewContato("Ana", 1)
        NewContato("Alice")
        Dim Categorias As ComboBox = Controle(Abrir(), "CmbCategorias")

        ' Two categories, one active and one not, give three entries. Index 2 lists only the
        ' contact in category 1, and index 1 only the contact with no category.
        Assert.AreEqual(3, Categorias.Items.Count)
        Assert.AreEqual({"Alice", "Ana"}, Nomes())
        Categorias.SelectedIndex = 2
        Assert.AreEqual({"Ana"}, Nomes())
        Categorias.SelectedIndex = 1
        Assert.AreEqual({"Alice"}, Nomes())
    End Sub

    <Test>
    Public Sub Search_as_you_type_and_cancel()
        NewContato("Ana Sílvia")
        NewContato("Bruno")
        Dim Pesquisa As TextBox = Controle(Abrir(), "TxtPesquisar")
        ' Letter B is picked first. Searching "SILVIA" must still find the name with "Sílvia",
        ' which is neither in B nor in the same case or accent.
        Chamar(Janela, "LblLetras_Click", Controle(Janela, "LblB"), EventArgs.Empty)

        Pesquisa.Text = "SILVIA"
        ' The search runs on the thread kept in the private field ThreadPesquisar. It is read by
        ' reflection and waited on until it ends.
        Dim Busca As Threading.Thread = Janela.GetType.GetField("ThreadPesquisar", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Janela)
        Esperar(Function() Not Busca.IsAlive)
        Assert.AreEqual({"Ana Sílvia"}, Nomes())

        Pesquisa.Text = "bru"
        ' Clicking PicPesquisar must empty the box. The wait that follows, whose condition never
        ' holds, only lets time pass; after it the list must still show the earlier result, not
        ' one for "bru".
        Chamar(Janela, "PicPesquisar_Click", Nothing, EventArgs.Empty)
        Assert.AreEqual("", Pesquisa.Text)
        Esperar(Function() False, 1.5)
        Assert.AreEqual({"Ana Sílvia"}, Nomes())
    End Sub

    <Test>
    Public Sub History_of_the_opened_contacts()
        NewContato("Ana")
        ' UpdateAcesso records one contact as opened, so region 1 must list only that one, drawn
        ' in the HISTORICO style.
        Call New SIC.Business.Contatos().UpdateAcesso(NewContato("Bruno").Codigo)
        Abrir()

        Regiao(1)
        Assert.AreEqual({"Bruno"}, Nomes())
        Assert.AreEqual(AlreTia.DoubleBufferedListBox.eStyle.HISTORICO, CType(Lista, AlreTia.DoubleBufferedListBox).Style)
    End Sub

    <Test>
    Public Sub Favourites()
        NewContato("Ana")
        ' Only the contact marked through UpdateFavorito must appear in region 2.
        Call New SIC.Business.Contatos().UpdateFavorito(NewContato("Bruno").Codigo, True)
        Abrir()

        Regiao(2)
        Assert.AreEqual({"Bruno"}, Nomes())
    End Sub

    <Test>
    Public Sub Birthdays_of_today_and_of_a_day_picked_in_the_calendar()
        ' The picked day is 4 March of this year. One contact was born on it twenty years earlier,
        ' and another exactly thirty years before today.
        Dim Dia As New Date(Today.Year, 3, 4)
        NewContato("Ana", Nascimento:=Today.AddYears(-30))
        NewContato("Bruno", Nascimento:=Dia.AddYears(-20))
        ' A 29 February birthday in a year without that day leaves the other days bolded.
        NewContato("Carla", Nascimento:=New Date(2000, 2, 29))
        Abrir()

        ' Region 3 starts on today, so only the contact born on today's date is listed, under the
        ' label HOJE in upper case.
        Regiao(3)
        Assert.AreEqual({"Ana"}, Nomes())
        Assert.AreEqual(Texto("HOJE").ToUpper, CType(Controle(Janela, "LblDataAniversariantes"), Label).Text)

        Chamar(Janela, "BtnDataAniversariantes_Click", Nothing, EventArgs.Empty)
        Dim Calendario As MonthCalendar = Controle(Janela, "Calendar")
        Assert.That(Calendario.AnnuallyBoldedDates, Has.Member(Dia).And.Member(Today))
        Calendario.SelectionStart = Dia
        ' The handler is called directly with a one-day range. After it, the list and the label,
        ' formatted with DATE_FORMAT, follow the picked day.
        Chamar(Janela, "Calendar_DateSelected", Calendario, New DateRangeEventArgs(Dia, Dia))
        Assert.AreEqual({"Bruno"}, Nomes())
        Assert.AreEqual(Strings.Format(Dia, Texto("DATE_FORMAT")), CType(Controle(Janela, "LblDataAniversariantes"), Label).Text)
    End Sub

    <Test>
    Public Sub Open_from_the_context_menu()
        Dim Ana As Contato = NewContato("Ana")
        Abrir()
        Dim Aberto As String = Nothing

        Lista.SelectedIndex = 0
        ' The first message box is answered No. When FrmContatos opens, its TxtNome text is kept
        ' and BtnFechar closes it; both helpers are disposed after the menu click.
        Using Respostas As New Mensagens(DialogResult.No), Dialogo As IDisposable = Quando("FrmContatos", Sub(Contatos)
                                                                                                                Aberto = CType(Controle(Contatos, "TxtNome"), TextBox).Text
                                                                                                                CType(Controle(Contatos, "BtnFechar"), Button).PerformClick()
                                                                                                            End Sub)
            Menu("VisualizarContatoToolStripMenuItem")
        End Using
        Assert.AreEqual("Ana", Aberto)
        ' Opening the contact from the context menu must raise its Acessos count to 1.
        Assert.AreEqual(1, New SIC.Business.Contatos().GetByCodigo(Ana.Codigo).Tables(0).Rows(0)("Acessos"))
    End Sub

    <Test>
    Public Sub Delete_from_the_list_after_asking()
        NewContato("Ana")
        Abrir()

        Lista.SelectedIndex = 0
        ' The first confirmation is answered No, so the contact stays. The second is answered Yes
        ' and deletes it. Both boxes must show QUESTION_EXCLUIR.
        Using Respostas As New Mensagens(DialogResult.No, DialogResult.Yes)
            Menu("ExcluirContatoToolStripMenuItem")
            Assert.AreEqual({"Ana"}, Nomes())
            Menu("ExcluirContatoToolStripMenuItem")
            Assert.AreEqual({Texto("QUESTION_EXCLUIR"), Texto("QUESTION_EXCLUIR")}, Respostas.Textos)
        End Using
        Assert.IsEmpty(Nomes())
        Assert.AreEqual(0, New SIC.Business.Contatos().GetTotalContatos())
    End Sub

    <Test>
    Public Sub View_types_and_the_growing_row_of_the_dynamic_one()
        NewContato("Ana")
        NewContato("Alice")
        Try
            ' The Finally block sets ViewType back to NORMAL, so later tests do not inherit this
            ' setting.
            Configurar("ViewType", CByte(AlreTia.Sistema.eViewType.SIMPLES))
            Abrir()
            Assert.AreEqual(20, Lista.ItemHeight)
            ' The first window is closed so that the next Abrir builds a window under the new
            ' ViewType.
            Fechar_Janelas()

            Configurar("ViewType", CByte(AlreTia.Sistema.eViewType.DINAMICA))
            Abrir()
            Assert.AreEqual(DrawMode.OwnerDrawVariable, Lista.DrawMode)
            Lista.SelectedIndex = 1
            ' In the dynamic view the selected row grows to 56 while the others stay at 20. The
            ' test waits for the growth once; moving the selection back to row 0 must then swap
            ' the heights with no wait.
            Esperar(Function() Lista.GetItemHeight(1) = 56)
            Assert.AreEqual({20, 56}, {Lista.GetItemHeight(0), Lista.GetItemHeight(1)})
            Lista.SelectedIndex = 0
            Assert.AreEqual({56, 20}, {Lista.GetItemHeight(0), Lista.GetItemHeight(1)})
        Finally
            Configurar("ViewType", CByte(AlreTia.Sistema.eViewType.NORMAL))
        End Try
    End Sub

End Class
