' Drives a WPF window for finding, creating, editing and deleting one Contato record together with
' its Categoria, Tipo, Telefone entries and image. A single Status value steers the window. Its
' setter relabels the status bar, toggles buttons and editable fields, and records the prior state
' so that leaving the search tab or a failed save can return to it. Pressing Enter on TxtNome
' calls Ler, which either loads a stored record for editing or starts a new one; Confirmar, Fechar
' and Excluir then go through Gravar or Data.Delete. Searches run on a BackgroundWorker that reads
' a copied query string and hands its list back to the UI thread.
Imports SIC.Business
Imports SIC.Objects
Imports SIC.Objects.Geral
Imports System.ServiceModel
Imports System.ComponentModel
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports System
Imports System.Windows.Documents
Imports System.Threading.Thread
Imports System.Windows.Markup
Imports System.Windows.Media.Animation
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports System.Diagnostics
Imports System.Windows.Controls.Primitives
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows
Imports Infocamp.UI.Controls


''' <summary>
''' Window state lives in fields. Codigo is the key of the loaded record, and 0 means none is
''' loaded. Foto is Nothing while the placeholder image shows. The Telefone entries exist only in
''' LstTelefones until Gravar copies them into the record.
''' </summary>
Public Class ContatosWindow
    ''' <summary>
    ''' Data object used for lookups, search, insert, update, delete and counting; Window_Loaded
    ''' sets its VerificarCNPJCPF from settings.
    ''' </summary>
    Private Data As New Contatos
    Private Telefones As New Contatos.Telefones
    Private Categorias As New Categorias
    Private _Status As eStatus
    Private _StatusAnterior As eStatus
    Private _Codigo As Int64 = 0
    Private _Localizar As String = String.Empty
    Private Foto As Contato.Photo = Nothing
    ''' <summary>
    ''' A caller can set this before the window loads to open that record directly. Afterwards it
    ''' holds the stored Nome of the loaded record, so an abandoned rename can revert to it.
    ''' </summary>
    Public Property Nome As String = String.Empty
    ''' <summary>
    ''' Set to True after each successful insert, update or delete and never reset here, so after
    ''' closing it tells whether anything was written.
    ''' </summary>
    Public Property Alterou As Boolean = False
    Private ErrorColor As Color = Color.FromArgb(255, 255, 225, 225)
    ''' <summary>
    ''' Background used for the TxtDataNascimento and TxtCNPJCPF boxes when their text fails
    ''' validation on losing focus.
    ''' </summary>
    Private ErrorBrush As New SolidColorBrush(ErrorColor)

    Private Property Codigo As Int64
        Get
            Return _Codigo
        End Get
        Set(value As Int64)
            _Codigo = value
        End Set
    End Property
    ''' <summary>
    ''' Every assignment first resets the buttons to a baseline (only BtnPesquisar enabled) and the
    ''' arrow cursor, then enables what the new state allows. The busy states Lendo, Gravar,
    ''' Excluindo and Localizando show the wait cursor. TxtNome is re-enabled here only in Pronto,
    ''' and Habilitar_Campos never touches it.
    ''' </summary>
    Private Property Status As eStatus
        Get
            Return _Status
        End Get
        Set(value As eStatus)
            ' StatusAnterior is written only when leaving Localizar (except to start a search),
            ' Novo, Editar or Pronto, so leaving the search tab or a failed save can restore that
            ' state. Leaving Localizando fades the progress ring out.
            If (_Status = eStatus.Localizar And value <> eStatus.Localizando) Or _Status = eStatus.Novo Or _Status = eStatus.Editar Or _Status = eStatus.Pronto Then
                StatusAnterior = _Status
            ElseIf (Status = eStatus.Localizando) Then
                Me.Resources("OnFinishLoadingStoryboard").Begin()
            End If
            _Status = value
            BtnPesquisar.IsEnabled = True
            BtnTrocarNome.IsEnabled = False
            BtnConfirmar.IsEnabled = False
            BtnCancelar.IsEnabled = False
            BtnExcluir.IsEnabled = False
            Me.Cursor = Cursors.Arrow
            Select Case _Status
                Case eStatus.Pronto
                    LblStatus.Content = My.Resources.Language.STATUS_PRONTO
                    TxtNome.IsEnabled = True
                    TxtNome.IsReadOnly = False
                    Habilitar_Campos(False)
                Case eStatus.Novo
                    LblStatus.Content = My.Resources.Language.STATUS_INSERIR
                    BtnConfirmar.IsEnabled = True
                    BtnCancelar.IsEnabled = True
                    Habilitar_Campos(True)
                Case eStatus.Editar
                    LblStatus.Content = My.Resources.Language.STATUS_EDITAR
                    BtnConfirmar.IsEnabled = True
                    BtnCancelar.IsEnabled = True
                    BtnExcluir.IsEnabled = True
                    BtnTrocarNome.IsEnabled = True
                    Habilitar_Campos(True)
                Case eStatus.Localizar
                    LblStatus.Content = My.Resources.Language.STATUS_LOCALIZAR
                    Habilitar_Campos(False)
                Case eStatus.Lendo
                    LblStatus.Content = My.Resources.Language.STATUS_LENDO
                    Habilitar_Campos(False)
                    Me.Cursor = Cursors.Wait
                Case eStatus.Gravar
                    LblStatus.Content = My.Resources.Language.STATUS_GRAVANDO
                    Habilitar_Campos(False)
                    Me.Cursor = Cursors.Wait
                Case eStatus.Excluindo
                    LblStatus.Content = My.Resources.Language.STATUS_EXCLUINDO
                    Habilitar_Campos(False)
                    Me.Cursor = Cursors.Wait
                Case eStatus.Localizando
                    LblStatus.Content = My.Resources.Language.STATUS_LOCALIZANDO
                    ' Starts the loading animation; the ElseIf above fades it out on the next
                    ' assignment that leaves Localizando.
                    Me.Resources("OnBeginLoadingStoryboard").Begin()
                    Habilitar_Campos(False)
                    BtnPesquisar.IsEnabled = False
                    Me.Cursor = Cursors.Wait
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Gravar reads this to choose between Insert and Update. Confirmar, Fechar and the tab handler
    ''' use it to return to the state in effect before a busy or search state.
    ''' </summary>
    Public Property StatusAnterior As eStatus
        Get
            Return _StatusAnterior
        End Get
        Set(value As eStatus)
            _StatusAnterior = value
        End Set
    End Property


#Region "Basic Events and Methods"
    ''' <summary>
    ''' Toggles every detail input plus the image, Telefone and site controls together. TxtNome and
    ''' the search controls are left alone, so TxtNome follows only its own IsReadOnly flag.
    ''' </summary>
    Public Sub Habilitar_Campos(ByVal Enabled As Boolean)
        CmbCategoria.IsEnabled = Enabled
        CmbTipo.IsEnabled = Enabled
        TxtDataNascimento.IsEnabled = Enabled
        TxtCNPJCPF.IsEnabled = Enabled
        TxtIERG.IsEnabled = Enabled
        BtnAdicionar.IsEnabled = Enabled
        BtnRemover.IsEnabled = Enabled
        TxtEndereco.IsEnabled = Enabled
        TxtNumero.IsEnabled = Enabled
        TxtBairro.IsEnabled = Enabled
        TxtCidade.IsEnabled = Enabled
        TxtUF.IsEnabled = Enabled
        TxtCEP.IsEnabled = Enabled
        TxtSite.IsEnabled = Enabled
        TxtObservacoes.IsEnabled = Enabled
        LblLimparFoto.IsEnabled = Enabled
        LblProcurarFoto.IsEnabled = Enabled
        BtnAbrirSite.IsEnabled = Enabled
        BtnTelefoneUp.IsEnabled = Enabled
        BtnTelefoneDown.IsEnabled = Enabled
    End Sub
    ''' <summary>
    ''' The combos are filled before index 0 is selected; index 0 of CmbCategoria is the code-0
    ''' entry added by Carregar_Categorias. A non-empty Nome from the caller opens that record
    ''' through Ler; otherwise the window waits in Pronto.
    ''' </summary>
    Private Sub Window_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Carregar_Categorias()
        Carregar_Tipos()
        CmbCategoria.SelectedIndex = 0
        CmbTipo.SelectedIndex = 0
        CmbLocalizar.SelectedIndex = 0
        Limpar_Foto()
        If Nome <> String.Empty Then
            TxtNome.Text = Nome
            Ler()
        Else
            Status = eStatus.Pronto
        End If
        ' Applied after the first load, so the data object follows the CNPJCPF setting for later
        ' saves.
        Data.VerificarCNPJCPF = My.Settings.CNPJCPF
        TxtNome.Focus()
    End Sub
    ''' <summary>
    ''' Handling these keys in the preview stage lets the window act before the focused control
    ''' does; the branches that act set e.Handled so the control does not also respond.
    ''' </summary>
    Private Sub Window_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        Dim ElementoEmFoco As UIElement = Keyboard.FocusedElement
        Select Case e.Key
            Case Key.Return
                ' Enter on a button still clicks it, and Enter in TxtObservacoes still inserts a
                ' new line.
                If TypeOf ElementoEmFoco Is Button OrElse ElementoEmFoco Is TxtObservacoes Then Exit Sub
                If TxtNome.IsFocused Then 'Enter Status.Lendo
                    If Status = eStatus.Pronto Then
                        ' A whitespace-only entry is emptied so the box shows nothing. Ler trims
                        ' the text anyway, and if nothing matches it rejects text shorter than 3
                        ' characters.
                        If TxtNome.Text.Trim = String.Empty Then TxtNome.Text = String.Empty
                        Ler()
                    ElseIf (Status = eStatus.Novo Or Status = eStatus.Editar) AndAlso Not TxtNome.IsReadOnly Then
                        Try
                            If TxtNome.Text.Trim = String.Empty Then TxtNome.Text = Nome
                            If TxtNome.Text.Trim.Length < 3 Then Throw New Exception(My.Resources.Language.NOME_INVALIDO)
                            TxtNome.Text = TxtNome.Text.Trim
                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
                            TxtNome.Text = Nome
                        End Try
                        TxtNome.IsReadOnly = True
                        TxtNome.Background = Brushes.WhiteSmoke
                        CmbCategoria.Focus()
                    End If
                ElseIf LstResultados.IsFocused Then
                    ' Enter on a search result loads it the same way a double-click does.
                    Retornar_Item()
                ElseIf Not ElementoEmFoco Is Nothing Then
                    ' Any other focused element passes focus to the next one, so Enter behaves
                    ' like Tab.
                    ElementoEmFoco.MoveFocus(New TraversalRequest(FocusNavigationDirection.Next))
                End If
                e.Handled = True
                Exit Sub
            Case Key.Left
                ' Only the left Ctrl key is checked. The index is clamped, so Ctrl+Left on the
                ' first tab does nothing.
                If Keyboard.IsKeyDown(Key.LeftCtrl) Then
                    If Telas.SelectedIndex > 0 Then Telas.SelectedIndex -= 1
                    e.Handled = True
                End If
                Exit Sub
            Case Key.Right
                If Keyboard.IsKeyDown(Key.LeftCtrl) Then
                    If Telas.SelectedIndex < Telas.Items.Count - 1 Then Telas.SelectedIndex += 1
                    e.Handled = True
                End If
                Exit Sub
            Case Key.F1
                If TxtNome.IsFocused Then
                    ' Index 2 is the search tab; switching to it puts the window in Localizar
                    ' through Telas_SelectedIndexChanged.
                    Telas.SelectedIndex = 2
                End If
                Exit Sub
            Case Key.F4
                Trocar_Nome()
            Case Key.Delete
                If LstTelefones.IsFocused Then Remover_Telefone()
                Exit Sub
            Case Key.Escape
                ' In Pronto, Escape closes the window. In Novo or Editar it first backs out of a
                ' rename in progress. Otherwise it asks whether to save: Yes saves via Confirmar,
                ' No discards via Cancelar, and Cancel leaves everything as is.
                If Status = eStatus.Pronto Then
                    Me.Close()
                ElseIf Status = eStatus.Novo Or Status = eStatus.Editar Then
                    If TxtNome.IsFocused And Not TxtNome.IsReadOnly Then
                        TxtNome.Text = Nome
                        TxtNome.IsReadOnly = True
                        TxtNome.Background = Brushes.WhiteSmoke
                        CmbCategoria.Focus()
                    Else
                        Select Case MsgBox(My.Resources.Language.QUESTION_GRAVAR, MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "AlreTia PRO 2015.0.8")
                            Case MsgBoxResult.Yes
                                Confirmar()
                            Case MsgBoxResult.No
                                Cancelar()
                            Case MsgBoxResult.Cancel
                        End Select
                    End If
                End If
                e.Handled = True
                Exit Sub
        End Select
    End Sub
    Private Sub Texto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNome.GotFocus, TxtDataNascimento.GotFocus, TxtBairro.GotFocus, TxtCEP.GotFocus, TxtCidade.GotFocus, TxtCNPJCPF.GotFocus, TxtIERG.GotFocus, TxtEndereco.GotFocus, TxtNumero.GotFocus, TxtUF.GotFocus, TxtSite.GotFocus, TxtObservacoes.GotFocus, TxtLocalizar.GotFocus
        ' sender is late-bound here. Every control in the Handles list is a TextBox, so SelectAll
        ' selects the whole content on entry.
        sender.SelectAll()
        ' The hint appears only in Pronto, the one state in which Enter on TxtNome starts a
        ' lookup.
        If sender Is TxtNome AndAlso Status = eStatus.Pronto Then LblPressione.Visibility = Windows.Visibility.Visible 'Pressione Enter...
    End Sub
    Private Sub Texto_PreviewTextInput(ByVal sender As Object, ByVal e As System.Windows.Input.TextCompositionEventArgs) Handles TxtNome.PreviewTextInput, TxtDataNascimento.PreviewTextInput, TxtCNPJCPF.PreviewTextInput, TxtIERG.PreviewTextInput, TxtEndereco.PreviewTextInput, TxtNumero.PreviewTextInput, TxtCidade.PreviewTextInput, TxtBairro.PreviewTextInput, TxtUF.PreviewTextInput, TxtCEP.PreviewTextInput, TxtSite.PreviewTextInput, TxtObservacoes.PreviewTextInput
    End Sub
    Private Sub Texto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNome.LostFocus, TxtDataNascimento.LostFocus, TxtCNPJCPF.LostFocus, TxtCEP.LostFocus
        If sender Is TxtNome Then
            LblPressione.Visibility = Visibility.Hidden 'Pressione Enter...
        ElseIf sender Is TxtDataNascimento Then
            ' Empty text is allowed and clears the error color. Otherwise the text is reformatted
            ' by the Functions helper for the current language, and IsDate then judges the
            ' reformatted text.
            If TxtDataNascimento.Text.Trim <> "" Then
                If CurrentLanguage = eLanguage.English Then
                    TxtDataNascimento.Text = Functions.Data_Editada_EN(TxtDataNascimento.Text)
                Else
                    TxtDataNascimento.Text = Functions.Data_Editada(TxtDataNascimento.Text)
                End If
                If IsDate(TxtDataNascimento.Text) Then
                    TxtDataNascimento.Background = SystemColors.WindowBrush
                Else
                    TxtDataNascimento.Background = ErrorBrush
                End If
            Else
                TxtDataNascimento.Background = SystemColors.WindowBrush
            End If
        ElseIf sender Is TxtCNPJCPF Then
            ' The TxtCNPJCPF check runs only when the CNPJCPF setting is on; with it off, the box
            ' is neither reformatted nor recolored.
            If My.Settings.CNPJCPF = True Then
                If TxtCNPJCPF.Text.Trim <> "" Then
                    TxtCNPJCPF.Text = Functions.CNPJCPF_Editado(TxtCNPJCPF.Text)
                    If Functions.CNPJCPF_Correto(TxtCNPJCPF.Text) Then
                        TxtCNPJCPF.Background = SystemColors.WindowBrush
                    Else
                        TxtCNPJCPF.Background = ErrorBrush
                    End If
                Else
                    TxtCNPJCPF.Background = SystemColors.WindowBrush
                End If
            End If
        ElseIf sender Is TxtCEP Then
            ' TxtCEP is reformatted only under eLanguage.Portuguese.
            If CurrentLanguage = eLanguage.Portuguese Then
                TxtCEP.Text = Functions.CEP_Editado(TxtCEP.Text)
            End If
        End If
    End Sub
