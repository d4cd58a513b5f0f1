' Lets the user choose a contact report, its style, the categories and the month, then prints the
' report or shows it in a maximized print preview. Checking a category box adds that category to
' SelectedCategorias, which the contact report queries receive; Items holds the contacts used by
' the "selected contacts" report. Each print click builds a new Relatorio and PrintDocument, and
' the document's BeginPrint and PrintPage events are passed on to that Relatorio. Page setup is
' read from Sistema.PageSettings, and on OK it is written back there and saved to My.Settings.
Imports System.Drawing.Printing
Imports System.Collections.Generic
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Forms

Public Class ImprimirWindow
    ''' <summary>
    ''' Must be assigned before the window loads, because Window_Loaded reads its Count and the
    ''' fallback report branch loops over it.
    ''' </summary>
    Private Shadows _Items As List(Of SIC.Objects.Contato) = Nothing
    Public Property Items() As List(Of SIC.Objects.Contato)
        Get
            Return _Items
        End Get

        Set(ByVal value As List(Of SIC.Objects.Contato))
            _Items = value
        End Set
    End Property

    Dim Categorias As New SIC.Business.Categorias
    Dim Contatos As New SIC.Business.Contatos
    ''' <summary>
    ''' Holds one DefaultItem for each checked category, keyed by the category code as a string, so
    ''' a category can be found and removed by its code.
    ''' </summary>
    Dim SelectedCategorias As New Collection

    ''' <summary>
    ''' The report built by the latest print click; the print event handlers below pass every event
    ''' on to it.
    ''' </summary>
    Private Relatorio As Reports.Relatorio = Nothing
    Private PrintDocument As PrintDocument
    Private PrintPreviewDialog As PrintPreviewDialog

#Region " Form_Load "

    Private Sub Window_Loaded(sender As Object, e As EventArgs) Handles Me.Loaded
        ' With no contacts passed in there is nothing to print as a selection, so that option is
        ' turned off.
        If Me.Items.Count = 0 Then

            Me.RadSelecionados.IsEnabled = False

        End If
        Me.Carregar_Categorias()
        Me.Carregar_Meses()

        Me.LstCategorias.Focus()

    End Sub

#End Region

#Region " Form_KeyPress "

    Private Sub Window_PreviewKeyDown(sender As Object, e As Input.KeyEventArgs) Handles Me.PreviewKeyDown
        Dim Focused As UIElement = Keyboard.FocusedElement
        Select Case e.Key
            ' Enter acts like Tab and moves focus to the next control, except on a button, where
            ' the key is left alone so the button still activates. Handled stops the default Enter
            ' behaviour on the other controls.
            Case Input.Key.Return
                If TypeOf Focused Is Controls.Button Then

                    ' Don't worry about it

                Else

                    If Focused IsNot Nothing Then Focused.MoveFocus(New Input.TraversalRequest(Input.FocusNavigationDirection.Next))

                    e.Handled = True

                End If

            Case Input.Key.Escape

                Call Fechar()

        End Select
    End Sub

#End Region

