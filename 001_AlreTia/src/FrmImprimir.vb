' A print form where the user picks a report kind, a detail level, categories and a birthday
' month, then sends the built report to a printer or to a preview window. Loading the form fills
' the category checklist and the month combo. Ticking categories keeps SelectedCategorias in step,
' and that collection filters the contact queries in Button_Click. Each click creates a new
' PrintDocument whose BeginPrint and PrintPage events are passed on to the current Relatorio, so
' Relatorio must be set before any print starts. Page setup choices go into Sistema.PageSettings
' and are saved to the settings, and later documents take their defaults from there.
Imports SIC.Objects
Imports SIC.Business
Imports SIC.Functions
Imports System.Drawing.Printing

Public Class FrmImprimir

    Dim Categorias As New Categorias

    Dim Contatos As New Contatos

    ''' <summary>
    ''' Selected category codes, keyed by the code itself; it starts empty, so a report built before
    ''' any box is ticked gets an empty filter.
    ''' </summary>
    Dim SelectedCategorias As New Collection

    ''' <summary>
    ''' Report built by the last button click; the print event handlers below read it.
    ''' </summary>
    Dim Relatorio As Relatorios = Nothing

    Dim PrintDocument As PrintDocument

    Dim PrintPreviewDialog As System.Windows.Forms.PrintPreviewDialog

    Private Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The selected-contacts report draws from the main form's contact list, so that option is
        ' disabled when the list is empty.
        If FrmPrincipal.LstContatos.Items.Count = 0 Then RadSelecionados.Enabled = False

        ' Preenchendo a Lista de Categorias
        Carregar_Categorias()

        ' Preenchendo o Combo de Meses
        Carregar_Meses()

    End Sub

    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        LstCategorias.Focus()

    End Sub

    Private Sub Form_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode
            ' Enter is turned into Tab to move focus, and SuppressKeyPress stops the Enter itself
            ' from reaching the focused control.
            Case Keys.Enter
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            Case Keys.Escape
                Me.Close()
        End Select

    End Sub

    Private Sub FrmImprimir_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint

        Dim pAzul As New Pen(Color.FromArgb(255, 66, 115, 220))

        ' A blue rule sits one pixel below the banner, and a dark gray line with a white line just
        ' under it sits above the control panel, giving an etched separator; only the pen created
        ' here is disposed, since Pens.White and Pens.DarkGray are shared.
        e.Graphics.DrawLine(pAzul, 0, Banner.Height + 1, Banner.Width, Banner.Height + 1)
        pAzul.Dispose()
        e.Graphics.DrawLine(Pens.White, 0, Me.Height - PanelControls.Height - 29, Me.Width, Me.Height - PanelControls.Height - 29)
        e.Graphics.DrawLine(Pens.DarkGray, 0, Me.Height - PanelControls.Height - 30, Me.Width, Me.Height - PanelControls.Height - 30)

    End Sub

    Private Sub Button_Click(sender As Object, e As EventArgs) Handles BtnVideo.Click, BtnImpressora.Click

        Try

            ' The initial value is always overwritten: Basico checked gives BASICO, and anything
            ' else gives DETALHADO.
            Dim Tipo As Relatorios.eTipo = Relatorios.eTipo.BASICO
            If RadBasico.Checked Then
                Tipo = Relatorios.eTipo.BASICO
            Else
                Tipo = Relatorios.eTipo.DETALHADO
            End If

            ' The radios are tested in order, and if none of the first four is checked the
            ' selected-contacts report is used; the categories report ignores both Tipo and the
            ' category filter.
            If RadOrdemAlfabetica.Checked Then
                Relatorio = New Relatorios.OrdemAlfabetica(Tipo, My.Settings.CNPJCPF, My.Settings.IERG)
                Relatorio.DataSet = Contatos.RelatorioByLetra(SelectedCategorias)
            ElseIf RadCategorias.Checked Then
                Relatorio = New Relatorios.ByCategorias(Tipo, My.Settings.CNPJCPF, My.Settings.IERG)
                Relatorio.DataSet = Contatos.RelatorioByCategoria(SelectedCategorias)
            ElseIf RadAniversariantes.Checked Then
                Relatorio = New Relatorios.Aniversariantes(Tipo, My.Settings.CNPJCPF, My.Settings.IERG)
                ' Index 0 of CmbMes is the "all" entry and indexes 1 to 12 are the months, so
                ' March is passed as 3.
                Relatorio.DataSet = Contatos.RelatorioAniversariantesByMes(CmbMes.SelectedIndex, SelectedCategorias)
            ElseIf RadRelatorioCategorias.Checked Then
                Relatorio = New Relatorios.Categorias()
                Relatorio.DataSet = Categorias.Relatorio()
            Else
                ' Each contact in the main list is passed on by its Codigo only; no category
                ' filter applies here.
                Dim Selecionados As New Collection
                For Each Item As Contato In FrmPrincipal.LstContatos.Items
                    Selecionados.Add(New DefaultItem(Item.Codigo))
                Next
                Relatorio = New Relatorios.Selecionados(Tipo, My.Settings.CNPJCPF, My.Settings.IERG)
                Relatorio.DataSet = Contatos.RelatorioSelecionados(Selecionados)
            End If

            ' A new document for each click means handlers from earlier clicks are never attached
            ' twice to the same document.
            PrintDocument = New PrintDocument
            PrintDocument.DefaultPageSettings = Sistema.PageSettings
            AddHandler PrintDocument.BeginPrint, AddressOf PrintDocument_BeginPrint
            AddHandler PrintDocument.PrintPage, AddressOf PrintDocument_PrintPage

            ' Both buttons share this handler, so sender decides between printer and preview.
            If sender Is BtnImpressora Then

                PrintDialog.Document = PrintDocument
                If PrintDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    PrintDocument.Print()
                End If

            Else

                PrintPreviewDialog = New System.Windows.Forms.PrintPreviewDialog
                PrintPreviewDialog.Document = PrintDocument
                PrintPreviewDialog.WindowState = FormWindowState.Maximized
                ' A zoom of 1.0 opens the preview at 100%.
                PrintPreviewDialog.PrintPreviewControl.Zoom = 1.0
                PrintPreviewDialog.Text = "AlreTia PRO 2014.3.2"
                PrintPreviewDialog.ShowDialog()
                PrintPreviewDialog.Dispose()

            End If
        Catch ex As Exception
            ' Failures while building the data or printing are shown to the user instead of
            ' leaving the handler.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
        End Try

    End Sub

    Private Sub Carregar_Categorias()

        Try

            ' Preenchendo Dataset com as Categorias Ativas
            Dim dataset As DataSet = Categorias.GetByStatus(True)

            ' Criando uma Instancia de Categoria
            Dim categoria As New Categoria

            ' Adicionando Categoria em Branco para contatos sem categorias
            categoria.Codigo = 0
            ' This blank entry has code 0, so ticking it adds code 0 to the filter exactly like a
            ' real category.
            categoria.Descricao = My.Resources.Strings.SEM_CATEGORIA.ToUpper
            categoria.Cor = 0
            categoria.Status = True

            ' Criando um Item na Lista de Categorias
            Dim Item As ListViewItem = LstCategorias.Items.Add(categoria.Descricao)

            ' Verificando 
            If (Item.Index Mod 2 = 0) Then
                Item.BackColor = Color.FromArgb(255, 239, 247, 252)
            End If

            ' Setando Valores 
            Item.Text = categoria.Descricao
            Item.Tag = categoria

            ' Preenchendo Lista de Categorias com Dataset
            With dataset.Tables(0)
                For Each DR As DataRow In dataset.Tables(0).Rows
                    ' Criando uma Nova Instancia de Categoria
                    categoria = New Categoria
                    categoria.Codigo = CType(DR("Codigo"), Integer)
                    categoria.Descricao = CType(DR("Descricao"), String)
                    ' Cor is read as SByte before the cast to the enum, so the column must hold a
                    ' value that fits an SByte.
                    categoria.Cor = CType(CType(DR("Cor"), SByte), Categoria.eCor)
                    categoria.Status = CType(DR("Status"), Boolean)

                    ' Criando um Item na Lista de Categorias
                    Item = LstCategorias.Items.Add(categoria.Descricao)

                    ' Verificando 
                    If (Item.Index Mod 2 = 0) Then
                        Item.BackColor = Color.FromArgb(255, 239, 247, 252)
                    End If

                    ' Setando Valores 
                    Item.Text = categoria.Descricao
                    Item.Tag = categoria
                Next
            End With


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
        End Try

    End Sub

    Private Sub Carregar_Meses()
        ' Adicionando opcao TODOS ao combo de mes
        CmbMes.Items.Add(My.Resources.Strings.TODOS)
        ' Adicionando os 12 meses do ano ao combo de mes
        For i As Integer = 1 To 12
            CmbMes.Items.Add(Sistema.Functions.Mes(i))
            ' The month at index i matches month number i because "all" sits at index 0, so in
            ' July index 7 is preselected.
            If DateAndTime.Month(Now) = i Then
                CmbMes.SelectedIndex = i
            End If
        Next
    End Sub

    Private Sub BtnSair_Click(sender As Object, e As EventArgs) Handles BtnSair.Click
        Me.Close()
    End Sub

    Private Sub LstCategorias_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles LstCategorias.ItemChecked
        ' Tag.Codigo is late-bound. The Contains check avoids the duplicate-key error from
        ' Collection.Add, and Remove uses CStr because the key is stored as a string.
        If e.Item.Tag IsNot Nothing Then
            If e.Item.Checked Then
                If Not SelectedCategorias.Contains(e.Item.Tag.Codigo) Then SelectedCategorias.Add(New DefaultItem(String.Empty, e.Item.Tag.Codigo), e.Item.Tag.Codigo)
            Else
                If SelectedCategorias.Contains(e.Item.Tag.Codigo) Then SelectedCategorias.Remove(CStr(e.Item.Tag.Codigo))
            End If
        End If
    End Sub

    Private Sub PrintDocument_BeginPrint(sender As Object, e As PrintEventArgs)
        ' Relatorio is always set in Button_Click before this handler is attached, so it is not
        ' Nothing here.
        Relatorio.BeginPrint(sender, e)
    End Sub

    Private Sub PrintDocument_PrintPage(sender As Object, e As PrintPageEventArgs)

        ' Smoothing and text settings are applied to each page's Graphics before the report draws
        ' on it.
        e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        e.Graphics.TextContrast = 0
        e.Graphics.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
        e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic

        Relatorio.PrintPage(sender, e)

    End Sub

    Private Sub RadSelecionados_CheckedChanged(sender As Object, e As EventArgs) Handles RadSelecionados.CheckedChanged

        ' The selected-contacts report ignores categories, so the list is disabled while it is
        ' chosen.
        LstCategorias.Enabled = Not RadSelecionados.Checked

    End Sub

    Private Sub RadRelatorioCategorias_CheckedChanged(sender As Object, e As EventArgs) Handles RadRelatorioCategorias.CheckedChanged

        ' The categories report takes neither a category filter nor the detail and sort options.
        LstCategorias.Enabled = Not RadRelatorioCategorias.Checked
        GrpOptions.Enabled = Not RadRelatorioCategorias.Checked

    End Sub

    Private Sub RadAniversariantes_CheckedChanged(sender As Object, e As EventArgs) Handles RadAniversariantes.CheckedChanged

        CmbMes.Enabled = RadAniversariantes.Checked
        ' A gray label shows that the month is ignored for every report except birthdays.
        LblMes.ForeColor = IIf(RadAniversariantes.Checked, SystemColors.ControlText, Color.Gray)

    End Sub

    Private Sub BtnConfigurarPagina_Click(sender As Object, e As EventArgs) Handles BtnConfigurarPagina.Click

        Try

            ' The margins are shown in millimetres, while PageSettings keeps them in hundredths of
            ' an inch.
            PageSetupDialog.EnableMetric = True

            PageSetupDialog.PageSettings = Sistema.PageSettings

            If PageSetupDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

                ' Printing later copies these settings as each new document's defaults.
                Sistema.PageSettings = PageSetupDialog.PageSettings

                ' Each margin, in hundredths of an inch, and the paper kind are stored on their
                ' own so the page setup can be rebuilt on a later run; Save writes them to disk.
                My.Settings.Top_Margin = Sistema.PageSettings.Margins.Top
                My.Settings.Left_Margin = Sistema.PageSettings.Margins.Left
                My.Settings.Right_Margin = Sistema.PageSettings.Margins.Right
                My.Settings.Bottom_Margin = Sistema.PageSettings.Margins.Bottom
                My.Settings.Paper = Sistema.PageSettings.PaperSize.Kind

                My.Settings.Save()

            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
        End Try

    End Sub

End Class