#End Region
#Region "Default Buttons"
    Private Sub BtnTrocarNome_Click(sender As Object, e As System.EventArgs) Handles BtnTrocarNome.Click
        Trocar_Nome()
    End Sub
    Private Sub BtnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Cancelar()
    End Sub
    Private Sub BtnConfirmar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnConfirmar.Click
        Confirmar()
    End Sub
    Private Sub BtnFechar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnFechar.Click
        Fechar()
    End Sub
    Private Sub BtnExcluir_Click(sender As Object, e As System.EventArgs) Handles BtnExcluir.Click
        Excluir()
    End Sub
#End Region
#Region "TAB Events"
    ''' <summary>
    ''' SelectionChanged bubbles up from combo boxes and list boxes inside the tabs. Both checks
    ''' keep only the changes raised by Telas itself.
    ''' </summary>
    Private Sub Telas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Telas.SelectionChanged
        If Not sender Is Telas Then Exit Sub
        If Not CType(e, RoutedEventArgs).OriginalSource Is Telas Then Exit Sub
        Select Case Telas.SelectedIndex
            Case 0
                ' Leaving the search tab restores the state saved on entering it, for example
                ' Editar if a record was open.
                If Status = eStatus.Localizar Then Status = StatusAnterior
                If TxtNome.IsReadOnly = False Then
                    TxtNome.Focus()
                Else
                    CmbCategoria.Focus()
                End If
            Case 1
                If Status = eStatus.Localizar Then Status = StatusAnterior
                TxtEndereco.Focus()
            Case 2
                ' Entering the search tab makes the setter store the current state (Pronto, Novo
                ' or Editar) as StatusAnterior.
                Status = eStatus.Localizar
                TxtLocalizar.Focus()
        End Select
    End Sub
    Private Sub BtnLocalizar_Click(sender As Object, e As System.EventArgs) Handles BtnLocalizar.Click
        Telas.SelectedIndex = 2
        ' Focus is deferred to ApplicationIdle so that it runs after the tab switch and its layout
        ' have been processed.
        Me.Dispatcher.BeginInvoke(Sub()
                                      TxtLocalizar.Focus()
                                  End Sub, Windows.Threading.DispatcherPriority.ApplicationIdle)
    End Sub
    Private Sub BtnPesquisar_Click(sender As Object, e As System.EventArgs) Handles BtnPesquisar.Click
        Try
            Status = eStatus.Localizando
            LstResultados.ItemsSource = Nothing
            NoResults.Visibility = Visibility.Collapsed
            ' The query is copied to a field because Localizar_DoWork runs on a worker thread and
            ' must not read the TextBox.
            _Localizar = TxtLocalizar.Text
            ' A new worker is created for each search. The Localizando state disables
            ' BtnPesquisar, and the completion handler re-enables it by setting Localizar.
            Dim Pesquisar As New BackgroundWorker
            AddHandler Pesquisar.DoWork, AddressOf Localizar_DoWork
            AddHandler Pesquisar.RunWorkerCompleted, AddressOf Localizar_RunWorkerCompleted
            Pesquisar.RunWorkerAsync()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
            TxtLocalizar.Focus()
            Status = eStatus.Localizar
        End Try
    End Sub
    Private Sub LstResultados_DoubleClick(sender As Object, e As System.Windows.RoutedEventArgs) Handles LstResultados.MouseDoubleClick
        If e.OriginalSource.DataContext Is Nothing Then Exit Sub
        Retornar_Item()
    End Sub
