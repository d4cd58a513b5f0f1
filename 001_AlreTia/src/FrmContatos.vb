' Edits one contact at a time in a tabbed form. The user types a name and presses Enter to look it
' up: a found contact puts the form in edit mode, and an unknown name puts it in insert mode.
' Confirming writes the fields, photo and phone list back through the Contatos business object.
' Button and field availability follows the Status property, which also keeps the last Inserir,
' Editar or Pronto mode in StatusAnterior, so saving, searching and error recovery can return to
' it. A search tab runs Data.Search or Data.GetAll on a BackgroundWorker and reports progress to a
' loading form through Invoke; picking a result reloads that contact by name. Phone rows live in a
' ListView whose Tags hold the phone objects, numbered 1..n with the first row as the default.
Imports SIC.Business
Imports Geral = SIC.Objects.Geral
Imports SIC.Objects
Imports SIC.Functions
Imports System.ComponentModel
Public Class FrmContatos

#Region "Declarações"

    ''' <summary>
    ''' Business objects for contacts, their phone rows and categories. Data also carries the
    ''' VerificarCNPJCPF flag that Trocar_CNPJCPF sets.
    ''' </summary>
    Private Data As New Contatos
    Private Telefones As New Contatos.Telefones
    Private Categorias As New Categorias

    ''' <summary>
    ''' _Status is the current mode shown in LblStatus. _StatusAnterior holds the last Inserir,
    ''' Editar or Pronto mode, and Gravar chooses between insert and update from it.
    ''' </summary>
    Private _Status As Geral.eStatus
    Private _StatusAnterior As Geral.eStatus
    ''' <summary>
    ''' Code of the loaded contact, 0 while none is loaded or for a new one. Gravar copies it into
    ''' the saved object and Excluir deletes by it.
    ''' </summary>
    Private _Codigo As UInteger = 0
    ''' <summary>
    ''' Name as last loaded from the database, or as preset by the caller before the form loads. It
    ''' is used to restore TxtNome when a rename is blank, rejected or cancelled.
    ''' </summary>
    Private _Nome As String = String.Empty
    ''' <summary>
    ''' Nothing means the contact has no photo. Limpar_Foto resets it, and Gravar writes photo bytes
    ''' only when it is set.
    ''' </summary>
    Private Foto As Contato.Photo = Nothing
    ''' <summary>
    ''' Light red background that marks an invalid date or CNPJ/CPF field and inactive categories in
    ''' the category list.
    ''' </summary>
    Private ErrorColor As Color = Color.FromArgb(255, 255, 225, 225)

#End Region

#Region "Sub-programas"