#Region " Imprimir_Click "

    Private Sub Button_Click(sender As Object, e As EventArgs) Handles BtnVideo.Click, BtnImpressora.Click
        Try

            ' Reports are basic unless the detailed option is checked; the category report below
            ' takes no style at all.
            Dim Tipo As Reports.Relatorio.eTipo = Reports.Relatorio.eTipo.BASICO
            If Me.RadRelatorioBasico.IsChecked Then
                Tipo = Reports.Relatorio.eTipo.BASICO
            Else
                Tipo = Reports.Relatorio.eTipo.DETALHADO
            End If

            ' The first checked report option wins; when none of these is checked, the contacts in
            ' Items are printed.
            If Me.RadOrdemAlfabetica.IsChecked Then

                Me.Relatorio = New Reports.OrdemAlfabetica(Tipo, True, True)
                Me.Relatorio.DataSet = Contatos.RelatorioByLetra(SelectedCategorias)

            ElseIf Me.RadPorCategorias.IsChecked Then

                Me.Relatorio = New Reports.ByCategorias(Tipo, True, True)
                Me.Relatorio.DataSet = Contatos.RelatorioByCategoria(SelectedCategorias)

            ElseIf Me.RadFavoritos.IsChecked Then

                Me.Relatorio = New Reports.OrdemAlfabetica(Tipo, True, True)
                Me.Relatorio.DataSet = Contatos.RelatorioFavoritos(SelectedCategorias)

            ElseIf Me.RadAniversariantes.IsChecked Then

                Me.Relatorio = New Reports.Aniversariantes(Tipo, True, True)
                ' The month index is passed as is: 0 is the "all" entry and 1 to 12 are the
                ' months, so March gives 3.
                Me.Relatorio.DataSet = Contatos.RelatorioAniversariantesByMes(Me.CmbMes.SelectedIndex, SelectedCategorias)

            ElseIf Me.RadRelatorioCategorias.IsChecked Then

                ' The category report ignores SelectedCategorias and lists every category.
                Me.Relatorio = New Reports.Categorias
                Me.Relatorio.DataSet = Categorias.Relatorio

            Else

                ' Each selected contact's code is wrapped in a DefaultItem, which is the form the
                ' query receives.
                Dim Codigos As New Collection
                For Each Item As SIC.Objects.Contato In Me.Items
                    Codigos.Add(New SIC.Objects.DefaultItem(Item.Codigo))
                Next

                Me.Relatorio = New Reports.Selecionados(Tipo, True, True)
                Me.Relatorio.DataSet = Contatos.RelatorioSelecionados(Codigos)

            End If

            ' A fresh document is made on every click, and it starts from the shared page settings
            ' chosen in page setup.
            Me.PrintDocument = New PrintDocument()
            Me.PrintDocument.DefaultPageSettings = Sistema.PageSettings

            AddHandler PrintDocument.BeginPrint, AddressOf PrintDocument_BeginPrint
            AddHandler PrintDocument.PrintPage, AddressOf PrintDocument_PrintPage

            If sender Is Me.BtnImpressora Then

                Dim Print As New PrintDialog
                Print.UseEXDialog = True
                Print.Document = Me.PrintDocument
                ' The dialog writes the chosen printer and settings into the document; only OK
                ' starts printing.
                If Print.ShowDialog = Windows.Forms.DialogResult.OK Then Me.PrintDocument.Print()

            Else

                ' The preview renders the pages by raising the same events as printing; the dialog
                ' and document are disposed once the preview is closed.
                Me.PrintPreviewDialog = New PrintPreviewDialog()
                Me.PrintPreviewDialog.Document = Me.PrintDocument
                Me.PrintPreviewDialog.WindowState = FormWindowState.Maximized
                Me.PrintPreviewDialog.PrintPreviewControl.Zoom = 1.0
                Me.PrintPreviewDialog.Text = "AlreTia PRO 2015.0.8"

                Me.PrintPreviewDialog.ShowDialog()
                Me.PrintPreviewDialog.Dispose()
                Me.PrintDocument.Dispose()

            End If

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")

        End Try
    End Sub

    Private Sub Carregar_Categorias()
        Try

            ' The "no category" entry, with code 0, is added before the table check, so it is in
            ' the list even when the query returns no table.
            Dim Rst As DataSet = Categorias.GetByStatus(True)

            Dim SemCategoria As New SIC.Objects.Categoria
            SemCategoria.Codigo = 0
            SemCategoria.Descricao = My.Resources.Language.SEM_CATEGORIA.ToUpper
            SemCategoria.Cor = SIC.Objects.Categoria.eCor.GRAY
            SemCategoria.Status = True
            Me.LstCategorias.Items.Add(SemCategoria)

            ' Any other failure while reading rows ends in the Catch, which shows the message and
            ' leaves the entries added so far in the list.
            If Rst.Tables(0) Is Nothing Then Return

            For Each Row As DataRow In Rst.Tables(0).Rows

                Dim Categoria As New SIC.Objects.Categoria
                Categoria.Codigo = Row.Item("Codigo")
                Categoria.Descricao = Row.Item("Descricao")
                ' The stored colour is converted to a signed byte to fit the Categoria colour
                ' enum.
                Categoria.Cor = CSByte(Row.Item("Cor"))
                Categoria.Status = CBool(Row.Item("Status"))

                Me.LstCategorias.Items.Add(Categoria)

            Next

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")

        End Try
    End Sub

    Private Sub Carregar_Meses()
        ' Index 0 is the "all" entry, so each month lands at the index equal to its number, and
        ' the current month is selected; in July that is index 7.
        Me.CmbMes.Items.Add(My.Resources.Language.TODOS)
        For i As Integer = 1 To 12
            Me.CmbMes.Items.Add(Sistema.Functions.Mes(i))
            If Month(Now) = i Then Me.CmbMes.SelectedIndex = i
        Next
    End Sub

#End Region

#Region " Sair_Click "

    Private Sub BtnSair_Click(sender As Object, e As EventArgs) Handles BtnFechar.Click
        Me.Close()
    End Sub

#End Region