#End Region
#Region "Basic Methods"
    ''' <summary>
    ''' Builds the CmbCategoria list. The first entry has code 0 and the SEM_CATEGORIA text,
    ''' followed by the rows of GetByStatus(True) with their descriptions upper-cased. A failure is
    ''' shown and leaves the combo without a source.
    ''' </summary>
    Private Sub Carregar_Categorias()
        Dim __Categorias As Data.DataSet = Nothing
        Try
            Dim lista As New List(Of Categoria)
            Dim cat As New Categoria
            cat.Codigo = 0
            cat.Descricao = My.Resources.Language.SEM_CATEGORIA.ToUpper
            cat.Cor = Categoria.eCor.Branco
            cat.Status = True
            lista.Add(cat)
            __Categorias = Categorias.GetByStatus(True)
            For Each Item As DataRow In __Categorias.Tables(0).Rows
                cat = New Categoria
                cat.Codigo = Item.Item("Codigo")
                cat.Descricao = Item.Item("Descricao").ToString.ToUpper
                cat.Cor = Item.Item("Cor")
                cat.Status = Item.Item("Status")
                lista.Add(cat)
            Next
            CmbCategoria.ItemsSource = lista
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
        End Try

    End Sub
    ''' <summary>
    ''' Looks up the trimmed TxtNome text with GetByNome and uses only the first row. A match fills
    ''' every field, selects Categoria and Tipo by code, loads the Telefone entries and enters
    ''' Editar. No match starts a new record in Novo, provided the trimmed text has at least 3
    ''' characters. Any failure is shown, Codigo and Nome are reset, and the window returns to
    ''' Pronto with TxtNome selected for retyping.
    ''' </summary>
    Sub Ler()
        Try
            Status = eStatus.Lendo
            Dim __Pesquisa As DataTable = Data.GetByNome(TxtNome.Text.Trim).Tables(0)
            If __Pesquisa.Rows.Count > 0 Then
                'Existe! EDITAR
                Codigo = __Pesquisa.Rows(0)("Codigo")
                Nome = __Pesquisa.Rows(0).Item("Nome")
                TxtNome.Text = __Pesquisa.Rows(0).Item("Nome")
                Dim Encontrado As Boolean = False
                ' Categories are matched on Codigo. If the stored code is not in the combo,
                ' Encontrado stays False and the combo shows the CATEGORIA_NOT_FOUND text with the
                ' code in parentheses.
                For Each item As Categoria In CmbCategoria.Items
                    If item.Codigo = __Pesquisa.Rows(0).Item("Categoria") Then
                        Encontrado = True
                        CmbCategoria.SelectedItem = item
                        Exit For
                    End If
                Next
                For Each Item As DefaultItem In CmbTipo.Items
                    If Item.Codigo = __Pesquisa.Rows(0).Item("Tipo") Then
                        CmbTipo.SelectedItem = Item
                        Exit For
                    End If
                Next
                If Not Encontrado Then CmbCategoria.Text = My.Resources.Language.CATEGORIA_NOT_FOUND & " (" & __Pesquisa.Rows(0).Item("Categoria") & ")"
                ' A null DataNascimento leaves the box untouched, so it is empty only if it was
                ' cleared beforehand.
                If Not __Pesquisa.Rows(0).Item("DataNascimento") Is DBNull.Value Then
                    TxtDataNascimento.Text = Format(__Pesquisa.Rows(0).Item("DataNascimento"), My.Resources.Language.DATE_FORMAT)
                End If
                TxtCNPJCPF.Text = __Pesquisa.Rows(0).Item("CNPJCPF")
                TxtIERG.Text = __Pesquisa.Rows(0).Item("IERG")
                TxtEndereco.Text = __Pesquisa.Rows(0).Item("Endereco")
                TxtNumero.Text = __Pesquisa.Rows(0).Item("Numero")
                TxtCidade.Text = __Pesquisa.Rows(0).Item("Cidade")
                TxtBairro.Text = __Pesquisa.Rows(0).Item("Bairro")
                TxtUF.Text = __Pesquisa.Rows(0).Item("UF")
                TxtCEP.Text = __Pesquisa.Rows(0).Item("CEP")
                TxtSite.Text = __Pesquisa.Rows(0).Item("Site")
                TxtObservacoes.Text = __Pesquisa.Rows(0).Item("Observacoes")
                ' The same applies to the image: with no stored image, the current Foto and
                ' PicFoto stay as they are.
                If Not __Pesquisa.Rows(0).Item("Foto") Is DBNull.Value Then
                    Foto = New Contato.Photo
                    Foto.Imagem = ToBitmapImage(__Pesquisa.Rows(0)("Foto"))
                    PicFoto.Source = Foto.Imagem
                End If
                ' Ler_Telefones appends to LstTelefones without clearing it first.
                Ler_Telefones(__Pesquisa.Rows(0).Item("Codigo"))
                Status = eStatus.Editar
            Else
                ' For a new record, text under 3 characters after trimming is rejected; for
                ' example, "  Jo " trims to "Jo" and fails.
                If TxtNome.Text.Trim.Length < 3 Then Throw New Exception(My.Resources.Language.NOME_INVALIDO)
                TxtNome.Text = TxtNome.Text.Trim
                Status = eStatus.Novo
            End If
            __Pesquisa = Nothing
            ' In both branches TxtNome ends up locked; changing it later requires Trocar_Nome.
            TxtNome.IsReadOnly = True
            TxtNome.Background = Brushes.WhiteSmoke
            CmbCategoria.Focus()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
            Codigo = 0
            Nome = String.Empty
            TxtNome.Focus()
            TxtNome.SelectAll()
            Status = eStatus.Pronto
        End Try
    End Sub
    ''' <summary>
    ''' Adds one list entry per Telefone row of the record and keeps each stored Item number. A null
    ''' Cargo becomes an empty string.
    ''' </summary>
    Sub Ler_Telefones(ByVal Contato As UInt32)
        Dim Table As DataTable = Telefones.GetByContato(Contato).Tables(0)
        For Each Item As DataRow In Table.Rows
            Dim tel As New Contato.Telefone
            tel.Item = Item.Item("Item")
            tel.Nome = Item.Item("Nome")
            tel.Telefone = Item.Item("Telefone")
            tel.Email = Item.Item("Email")
            tel.Cargo = If(Item.Item("Cargo") IsNot DBNull.Value, Item.Item("Cargo"), "")
            LstTelefones.Items.Add(tel)
        Next
    End Sub
    ''' <summary>
    ''' Builds a Contato from the form and writes it. Setting Status to Gravar moves the current
    ''' Novo or Editar into StatusAnterior, which then selects Insert or Update; any other prior
    ''' state throws STATUS_ERROR. Exceptions are rethrown unchanged, so callers show the message
    ''' and restore StatusAnterior.
    ''' </summary>
    Sub Gravar()
        Try
            Status = eStatus.Gravar
            Dim _Contato As New Contato
            _Contato.Codigo = Codigo
            _Contato.Nome = TxtNome.Text.Trim
            ' SelectedItem is late-bound; the code-0 entry stores Categoria 0.
            _Contato.Categoria = CmbCategoria.SelectedItem.Codigo
            _Contato.Tipo = CmbTipo.SelectedItem.Codigo
            ' An empty box leaves DataNascimento unassigned. Text that IsDate rejects is stored as
            ' Date.MaxValue, so the save does not fail on it.
            If TxtDataNascimento.Text <> String.Empty Then
                If IsDate(TxtDataNascimento.Text) Then
                    _Contato.DataNascimento = TxtDataNascimento.Text
                Else
                    _Contato.DataNascimento = Date.MaxValue
                End If
            End If
            _Contato.CNPJCPF = TxtCNPJCPF.Text
            _Contato.IERG = TxtIERG.Text
            _Contato.Endereco = TxtEndereco.Text
            _Contato.Numero = TxtNumero.Text
            _Contato.Cidade = TxtCidade.Text
            _Contato.Bairro = TxtBairro.Text
            _Contato.UF = TxtUF.Text
            _Contato.CEP = TxtCEP.Text
            _Contato.Site = TxtSite.Text
            _Contato.Observacoes = TxtObservacoes.Text
            ' When Foto is Nothing, the Foto property of the new Contato is left unassigned.
            If Not Foto Is Nothing Then
                _Contato.Foto = ToByteArray(Foto.Imagem)
            End If
            ' Entries are added in list order, each carrying its current Item number.
            For Each item As Contato.Telefone In LstTelefones.Items
                _Contato.Telefones.Add(item)
            Next
            If StatusAnterior = eStatus.Novo Then 'Inserir
                ' When Verificar_Licenca returns False, a count of 10 or more stops the insert;
                ' for example, 10 stored records block an 11th.
                If Verificar_Licenca() = False Then
                    If Data.GetTotalContatos >= 10 Then Throw New Exception(My.Resources.Language.NUMERO_MAX_CONTATOS)
                End If
                ' Solicitar_Passaporte must return True before the write; a False result throws
                ' the SEM_PERMISSOES message.
                If Solicitar_Passaporte() Then
                    Data.Insert(_Contato)
                    Alterou = True
                Else
                    Throw New Exception(My.Resources.Language.SEM_PERMISSOES_INSERIR)
                End If
            ElseIf StatusAnterior = eStatus.Editar Then 'Atualizar
                If Verificar_Licenca() = False Then
                    If Data.GetTotalContatos >= 10 Then Throw New Exception(My.Resources.Language.NUMERO_MAX_CONTATOS)
                End If
                If Solicitar_Passaporte() Then
                    Data.Update(Codigo, _Contato)
                    Alterou = True
                Else
                    Throw New Exception(My.Resources.Language.SEM_PERMISSOES_EDITAR)
                End If
            Else
                Throw New Exception(My.Resources.Language.STATUS_ERROR)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' On success the form is cleared and returned to Pronto on the first tab. On failure the
    ''' message is shown and Status goes back to StatusAnterior, which is the Novo or Editar that
    ''' Gravar recorded, with every field value kept.
    ''' </summary>
    Sub Confirmar()
        Try
            Gravar()
            Limpar_Campos()
            Status = eStatus.Pronto
            Telas.SelectedIndex = 0
            TxtNome.Focus()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
            Status = StatusAnterior
            Telas.SelectedIndex = 0
            CmbCategoria.Focus()
        End Try
    End Sub
    ''' <summary>
    ''' Drops all unsaved input without asking; nothing is written.
    ''' </summary>
    Sub Cancelar()
        Limpar_Campos()
        Status = eStatus.Pronto
        Telas.SelectedIndex = 0
        TxtNome.Focus()
    End Sub
    ''' <summary>
    ''' In Novo or Editar the user is asked whether to save first, and a failed save keeps the
    ''' window open in its previous state. In any other state the window closes at once.
    ''' </summary>
    Sub Fechar()
        If Status = eStatus.Novo Or Status = eStatus.Editar Then
            Select Case MsgBox(My.Resources.Language.QUESTION_GRAVAR, MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "AlreTia PRO 2015.0.8")
                Case MsgBoxResult.Yes
                    Try
                        Gravar()
                        Me.Close()
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
                        Status = StatusAnterior
                        Telas.SelectedIndex = 0
                        TxtNome.Focus()
                    End Try
                Case MsgBoxResult.No
                    Me.Close()
                    Exit Sub
                Case MsgBoxResult.Cancel
                    Exit Sub
            End Select
        Else
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' The question uses No as the default button. Setting Excluindo records Editar as
    ''' StatusAnterior. On failure the state is set straight back to Editar, so the loaded record
    ''' stays on screen.
    ''' </summary>
    Sub Excluir()
        If MsgBox(My.Resources.Language.QUESTION_EXCLUIR & vbNewLine & TxtNome.Text, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "AlreTia PRO 2015.0.8") = MsgBoxResult.Yes Then
            Try
                Status = eStatus.Excluindo
                If Solicitar_Passaporte() Then
                    Data.Delete(Codigo)
                    Limpar_Campos()
                    Status = eStatus.Pronto
                    Telas.SelectedIndex = 0
                    TxtNome.Focus()
                    Alterou = True
                Else
                    Throw New Exception(My.Resources.Language.SEM_PERMISSOES_EXCLUIR)
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
                Status = eStatus.Editar
                Telas.SelectedIndex = 0
                CmbCategoria.Focus()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Unlocks TxtNome for renaming. The Enter and Escape branches of Window_PreviewKeyDown
    ''' validate or revert the text, and Gravar stores whatever TxtNome holds under the same Codigo.
    ''' </summary>
    Sub Trocar_Nome()
        TxtNome.IsReadOnly = False
        TxtNome.Background = Brushes.White
        Telas.SelectedIndex = 0
        TxtNome.Focus()
    End Sub
    ''' <summary>
    ''' Resets every field, the image, the error colors and LstTelefones, and clears Codigo and Nome
    ''' so no record is loaded. It does not change Status; callers set that afterwards.
    ''' </summary>
    Sub Limpar_Campos()
        TxtNome.IsReadOnly = False
        TxtNome.Background = Brushes.White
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
        TxtCNPJCPF.Background = SystemColors.WindowBrush
        TxtDataNascimento.Background = SystemColors.WindowBrush
        LstTelefones.Items.Clear()
    End Sub
    ''' <summary>
    ''' Runs on the worker thread and reads only _Localizar and the data object. A blank query uses
    ''' GetAll; otherwise Search filters. Each row becomes a Contato whose T_Categoria carries only
    ''' a display description. With no rows the result stays Nothing, and exceptions are rethrown
    ''' into e.Error.
    ''' </summary>
    Sub Localizar_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Dim Pesquisa As Data.DataSet = New Data.DataSet
        Dim Lista As List(Of Contato) = Nothing
        Dim __Table As Data.DataTable
        Try
            If _Localizar.Trim = "" Then
                Pesquisa = Data.GetAll
            Else
                Pesquisa = Data.Search(_Localizar)
            End If
            __Table = Pesquisa.Tables(0)
            If __Table.Rows.Count > 0 Then
                Lista = New List(Of Contato)
                For Each row As DataRow In __Table.Rows
                    Dim Item As New Contato
                    Dim Categoria As String = ""
                    Item.Codigo = row.Item("Contatos.Codigo")
                    Item.Nome = row.Item("Nome")
                    Item.CNPJCPF = row.Item("CNPJCPF")
                    ' Categoria 0 shows the SEM_CATEGORIA text. A nonzero code whose Descricao is
                    ' null shows the CATEGORIA_NOT_FOUND text.
                    If row.Item("Categoria") = 0 Then
                        Categoria = My.Resources.Language.SEM_CATEGORIA.ToUpper
                    Else
                        Item.Categoria = row.Item("Categoria")
                        If Not row.Item("Descricao") Is DBNull.Value Then Categoria = row.Item("Descricao").ToString Else Categoria = My.Resources.Language.CATEGORIA_NOT_FOUND
                    End If
                    Item.T_Categoria = New Categoria
                    Item.T_Categoria.Descricao = Categoria
                    Lista.Add(Item)
                Next
            End If
            __Table = Nothing
            e.Result = Lista
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Raised back on the UI thread. A list fills LstResultados and selects its first entry;
    ''' Nothing shows the NoResults element. Setting Localizar at the end fades the loading
    ''' animation and leaves StatusAnterior as it was, because leaving Localizando does not record
    ''' it.
    ''' </summary>
    Sub Localizar_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        BtnLocalizar.IsEnabled = True
        If e.Error Is Nothing Then
            If Not e.Result Is Nothing Then
                'Resultados da pesquisa
                LstResultados.ItemsSource = e.Result
                LstResultados.SelectedIndex = 0
                LstResultados.Focus()
            Else
                NoResults.Visibility = Visibility.Visible
                TxtLocalizar.Focus()
            End If
        Else
            MsgBox(e.Error.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
            TxtLocalizar.Focus()
        End If
        Status = eStatus.Localizar
    End Sub
    ''' <summary>
    ''' Loads the selected search result into the form; results with Codigo 0 or less are ignored.
    ''' Unless the state before searching was Pronto, the fields are cleared first, because Ler
    ''' appends Telefone entries and keeps an unchanged date or image. UpdateLayout lets the first
    ''' tab be laid out before Ler fills it.
    ''' </summary>
    Sub Retornar_Item()
        If Not LstResultados.SelectedItem Is Nothing Then
            If LstResultados.SelectedItem.Codigo > 0 Then
                Dim Item As String = LstResultados.SelectedItem.Nome
                If StatusAnterior <> eStatus.Pronto Then Limpar_Campos()
                TxtNome.Text = Item
                Telas.SelectedIndex = 0
                Me.UpdateLayout()
                Ler()
                CmbCategoria.Focus()
            End If
        End If
    End Sub
    Sub Voltar()
        Telas.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Index 0 is PessoaFisica, which is the Tipo selected on load and after clearing.
    ''' </summary>
    Private Sub Carregar_Tipos()
        CmbTipo.Items.Add(New DefaultItem(My.Resources.Language.PESSOA_FISICA.ToUpper, Contato.eTipo.PessoaFisica))
        CmbTipo.Items.Add(New DefaultItem(My.Resources.Language.PESSOA_JURIDICA.ToUpper, Contato.eTipo.PessoaJuridica))
    End Sub
    Private Sub LblProcurarFoto_Click(sender As Object, e As System.EventArgs) Handles LblProcurarFoto.MouseLeftButtonDown
        Carregar_Foto()
    End Sub
    Private Sub LblLimparFoto_Click(sender As Object, e As System.EventArgs) Handles LblLimparFoto.MouseLeftButtonDown
        If MsgBox(My.Resources.Language.QUESTION_EXCLUIR_FOTO, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "AlreTia PRO 2015.0.8") = MsgBoxResult.Yes Then
            Limpar_Foto()
        End If
    End Sub
    ''' <summary>
    ''' The previous Foto is kept in Antigo, so declining the replace prompt, cancelling
    ''' AjustarFotoWindow or any load error leaves it in place. The chosen file goes through
    ''' AjustarFotoWindow and then ResizeAndCropImage before it is shown.
    ''' </summary>
    Private Sub Carregar_Foto()
        Dim ofd As New OpenFileDialog
        ofd.Title = My.Resources.Language.FOTO_SELECIONAR
        ofd.Filter = My.Resources.Language.ARQUIVOS_IMAGENS & " (*.JPG;*.PNG;*.BMP;*.GIF;*.TIFF)|*.JPG;*.PNG;*.BMP;*.GIF;*.TIFF|" & My.Resources.Language.ARQUIVOS_TODOS & " (*.*)|*.*"
        ofd.CheckFileExists = True
        ofd.CheckPathExists = True
        If ofd.ShowDialog Then
            Dim Antigo As Contato.Photo = Foto
            Try
                If Not Foto Is Nothing Then
                    If MsgBox(My.Resources.Language.QUIESTION_FOTO_SUBSTITUIR, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "AlreTia PRO 2015.0.8") = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
                Foto = New Contato.Photo
                Foto.Imagem = New BitmapImage(New Uri(ofd.FileName))
                Dim Ajust As New AjustarFotoWindow
                Ajust.Foto = Foto
                If Ajust.ShowDialog Then
                    Foto = Ajust.Foto
                    Foto.Imagem = ResizeAndCropImage(Foto)
                    PicFoto.Source = Foto.Imagem
                Else
                    Foto = Antigo
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
                Foto = Antigo
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Shows the bundled placeholder image and sets Foto to Nothing, which Gravar reads as having
    ''' no image.
    ''' </summary>
    Private Sub Limpar_Foto()
        Dim Imagem As New BitmapImage(New Uri("pack://application:,,,/AlreTia;component/Resources/no_photo.png"))
        Foto = Nothing
        PicFoto.Source = Imagem
        PicFoto.Margin = New Thickness(0, 0, 0, 0)
    End Sub
#End Region
#Region "Telefones"
    Private Sub BtnAdicionar_Click(sender As Object, e As EventArgs) Handles BtnAdicionar.Click
        Adicionar_Telefone()
    End Sub
    Private Sub BtnRemover_Click(sender As Object, e As EventArgs) Handles BtnRemover.Click
        Remover_Telefone()
    End Sub
    Private Sub LstTelefones_DoubleClick(sender As Object, e As System.Windows.RoutedEventArgs) Handles LstTelefones.MouseDoubleClick
        If e.OriginalSource.DataContext Is Nothing Then Exit Sub
        Editar_Telefone()
    End Sub
    ''' <summary>
    ''' The dialog receives the current entries and returns a new one whose Item is its 1-based
    ''' position, so Item 1 is inserted at index 0. When TornarPadrao is set, every entry is
    ''' renumbered by position.
    ''' </summary>
    Private Sub Adicionar_Telefone()
        Dim Telefone As New TelefoneWindow
        If Telefone.ShowAddDialog(LstTelefones.Items.Cast(Of Contato.Telefone)()) Then
            Dim Tel As Contato.Telefone = Telefone.Item
            LstTelefones.Items.Insert(Tel.Item - 1, Tel)
            If Telefone.TornarPadrao Then Preencher_Itens()
            LstTelefones.SelectedItem = Tel
            LstTelefones.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The edited entry replaces the original at the position given by its Item; for example, Item
    ''' 2 goes to index 1 after the old entry is removed.
    ''' </summary>
    Private Sub Editar_Telefone()
        Dim Telefone As New TelefoneWindow
        If LstTelefones.SelectedItems.Count > 0 Then
            Dim Tel As Contato.Telefone = LstTelefones.SelectedItems(0)
            If Telefone.ShowEditDialog(Tel, LstTelefones.Items.Cast(Of Contato.Telefone)()) Then
                Dim Editado As Contato.Telefone = Telefone.Item
                LstTelefones.Items.Remove(Tel)
                LstTelefones.Items.Insert(Editado.Item - 1, Editado)
                If Telefone.TornarPadrao Then Preencher_Itens()
                LstTelefones.SelectedItem = Editado
                LstTelefones.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Renumbering after removal keeps the Item values contiguous; for example, removing Item 2 of
    ''' 3 turns the old Item 3 into Item 2.
    ''' </summary>
    Private Sub Remover_Telefone()
        If LstTelefones.SelectedItems.Count > 0 Then
            LstTelefones.Items.Remove(LstTelefones.SelectedItems(0))
            Preencher_Itens()
        End If
    End Sub
    Private Sub BtnTelefoneUp_Click(sender As Object, e As EventArgs) Handles BtnTelefoneUp.Click
        If LstTelefones.SelectedItems.Count > 0 Then
            Dim Tel As Contato.Telefone = LstTelefones.SelectedItems(0)
            ' Relies on Item matching the list position. Item 3 gives Index 2, is reinserted at
            ' index 1 and is renumbered to 2. The first entry (Index 0) is not moved.
            Dim Index As Integer = Tel.Item - 1
            If Index > 0 Then
                LstTelefones.Items.Remove(Tel)
                LstTelefones.Items.Insert(Index - 1, Tel)
                Preencher_Itens()
            End If
            LstTelefones.Focus()
        End If
    End Sub
    Private Sub BtnTelefoneDown_Click(sender As Object, e As EventArgs) Handles BtnTelefoneDown.Click
        If LstTelefones.SelectedItems.Count > 0 Then
            Dim Tel As Contato.Telefone = LstTelefones.SelectedItems(0)
            Dim Index As Integer = Tel.Item - 1
            ' The last entry is not moved; any other entry goes one slot down and the list is
            ' renumbered.
            If Index < LstTelefones.Items.Count - 1 Then
                LstTelefones.Items.Remove(LstTelefones.SelectedItems(0))
                LstTelefones.Items.Insert(Index + 1, Tel)
                Preencher_Itens()
            End If
            LstTelefones.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Sets each entry's Item to its 1-based position, then refreshes the list so the new numbers
    ''' show.
    ''' </summary>
    Private Sub Preencher_Itens()
        Dim Contador As Integer = 0
        For Each Item As Contato.Telefone In LstTelefones.Items
            Item.Item = Contador + 1
            Contador += 1
        Next
        LstTelefones.Items.Refresh()
    End Sub
    ''' <summary>
    ''' Passes the TxtSite text to Process.Start as typed; any exception, such as a target that
    ''' cannot be opened, is shown in a message box.
    ''' </summary>
    Private Sub BtnAbrirSite_Click(sender As Object, e As EventArgs) Handles BtnAbrirSite.Click
        Try
            If TxtSite.Text.Trim <> String.Empty Then
                Dim Site As String = TxtSite.Text
                Process.Start(Site)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
        End Try
    End Sub
    ''' <summary>
    ''' This method has no Handles clause. The clicked element's DataContext supplies the Telefone
    ''' entry, and a blank Email does nothing.
    ''' </summary>
    Private Sub BtnEnviarEmail_Click(sender As Object, e As EventArgs)
        Dim TelItem As Contato.Telefone = sender.DataContext
        If Not TelItem Is Nothing AndAlso TelItem.Email.Trim <> String.Empty Then
            Try
                Process.Start("mailto:" & TelItem.Email.Trim)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Copies the trimmed Email of the clicked entry to the clipboard; a blank Email is skipped.
    ''' </summary>
    Private Sub BtnCopiarEmail_Click(sender As Object, e As EventArgs)
        Dim TelItem As Contato.Telefone = sender.DataContext
        If Not TelItem Is Nothing AndAlso TelItem.Email.Trim <> String.Empty Then
            Clipboard.SetText(TelItem.Email.Trim)
        End If
    End Sub
#End Region
End Class
