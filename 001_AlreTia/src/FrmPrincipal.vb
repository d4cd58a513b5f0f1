' Main contact-list window. The category combo, the letter column and the four top regions
' (Contatos, Historico, Favoritos and Aniversariantes) choose which business query
' Carregar_Contatos runs, and Preencher_Contatos puts the result into LstContatos. Each edit of
' the search box stamps LastModified and starts a background thread. That thread waits until no
' key has been typed for 750 ms, then searches by name and resets the letter and the region
' through Invoke, because controls may only be touched on the UI thread. Dialogs opened from the
' buttons can change data, so after each one closes the form reloads categories, the list, or
' both. Form_Load must set up the regions, the combo and the letter before it selects the first
' category, because that selection already loads the list.
Imports System.Threading
Imports System.Windows.Forms.ComboBox

Imports SIC.Objects
Imports SIC.Business
Imports SIC.Functions
Imports SIC.Importer

Public Class FrmPrincipal
    Inherits System.Windows.Forms.Form

    Public Enum eStatus As Byte
        PRONTO
        PESQUISANDO
    End Enum
    ''' <summary>
    ''' The two states of the search icon. The current one is kept in PicPesquisar.Tag, where clicks
    ''' and edits of the search box read it to tell whether a search is pending and can be
    ''' cancelled.
    ''' </summary>
    Public Enum eImagemPesquisar As Byte
        PESQUISAR
        CANCELAR
    End Enum
    ''' <summary>
    ''' Delegates for Me.Invoke, so the search worker can run these two methods on the UI thread.
    ''' </summary>
    Private Delegate Sub DelegateImagemPesquisar(ByVal Value As eImagemPesquisar)
    Private Delegate Sub DelegatePreencherContatos(ByRef Contatos As List(Of Contato))

    ''' <summary>
    ''' Business-layer objects that run the database queries for categories, contacts and the lock
    ''' record.
    ''' </summary>
    Private Categorias As New SIC.Business.Categorias
    Private Contatos As New SIC.Business.Contatos
    Private Passaporte As New SIC.Business.Passaporte
    ''' <summary>
    ''' Date whose birthdays the Aniversariantes region lists. It is reset to today each time that
    ''' region is selected, and Calendar_DateSelected changes it.
    ''' </summary>
    Private DataAniversariantes As DateTime = Today
    Private DataRecentes As DateTime = Today

    Private MenuIsVisible As Boolean = False
    Private IndexHoverCheckbox As Integer = -1

    ''' <summary>
    ''' Time of the latest search keystroke. Assigning Nothing gives DateTime.MinValue, which the
    ''' worker reads as no search pending.
    ''' </summary>
    Private LastModified As DateTime = Nothing           'Essa variável pode ser acessada por threads diferentes.

    ''' <summary>
    ''' An unstarted placeholder, so IsAlive and Abort have an object before the first search.
    ''' Preparar_Pesquisa replaces it with a new thread each time, since a finished thread cannot be
    ''' restarted.
    ''' </summary>
    Private ThreadPesquisar As New Thread(AddressOf ThreadPesquisar_Run)
    '------------------------------------------------------------------------------------------------
    '---------------- CONTROLE DE LABELS ----------------
    '------------------------------------------------------------------------------------------------
    Private _SelectedLabel As Label = Nothing
    ''' <summary>
    ''' Moving the selection restores the old label's color and remembers that label in
    ''' _LastSelectedLabel. It then repaints a rectangle grown by 10 pixels on every side around
    ''' each label, so the glow that PicLetras_Paint draws past the label's edges is erased and
    ''' redrawn. A label at (20, 30) sized 27x20 invalidates (10, 20, 47, 40). Setting Nothing only
    ''' removes the highlight.
    ''' </summary>
    Private Property SelectedLabel() As Label
        Get
            Return _SelectedLabel
        End Get
        Set(ByVal value As Label)
            If Not _SelectedLabel Is Nothing Then
                _SelectedLabel.ForeColor = COLOR_LABEL_NORMAL
                _LastSelectedLabel = _SelectedLabel
                PanelLetras.Invalidate(New Region(New Rectangle(_SelectedLabel.Left - 10, _SelectedLabel.Top - 10, _SelectedLabel.Width + 20, _SelectedLabel.Height + 20)))
            End If
            _SelectedLabel = value

            If Not value Is Nothing Then
                _SelectedLabel.ForeColor = COLOR_LABEL_HIGHLIGHT
                PanelLetras.Invalidate(New Region(New Rectangle(_SelectedLabel.Left - 10, _SelectedLabel.Top - 10, _SelectedLabel.Width + 20, _SelectedLabel.Height + 20)))
            End If
        End Set
    End Property

    ''' <summary>
    ''' The category picked in CmbCategorias. Its Codigo is passed to every contact and birthday
    ''' query, so it has to be set before any list load.
    ''' </summary>
    Private _SelectedCategoria As Categoria = Nothing
    Public Property SelectedCategoria() As Categoria
        Get
            Return _SelectedCategoria
        End Get
        Set(ByVal value As Categoria)
            _SelectedCategoria = value
        End Set
    End Property

    Private _LastSelectedLabel As Label = Nothing
    ''' <summary>
    ''' The letter to restore when the Contatos region is shown again with no letter selected, as
    ''' happens after a search clears it.
    ''' </summary>
    Private ReadOnly Property LastSelectedLabel()
        Get
            Return _LastSelectedLabel
        End Get
    End Property

    ''' <summary>
    ''' Letter colors for the resting state and for the selected or hovered state.
    ''' </summary>
    Private COLOR_LABEL_NORMAL As Color = Color.FromArgb(&HFF4F5358)
    Private COLOR_LABEL_HIGHLIGHT As Color = Color.FromArgb(&HFF1895C9)


    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "AlreTia PRO 2014.3.2"
        ' Inicializar runs first because the handlers reached through the combo selection below
        ' read ButtonsTop.SelectedRegion.
        Inicializar()
        Carregar_Categorias()
        Carregar_Licenca()

        _LastSelectedLabel = LblA        'Somente para salvar um valor default.
        ' A letter is set before the category so that Atualizar loads the letter list. With no
        ' letter in the Contatos region, Atualizar calls Preparar_Pesquisa instead.
        Me.SelectedLabel = LblA


        ' Selecting the first entry, the all-categories item, raises SelectedIndexChanged, which
        ' sets SelectedCategoria and does the first list load.
        CmbCategorias.SelectedIndex = 0

        ' Tag has to hold a state before the search box changes, since Preparar_Pesquisa and
        ' PicPesquisar_Click compare it with CANCELAR.
        PicPesquisar.Tag = eImagemPesquisar.PESQUISAR

        FrmInicializar.Close()
        ' Rows of the owner-drawn combo are sized to the top panel minus 8 pixels; a 40-pixel
        ' panel gives 32-pixel items.
        CmbCategorias.ItemHeight = PanelTop.Height - 8

        'Carregando a view de acordo com as opções do sistema.
        Select Case My.Settings.ViewType
            ' Setting values other than 0, 1 and 2 leave the list's designer draw mode. With 1,
            ' OwnerDrawVariable makes heights come per item instead of from ItemHeight.
            Case 0                          'Nome + Categoria
                LstContatos.DrawMode = DrawMode.OwnerDrawFixed
                LstContatos.ItemHeight = 56
            Case 1                          'Detalhado + Foto (60x60)
                LstContatos.DrawMode = DrawMode.OwnerDrawVariable
            Case 2                          'Nome somente
                LstContatos.DrawMode = DrawMode.OwnerDrawFixed
                LstContatos.ItemHeight = 20
        End Select
    End Sub

    Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' Enter opens and Delete removes the selected contact, but only while the contact list has
        ' focus, so these keys act normally in the search box.
        Select Case e.KeyCode
            Case Keys.Enter
                If LstContatos.Focused Then
                    Visualizar_Contato()
                End If
            Case Keys.Delete
                If LstContatos.Focused Then
                    Deletar_Contato()
                End If
        End Select
    End Sub

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim Cp As CreateParams = MyBase.CreateParams
            Return Cp
        End Get
    End Property
    '------------------------------------------------------------------------------------------------
    '---------------- BOTÕES DO MENU LATERAL ----------------
    '------------------------------------------------------------------------------------------------
    Private Sub BtnCategorias_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCategorias.Click
        ' Default-instance dialogs are disposed after closing, so the next use of the name builds
        ' a fresh form. Categories are then reloaded, keeping the current choice when it still
        ' exists.
        FrmCategorias.ShowDialog()
        FrmCategorias.Dispose()
        Atualizar_Categorias()
    End Sub
    Private Sub BtnContatos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnContatos.Click
        FrmContatos.ShowDialog()
        FrmContatos.Dispose()
        ' Atualizar reruns the current search when the list shows search results, and otherwise
        ' reloads by region.
        Atualizar()
    End Sub
    Private Sub BtnBloquear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBloquear.Click
        Bloquear_Sistema()
    End Sub
    Private Sub BtnSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSair.Click
        Me.Close()
    End Sub
    Private Sub FrmPrincipal_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Stops the search worker before the window goes away, so the worker does not Invoke into
        ' a closing form.
        ThreadPesquisar.Abort()
        Me.Hide()
    End Sub
    '------------------------------------------------------------------------------------------------
    '---------------- FUNÇÕES DO SISTEMA DE BOTÕES ----------------
    '------------------------------------------------------------------------------------------------
    Private Sub ButtonsTop_RegionClicked(ByVal Region As FocusRegion) Handles ButtonsTop.RegionClicked
        ' Regions other than Contatos list without a letter filter, so the letter highlight is
        ' removed. For Contatos, Carregar_Contatos keeps the letter or restores the last one.
        If Region.Name <> "Contatos" Then
            Me.SelectedLabel = Nothing
        End If
        Carregar_Contatos()
    End Sub
    Private Sub ButtonsTop_SelectedRegionChanged(ByVal Region As FocusRegion) Handles ButtonsTop.SelectedRegionChanged
        ' The date controls only apply to birthdays. Entering this region resets the date to today
        ' and shows them; any other region hides them along with the calendar.
        If Region.Name = "Aniversariantes" Then
            Me.DataAniversariantes = Today
            Calendar.SelectionStart = Today
            Calendar.SelectionStart = Today
            LblDataAniversariantes.Text = My.Resources.Strings.HOJE.ToUpper
            BtnDataAniversariantes.Visible = True
            LblDataAniversariantes.Visible = True
        Else
            BtnDataAniversariantes.Visible = False
            LblDataAniversariantes.Visible = False
            Calendar.Visible = False
        End If
    End Sub
    Private Sub ButtonsBottom_RegionClicked(ByVal Region As FocusRegion) Handles ButtonsBottom.RegionClicked
        ' Backup and import can change both categories and contacts, so both are reloaded.
        ' Printing reloads nothing.
        If Region.Name = "Visualizar" Then
            Visualizar_Contato()
        ElseIf Region.Name = "Imprimir" Then
            FrmImprimir.ShowDialog()
            FrmImprimir.Dispose()
        ElseIf Region.Name = "Backup" Then
            FrmBackup.ShowDialog()
            FrmBackup.Dispose()
            Atualizar_Categorias()
            Atualizar()
        ElseIf Region.Name = "Importar" Then
            FrmImportar.ShowDialog()
            FrmImportar.Dispose()
            Atualizar_Categorias()
            Atualizar()
        End If
    End Sub
    ''' <summary>
    ''' Splits each button strip into four regions sized by percentage of the strip's width, each 37
    ''' pixels high. The top strip uses 20%, 20%, 25% and 35%, so a 500-pixel strip puts the region
    ''' starts at 0, 101, 201 and 325. The bottom strip uses 30%, 20%, 20% and 30%.
    ''' </summary>
    Private Sub Inicializar()
        '------------------------------------------------------------------------------------------------
        '---------------- Inicializando ButtonsTop ----------------
        '------------------------------------------------------------------------------------------------
        'Características Globais
        ButtonsTop.SelectOnClick = True
        ButtonsTop.FocusOnMouseMove = True

        'Região 1: Contatos
        Dim Região As New FocusRegion(1, "Contatos", 0, 0, ButtonsTop.Width * 0.2, 37, My.Resources.Images.buttons_top_contatos)
        ' Each top region also registers one image under the id of each of the other three
        ' regions.
        Região.ImageOnFocusWithSelected.Add(2, My.Resources.Images.buttons_top_contatos_historico)
        Região.ImageOnFocusWithSelected.Add(3, My.Resources.Images.buttons_top_contatos_favoritos)
        Região.ImageOnFocusWithSelected.Add(4, My.Resources.Images.buttons_top_contatos_aniversariantes)
        ButtonsTop.Regions.Add(Região)

        'Região 2: Histórico
        Região = New FocusRegion(2, "Historico", ButtonsTop.Width * 0.2 + 1, 0, ButtonsTop.Width * 0.2, 37, My.Resources.Images.buttons_top_historico)
        Região.ImageOnFocusWithSelected.Add(1, My.Resources.Images.buttons_top_historico_contatos)
        Região.ImageOnFocusWithSelected.Add(3, My.Resources.Images.buttons_top_historico_favoritos)
        Região.ImageOnFocusWithSelected.Add(4, My.Resources.Images.buttons_top_historico_aniversariantes)
        ButtonsTop.Regions.Add(Região)

        'Região 3: Favoritos
        Região = New FocusRegion(3, "Favoritos", ButtonsTop.Width * 0.4 + 1, 0, ButtonsTop.Width * 0.25, 37, My.Resources.Images.buttons_top_favoritos)
        Região.ImageOnFocusWithSelected.Add(1, My.Resources.Images.buttons_top_favoritos_contatos)
        Região.ImageOnFocusWithSelected.Add(2, My.Resources.Images.buttons_top_favoritos_historico)
        Região.ImageOnFocusWithSelected.Add(4, My.Resources.Images.buttons_top_favoritos_aniversariantes)
        ButtonsTop.Regions.Add(Região)

        'Região 4: Aniversariantes
        Região = New FocusRegion(4, "Aniversariantes", ButtonsTop.Width * 0.65, 0, ButtonsTop.Width * 0.35, 37, My.Resources.Images.buttons_top_aniversariantes)
        Região.ImageOnFocusWithSelected.Add(1, My.Resources.Images.buttons_top_aniversariantes_contatos)
        Região.ImageOnFocusWithSelected.Add(2, My.Resources.Images.buttons_top_aniversariantes_historico)
        Região.ImageOnFocusWithSelected.Add(3, My.Resources.Images.buttons_top_aniversariantes_favoritos)
        ButtonsTop.Regions.Add(Região)

        ' Carregar_Contatos and Atualizar read ButtonsTop.SelectedRegion.Name, so a region is
        ' selected here before any list load.
        ButtonsTop.SelectedRegion = ButtonsTop.Regions(0)

        '------------------------------------------------------------------------------------------------
        '---------------- Inicializando ButtonsBottom ----------------
        '------------------------------------------------------------------------------------------------

        ButtonsBottom.FocusOnMouseMove = True

        'Região 1: Backup
        ButtonsBottom.Regions.Add(New FocusRegion(1, "Backup", 0, 0, ButtonsBottom.Width * 0.3, 37, My.Resources.Images.buttons_bottom_backup))

        'Região 2: Importar
        ButtonsBottom.Regions.Add(New FocusRegion(2, "Importar", ButtonsBottom.Width * 0.3 + 1, 0, ButtonsBottom.Width * 0.2, 37, My.Resources.Images.buttons_bottom_importar))

        'Região 3: Imprimir
        ButtonsBottom.Regions.Add(New FocusRegion(3, "Imprimir", ButtonsBottom.Width * 0.5 + 1, 0, ButtonsBottom.Width * 0.2, 37, My.Resources.Images.buttons_bottom_imprimir))

        'Região 4: Visualizar
        ButtonsBottom.Regions.Add(New FocusRegion(4, "Visualizar", ButtonsBottom.Width * 0.7 + 1, 0, ButtonsBottom.Width * 0.3, 37, My.Resources.Images.buttons_bottom_visualizar))
    End Sub
    '------------------------------------------------------------------------------------------------
    '---------------- CONTROLE DO PAINEL SUPERIOR: PANELTOP ----------------
    '------------------------------------------------------------------------------------------------
    Private Sub CmbCategorias_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles CmbCategorias.DrawItem
        ' Owner-draws each category row: a background, then a color square or the all-categories
        ' image, then the description. An index below 0 draws nothing and only disposes the font.
        Dim BackColorFocus As Color = Color.FromArgb(&HFFBAE4F6)
        Dim BackColorNormal As Color = Color.FromArgb(&HFFEFF7FC)
        Dim mFont As Font = New Font("Tahoma", 8, FontStyle.Regular)
        Dim BackColorBrush As SolidBrush
        Dim ForeColorBrush As SolidBrush

        If e.Index >= 0 Then
            e.Graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
            e.Graphics.TextContrast = 0
            e.Graphics.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor

            Dim Cat As Object = CmbCategorias.Items(e.Index)
            ' A focused row in the drop-down gets the focus background, while the edit-box part
            ' writes its text without filling. Focused rows always use black text.
            If e.State And DrawItemState.Focus Then
                If (e.State And DrawItemState.ComboBoxEdit) = 0 Then
                    Using FocusBrush As New SolidBrush(BackColorFocus)
                        e.Graphics.FillRectangle(FocusBrush, New Rectangle(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
                    End Using
                    ForeColorBrush = Brushes.Black
                Else
                    ForeColorBrush = Brushes.Black
                End If
            Else
                ' Unfocused drop-down rows alternate, with even indices tinted and odd ones white:
                ' index 2 is tinted and index 3 is white. The edit-box part is white. Categories
                ' with Status False are written in gray.
                If (e.State And DrawItemState.ComboBoxEdit) = 0 Then
                    If e.Index Mod 2 = 0 Then
                        BackColorBrush = New SolidBrush(BackColorNormal)
                    Else
                        BackColorBrush = Brushes.White
                    End If
                Else
                    BackColorBrush = Brushes.White
                End If
                e.Graphics.FillRectangle(BackColorBrush, New Rectangle(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
                ' Brushes.White is a shared system brush, so only the brush created here is
                ' disposed.
                If Not BackColorBrush Is Brushes.White Then BackColorBrush.Dispose()
                If Cat.Status = True Then ForeColorBrush = Brushes.Black Else ForeColorBrush = Brushes.Gray
            End If

            'Desenhando quadrado indicativo:
            If Not CmbCategorias.Items(e.Index).Cor = Categoria.eCor.TODAS Then
                Using CorBrush As New SolidBrush(Sistema.Cores(CmbCategorias.Items(e.Index).Cor))
                    e.Graphics.FillRectangle(CorBrush, e.Bounds.Left + 2, e.Bounds.Top + (e.Bounds.Bottom - e.Bounds.Top) \ 2 - 7, 14, 14)
                End Using
                Using LuzPen As New Pen(Color.FromArgb(100, 255, 255, 255))
                    e.Graphics.DrawRectangle(LuzPen, e.Bounds.Left + 3, e.Bounds.Top + (e.Bounds.Bottom - e.Bounds.Top) \ 2 - 6, 13, 13)
                End Using
                Using BordaPen As New Pen(Sistema.Borders(CmbCategorias.Items(e.Index).Cor))
                    e.Graphics.DrawRectangle(BordaPen, e.Bounds.Left + 2, e.Bounds.Top + (e.Bounds.Bottom - e.Bounds.Top) \ 2 - 7, 14, 14)
                End Using
            Else
                ' Each My.Resources access returns a new Image, so disposing it here leaves the
                ' resource usable for the next draw.
                Using AllImage As Image = My.Resources.all
                    e.Graphics.DrawImage(AllImage, e.Bounds.Left + 2, e.Bounds.Top + (e.Bounds.Bottom - e.Bounds.Top) \ 2 - AllImage.Height \ 2, 15, 15)
                End Using
            End If

            'Escrevendo
            e.Graphics.DrawString(Cat.Descricao, mFont, ForeColorBrush, e.Bounds.X + 25, e.Bounds.Top + (e.Bounds.Bottom - e.Bounds.Top) / 2 - e.Graphics.MeasureString(CmbCategorias.Items(e.Index).Descricao, mFont).Height / 2)
            e.DrawFocusRectangle()
        End If
        mFont.Dispose()
    End Sub

    '------------------------------------------------------------------------------------------------
    '---------------- CONTROLE DO PAINEL LATERAL ESQUERDO: PANELLETRAS ----------------
    '------------------------------------------------------------------------------------------------

    'Quando o usuário clica sobre qualquer letra no painel lateral esquerdo, isso ocorre.
    Private Sub LblLetras_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblA.Click, LblB.Click, LblOutros.Click, LblZ.Click, LblY.Click, LblX.Click, LblW.Click, LblV.Click, LblU.Click, LblT.Click, LblS.Click, LblR.Click, LblQ.Click, LblP.Click, LblO.Click, LblN.Click, LblM.Click, LblL.Click, LblK.Click, LblJ.Click, LblI.Click, LblH.Click, LblG.Click, LblF.Click, LblE.Click, LblD.Click, LblC.Click
        ' Picking a letter switches the top strip back to Contatos, because only that region
        ' filters by letter.
        Me.SelectedLabel = sender
        If Not ButtonsTop.SelectedRegion.Name = "Contatos" Then
            ButtonsTop.SelectedRegion = ButtonsTop.Regions(0)
        End If
        Carregar_Contatos()
    End Sub

    Private Sub LblLetras_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblA.MouseEnter, LblB.MouseEnter, LblOutros.MouseEnter, LblZ.MouseEnter, LblY.MouseEnter, LblX.MouseEnter, LblW.MouseEnter, LblV.MouseEnter, LblU.MouseEnter, LblT.MouseEnter, LblS.MouseEnter, LblR.MouseEnter, LblQ.MouseEnter, LblP.MouseEnter, LblO.MouseEnter, LblN.MouseEnter, LblM.MouseEnter, LblL.MouseEnter, LblK.MouseEnter, LblJ.MouseEnter, LblI.MouseEnter, LblH.MouseEnter, LblG.MouseEnter, LblF.MouseEnter, LblE.MouseEnter, LblD.MouseEnter, LblC.MouseEnter
        sender.ForeColor = COLOR_LABEL_HIGHLIGHT
    End Sub
    Private Sub LblLetras_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblA.MouseLeave, LblB.MouseLeave, LblOutros.MouseLeave, LblZ.MouseLeave, LblY.MouseLeave, LblX.MouseLeave, LblW.MouseLeave, LblV.MouseLeave, LblU.MouseLeave, LblT.MouseLeave, LblS.MouseLeave, LblR.MouseLeave, LblQ.MouseLeave, LblP.MouseLeave, LblO.MouseLeave, LblN.MouseLeave, LblM.MouseLeave, LblL.MouseLeave, LblK.MouseLeave, LblJ.MouseLeave, LblI.MouseLeave, LblH.MouseLeave, LblG.MouseLeave, LblF.MouseLeave, LblE.MouseLeave, LblD.MouseLeave, LblC.MouseLeave
        ' Leaving a label keeps the highlight when it is the selected one.
        If Not sender Is Me.SelectedLabel Then
            sender.ForeColor = COLOR_LABEL_NORMAL
        End If
    End Sub
    '------------------------------------------------------------------------------------------------
    '---------------- CONTROLE DO PAINEL SUPERIOR:  PanelTop ----------------
    '------------------------------------------------------------------------------------------------
    Private Sub PanelTop_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelTop.Paint
        ' Draws a two-pixel bottom edge, white on the last row and dark gray above it, plus a
        ' separator line on each side of the category combo.
        Dim LinePen1 As Pen = New Pen(Color.FromArgb(&HFFE3E9EF))

        'Desenhando linha inferior:
        e.Graphics.DrawLine(Pens.White, 0, sender.Height - 1, sender.Width, sender.Height - 1)
        e.Graphics.DrawLine(Pens.DarkGray, 0, sender.Height - 2, sender.Width, sender.Height - 2)

        'Desenhando linha vertical: (CmbCategorias.Left - 1)
        e.Graphics.DrawLine(LinePen1, CmbCategorias.Left - 1, 0, CmbCategorias.Left - 1, sender.Height - 3)
        e.Graphics.DrawLine(LinePen1, CmbCategorias.Left + CmbCategorias.Width, 0, CmbCategorias.Left + CmbCategorias.Width, sender.Height - 3)
        LinePen1.Dispose()
    End Sub
    '------------------------------------------------------------------------------------------------
    '---------------- CONTROLE DO COMBOBOX DE CATEGORIAS: CmbCategorias ----------------
    '------------------------------------------------------------------------------------------------
    Private Sub CmbCategorias_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCategorias.SelectedIndexChanged
        ' Changing the category reloads the list, and also the calendar's bolded birthdays while
        ' it is open, since both depend on the category.
        Me.SelectedCategoria = CmbCategorias.SelectedItem
        Atualizar()
        If Calendar.Visible Then
            Atualizar_Calendario()
        End If
    End Sub
    '------------------------------------------------------------------------------------------------
    '---------------- ROTINAS PARA PREENCHER O PAINEL STATUS BAR ----------------
    '------------------------------------------------------------------------------------------------
    Private Sub Carregar_Licenca()
        LblSistema.Text = "AlreTia PRO 2014.3.2"
        LblCopyright.Text = "Copyright © 2015 - Calravan Sistemas"
        ' The status bar shows the registered or the trial text according to
        ' Sistema.Verificar_Licenca.
        If Sistema.Verificar_Licenca() Then LblVersao.Text = My.Resources.Strings.VERSAO_REGISTRADA Else LblVersao.Text = My.Resources.Strings.VERSAO_TESTES
    End Sub
    '------------------------------------------------------------------------------------------------
    '---------------- CONTROLE DAS CATEGORIAS: COMBOBOX E BANCO DE DADOS ----------------
    '------------------------------------------------------------------------------------------------
    Private Sub Carregar_Categorias()
        ' Two fixed entries come first. Index 0 stands for all categories, with Codigo -1 and the
        ' TODAS color that DrawItem turns into the image. Index 1 is for contacts without a
        ' category. After them, only categories with Status True are read from the database.
        CmbCategorias.Items.Clear()

        Dim Cat As New Categoria
        Cat.Codigo = -1
        Cat.Descricao = My.Resources.Strings.TODAS.ToUpper
        Cat.Cor = Categoria.eCor.TODAS
        Cat.Status = True

        CmbCategorias.Items.Add(Cat)

        Cat = New Categoria
        Cat.Codigo = Nothing
        Cat.Descricao = My.Resources.Strings.SEM_CATEGORIA.ToUpper
        Cat.Cor = Categoria.eCor.NENHUMA
        Cat.Status = True

        CmbCategorias.Items.Add(Cat)

        Try
            Dim DataResults As DataSet = Categorias.GetByStatus(CBool(1))                              'Busco as categorias no DB
            For Each Reader As DataRow In DataResults.Tables(0).Rows    'Percorro todas as linhas retornadas pelo DB
                Cat = New Categoria
                Cat.Codigo = CInt(Reader("Codigo"))
                Cat.Descricao = Reader("Descricao").ToString.ToUpper
                Cat.Cor = CSByte(Reader("Cor"))
                Cat.Status = CBool(Reader("Status"))
                CmbCategorias.Items.Add(Cat)
            Next
        Catch ex As Exception
            ' On a database error the message is shown and the combo keeps only the two fixed
            ' entries.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
        End Try
    End Sub
    '------------------------------------------------------------------------------------------------
    '---------------- CONTROLE DA LISTA DE CONTATOS: LSTCONTATOS ----------------
    '------------------------------------------------------------------------------------------------
    Private Sub Carregar_Contatos()
        ' Clears the list, then picks the query and the list style from the selected top region.
        ' Any failure, including one from the database, is reported in a message box.
        Try
            LstContatos.Items.Clear()
            LstContatos.ClearSelectedIndex()
            If ButtonsTop.SelectedRegion.Name = "Contatos" Then
                ' When a search has cleared the letter, the Contatos region falls back to the last
                ' letter, which also highlights it again.
                If Me.SelectedLabel Is Nothing Then Me.SelectedLabel = LastSelectedLabel
                LstContatos.Style = DoubleBufferedListBox.eStyle.NORMAL
                ' The letter label's own text is the filter passed to the query.
                Preencher_Contatos(Contatos.GetByLetraAndCategoria(Me.SelectedLabel.Text, Me.SelectedCategoria.Codigo))
            ElseIf ButtonsTop.SelectedRegion.Name = "Historico" Then
                LstContatos.Style = DoubleBufferedListBox.eStyle.HISTORICO
                Preencher_Contatos(Contatos.GetRecentes(Me.SelectedCategoria.Codigo))
            ElseIf ButtonsTop.SelectedRegion.Name = "Favoritos" Then
                LstContatos.Style = DoubleBufferedListBox.eStyle.FAVORITOS
                Preencher_Contatos(Contatos.GetFavoritos(Me.SelectedCategoria.Codigo))
            ElseIf ButtonsTop.SelectedRegion.Name = "Aniversariantes" Then
                LstContatos.Style = DoubleBufferedListBox.eStyle.NORMAL
                ' Birthdays are listed for DataAniversariantes, which is today unless a day was
                ' picked in the calendar.
                Preencher_Contatos(Contatos.GetBirthdays(DataAniversariantes, Me.SelectedCategoria.Codigo))
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
        End Try
    End Sub
    Private Sub LstContatos_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstContatos.DoubleClick
        Visualizar_Contato()
    End Sub
    Private Sub LstContatos_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles LstContatos.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' A right-click first selects the row under the pointer. Over empty space
            ' IndexFromPoint gives -1, which clears the selection, so no menu opens. The context
            ' menu opens only in the Contatos region.
            LstContatos.SelectedIndex = LstContatos.IndexFromPoint(e.X, e.Y)
            If Not LstContatos.SelectedItem Is Nothing Then
                If ButtonsTop.SelectedRegion.Name = "Contatos" Then
                    ContatosMenuStrip.Show(LstContatos, e.Location)
                ElseIf ButtonsTop.SelectedRegion.Name = "Historico" Then
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. It polls every 100 ms and leaves without searching once the box
    ''' is empty or Abortar_Thread has cleared LastModified. After a search it clears the letter, and
    ''' clears LastModified unless a keystroke came during the search, in which case it waits again.
    ''' </summary>
    Public Sub ThreadPesquisar_Run()
        Do
            If Not LastModified = Nothing And Not Texto_Pesquisar().Trim = String.Empty Then
                ' Inicio is a snapshot of the keystroke time. A key typed during the search
                ' changes LastModified, the check below sees the difference, and the loop starts a
                ' fresh 750 ms wait. For example, typing at 0 ms starts a search near 800 ms; a
                ' key at 900 ms means the next search runs near 1650 ms.
                Dim Inicio As DateTime = LastModified
                Dim Interval As TimeSpan = New TimeSpan(Now.Ticks - Inicio.Ticks)
                ' Checking every 100 ms against a 750 ms quiet period makes fast typing trigger
                ' one search rather than one per key.
                If Interval.TotalMilliseconds >= 750 Then
                    Pesquisar_Contatos()
                    ' Clearing the letter and selecting Contatos leaves the state that Atualizar
                    ' reads as search results.
                    Selected_Label_Nothing()
                    If LastModified = Inicio Then
                        LastModified = Nothing
                        Exit Do
                    End If
                Else
                    Thread.Sleep(100)
                End If
            Else
                Exit Do
            End If
        Loop
    End Sub

    ''' <summary>
    ''' The search box's text, read on the UI thread when the search worker asks for it.
    ''' </summary>
    Private Function Texto_Pesquisar() As String
        If Me.InvokeRequired Then
            ' Invoke blocks the worker until the UI thread returns the text.
            Return CStr(Me.Invoke(New Func(Of String)(AddressOf Texto_Pesquisar)))
        Else
            Return TxtPesquisar.Text
        End If
    End Function

    Public Sub Pesquisar_Contatos()
        Try
            ' Runs on the worker. It searches by the trimmed text within the current category,
            ' then returns the icon to the idle search state.
            Preencher_Contatos(Contatos.SearchByNome(Texto_Pesquisar().Trim, Me.SelectedCategoria.Codigo))
            Imagem_Pesquisar(eImagemPesquisar.PESQUISAR)
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Imagem_Pesquisar(eImagemPesquisar.PESQUISAR)
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
        End Try
    End Sub

    ''' <summary>
    ''' Idle state: find icon, white box, default cursor. Busy state: cancel icon, tinted box, hand
    ''' cursor over the icon. Both threads call this method, so it marshals itself through Invoke
    ''' when needed.
    ''' </summary>
    Private Sub Imagem_Pesquisar(ByVal Value As eImagemPesquisar)
        If Me.InvokeRequired Then
            Me.Invoke(New DelegateImagemPesquisar(AddressOf Imagem_Pesquisar), Value)
        Else
            If Value = eImagemPesquisar.PESQUISAR Then
                PicPesquisar.Image = My.Resources.find_icon
                TxtPesquisar.BackColor = Color.White
                PanelPesquisar.BackColor = Color.White
                PicPesquisar.Cursor = Cursors.Default
            Else
                PicPesquisar.Image = My.Resources.cancel_icon
                TxtPesquisar.BackColor = Color.FromArgb(&HFFEBFAEB)
                PanelPesquisar.BackColor = Color.FromArgb(&HFFEBFAEB)
                PicPesquisar.Cursor = Cursors.Hand
            End If
            ' Tag records the state that PicPesquisar_Click and Preparar_Pesquisa test. Refresh
            ' repaints the top panel at once.
            PicPesquisar.Tag = Value
            PanelTop.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' The worker calls this after a search; Invoke moves the work to the UI thread.
    ''' </summary>
    Public Sub Selected_Label_Nothing()
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf Selected_Label_Nothing))
        Else
            Me.SelectedLabel = Nothing
            ButtonsTop.SelectedRegion = ButtonsTop.Regions(0)
        End If
    End Sub

    ''' <summary>
    ''' Replaces the list contents, marshalling to the UI thread when needed. The parameter shares
    ''' its name with the Contatos field, so inside this method Contatos means the list passed in.
    ''' </summary>
    Private Sub Preencher_Contatos(ByRef Contatos As List(Of Contato))
        If Me.InvokeRequired Then
            Me.Invoke(New DelegatePreencherContatos(AddressOf Preencher_Contatos), Contatos)
        Else
            LstContatos.Items.Clear()
            For Each Obj As Contato In Contatos
                ' Photo bytes become a thumbnail through Sistema.ToImage, and the bytes are
                ' dropped, so each list item keeps only the image used for drawing.
                If Not Obj.Foto Is Nothing Then
                    Obj.T_Thumbnail = Sistema.ToImage(Obj.Foto)
                    Obj.Foto = Nothing
                End If
                LstContatos.Items.Add(Obj)
            Next
        End If
    End Sub

    Private Sub TxtPesquisar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPesquisar.TextChanged
        ' Every edit goes through Preparar_Pesquisa, including the clearing done by
        ' Abortar_Thread.
        Preparar_Pesquisa()
    End Sub
    Private Sub PicPesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicPesquisar.Click
        ' The icon acts as a cancel button only while a search is pending.
        If PicPesquisar.Tag = eImagemPesquisar.CANCELAR Then
            Abortar_Thread()
        End If
    End Sub
    Public Sub Preparar_Pesquisa()
        ' Each call moves LastModified forward. That pushes back a running worker's 750 ms
        ' deadline instead of starting a second thread.
        LastModified = Now

        If Not TxtPesquisar.Text.Trim = String.Empty Then
            ' A new background thread is created only when none is alive, and a background thread
            ' does not keep the process running once the windows close.
            If Not ThreadPesquisar.IsAlive Then
                ThreadPesquisar = New Thread(AddressOf ThreadPesquisar_Run)
                ThreadPesquisar.IsBackground = True
                ThreadPesquisar.Start()
            End If
            Imagem_Pesquisar(eImagemPesquisar.CANCELAR)
        Else
            ' Emptying the box, or leaving only spaces, cancels a pending search. When no search
            ' is pending, nothing happens and the list stays as it is.
            If PicPesquisar.Tag = eImagemPesquisar.CANCELAR Then
                Abortar_Thread()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Stops the worker, empties the box and clears LastModified before restoring the idle icon. If
    ''' the box still held text, emptying it raises TextChanged, which re-enters this method through
    ''' Preparar_Pesquisa because the Tag still reads CANCELAR.
    ''' </summary>
    Public Sub Abortar_Thread()
        Try
            ThreadPesquisar.Abort()
            TxtPesquisar.Text = String.Empty
            LastModified = Nothing
            Imagem_Pesquisar(eImagemPesquisar.PESQUISAR)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
        End Try
    End Sub
    Private Sub Visualizar_Contato()
        If Not Me.LstContatos.SelectedItem Is Nothing Then
            Try
                ' The access is recorded before the contact opens. If recording fails, the error
                ' is shown and the contact still opens.
                Contatos.UpdateAcesso(LstContatos.SelectedItem.Codigo)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
            End Try
            ' The selected item's Nome is handed to the contact dialog's default instance before
            ' it is shown. Afterwards the list is refreshed, since the contact may have changed.
            FrmContatos.Nome = LstContatos.SelectedItem.Nome
            FrmContatos.ShowDialog()
            FrmContatos.Dispose()
            Atualizar()

        End If
    End Sub
    Private Sub Atualizar_Categorias()
        ' The combo is rebuilt with new Categoria objects, so the previous choice is found again
        ' by Codigo rather than by reference. If no entry matches, for example a category now
        ' inactive, the all-categories entry at index 0 is selected.
        Carregar_Categorias()
        Dim Encontrado As Boolean = False
        For Each Item As Categoria In CmbCategorias.Items
            If Item.Codigo = SelectedCategoria.Codigo Then
                CmbCategorias.SelectedItem = Item
                Encontrado = True
                Exit For
            End If
        Next
        If Not Encontrado Then CmbCategorias.SelectedIndex = 0
    End Sub
    Private Sub Atualizar()
        ' No letter in the Contatos region is the state a finished search leaves, so the search
        ' runs again from the box text. Every other case reloads through Carregar_Contatos.
        If ButtonsTop.SelectedRegion.Name = "Contatos" Then
            If Me.SelectedLabel Is Nothing Then
                Preparar_Pesquisa()
            Else
                Carregar_Contatos()
            End If
        Else
            Carregar_Contatos()
        End If
    End Sub
    '------------------------------------------------------------------------------------------------
    '---------------- CONTROLE DO CALENDÁRIO: CALENDAR E DATAANIVERSARIANTES ----------------
    '------------------------------------------------------------------------------------------------
    Private Sub BtnDataAniversariantes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnDataAniversariantes.Click
        If Calendar.Visible = False Then
            ' The calendar spans from 1 January of last year to 31 December of next year, and its
            ' bolded birthdays are refreshed before it appears.
            Calendar.MinDate = New DateTime(Year(Today) - 1, 1, 1)
            Calendar.MaxDate = New DateTime(Year(Today) + 1, 12, 31)
            Atualizar_Calendario()
            Calendar.Visible = True
        Else
            Calendar.Visible = False
        End If
    End Sub
    Private Sub Calendar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Calendar.LostFocus
        ' Losing focus and a double-click both close the calendar.
        Calendar.Visible = False
    End Sub

    Private Sub Calendar_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles Calendar.DateSelected
        ' Dates picked while another region is selected are ignored.
        If ButtonsTop.SelectedRegion.Name = "Aniversariantes" Then      'REGIÃO: ANIVERSÁRIO
            Me.DataAniversariantes = Calendar.SelectionStart

            ' Today, yesterday and tomorrow are shown as words; other dates use the DATE_FORMAT
            ' resource string.
            If Me.DataAniversariantes = Today Then
                LblDataAniversariantes.Text = My.Resources.Strings.HOJE.ToUpper
            ElseIf Me.DataAniversariantes = Today.AddDays(-1) Then
                LblDataAniversariantes.Text = My.Resources.Strings.ONTEM.ToUpper
            ElseIf Me.DataAniversariantes = Today.AddDays(1) Then
                LblDataAniversariantes.Text = My.Resources.Strings.AMANHA.ToUpper
            Else
                LblDataAniversariantes.Text = Strings.Format(Me.DataAniversariantes, My.Resources.Strings.DATE_FORMAT)
            End If

            Carregar_Contatos()
        End If
    End Sub

    Private Sub Calendar_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Calendar.DoubleClick
        Calendar.Visible = False
    End Sub
    '------------------------------------------------------------------------------------------------
    '---------------- CONTROLE DA CAIXA DE TEXTO PESQUISAR ----------------
    '------------------------------------------------------------------------------------------------
    Private Sub LblDigite_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblDigite.Click
        ' LblDigite is a hint lying over the search box. Clicking it focuses the box, focus hides
        ' it, and it returns when the box loses focus while empty. A box holding only spaces keeps
        ' it hidden.
        TxtPesquisar.Focus()
    End Sub
    Private Sub TxtPesquisar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPesquisar.GotFocus
        LblDigite.Visible = False
    End Sub

    Private Sub TxtPesquisar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPesquisar.LostFocus
        If TxtPesquisar.Text = String.Empty Then LblDigite.Visible = True
    End Sub
    '------------------------------------------------------------------------------------------------
    '---------------- CONTROLE DO PAINEL DE LETRAS: PanelLetras ----------------
    '------------------------------------------------------------------------------------------------

    Private Sub PicLetras_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelLetras.Paint
        ' Draws the glow image 10 pixels left of and 8 above the selected label, 47 units square
        ' scaled to the screen DPI by Sistema.GetMeasureDPI. The SelectedLabel setter invalidates
        ' the matching area.
        If Not SelectedLabel Is Nothing Then
            e.Graphics.DrawImage(My.Resources.effect, SelectedLabel.Left - 10, SelectedLabel.Top - 8, Sistema.GetMeasureDPI(47, e.Graphics.DpiX), Sistema.GetMeasureDPI(47, e.Graphics.DpiY))
        End If
    End Sub

    Private Sub Atualizar_Calendario()
        Try
            ' Reads the distinct birthday month and day pairs for the current category and sets
            ' them as dates bolded every year. Errors only go to the console, so the calendar
            ' keeps its previous bolded dates.
            Dim DataResults As DataSet = Contatos.GetDistinctBirthdays(Me.SelectedCategoria.Codigo)
            Dim Datas As New List(Of DateTime)
            For Each Row As DataRow In DataResults.Tables(0).Rows
                ' Only month and day matter for AnnuallyBoldedDates, so the current year is used
                ' to build each date. A day that does not exist in that year, such as day 29 of
                ' month 2 in a non-leap year, is skipped.
                If CInt(Row("Dia")) <= DateTime.DaysInMonth(Year(Today), CInt(Row("Mes"))) Then
                    Datas.Add(New DateTime(Year(Today), CInt(Row("Mes")), CInt(Row("Dia"))))
                End If
            Next
            Calendar.AnnuallyBoldedDates = Datas.ToArray
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try
    End Sub

    Private Sub Bloquear_Sistema()
        Try
            Dim Bloqueio As Boolean = False

            ' Record 1 from Passaporte decides the path. With no row, FrmBloquear opens in its
            ' NORMAL state and the lock goes ahead only if it returns OK. With a row, the lock
            ' starts at once.
            Dim DataResults As DataSet = Passaporte.GetByCodigo(CByte(1))
            With DataResults.Tables(0)
                If .Rows.Count = 0 Then
                    FrmBloquear.State = FrmBloquear.eState.NORMAL
                    If FrmBloquear.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Bloqueio = True
                    End If
                    FrmBloquear.Dispose()
                Else
                    Bloqueio = True
                End If
            End With

            ' Locking hides this window, shows FrmBloqueado centered on where this window was,
            ' then closes this window. A window at (100, 100) sized 800x600 and a 300x200 lock
            ' form give (350, 300).
            If Bloqueio Then
                Me.Hide()
                FrmBloqueado.Show()
                FrmBloqueado.Location = New Point(Me.Left + (Me.Width / 2) - (FrmBloqueado.Width / 2), Me.Top + (Me.Height / 2) - (FrmBloqueado.Height / 2))
                Me.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
        End Try
    End Sub

    Private Sub BtnOpcoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOpcoes.Click
        ' On OK a new main window replaces this one, so Form_Load reads the changed settings,
        ' including ViewType. It becomes the default instance that FrmImprimir reads.
        If FrmOpcoes.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.Hide()
            Dim Form As New FrmPrincipal
            My.Forms.m_FrmPrincipal = Form
            Form.Show()
            Me.Close()
        End If
        ' FrmOpcoes is disposed whether or not OK was chosen.
        FrmOpcoes.Dispose()
    End Sub

    Private Sub BtnSobre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSobre.Click
        FrmSobre.ShowDialog()
        FrmSobre.Dispose()
    End Sub
    Private Sub VisualizarContatoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VisualizarContatoToolStripMenuItem.Click
        Visualizar_Contato()
    End Sub
    Private Sub ExcluirContatoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExcluirContatoToolStripMenuItem.Click
        Deletar_Contato()
    End Sub
    Private Sub Deletar_Contato()
        If Not Me.LstContatos.SelectedItem Is Nothing Then
            Try
                ' DefaultButton2 makes No the default answer. After a deletion, Atualizar reloads
                ' the list or reruns the search shown in it.
                If MsgBox(My.Resources.Strings.QUESTION_EXCLUIR, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "AlreTia PRO 2014.3.2") = MsgBoxResult.Yes Then
                    Contatos.Delete(LstContatos.SelectedItem.Codigo)
                    Me.Atualizar()
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
            End Try
        End If
    End Sub

    Private Sub AtivaçãoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FrmKey.ShowDialog()
        FrmKey.Dispose()
        Carregar_Licenca()
    End Sub

    Private Sub LstContatos_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstContatos.SelectedIndexChanged

    End Sub
End Class