#Region "Estruturas"

    ''' <summary>
    ''' Turns the detail editors of both data tabs on or off together. TxtNome and the confirm,
    ''' cancel, delete and rename buttons are handled separately by the Status setter.
    ''' </summary>
    Public Sub Habilitar_Campos(ByVal Enabled As Boolean)

        CmbCategoria.Enabled = Enabled
        CmbTipo.Enabled = Enabled
        TxtDataNascimento.Enabled = Enabled
        TxtCNPJCPF.Enabled = Enabled
        TxtIERG.Enabled = Enabled

        BtnAdicionar.Enabled = Enabled
        BtnRemover.Enabled = Enabled

        TxtEndereco.Enabled = Enabled
        TxtNumero.Enabled = Enabled
        TxtBairro.Enabled = Enabled
        TxtCidade.Enabled = Enabled
        TxtUF.Enabled = Enabled
        TxtCEP.Enabled = Enabled

        TxtSite.Enabled = Enabled
        TxtObservacoes.Enabled = Enabled

        LblLimparFoto.Enabled = Enabled
        LblProcurarFoto.Enabled = Enabled

        BtnAbrirSite.Enabled = Enabled

        BtnTelefoneUp.Enabled = Enabled
        BtnTelefoneDown.Enabled = Enabled

    End Sub

    Private Property Codigo() As UInteger
        Get
            Return _Codigo
        End Get
        Set(ByVal value As UInteger)
            _Codigo = value
        End Set
    End Property

    Public Property Nome() As String
        Get
            Return _Nome
        End Get
        Set(ByVal value As String)
            _Nome = value
        End Set
    End Property

    Private Property Status() As Geral.eStatus
        Get
            Return _Status
        End Get
        Set(ByVal value As Geral.eStatus)

            ' Only the three editing-related modes are recorded, so busy or search modes never
            ' become StatusAnterior. For example, going from Editar to GRAVANDO records Editar,
            ' and a later change from GRAVANDO back to Editar leaves it unchanged. This lets
            ' Gravar and Confirmar see the mode that existed before the save.
            If _Status = Geral.eStatus.Inserir Or _Status = Geral.eStatus.Editar Or _Status = Geral.eStatus.Pronto Then
                StatusAnterior = _Status
            End If

            _Status = value

            ' Each call first resets the toolbar to a baseline where only search is available, so
            ' each case below enables just what its mode allows.
            BtnPesquisar.Enabled = True
            BtnTrocarNome.Enabled = False
            BtnConfirmar.Enabled = False
            BtnCancelar.Enabled = False
            BtnExcluir.Enabled = False

            ' The wait cursor is cleared here and the busy cases below turn it back on.
            Me.UseWaitCursor = False

            Select Case _Status

                ' Pronto waits for a name: only TxtNome is editable, and the details stay locked
                ' until Ler decides between insert and edit.
                Case Geral.eStatus.Pronto

                    LblStatus.Text = My.Resources.Strings.STATUS_PRONTO
                    TxtNome.Enabled = True
                    TxtNome.ReadOnly = False

                    Habilitar_Campos(False)

                Case Geral.eStatus.Inserir

                    LblStatus.Text = My.Resources.Strings.STATUS_INSERIR
                    BtnConfirmar.Enabled = True
                    BtnCancelar.Enabled = True

                    Habilitar_Campos(True)

                Case Geral.eStatus.Editar

                    ' Editar also allows delete and rename, since the contact already exists in
                    ' the database.
                    LblStatus.Text = My.Resources.Strings.STATUS_EDITAR
                    BtnConfirmar.Enabled = True
                    BtnCancelar.Enabled = True
                    BtnExcluir.Enabled = True
                    BtnTrocarNome.Enabled = True

                    Habilitar_Campos(True)

                Case Geral.eStatus.Localizar

                    LblStatus.Text = My.Resources.Strings.STATUS_LOCALIZAR

                    Habilitar_Campos(False)

                Case Geral.eStatus.LENDO

                    LblStatus.Text = My.Resources.Strings.STATUS_LENDO
                    Habilitar_Campos(False)
                    Me.UseWaitCursor = True

                Case Geral.eStatus.GRAVANDO

                    LblStatus.Text = My.Resources.Strings.STATUS_GRAVANDO
                    Habilitar_Campos(False)
                    Me.UseWaitCursor = True

                Case Geral.eStatus.EXCLUINDO
                    LblStatus.Text = My.Resources.Strings.STATUS_EXCLUINDO
                    Habilitar_Campos(False)
                    Me.UseWaitCursor = True

                Case Geral.eStatus.Localizando
                    ' While a search runs, the search button is disabled so it cannot start a
                    ' second BackgroundWorker.
                    LblStatus.Text = My.Resources.Strings.STATUS_LOCALIZANDO
                    Habilitar_Campos(False)
                    BtnPesquisar.Enabled = False
                    Me.UseWaitCursor = True

            End Select

        End Set
    End Property

    ''' <summary>
    ''' Readable from outside, but assigned only by the Status setter in this class.
    ''' </summary>
    Public Property StatusAnterior() As Geral.eStatus
        Get
            Return _StatusAnterior
        End Get
        Set(ByVal value As Geral.eStatus)
            _StatusAnterior = value
        End Set
    End Property

#End Region

#Region "Eventos"

    Private Sub Form_Load(ByVal sender As Object, e As EventArgs) Handles Me.Load

        ' The combo lists must be filled before their SelectedIndex is set to 0, because an empty
        ' list rejects index 0. Limpar_Foto then shows the placeholder picture.
        Carregar_Categorias()
        Carregar_Tipos()
        Carregar_Localizar()

        CmbCategoria.SelectedIndex = 0
        CmbTipo.SelectedIndex = 0
        CmbLocalizar.SelectedIndex = 0

        Limpar_Foto()

        ' Restores the saved CNPJ/CPF and IE/RG preferences. The Trocar calls apply the labels and
        ' the Data flag even when CheckedChanged did not fire because the value was unchanged.
        ChkCNPJCPF.Checked = My.Settings.CNPJCPF
        ChkIERG.Checked = My.Settings.IERG

        Trocar_CNPJCPF()
        Trocar_IERG()

        ' A caller can set Nome before showing the form to open that contact directly; otherwise
        ' the form waits in Pronto for a name.
        If Me.Nome <> String.Empty Then
            TxtNome.Text = Me.Nome
            Ler()
        Else
            Status = Geral.eStatus.Pronto
        End If

    End Sub

    Private Sub Form_Shown(ByVal sender As Object, e As EventArgs) Handles Me.Shown
        TxtNome.Focus()
    End Sub

    Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Form-wide shortcuts. Enter drives lookup, rename and field-to-field movement; Ctrl+Left
        ' and Ctrl+Right move between tabs; F1 opens the search tab; F4 starts a rename; Delete
        ' removes a phone; Escape closes, cancels a rename or asks whether to save.
        Select Case e.KeyCode

            Case Keys.Enter
                If TxtNome.Focused Then
                    ' In Pronto, Enter looks up the typed name. A name of only spaces is cleared
                    ' first, so Ler searches for an empty string and, if nothing is found, rejects
                    ' it as shorter than 3 characters.
                    If Status = Geral.eStatus.Pronto Then
                        If TxtNome.Text.Trim = "" Then
                            TxtNome.Text = ""
                        End If
                        Ler()
                    ElseIf (Status = Geral.eStatus.Inserir Or Status = Geral.eStatus.Editar) AndAlso TxtNome.ReadOnly = False Then
                        Try
                            If TxtNome.Text.Trim = "" Then
                                TxtNome.Text = Nome
                            End If
                            If TxtNome.Text.Trim.Length() < 3 Then
                                Throw New Exception(My.Resources.Strings.NOME_INVALIDO)
                            End If
                            TxtNome.Text = TxtNome.Text.Trim
                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "AlreTia PRO 2014.3.2")
                            TxtNome.Text = Nome
                        End Try
                        TxtNome.ReadOnly = True
                        TxtNome.BackColor = Color.WhiteSmoke
                        CmbCategoria.Focus()
                    End If
                ElseIf LstResultados.Focused = True Then
                    Retornar_Item()
                Else
                    ' The observations box handles Enter itself: returning before SuppressKeyPress
                    ' lets the box receive the key.
                    If TxtObservacoes.Focused = True Then
                        Exit Sub
                    End If
                    ' In any other control, Enter acts like Tab and moves focus to the next
                    ' control.
                    SendKeys.Send("{TAB}")
                End If
                e.SuppressKeyPress = True

            Case Keys.Left
                If e.Control = True Then
                    ' The bounds checks keep the tab index within 0 to TabCount - 1, so Ctrl+Left
                    ' on the first tab does nothing.
                    If Telas.SelectedIndex > 0 Then
                        Telas.SelectedIndex -= 1
                    End If
                    e.SuppressKeyPress = True
                End If

            Case Keys.Right
                If e.Control = True Then
                    If Telas.SelectedIndex < Telas.TabCount - 1 Then
                        Telas.SelectedIndex += 1
                    End If
                    e.SuppressKeyPress = True
                End If

            Case Keys.F1
                ' F1 works only from the name field. Tab 2 is the search tab, and selecting it
                ' switches Status to Localizar through Telas_SelectedIndexChanged.
                If TxtNome.Focused = True Then
                    CmbLocalizar.SelectedIndex = 0
                    Telas.SelectedIndex = 2
                End If

            Case Keys.F4
                Trocar_Nome()

            Case Keys.Delete
                If LstTelefones.Focused = True Then
                    Remover_Telefone()
                End If

            Case Keys.Escape
                If Status = Geral.eStatus.Pronto Then
                    Me.Close()
                ElseIf Status = Geral.eStatus.Inserir Or Status = Geral.eStatus.Editar Then
                    ' Escape while renaming reverts to Nome and relocks the field, as Enter does
                    ' for a rejected name.
                    If TxtNome.Focused = True And TxtNome.ReadOnly = False Then
                        TxtNome.Text = Nome
                        TxtNome.ReadOnly = True
                        TxtNome.BackColor = Color.WhiteSmoke
                        CmbCategoria.Focus()
                    Else
                        ' The style sum is 2 + 1 + 32, and its button part 2 + 1 = 3 is the
                        ' Yes/No/Cancel set. Yes saves, No discards, and Cancel keeps editing.
                        Select Case MsgBox(My.Resources.Strings.QUESTION_GRAVAR, MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "AlreTia PRO 2014.3.2")
                            Case MsgBoxResult.Yes
                                Confirmar()
                            Case MsgBoxResult.No
                                Cancelar()
                        End Select
                    End If
                End If
                e.SuppressKeyPress = True

        End Select

    End Sub

    Private Sub Texto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNome.GotFocus, TxtDataNascimento.GotFocus, TxtCNPJCPF.GotFocus, TxtIERG.GotFocus, TxtEndereco.GotFocus, TxtNumero.GotFocus, TxtBairro.GotFocus, TxtCidade.GotFocus, TxtUF.GotFocus, TxtCEP.GotFocus, TxtSite.GotFocus, TxtLocalizar.GotFocus, TxtObservacoes.GotFocus
        ' Selecting the whole text on entry makes typing replace it. Because sender is typed
        ' Object, SelectAll is a late-bound call. The LblPressione hint appears only for the name
        ' field in Pronto.
        sender.SelectAll()
        If sender Is TxtNome Then
            If Status = Geral.eStatus.Pronto Then
                LblPressione.Visible = True
            End If
        End If
    End Sub

    Private Sub Texto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtNome.KeyPress, TxtDataNascimento.KeyPress, TxtCNPJCPF.KeyPress, TxtIERG.KeyPress, TxtEndereco.KeyPress, TxtNumero.KeyPress, TxtBairro.KeyPress, TxtCidade.KeyPress, TxtUF.KeyPress, TxtCEP.KeyPress, TxtSite.KeyPress, TxtObservacoes.KeyPress
    End Sub

    Private Sub Texto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNome.LostFocus, TxtDataNascimento.LostFocus, TxtCNPJCPF.LostFocus, TxtCEP.LostFocus
        ' Reformats the date, CNPJ/CPF and CEP when the user leaves them. The date and CNPJ/CPF
        ' get ErrorColor when the reformatted text fails validation, and the window colour when it
        ' passes or is empty.
        If sender Is TxtNome Then
            LblPressione.Visible = False
        ElseIf sender Is TxtDataNascimento Then
            If TxtDataNascimento.Text.Trim() <> "" Then
                ' The date-editing routine depends on the current language, and English uses its
                ' own variant.
                If Sistema.CurrentLanguage = Geral.eLanguage.INGLES Then
                    TxtDataNascimento.Text = Sistema.Functions.Data_Editada_EN(TxtDataNascimento.Text)
                Else
                    TxtDataNascimento.Text = Sistema.Functions.Data_Editada(TxtDataNascimento.Text)
                End If
                If IsDate(TxtDataNascimento.Text) Then
                    TxtDataNascimento.BackColor = SystemColors.Window
                Else
                    TxtDataNascimento.BackColor = ErrorColor
                End If
            Else
                TxtDataNascimento.BackColor = SystemColors.Window
            End If
        ElseIf sender Is TxtCNPJCPF Then
            ' With the CNPJ/CPF option off, the field is free text and is neither reformatted nor
            ' coloured.
            If My.Settings.CNPJCPF = True Then
                If TxtCNPJCPF.Text.Trim() <> "" Then
                    TxtCNPJCPF.Text = Sistema.Functions.CNPJCPF_Editado(TxtCNPJCPF.Text)
                    If Sistema.Functions.CNPJCPF_Correto(TxtCNPJCPF.Text) Then
                        TxtCNPJCPF.BackColor = SystemColors.Window
                    Else
                        TxtCNPJCPF.BackColor = ErrorColor
                    End If
                Else
                    TxtCNPJCPF.BackColor = SystemColors.Window
                End If
            End If
        ElseIf sender Is TxtCEP Then
            ' CEP formatting is applied only for the Portuguese language.
            If Sistema.CurrentLanguage = Geral.eLanguage.PORTUGUES Then
                TxtCEP.Text = Sistema.Functions.CEP_Editado(TxtCEP.Text)
            End If
        End If
    End Sub

    Private Sub BtnTrocarNome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTrocarNome.Click
        Trocar_Nome()
    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Cancelar()
    End Sub

    Private Sub BtnConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnConfirmar.Click
        Confirmar()
    End Sub

    Private Sub BtnFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFechar.Click
        Fechar()
    End Sub

    Private Sub BtnExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExcluir.Click
        Excluir()
    End Sub

    Private Sub Telas_SelectedIndexChanged(ByVal sender As Object, e As EventArgs) Handles Telas.SelectedIndexChanged
        ' Tab 0 holds the main data, tab 1 the address and tab 2 the search. Leaving the search
        ' tab returns Status to the mode saved when it was entered, and focus goes to the name
        ' only while it is still editable.
        Select Case Telas.SelectedIndex
            Case 0
                If Status = Geral.eStatus.Localizar Then
                    Status = StatusAnterior
                End If
                If TxtNome.ReadOnly = False Then
                    TxtNome.Focus()
                Else
                    CmbCategoria.Focus()
                End If
            Case 1
                If Status = Geral.eStatus.Localizar Then
                    Status = StatusAnterior
                End If
                TxtEndereco.Focus()
            Case 2
                ' Setting Localizar here records an Inserir, Editar or Pronto mode in
                ' StatusAnterior, ready for the return.
                Status = Geral.eStatus.Localizar
                TxtLocalizar.Focus()
        End Select
    End Sub

    Private Sub Telas_Paint(ByVal sender As Object, e As PaintEventArgs) Handles TabPagePrincipal.Paint
        ' Draws a two-line frame around PanelLimites: a gray rectangle 2 pixels outside and a
        ' white-smoke one 1 pixel outside. For example, a panel at (10, 10) sized 100 x 50 gets a
        ' gray rectangle at (8, 8) sized 103 x 53.
        e.Graphics.DrawRectangle(Pens.Gray, New Rectangle(PanelLimites.Left - 2, PanelLimites.Top - 2, PanelLimites.Width + 3, PanelLimites.Height + 3))
        e.Graphics.DrawRectangle(Pens.WhiteSmoke, New Rectangle(PanelLimites.Left - 1, PanelLimites.Top - 1, PanelLimites.Width + 1, PanelLimites.Height + 1))
    End Sub

    Private Sub BtnLocalizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLocalizar.Click
        CmbLocalizar.SelectedIndex = 0
        Telas.SelectedIndex = 2
    End Sub

    Private Sub BtnPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPesquisar.Click
        Try

            ' Starts an asynchronous search with the text in TxtLocalizar. Localizar_DoWork runs
            ' on the worker thread, and Localizar_RunWorkerCompleted fills the result list and
            ' returns to Localizar.
            Status = Geral.eStatus.Localizando
            BtnPesquisar.Enabled = False

            FrmCarregando.Style = ProgressBarStyle.Continuous
            FrmCarregando.Status = My.Resources.Strings.CARREGANDO_ITENS
            FrmCarregando.Show()
            ' Centres the loading form over this one. For example, Left 100 and Width 800 with a
            ' 300-wide loading form gives X = 100 + (400 - 150) = 350.
            FrmCarregando.Location = New Point(Me.Left + (Me.Width / 2 - FrmCarregando.Width / 2), Me.Top + (Me.Height / 2 - FrmCarregando.Height / 2))

            Dim worker As New BackgroundWorker

            AddHandler worker.DoWork, AddressOf Localizar_DoWork
            AddHandler worker.RunWorkerCompleted, AddressOf Localizar_RunWorkerCompleted
            worker.RunWorkerAsync(TxtLocalizar.Text)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "AlreTia PRO 2014.3.2")
            TxtLocalizar.Focus()
            ' If starting the worker fails, the form goes back to search mode so the search button
            ' is available again.
            Status = Geral.eStatus.Localizar
        End Try
    End Sub

    Private Sub LstResultados_SelectedIndexChanged(ByVal sender As Object, e As EventArgs) Handles LstResultados.SelectedIndexChanged
        ' The hint to choose an item shows only when the list has focus and the selected row
        ' carries a positive contact code in its Tag; the no-results row has no Tag set.
        LblEscolherItem.Visible = False
        If LstResultados.SelectedItems.Count > 0 Then
            If LstResultados.Focused = True And Val(LstResultados.SelectedItems.Item(0).Tag) > 0 Then
                LblEscolherItem.Visible = True
            End If
        End If
    End Sub

    Private Sub LstResultados_DoubleClick(ByVal sender As Object, e As EventArgs) Handles LstResultados.DoubleClick
        Retornar_Item()
    End Sub

    Private Sub LblEscolherItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblEscolherItem.Click
        Retornar_Item()
    End Sub

    Private Sub LblVoltar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblVoltar.Click
        Voltar()
    End Sub

#End Region

#Region "Funções"

    ''' <summary>
    ''' Looks up the trimmed TxtNome text with Data.GetByNome and fills the form from the first row
    ''' returned. If no row comes back, the text is accepted as the name of a new contact. Either
    ''' way the name field is locked afterwards and Status becomes Editar or Inserir.
    ''' </summary>
    Public Sub Ler()

        Try

            Status = Geral.eStatus.LENDO

            Dim dsContatos As DataSet = Data.GetByNome(TxtNome.Text.Trim)
            With dsContatos.Tables(0)

                If .Rows.Count > 0 Then

                    Codigo = CUInt(.Rows(0).Item("Codigo"))
                    Nome = CStr(.Rows(0).Item("Nome"))
                    TxtNome.Text = CStr(.Rows(0).Item("Nome"))

                    ' Categories are matched by code against the combo's items. A missing code
                    ' leaves a placeholder text with the stored code, so code 7 shows the
                    ' not-found message followed by " (7)".
                    Dim categoria_encontrada As Boolean = False
                    For Each categoria As Categoria In CmbCategoria.Items
                        If categoria.Codigo = .Rows(0).Item("Categoria") Then
                            categoria_encontrada = True
                            CmbCategoria.SelectedItem = categoria
                            Exit For
                        End If
                    Next

                    ' Type codes 0 and 1 come from Carregar_Tipos; an unmatched code leaves the
                    ' previous selection in place.
                    For Each tipo As SIC.Objects.DefaultItem In CmbTipo.Items
                        If tipo.Codigo = .Rows(0).Item("Tipo") Then
                            CmbTipo.SelectedItem = tipo
                            Exit For
                        End If
                    Next

                    If categoria_encontrada = False Then
                        CmbCategoria.Text = My.Resources.Strings.CATEGORIA_NOT_FOUND & " (" & .Rows(0).Item("Categoria") & ")"
                    End If

                    ' A null birth date leaves the field as it was, which is empty after
                    ' Limpar_Campos or on a fresh form.
                    If .Rows(0).Item("DataNascimento") IsNot DBNull.Value Then
                        TxtDataNascimento.Text = Format(.Rows(0).Item("DataNascimento"), My.Resources.Strings.DATE_FORMAT)
                    End If

                    TxtCNPJCPF.Text = CStr(.Rows(0).Item("CNPJCPF"))
                    TxtIERG.Text = CStr(.Rows(0).Item("IERG"))
                    TxtEndereco.Text = CStr(.Rows(0).Item("Endereco"))
                    TxtNumero.Text = CStr(.Rows(0).Item("Numero"))
                    TxtCidade.Text = CStr(.Rows(0).Item("Cidade"))
                    TxtBairro.Text = CStr(.Rows(0).Item("Bairro"))
                    TxtUF.Text = CStr(.Rows(0).Item("UF"))
                    TxtCEP.Text = CStr(.Rows(0).Item("CEP"))
                    TxtSite.Text = CStr(.Rows(0).Item("Site"))
                    TxtObservacoes.Text = CStr(.Rows(0).Item("Observacoes"))

                    ' Stored photo bytes are turned into an image. Without a photo, Foto stays as
                    ' Limpar_Foto left it.
                    If .Rows(0).Item("Foto") IsNot DBNull.Value Then
                        Foto = New Contato.Photo
                        Foto.Imagem = Sistema.ToImage(.Rows(0).Item("Foto"))
                        PicFoto.Image = Foto.Imagem
                    End If

                    ' Ler_Telefones appends to LstTelefones, so the list must already be empty, as
                    ' Limpar_Campos leaves it.
                    Ler_Telefones(.Rows(0).Item("Codigo"))

                    Status = Geral.eStatus.Editar

                Else

                    ' A new contact needs at least 3 characters after trimming. The exception goes
                    ' to the handler below, which returns the form to Pronto.
                    If TxtNome.Text.Trim.Length() < 3 Then
                        Throw New Exception(My.Resources.Strings.NOME_INVALIDO)
                    End If
                    TxtNome.Text = TxtNome.Text.Trim
                    Status = Geral.eStatus.Inserir

                End If

                TxtNome.ReadOnly = True
                TxtNome.BackColor = Color.WhiteSmoke
                CmbCategoria.Focus()

            End With

        Catch ex As Exception
            ' Any failure, including the short-name rule, clears the loaded code and name and
            ' returns to Pronto so the user can type again.
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "AlreTia PRO 2014.3.2")
            Codigo = 0
            Nome = String.Empty
            TxtNome.Focus()
            Status = Geral.eStatus.Pronto
        End Try

    End Sub

    ''' <summary>
    ''' Fills LstTelefones from the database rows for the given contact code, in the order returned.
    ''' Each row keeps its Contato.Telefone object in Tag, which Gravar later saves, and item number
    ''' 1 is drawn in navy as the default phone.
    ''' </summary>
    Public Sub Ler_Telefones(ByVal Contato As UInteger)
        Dim DsTelefones As DataSet = Telefones.GetByContato(Contato)
        For Each Row As DataRow In DsTelefones.Tables(0).Rows
            Dim Telefone As New Contato.Telefone
            Telefone.Item = Row.Item("Item")
            Telefone.Nome = Row.Item("Nome")
            Telefone.Numero = Row.Item("Telefone")
            Telefone.Email = Row.Item("Email")
            Telefone.Cargo = Row.Item("Cargo")
            Dim LstItem As ListViewItem = Me.LstTelefones.Items.Add(Telefone.Item)
            LstItem.SubItems.Add(Telefone.Nome)
            LstItem.SubItems.Add(Telefone.Numero)
            LstItem.SubItems.Add(Telefone.Email)
            LstItem.SubItems.Add(Telefone.Cargo)
            LstItem.Tag = Telefone
            If Telefone.Item = 1 Then
                LstItem.ForeColor = Color.Navy
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds a Contato from the form and inserts or updates it, depending on StatusAnterior.
    ''' Exceptions propagate to Confirmar or Fechar, which show them and restore the mode.
    ''' </summary>
    Public Sub Gravar()
        Try

            ' Setting GRAVANDO from Inserir or Editar stores that mode in StatusAnterior, which
            ' the branch below reads.
            Status = Geral.eStatus.GRAVANDO

            Dim Contato As New SIC.Objects.Contato
            Contato.Codigo = Me.Codigo
            Contato.Nome = TxtNome.Text.Trim
            ' SelectedItem is typed Object, so Codigo is read late-bound from the Categoria or
            ' DefaultItem object.
            Contato.Categoria = CmbCategoria.SelectedItem.Codigo
            Contato.Tipo = CByte(CmbTipo.SelectedItem.Codigo)

            ' An empty date leaves DataNascimento at the object's default, while text that is not
            ' a date is saved as Nothing.
            If TxtDataNascimento.Text <> String.Empty Then
                If IsDate(TxtDataNascimento.Text) Then
                    Contato.DataNascimento = CDate(TxtDataNascimento.Text)
                Else
                    Contato.DataNascimento = Nothing
                End If
            End If

            Contato.CNPJCPF = TxtCNPJCPF.Text
            Contato.IERG = TxtIERG.Text

            Contato.Endereco = TxtEndereco.Text
            Contato.Numero = TxtNumero.Text
            Contato.Cidade = TxtCidade.Text
            Contato.Bairro = TxtBairro.Text
            Contato.UF = TxtUF.Text
            Contato.CEP = TxtCEP.Text

            Contato.Site = TxtSite.Text
            Contato.Observacoes = TxtObservacoes.Text
            ' An edit keeps the stored favourite flag, which this form does not show.
            If Me.Codigo > 0 Then Contato.Favorito = Data.GetByCodigo(Me.Codigo).Tables(0).Rows(0).Item("Favorito")

            If Foto IsNot Nothing Then
                ' Taxa is a percentage scale. When it is non-zero the crop and resize are applied
                ' to the original image now, just before it is stored as PNG bytes; Taxa 0 then
                ' keeps a retried save from cropping the cropped image again.
                If Foto.Taxa <> 0 Then
                    Foto.Imagem = Sistema.ResizeAndCropImage(Foto)
                    Foto.Taxa = 0
                End If
                Contato.Foto = Sistema.ToPNGByteArray(Foto.Imagem)
            End If

            ' Phones are saved in list order from the Tag objects, whose Item numbers
            ' Preencher_Itens keeps at 1..n.
            For Each LstItem As ListViewItem In LstTelefones.Items
                Contato.Telefones.Add(LstItem.Tag)
            Next

            If Me.StatusAnterior = Geral.eStatus.Inserir Then

                ' Without a license, an insert is refused once 10 contacts exist, so the 11th
                ' fails. An update is refused only when more than 10 exist.
                If Sistema.Verificar_Licenca() = False Then
                    If Data.GetTotalContatos >= 10 Then
                        Throw New Exception(My.Resources.Strings.NUMERO_MAX_CONTATOS)
                    End If
                End If
                Data.Insert(Contato)

            ElseIf Me.StatusAnterior = Geral.eStatus.Editar Then

                If Sistema.Verificar_Licenca() = False Then
                    If Data.GetTotalContatos > 10 Then
                        Throw New Exception(My.Resources.Strings.NUMERO_MAX_CONTATOS)
                    End If
                End If
                Data.Update(Codigo, Contato)

            Else
                ' Any other previous mode means the form is not editing a contact, so nothing is
                ' written.
                Throw New Exception(My.Resources.Strings.STATUS_ERROR)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' On success the form is cleared and returns to Pronto for the next name. On failure the typed
    ''' values stay, and Status goes back to the Inserir or Editar mode recorded before GRAVANDO.
    ''' </summary>
    Public Sub Confirmar()
        Try
            Gravar()
            Limpar_Campos()
            Status = Geral.eStatus.Pronto
            Telas.SelectedIndex = 0
            TxtNome.Focus()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "AlreTia PRO 2014.3.2")
            Status = Me.StatusAnterior
            Telas.SelectedIndex = 0
            CmbCategoria.Focus()
        End Try
    End Sub

    Public Sub Cancelar()
        ' Discards unsaved changes without asking.
        Limpar_Campos()
        Status = Geral.eStatus.Pronto
        Telas.SelectedIndex = 0
        TxtNome.Focus()
    End Sub

    Public Sub Fechar()
        ' Closing while editing offers the same Yes/No/Cancel save prompt as Escape. After Yes,
        ' the form closes only if Gravar succeeds; Cancel keeps it open.
        If Status = Geral.eStatus.Inserir Or Status = Geral.eStatus.Editar Then
            Select Case MsgBox(My.Resources.Strings.QUESTION_GRAVAR, MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "AlreTia PRO 2014.3.2")
                Case MsgBoxResult.Yes
                    Try
                        Gravar()
                        Me.Close()
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "AlreTia PRO 2014.3.2")
                        Status = Me.StatusAnterior
                        Telas.SelectedIndex = 0
                        CmbCategoria.Focus()
                    End Try
                Case MsgBoxResult.No
                    Me.Close()
            End Select
        Else
            Me.Close()
        End If
    End Sub

    Public Sub Excluir()
        ' DefaultButton2 makes No the default answer. On success the form returns to Pronto; on
        ' failure it stays in Editar with the record still shown.
        If MsgBox(My.Resources.Strings.QUESTION_EXCLUIR & vbCrLf & TxtNome.Text, MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, "AlreTia PRO 2014.3.2") = MsgBoxResult.Yes Then
            Try
                Status = Geral.eStatus.EXCLUINDO
                Data.Delete(Codigo)
                Limpar_Campos()
                Status = Geral.eStatus.Pronto
                Telas.SelectedIndex = 0
                TxtNome.Focus()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "AlreTia PRO 2014.3.2")
                Status = Geral.eStatus.Editar
                Telas.SelectedIndex = 0
                CmbCategoria.Focus()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Unlocks the name field for a rename. The Enter and Escape branches of Form_KeyDown validate
    ''' or revert the name and relock the field.
    ''' </summary>
    Public Sub Trocar_Nome()
        TxtNome.ReadOnly = False
        TxtNome.BackColor = Color.White
        Telas.SelectedIndex = 0
        TxtNome.Focus()
    End Sub

    ''' <summary>
    ''' Resets the editors, the photo, the phone list and the search results. Index 0 of the two
    ''' combos is the "no category" entry and the first person type.
    ''' </summary>
    Public Sub Limpar_Campos()
        TxtNome.ReadOnly = False
        TxtNome.BackColor = Color.White

        Codigo = 0
        Nome = String.Empty
        TxtNome.Text = ""

        CmbCategoria.SelectedIndex = 0
        CmbTipo.SelectedIndex = 0
        TxtDataNascimento.Text = String.Empty
        TxtCNPJCPF.Text = String.Empty
        TxtIERG.Text = String.Empty

        TxtEndereco.Text = String.Empty
        TxtNumero.Text = String.Empty
        TxtCidade.Text = String.Empty
        TxtBairro.Text = String.Empty
        TxtUF.Text = String.Empty
        TxtCEP.Text = String.Empty

        TxtSite.Text = String.Empty
        TxtObservacoes.Text = String.Empty

        Limpar_Foto()

        TxtCNPJCPF.BackColor = SystemColors.Window
        TxtDataNascimento.BackColor = SystemColors.Window

        LstTelefones.Items.Clear()

        LstResultados.Items.Clear()
        LblEscolherItem.Visible = False
    End Sub

    ''' <summary>
    ''' Runs on the worker thread, so it touches the loading form only through the Invoke wrappers
    ''' below. e.Argument is the search text, and blank text loads every contact.
    ''' </summary>
    Public Sub Localizar_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)

        Dim DsContatos As New DataSet
        Dim Items As List(Of ListViewItem) = Nothing

        Try

            If CStr(e.Argument).Trim = "" Then
                DsContatos = Data.GetAll
            Else
                DsContatos = Data.Search(e.Argument)
            End If

            ' Items stays Nothing when no rows come back, which the completion handler shows as no
            ' results. Cancelling stops the loop and returns the rows built so far.
            With DsContatos.Tables(0)
                If .Rows.Count > 0 Then
                    Items = New List(Of ListViewItem)
                    SetMaxProgress(.Rows.Count)
                    For Each Row As DataRow In .Rows
                        If IsCancelled() = True Then
                            Exit For
                        End If

                        Dim LstItem As New ListViewItem(Row.Item("Nome").ToString)
                        Dim strCategoria As String = ""
                        LstItem.SubItems.Add(Row.Item("CNPJCPF").ToString)
                        ' Category 0 is the "no category" entry. A non-zero code without a joined
                        ' Descricao is shown as not found.
                        If Row.Item("Categoria") = 0 Then
                            strCategoria = My.Resources.Strings.SEM_CATEGORIA.ToUpper
                        ElseIf Row.Item("Descricao") IsNot DBNull.Value Then
                            strCategoria = Row.Item("Descricao").ToString
                        Else
                            strCategoria = My.Resources.Strings.CATEGORIA_NOT_FOUND
                        End If
                        LstItem.SubItems.Add(strCategoria)
                        ' The contact code comes from the "Contatos.Codigo" column and is kept in
                        ' Tag for Retornar_Item.
                        LstItem.Tag = Row.Item("Contatos.Codigo")
                        Items.Add(LstItem)
                        UpdateProgress(Items.Count)
                    Next
                End If
            End With

            e.Result = Items

        Catch
            ' Rethrown errors reach Localizar_RunWorkerCompleted through e.Error.
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Default form instances such as FrmCarregando are per thread in Visual Basic. From the worker
    ''' thread, this function therefore calls itself through Invoke to read the Cancel flag of the
    ''' instance shown on the UI thread.
    ''' </summary>
    Private Function IsCancelled() As Boolean

        If Me.InvokeRequired Then
            Return CBool(Me.Invoke(New DelegateIsCancelled(AddressOf IsCancelled)))
        Else
            Return FrmCarregando.Cancel
        End If

    End Function

    ''' <summary>
    ''' Same marshalling as IsCancelled, here setting the progress maximum to the row count.
    ''' </summary>
    Private Sub SetMaxProgress(ByVal Value As Integer)

        If Me.InvokeRequired Then
            Me.Invoke(New DelegateSetMaxProgress(AddressOf SetMaxProgress), New Object() {Value})
        Else
            FrmCarregando.MaxProgress = Value
        End If

    End Sub

    ''' <summary>
    ''' Same marshalling, here setting progress to the number of items built so far.
    ''' </summary>
    Private Sub UpdateProgress(ByVal Value As Integer)

        If Me.InvokeRequired Then
            Me.Invoke(New DelegateUpdateProgress(AddressOf UpdateProgress), New Object() {Value})
        Else
            FrmCarregando.Progress = Value
        End If

    End Sub

    ''' <summary>
    ''' Runs on the UI thread. e.Error is checked before e.Result because reading Result after a
    ''' failed DoWork throws.
    ''' </summary>
    Public Sub Localizar_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)

        FrmCarregando.Dispose()

        BtnLocalizar.Enabled = True
        LblEscolherItem.Visible = False

        LstResultados.Items.Clear()
        If e.Error Is Nothing Then
            If e.Result IsNot Nothing AndAlso e.Result.Count > 0 Then
                LstResultados.Items.AddRange(e.Result.ToArray)
                ' The first result is selected and focused, so Enter or the hint label can open it
                ' at once.
                LstResultados.Items.Item(0).Selected = True
                LstResultados.Focus()
                LblEscolherItem.Visible = True
            Else
                LstResultados.Items.Add(My.Resources.Strings.SEM_RESULTADOS)
                TxtLocalizar.Focus()
            End If
        Else
            MsgBox(e.Error.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "AlreTia PRO 2014.3.2")
            TxtLocalizar.Focus()
        End If

        ' Ending in Localizar means StatusAnterior keeps the mode saved when the search tab was
        ' entered.
        Status = Geral.eStatus.Localizar

    End Sub

    ''' <summary>
    ''' Opens the selected search result by its displayed name. The no-results row has no Tag, which
    ''' converts to 0 and is ignored. Only search index 0 exists, because Carregar_Localizar adds a
    ''' single entry.
    ''' </summary>
    Public Sub Retornar_Item()
        If LstResultados.SelectedItems.Count > 0 Then
            Dim Item As UInteger = LstResultados.SelectedItems.Item(0).Tag
            If Item > 0 Then
                Dim TermoBuscado As String
                Select Case CmbLocalizar.SelectedIndex
                    Case 0 'Nome
                        TermoBuscado = LstResultados.SelectedItems.Item(0).Text
                        ' Clears any loaded contact first. Switching to tab 0 then restores the
                        ' mode saved in StatusAnterior before Ler loads the name.
                        If Status <> Geral.eStatus.Pronto Then
                            Limpar_Campos()
                        End If
                        TxtLocalizar.Text = ""
                        TxtNome.Text = TermoBuscado
                        Telas.SelectedIndex = 0
                        Ler()
                        CmbCategoria.Focus()
                End Select
            End If
        End If
    End Sub

    Public Sub Voltar()
        Telas.SelectedIndex = 0
    End Sub

#End Region

#Region "Fotos"

    ''' <summary>
    ''' Fills the category combo with a code-0 "no category" entry first, then the stored categories
    ''' in upper case. A load error is shown, but the first entry remains, so SelectedIndex 0 still
    ''' works.
    ''' </summary>
    Private Sub Carregar_Categorias()
        Dim Categoria As New Categoria
        Categoria.Codigo = 0
        Categoria.Descricao = My.Resources.Strings.SEM_CATEGORIA.ToUpper
        Categoria.Cor = SIC.Objects.Categoria.eCor.NENHUMA
        Categoria.Status = True
        CmbCategoria.Items.Add(Categoria)
        Try
            Dim DsCategorias As DataSet = Categorias.GetAll
            For Each Row As DataRow In DsCategorias.Tables(0).Rows
                Categoria = New Categoria
                Categoria.Codigo = Row.Item("Codigo")
                Categoria.Descricao = Row.Item("Descricao").ToString.ToUpper
                Categoria.Cor = Row.Item("Cor")
                Categoria.Status = Row.Item("Status")
                CmbCategoria.Items.Add(Categoria)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "AlreTia PRO 2014.3.2")
        End Try
    End Sub
    ''' <summary>
    ''' Person types with codes 0 and 1, matched by Ler and saved by Gravar as a Byte.
    ''' </summary>
    Private Sub Carregar_Tipos()
        CmbTipo.Items.Add(New SIC.Objects.DefaultItem(My.Resources.Strings.PESSOA_FISICA.ToUpper, 0))
        CmbTipo.Items.Add(New SIC.Objects.DefaultItem(My.Resources.Strings.PESSOA_JURIDICA.ToUpper, 1))
    End Sub
    Private Sub CmbCategoria_DockChanged(ByVal sender As Object, e As EventArgs) Handles CmbCategoria.DockChanged
    End Sub
    ''' <summary>
    ''' Draws each category row by hand. The focused row gets a light blue background; other rows
    ''' get white for active categories and ErrorColor with gray text for inactive ones. A colour
    ''' swatch and the description follow.
    ''' </summary>
    Private Sub CmbCategoria_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles CmbCategoria.DrawItem
        Dim Focus As Color = Color.FromArgb(255, 186, 228, 246)
        Dim NoFocus As Color = Color.FromArgb(255, 239, 247, 252)
        Dim objCategoria As Object
        If e.Index >= 0 Then
            objCategoria = CmbCategoria.Items.Item(e.Index)
            e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
            e.Graphics.TextContrast = 0

            Dim MyBrushBack As SolidBrush
            Dim MyBrushFore As SolidBrush
            If (e.State And DrawItemState.Focus) <> 0 Then
                Using FocusBrush As New SolidBrush(Focus)
                    e.Graphics.FillRectangle(FocusBrush, New Rectangle(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
                End Using
                MyBrushFore = Brushes.Black
            Else
                If (e.State And DrawItemState.ComboBoxEdit) Then
                    MyBrushBack = Brushes.White
                Else
                    If e.Index Mod 2 = 0 Then
                        MyBrushBack = New SolidBrush(NoFocus)
                    Else
                        MyBrushBack = Brushes.White
                    End If
                End If
                If objCategoria.Status = True Then
                    MyBrushBack = Brushes.White
                Else
                    MyBrushBack = New SolidBrush(ErrorColor)
                End If
                e.Graphics.FillRectangle(MyBrushBack, New Rectangle(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
                ' The shared stock white brush must not be disposed, so only brushes created here
                ' are.
                If MyBrushBack IsNot Brushes.White Then MyBrushBack.Dispose()
                If objCategoria.Status = True Then
                    MyBrushFore = Brushes.Black
                Else
                    MyBrushFore = Brushes.Gray
                End If
            End If

            ' A 14 x 14 swatch at the row's left uses the category's colour and border from
            ' Sistema.Cores and Sistema.Borders, with a translucent white inner line. The text
            ' starts 25 pixels in.
            Using CorBrush As New SolidBrush(Sistema.Cores.Item(CmbCategoria.Items.Item(e.Index).Cor)), LuzPen As New Pen(Color.FromArgb(100, 255, 255, 255)), BordaPen As New Pen(Sistema.Borders.Item(CmbCategoria.Items.Item(e.Index).Cor)), TextoFont As New Font("Arial", 9, FontStyle.Regular)
                e.Graphics.FillRectangle(CorBrush, New Rectangle(e.Bounds.Left + 2, e.Bounds.Top + 2, 14, 14))
                e.Graphics.DrawRectangle(LuzPen, New Rectangle(e.Bounds.Left + 3, e.Bounds.Top + 3, 13, 13))
                e.Graphics.DrawRectangle(BordaPen, New Rectangle(e.Bounds.Left + 2, e.Bounds.Top + 2, 14, 14))
                e.Graphics.DrawString(CmbCategoria.Items.Item(e.Index).Descricao, TextoFont, MyBrushFore, e.Bounds.X + 25, e.Bounds.Y + 3)
            End Using

        End If
        e.DrawFocusRectangle()

    End Sub
    Private Sub LblProcurarFoto_Click(sender As System.Object, e As System.EventArgs) Handles LblProcurarFoto.Click
        Carregar_Foto()
    End Sub
    Private Sub LblLimparFoto_Click(sender As System.Object, e As System.EventArgs) Handles LblLimparFoto.Click
        If MsgBox(My.Resources.Strings.QUESTION_EXCLUIR_FOTO, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "AlreTia PRO 2014.3.2") = MsgBoxResult.Yes Then
            Limpar_Foto()
        End If
    End Sub
    Private Sub Carregar_Localizar()
        CmbLocalizar.Items.Add(My.Resources.Strings.CONTATOS)
    End Sub
    ''' <summary>
    ''' Lets the user pick an image file and asks before replacing an existing photo, then opens
    ''' FrmAjustarFoto to position it. Only OK keeps the new photo and shows its cropped preview;
    ''' cancel or a load error puts back the previous photo.
    ''' </summary>
    Private Sub Carregar_Foto()
        Dim dlgOpfdFoto As New OpenFileDialog()
        dlgOpfdFoto.Title = My.Resources.Strings.FOTO_SELECIONAR
        dlgOpfdFoto.Filter = My.Resources.Strings.ARQUIVOS_IMAGENS & " (*.JPG;*.PNG;*.BMP;*.GIF;*.TIFF)|*.JPG;*.PNG;*.BMP;*.GIF;*.TIFF|" & My.Resources.Strings.ARQUIVOS_TODOS & " (*.*)|*.*"
        dlgOpfdFoto.CheckFileExists = True
        dlgOpfdFoto.CheckPathExists = True
        If dlgOpfdFoto.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim FotoAnterior As Contato.Photo = Foto
            Try
                If Foto IsNot Nothing Then
                    If MsgBox(My.Resources.Strings.QUIESTION_FOTO_SUBSTITUIR, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "AlreTia PRO 2014.3.2") = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
                Foto = New Contato.Photo
                Foto.Imagem = Image.FromFile(dlgOpfdFoto.FileName)
                FrmAjustarFoto.Foto = Foto
                If FrmAjustarFoto.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    Foto = FrmAjustarFoto.Foto
                    ' Foto keeps the uncropped image with its adjustments. The crop is applied
                    ' here for display and again in Gravar for storage.
                    PicFoto.Image = Sistema.ResizeAndCropImage(Foto)
                Else
                    Foto = FotoAnterior
                End If
                FrmAjustarFoto.Dispose()

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "AlreTia PRO 2014.3.2")
                Foto = FotoAnterior
            End Try
        End If
        dlgOpfdFoto.Dispose()
    End Sub
    Private Sub Mostrar_Ajustes()
        If Foto IsNot Nothing Then
            ' FrmAjustarFoto changes Foto.Taxa in place, so a cancel puts the saved one back.
            Dim Taxa As Single = Foto.Taxa
            FrmAjustarFoto.Foto = Foto
            If FrmAjustarFoto.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Foto = FrmAjustarFoto.Foto
            Else
                Foto.Taxa = Taxa
            End If
            FrmAjustarFoto.Dispose()
            Ajustar_Foto()
        Else
            MsgBox(My.Resources.Strings.FOTO_ERROR, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "AlreTia PRO 2014.3.2")
        End If
    End Sub
    Private Sub Ajustar_Foto()
        PicFoto.Image = Foto.Imagem
        ' X, Y and Taxa are kept in the original DPI and are shown at the screen's DPI.
        Dim Grafi = Me.CreateGraphics
        PicFoto.Left = Sistema.GetMeasureDPI(Foto.X, Grafi.DpiX)
        PicFoto.Top = Sistema.GetMeasureDPI(Foto.Y, Grafi.DpiY)
        ' Taxa scales the picture as a percent, e.g. an 800 x 600 image at Taxa 50 gives a 400 x
        ' 300 box at 96 DPI.
        PicFoto.Width = Foto.Imagem.Width * (Sistema.GetMeasureDPI(Foto.Taxa, Grafi.DpiY) / 100)
        PicFoto.Height = Foto.Imagem.Height * (Sistema.GetMeasureDPI(Foto.Taxa, Grafi.DpiY) / 100)
        Grafi.Dispose()
    End Sub
    Private Sub Limpar_Foto()
        ' Drops the photo, so Gravar writes none, and shows the placeholder picture at its own
        ' size at the origin.
        Foto = Nothing
        PicFoto.Image = My.Resources.No_Photo
        PicFoto.Left = 0
        PicFoto.Top = 0
        PicFoto.Width = My.Resources.No_Photo.Width
        PicFoto.Height = My.Resources.No_Photo.Height
    End Sub

#End Region

#Region "Telefones"

    Private Sub BtnAdicionar_Click(sender As System.Object, e As System.EventArgs) Handles BtnAdicionar.Click
        Adicionar_Telefone()
    End Sub
    Private Sub BtnRemover_Click(sender As System.Object, e As System.EventArgs) Handles BtnRemover.Click
        Remover_Telefone()
    End Sub
    Private Sub LstTelefones_DoubleClick(sender As Object, e As System.EventArgs) Handles LstTelefones.DoubleClick
        Editar_Telefone()
    End Sub
    ''' <summary>
    ''' Adds the phone returned by FrmTelefones at position Item - 1, so Item 3 goes to index 2. The
    ''' row is navy when it lands first, and choosing it as the default renumbers the list.
    ''' </summary>
    Private Sub Adicionar_Telefone()
        If FrmTelefones.ShowAddDialog = Windows.Forms.DialogResult.OK Then
            Dim Telefone As Contato.Telefone = FrmTelefones.Item
            Dim LstItem As New ListViewItem(Telefone.Item)
            LstItem.SubItems.Add(Telefone.Nome)
            LstItem.SubItems.Add(Telefone.Numero)
            LstItem.SubItems.Add(Telefone.Email)
            LstItem.SubItems.Add(Telefone.Cargo)
            LstItem.Tag = Telefone
            LstTelefones.Items.Insert(Telefone.Item - 1, LstItem)
            If LstItem.Index = 0 Then
                LstItem.ForeColor = Color.Navy
            End If
            If FrmTelefones.TornarPadrao = True Then
                Preencher_Itens()
            End If
            LstItem.Focused = True
            LstItem.Selected = True
            LstTelefones.Focus()
        End If
        FrmTelefones.Dispose()
    End Sub
    ''' <summary>
    ''' Updates the selected row from the edited phone. Making it the default moves it to the top
    ''' and renumbers, so the former first row becomes item 2.
    ''' </summary>
    Private Sub Editar_Telefone()
        If LstTelefones.SelectedItems.Count > 0 Then
            If FrmTelefones.ShowEditDialog(LstTelefones.SelectedItems(0).Tag) = Windows.Forms.DialogResult.OK Then
                Dim LstItem As ListViewItem = LstTelefones.SelectedItems(0)
                Dim Telefone As Contato.Telefone = FrmTelefones.Item
                LstItem.Text = Telefone.Item
                LstItem.SubItems(1).Text = Telefone.Nome
                LstItem.SubItems(2).Text = Telefone.Numero
                LstItem.SubItems(3).Text = Telefone.Email
                LstItem.SubItems(4).Text = Telefone.Cargo
                LstItem.Tag = Telefone
                If FrmTelefones.TornarPadrao = True Then
                    LstTelefones.Items.Remove(LstItem)
                    LstTelefones.Items.Insert(0, LstItem)
                    Preencher_Itens()
                End If
                LstItem.Focused = True
                LstItem.Selected = True
                LstTelefones.Focus()
            End If
            FrmTelefones.Dispose()
        End If
    End Sub
    Private Sub Remover_Telefone()
        ' Renumbers after removal so the items stay 1..n; removing item 2 of 3 makes the old item
        ' 3 become item 2.
        If LstTelefones.SelectedItems.Count > 0 Then
            LstTelefones.Items.Remove(LstTelefones.SelectedItems(0))
            Preencher_Itens()
        End If
    End Sub
    Private Sub BtnTelefoneUp_Click(sender As Object, e As System.EventArgs) Handles BtnTelefoneUp.Click
        ' Moves the selected phone up one place by removing and reinserting it, then renumbers; a
        ' row at index 2 goes to index 1, and the top row stays where it is.
        If LstTelefones.SelectedItems.Count > 0 Then
            Dim LstItem As ListViewItem = LstTelefones.SelectedItems(0)
            Dim Posicao As Integer = LstItem.Index
            If Posicao > 0 Then
                LstTelefones.Items.Remove(LstTelefones.SelectedItems(0))
                LstTelefones.Items.Insert(Posicao - 1, LstItem)
                Preencher_Itens()
            End If
            LstTelefones.Focus()
        End If
    End Sub
    Private Sub BtnTelefoneDown_Click(sender As System.Object, e As System.EventArgs) Handles BtnTelefoneDown.Click
        ' Mirror of the up button, bounded by the last index.
        If LstTelefones.SelectedItems.Count > 0 Then
            Dim LstItem As ListViewItem = LstTelefones.SelectedItems(0)
            Dim Posicao As Integer = LstItem.Index
            If Posicao < LstTelefones.Items.Count - 1 Then
                LstTelefones.Items.Remove(LstTelefones.SelectedItems(0))
                LstTelefones.Items.Insert(Posicao + 1, LstItem)
                Preencher_Itens()
            End If
            LstTelefones.Focus()
        End If
    End Sub
    Private Sub Preencher_Itens()
        ' Rewrites each row's number and its Tag's Item as index + 1, and colours only the first
        ' row navy. This keeps the list order as the phone order that Gravar saves.
        For Each LstItem As ListViewItem In LstTelefones.Items
            If LstItem.Index = 0 Then
                LstItem.ForeColor = Color.Navy
            Else
                LstItem.ForeColor = Color.Black
            End If
            LstItem.Text = LstItem.Index + 1
            LstItem.Tag.Item = LstItem.Index + 1
        Next
    End Sub

#End Region

#Region "Outros"

    ''' <summary>
    ''' Delegates used by the Invoke wrappers to call back on the UI thread.
    ''' </summary>
    Private Delegate Function DelegateIsCancelled() As Boolean
    Private Delegate Sub DelegateSetMaxProgress(ByVal Value As Integer)
    Private Delegate Sub DelegateUpdateProgress(ByVal Value As Integer)

    Private Sub BtnAbrirSite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAbrirSite.Click
        ' Opens the site text through the shell with Process.Start. Errors are shown in a message
        ' box instead of being raised.
        Try
            If TxtSite.Text.Trim <> String.Empty Then
                System.Diagnostics.Process.Start(TxtSite.Text)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "AlreTia PRO 2014.3.2")
        End Try
    End Sub

    Private Sub ChkCNPJCPF_CheckedChanged(sender As Object, e As EventArgs) Handles ChkCNPJCPF.CheckedChanged
        Trocar_CNPJCPF()
    End Sub

    Private Sub ChkIERG_CheckedChanged(sender As Object, e As EventArgs) Handles ChkIERG.CheckedChanged
        Trocar_IERG()
    End Sub

    ''' <summary>
    ''' Saves the preference at once. When on, the field is reformatted, the labels use the CNPJ/CPF
    ''' wording and Data.VerificarCNPJCPF is set. When off, generic wording is used and the flag is
    ''' cleared.
    ''' </summary>
    Private Sub Trocar_CNPJCPF()
        If ChkCNPJCPF.Checked = True Then
            My.Settings.CNPJCPF = True
            My.Settings.Save()
            If TxtCNPJCPF.Text <> String.Empty Then
                TxtCNPJCPF.Text = Sistema.Functions.CNPJCPF_Editado(TxtCNPJCPF.Text)
            End If
            LblCNPJCPF.Text = "CNPJ/CPF:"
            LstResultados.Columns(1).Text = "CNPJ/CPF"
            Data.VerificarCNPJCPF = True
        Else
            My.Settings.CNPJCPF = False
            My.Settings.Save()
            LblCNPJCPF.Text = My.Resources.Strings.CNPJCPF_GERAL & ":"
            LstResultados.Columns(1).Text = My.Resources.Strings.CNPJCPF_GERAL
            Data.VerificarCNPJCPF = False
        End If
        TxtCNPJCPF.Focus()
    End Sub

    Private Sub Trocar_IERG()
        ' Saves the IE/RG preference at once and switches the label between the IE/RG wording and
        ' the generic one.
        If ChkIERG.Checked = True Then
            My.Settings.IERG = True
            My.Settings.Save()
            LblIERG.Text = "IE/RG:"
        Else
            My.Settings.IERG = False
            My.Settings.Save()
            LblIERG.Text = My.Resources.Strings.IERG_GERAL & ":"
        End If
        TxtIERG.Focus()
    End Sub

    Private Sub LstTelefones_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LstTelefones.SelectedIndexChanged
    End Sub

#End Region

#End Region

End Class