#Region " PrintPreview "

    Private Sub PrintDocument_BeginPrint(sender As Object, e As PrintEventArgs)
        Relatorio.BeginPrint(sender, e)
    End Sub

    Private Sub PrintDocument_PrintPage(sender As Object, e As PrintPageEventArgs)
        ' The rendering quality is set on each page's Graphics before the report draws on it.
        e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        e.Graphics.TextContrast = 0
        e.Graphics.CompositingQuality = Drawing.Drawing2D.CompositingQuality.HighQuality
        e.Graphics.InterpolationMode = Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
        Relatorio.PrintPage(sender, e)
    End Sub

#End Region

#Region " Options "

    Private Sub RadSelecionados_CheckedChanged(sender As Object, e As EventArgs) Handles RadSelecionados.Checked, RadSelecionados.Unchecked
        ' The Nothing check covers Checked events that fire while the XAML is still being built,
        ' before the other named controls exist.
        If Me.LstCategorias IsNot Nothing Then Me.LstCategorias.IsEnabled = Not Me.RadSelecionados.IsChecked
    End Sub

    Private Sub RadRelatorioCategorias_CheckedChanged(sender As Object, e As EventArgs) Handles RadRelatorioCategorias.Checked, RadRelatorioCategorias.Unchecked
        If Me.LstCategorias IsNot Nothing Then
            ' The category report uses neither the category filter nor the report options, so both
            ' are turned off while it is checked.
            Me.LstCategorias.IsEnabled = Not Me.RadRelatorioCategorias.IsChecked
            Me.Options.IsEnabled = Not Me.RadRelatorioCategorias.IsChecked
        End If
    End Sub

    Private Sub RadAniversariantes_CheckedChanged(sender As Object, e As EventArgs) Handles RadAniversariantes.Checked, RadAniversariantes.Unchecked
        ' The month only matters for the birthday report, so the combo is enabled only while that
        ' option is checked.
        If Me.CmbMes IsNot Nothing Then Me.CmbMes.IsEnabled = Me.RadAniversariantes.IsChecked
    End Sub

#End Region

#Region " Imprimir "

    Private Sub BtnConfigurarPagina_Click(sender As Object, e As EventArgs) Handles BtnConfigurarPagina.Click
        Try

            Dim Setup As New PageSetupDialog
            Setup.EnableMetric = True
            ' The dialog opens with the current shared settings; only OK copies its result back
            ' and stores the margins and paper kind so they are there at the next start.
            Setup.PageSettings = Sistema.PageSettings

            If Setup.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Sistema.PageSettings = Setup.PageSettings
                My.Settings.Top_Margin = Sistema.PageSettings.Margins.Top
                My.Settings.Left_Margin = Sistema.PageSettings.Margins.Left
                My.Settings.Right_Margin = Sistema.PageSettings.Margins.Right
                My.Settings.Bottom_Margin = Sistema.PageSettings.Margins.Bottom
                My.Settings.Paper = CInt(Sistema.PageSettings.PaperSize.Kind)
                My.Settings.Save()
            End If

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")

        End Try
    End Sub

    Public Sub Fechar()
        Me.Close()
    End Sub

#End Region

#Region " Categorias "

    ' When a CheckBox is clicked its DataContext
    ' is added to the list of checked items
    Private Sub Categoria_Checked(sender As Object, e As RoutedEventArgs)
        ' The sender is late bound, so DataContext is read at run time; here it is the Categoria
        ' shown by that checkbox.
        If sender.DataContext IsNot Nothing Then
            Dim Categoria As SIC.Objects.Categoria = CType(sender.DataContext, SIC.Objects.Categoria)
            ' Collection.Add throws on a duplicate key, so the Contains test on the code keeps a
            ' second check of the same category from failing.
            If Not Me.SelectedCategorias.Contains(Categoria.Codigo) Then Me.SelectedCategorias.Add(New SIC.Objects.DefaultItem(String.Empty, Categoria.Codigo), CStr(Categoria.Codigo))
        End If
    End Sub

    ' When a CheckBox is un-clicked its DataContext
    ' is removed from the list of checked items
    Private Sub Categoria_Unchecked(sender As Object, e As RoutedEventArgs)
        If sender.DataContext IsNot Nothing Then
            Dim Categoria As SIC.Objects.Categoria = CType(sender.DataContext, SIC.Objects.Categoria)
            ' Removal uses the same string key as Add, so only that category's entry is dropped.
            If Me.SelectedCategorias.Contains(Categoria.Codigo) Then Me.SelectedCategorias.Remove(CStr(Categoria.Codigo))
        End If
    End Sub

#End Region

End Class
