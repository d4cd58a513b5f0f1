Imports NUnit.Framework
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports AlreTia.Relatorios

''' <summary>
''' The printed reports: FrmImprimir's choices, the page setup, and the pages each class of
''' Relatorios draws.
''' </summary>
<TestFixture>
Public Class ImprimirTests
    Inherits TestDatabase

    ''' <summary>
    ''' Adds a contact with the given number of phones, numbered from 1 as "3333-1", "3333-2" and so
    ''' on, and returns the Codigo that Insert gives it; Categoria 0 is what the tests use for no
    ''' category.
    ''' </summary>
    Private Shared Function Contato(ByVal Nome As String, Optional ByVal Categoria As UInteger = 0, Optional ByVal Nascimento As Date = Nothing, Optional ByVal Telefones As Integer = 1) As UInteger
        Dim Item As New SIC.Objects.Contato With {.Nome = Nome, .Categoria = Categoria, .DataNascimento = Nascimento}

        For Numero As Byte = 1 To Telefones
            Item.Telefones.Add(New SIC.Objects.Contato.Telefone With {.Item = Numero, .Numero = "3333-" & Numero})
        Next
        Call New SIC.Business.Contatos().Insert(Item)
        Return Item.Codigo
    End Function

    ''' <summary>
    ''' Prints the report to a preview as FrmImprimir does, on A4 with one-inch margins or on Pagina,
    ''' and gives, page by page, how many of its rows it has printed so far.
    ''' </summary>
    Private Shared Function Impressas(ByVal Relatorio As AlreTia.Relatorios, Optional ByVal Pagina As PageSettings = Nothing) As Integer()
        ' RegistroAtual is the report's private count of rows printed so far, read after each
        ' page.
        Dim Registro As Reflection.FieldInfo = Relatorio.GetType.GetField("RegistroAtual", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim Linhas As New List(Of Integer)
        ' PreviewPrintController renders the pages in memory, so no printer is needed.
        Dim Documento As New PrintDocument With {.PrintController = New PreviewPrintController}

        ' Sizes are in hundredths of an inch: A4 is 827 by 1169, and margins of 100 leave a
        ' printable area of 627 by 969.
        Documento.DefaultPageSettings = If(Pagina, New PageSettings With {.PaperSize = New PaperSize("A4", 827, 1169), .Margins = New Margins(100, 100, 100, 100)})
        AddHandler Documento.BeginPrint, Sub(sender, e) Relatorio.BeginPrint(sender, e)
        ' Print keeps raising PrintPage while the report sets HasMorePages, so Linhas gets one
        ' entry per page.
        AddHandler Documento.PrintPage, Sub(sender, e)
                                            Relatorio.PrintPage(sender, e)
                                            Linhas.Add(CInt(Registro.GetValue(Relatorio)))
                                        End Sub
        Documento.Print()
        Return Linhas.ToArray
    End Function

    <Test>
    Public Sub Job_preview_of_the_ticked_categories()
        NewCategoria(1, "Amigos", True)
        NewCategoria(2, "Trabalho", True)
        Contato("Ana", 1)
        Contato("Bruno", 2)
        Contato("Carla")
        ' BtnVideo opens the preview as a modal dialog, so the timer closes it every 300 ms to let
        ' PerformClick return.
        Using Form As New AlreTia.FrmImprimir, Fechar As New Timer With {.Interval = 300, .Enabled = True}
            AddHandler Fechar.Tick, Sub() Application.OpenForms.OfType(Of PrintPreviewDialog).ToList.ForEach(Sub(Janela) Janela.Close())
            Form.Show()
            Dim Lista As ListView = Form.Controls.Find("LstCategorias", True)(0)
            For Each Item As ListViewItem In Lista.Items
                Item.Checked = True
            Next
            ' Item 1 is unticked; the result below, without Ana, shows it is Amigos, while Carla,
            ' who has no category, stays in.
            Lista.Items(1).Checked = False
            CType(Form.Controls.Find("BtnVideo", True)(0), Button).PerformClick()

            ' The report the form built is kept in the private field Relatorio.
            Dim Relatorio As AlreTia.Relatorios = GetType(AlreTia.FrmImprimir).GetField("Relatorio", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Form)
            Assert.IsInstanceOf(Of OrdemAlfabetica)(Relatorio)
            ' With no other choice made on the form, the report is ordered alphabetically and
            ' holds only the contacts of the ticked entries.
            Assert.AreEqual({"Bruno", "Carla"}, Relatorio.DataSet.Tables(0).Rows.Cast(Of DataRow).Select(Function(Linha) Linha("Contatos.Nome")).ToArray)
        End Using
    End Sub

    <Test>
    Public Sub Job_page_setup_kept_in_the_settings()
        ' My.Settings is reached by reflection through its Default instance, and the changes are
        ' not saved.
        Dim Settings As Configuration.ApplicationSettingsBase = GetType(AlreTia.Sistema).Assembly.GetType("AlreTia.My.MySettings").GetProperty("Default").GetValue(Nothing)
        NewCategoria(1, "Amigos", True)
        Try
            Settings("Top_Margin") = 300
            Settings("Paper") = CInt(PaperKind.Custom)
            ' Clearing PageSettings makes its next read rebuild it from the settings just changed.
            AlreTia.Sistema.PageSettings = Nothing

            ' The rebuilt page takes its top margin of 300 from the settings.
            Assert.AreEqual(300, AlreTia.Sistema.PageSettings.Margins.Top)
            ' The one category and the total row make 2 rows, and both fit on the single page of
            ' the custom paper.
            Assert.AreEqual({2}, Impressas(New Categorias With {.DataSet = New SIC.Business.Categorias().Relatorio()}, AlreTia.Sistema.PageSettings))
        Finally
            ' Reload drops the unsaved changes, and PageSettings is cleared again so it is rebuilt
            ' from the restored values.
            Settings.Reload()
            AlreTia.Sistema.PageSettings = Nothing
        End Try
    End Sub

    <Test>
    Public Sub OrdemAlfabetica_a_page_a_letter_and_a_contact_longer_than_a_page_goes_on()
        Contato("Ana", Telefones:=2)
        Contato("alice")
        Contato("Bruno", Telefones:=45)
        Contato("1 Pizzaria")
        Contato("2 Padaria")

        ' Counts are rows of the data set, one per phone: 2+1+45+1+1 = 50.
        Dim Relatorio As New OrdemAlfabetica(eTipo.BASICO, True, True) With {.DataSet = New SIC.Business.Contatos().RelatorioByLetra(Nothing)}
        ' Page 1 holds "Ana" and "alice" together (3 rows), because a and A are one letter.
        ' Bruno's 45 phones run over two pages (42, then 3). The names starting with digits share
        ' the last page.
        Assert.AreEqual({3, 45, 48, 50}, Impressas(Relatorio))
    End Sub

    <Test>
    Public Sub ByCategorias_a_page_a_category_the_contacts_without_one_first()
        NewCategoria(1, "Trabalho", True)
        NewCategoria(2, "Amigos", True)
        Contato("Ana", 1)
        Contato("Bruno", 2, Telefones:=2)
        Contato("Carla", 2)
        Contato("Daniel")

        ' The pages hold 1, 3 and 1 rows: Daniel, who has no category, comes first, then Amigos
        ' (Bruno 2 + Carla 1), then Trabalho, so categories follow their description, not their
        ' code.
        Dim Relatorio As New ByCategorias(eTipo.DETALHADO, True, True) With {.DataSet = New SIC.Business.Contatos().RelatorioByCategoria(Nothing)}
        Assert.AreEqual({1, 4, 5}, Impressas(Relatorio))
    End Sub

    <Test>
    Public Sub Aniversariantes_a_page_a_month_and_a_month_without_any()
        Contato("Ana", Nascimento:=#3/15/1980#)
        Contato("Bruno", Nascimento:=#7/22/1975#)
        Contato("Eva", Nascimento:=#3/28/1992#, Telefones:=2)
        Contato("Daniel")
        Dim Contatos As New SIC.Business.Contatos

        ' Month 0 gives every month: March holds Ana 1 + Eva 2 = 3 rows and July holds Bruno's 1,
        ' while Daniel, who has no birth date, is left out.
        Dim Relatorio As New Aniversariantes(eTipo.BASICO, True, True) With {.DataSet = Contatos.RelatorioAniversariantesByMes(0, Nothing)}
        Assert.AreEqual({3, 4}, Impressas(Relatorio))
        Relatorio.DataSet = Contatos.RelatorioAniversariantesByMes(1, Nothing)
        ' A month with no birthdays still prints one page with no rows.
        Assert.AreEqual({0}, Impressas(Relatorio))
    End Sub

    <Test>
    Public Sub Selecionados_only_the_chosen_one_after_another()
        Dim Escolhidos As New Collection From {New SIC.Objects.DefaultItem(Contato("Ana", Telefones:=2)), New SIC.Objects.DefaultItem(Contato("Carla"))}
        Contato("Bruno")

        ' Only the two chosen codes are read, giving Ana 2 + Carla 1 = 3 rows on one page, while
        ' Bruno is left out.
        Dim Relatorio As New Selecionados(eTipo.DETALHADO, True, True) With {.DataSet = New SIC.Business.Contatos().RelatorioSelecionados(Escolhidos)}
        Assert.AreEqual({3}, Impressas(Relatorio))
    End Sub

    <Test>
    Public Sub Categorias_with_their_total_also_when_the_total_falls_on_a_new_page()
        NewCategoria(1, "Amigos", True)
        NewCategoria(2, "Antigos", False)
        Contato("Ana", 1)

        Dim Relatorio As New Categorias With {.DataSet = New SIC.Business.Categorias().Relatorio()}
        ' Both categories, the one marked False included, plus the total row make 3 rows on one
        ' page.
        Assert.AreEqual({3}, Impressas(Relatorio))
        ' Top and bottom margins of 500 leave 1169-1000 = 169 hundredths of height, enough for the
        ' categories but not for the total.
        Dim Baixa As New PageSettings With {.PaperSize = New PaperSize("A4", 827, 1169), .Margins = New Margins(100, 100, 500, 500)}
        ' The second page adds no row to the count and carries only the total, so the count stays
        ' at 3.
        Assert.AreEqual({3, 3}, Impressas(Relatorio, Baixa))
    End Sub

End Class
