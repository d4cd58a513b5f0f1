' Drives a WPF window for maintaining categories (description, active flag and colour code)
' through a Categorias data object, with an edit tab and a search tab switched through Telas. The
' Status property acts as a state machine: each change resets buttons, label, cursor and field
' enabling, and remembers the last Inserir, Editar or Pronto state in StatusAnterior so that
' transient states such as Lendo or Gravando can return to it. A record is opened by typing a code
' and pressing Enter (Ler), which leads to Editar or Inserir. Confirmar, Cancelar and Excluir
' bring the form back to Pronto. Searches run on a BackgroundWorker, and picking a result feeds
' its code back into Ler.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports SIC.Business
Imports SIC.Objects.Geral
Imports SIC.Objects
Public Class CategoriasWindow

    ''' <summary>
    ''' Single data-access object used for every read, search, insert, update and delete in this
    ''' window.
    ''' </summary>
    Private Data As New Categorias
    Private _Status As eStatus
    Private _StatusAnterior As eStatus
    ''' <summary>
    ''' Code of the record currently loaded, 0 when none. Update and Delete use this value as the
    ''' key, so it can differ from TxtCodigo after Trocar_Codigo lets the user type a new code.
    ''' </summary>
    Private _Codigo As Long = 0
    ''' <summary>
    ''' Copy of the search text taken on the UI thread, so the background worker never reads the
    ''' TextBox itself.
    ''' </summary>
    Private _Localizar As String = String.Empty
    ''' <summary>
    ''' Set to True after any successful insert, update or delete, so whoever opened the window can
    ''' tell that the data changed.
    ''' </summary>
    Private _Alterou As Boolean = False

#Region "PROPRIEDADES"

    Public Property Alterou As Boolean
        Get
            Return _Alterou
        End Get
        Set(value As Boolean)
            _Alterou = value
        End Set
    End Property

    Private Property Codigo As Long
        Get
            Return _Codigo
        End Get
        Set(ByVal value As Long)
            _Codigo = value
        End Set
    End Property

    Private Property Status As eStatus
        Get
            Return _Status
        End Get
        Set(ByVal value As eStatus)
            ' Only the stable states are recorded as the previous state. For example, going Pronto
            ' to Lendo stores Pronto, and Lendo back to StatusAnterior leaves it untouched, so a
            ' later Gravando cannot overwrite an Inserir or Editar that Gravar still needs.
            If _Status = eStatus.Inserir Or _Status = eStatus.Editar Or _Status = eStatus.Pronto Then
                StatusAnterior = _Status
            ElseIf Status = eStatus.Loading Then
                Me.Resources("OnFinishLoadingStoryboard").Begin()
            End If
            _Status = value
            ' Start from a common baseline (search allowed, every action button off, normal
            ' cursor), then let each case switch on only what it needs.
            BtnPesquisar.IsEnabled = True
            BtnTrocarCodigo.IsEnabled = False
            BtnConfirmar.IsEnabled = False
            BtnCancelar.IsEnabled = False
            BtnExcluir.IsEnabled = False
            Cursor = Cursors.Arrow
            Select Case _Status
                Case eStatus.Pronto
                    LblStatus.Content = My.Resources.Language.STATUS_PRONTO
                    TxtCodigo.IsEnabled = True
                    TxtCodigo.IsReadOnly = False
                    Habilitar_Campos(False)
                Case eStatus.Inserir
                    LblStatus.Content = My.Resources.Language.STATUS_INSERIR
                    BtnConfirmar.IsEnabled = True
                    BtnCancelar.IsEnabled = True
                    Habilitar_Campos(True)
                    ' Runs after Habilitar_Campos(True), so a record being inserted keeps whatever
                    ' active state is shown, which is Ativo after Limpar_Campos.
                    RadInativo.IsEnabled = False
                Case eStatus.Editar
                    LblStatus.Content = My.Resources.Language.STATUS_EDITAR
                    BtnConfirmar.IsEnabled = True
                    BtnCancelar.IsEnabled = True
                    BtnExcluir.IsEnabled = True
                    ' Only an existing record can be deleted or have its code changed.
                    BtnTrocarCodigo.IsEnabled = True
                    Habilitar_Campos(True)
                Case eStatus.Localizar
                    LblStatus.Content = My.Resources.Language.STATUS_LOCALIZAR
                    Habilitar_Campos(False)
                Case eStatus.Lendo
                    LblStatus.Content = My.Resources.Language.STATUS_LENDO
                    Habilitar_Campos(False)
                    Cursor = Cursors.Wait
                Case eStatus.Gravando
                    LblStatus.Content = My.Resources.Language.STATUS_GRAVANDO
                    Habilitar_Campos(False)
                    Cursor = Cursors.Wait
                Case eStatus.Excluindo
                    LblStatus.Content = My.Resources.Language.STATUS_EXCLUINDO
                    Habilitar_Campos(False)
                    Cursor = Cursors.Wait
                Case eStatus.Loading
                    LblStatus.Content = My.Resources.Language.STATUS_LOCALIZANDO
                    Me.Resources("OnBeginLoadingStoryboard").Begin()
                    Habilitar_Campos(False)
                    BtnPesquisar.IsEnabled = False
                    Cursor = Cursors.Wait
                Case eStatus.Refreshing
            End Select
        End Set
    End Property

    Public Property StatusAnterior As eStatus
        Get
            Return _StatusAnterior
        End Get
        Set(ByVal value As eStatus)
            _StatusAnterior = value
        End Set
    End Property

#End Region

#Region "CONTROLE DE CAMPOS"

    ''' <summary>
    ''' Enables or locks the editable record fields. TxtCodigo is handled separately by each status.
    ''' </summary>
    Public Sub Habilitar_Campos(ByVal Enabled As Boolean)
        TxtDescricao.IsEnabled = Enabled
        RadAtivo.IsEnabled = Enabled
        RadInativo.IsEnabled = Enabled
        CmbCor.IsEnabled = Enabled
    End Sub

#End Region

#Region "WINDOW"

    Private Sub Window_Loaded(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded
        Carregar_Cores()
        ' Carregar_Cores must run first so that index 0 exists to select.
        CmbCor.SelectedIndex = 0
        Status = eStatus.Pronto
        TxtCodigo.Focus()
    End Sub

    Private Sub Window_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        ' The focused element decides what Enter does, so Enter works as a field-by-field advance
        ' key.
        Dim FocusedControl = CType(Keyboard.FocusedElement, UIElement)
        Select Case e.Key
            Case Key.Enter
                ' Leave Enter alone on buttons so it still clicks them.
                If TypeOf (FocusedControl) Is Button Then Exit Select
                If TxtCodigo.IsFocused Then
                    If Status = eStatus.Pronto Then
                        ' An empty code becomes "0", which Ler rejects with the invalid-code
                        ' message and returns to Pronto.
                        If TxtCodigo.Text.Trim = "" Then TxtCodigo.Text = "0"
                        Ler()
                    ElseIf Status = eStatus.Inserir Or Status = eStatus.Editar Then
                        ' The code box is only writable here after Trocar_Codigo. Enter accepts
                        ' the typed code, and a value of 0 or less reverts it to the loaded Codigo
                        ' before the box is locked again.
                        If Not TxtCodigo.IsReadOnly Then
                            Try
                                If Val(TxtCodigo.Text) <= 0 Then TxtCodigo.Text = CStr(Codigo)
                            Catch
                                MsgBox(My.Resources.Language.CODIGO_INVALIDO, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
                                TxtCodigo.Text = CStr(Codigo)
                            End Try
                            TxtCodigo.IsReadOnly = True
                            TxtCodigo.Background = Brushes.WhiteSmoke
                            TxtDescricao.Focus()
                        End If
                    End If
                ElseIf LstResultados.IsFocused Then
                    Retornar_Item()
                ElseIf FocusedControl IsNot Nothing Then
                    FocusedControl.MoveFocus(New TraversalRequest(FocusNavigationDirection.Next))
                End If
                e.Handled = True

            Case Key.Left
                ' Ctrl+Left and Ctrl+Right step through the Telas tabs, stopping at the first and
                ' last tab.
                If Keyboard.IsKeyDown(Key.LeftCtrl) Then
                    If Telas.SelectedIndex > 0 Then Telas.SelectedIndex -= 1
                    e.Handled = True
                End If

            Case Key.Right
                If Keyboard.IsKeyDown(Key.LeftCtrl) Then
                    If Telas.SelectedIndex < Telas.Items.Count - 1 Then Telas.SelectedIndex += 1
                    e.Handled = True
                End If

            Case Key.Escape
                If Status = eStatus.Pronto Then
                    Me.Close()
                ElseIf Status = eStatus.Inserir Or Status = eStatus.Editar Then
                    If TxtCodigo.IsFocused And Not TxtCodigo.IsReadOnly Then
                        TxtCodigo.Text = CStr(Codigo)
                        TxtCodigo.IsReadOnly = True
                        TxtCodigo.Background = Brushes.WhiteSmoke
                        TxtDescricao.Focus()
                    Else
                        Select Case MsgBox(My.Resources.Language.QUESTION_GRAVAR, MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore, "AlreTia PRO 2015.0.8")
                            Case MsgBoxResult.Yes
                                Confirmar()
                            Case MsgBoxResult.No
                                Cancelar()
                        End Select
                    End If
                End If
                e.Handled = True

            ' F1 in the code field opens the search tab.
            Case Key.F1
                If TxtCodigo.IsFocused Then
                    Telas.SelectedIndex = 1
                End If

            Case Key.F4
                Trocar_Codigo()

            Case Key.F5
                ' F5 fetches the next free code, but only while the code box is editable.
                If TxtCodigo.IsFocused And Not TxtCodigo.IsReadOnly Then Proximo_Codigo()

        End Select
    End Sub

    Private Sub Texto_GotFocus(sender As Object, e As EventArgs) Handles TxtDescricao.GotFocus, TxtCodigo.GotFocus, TxtLocalizar.GotFocus
        If sender Is TxtCodigo Then
            If Status = eStatus.Pronto Then
                ' Entering the code box in Pronto with no text pre-fills the next available code.
                If TxtCodigo.Text = "" Then Proximo_Codigo()
                LblPressione.Visibility = Windows.Visibility.Visible
            End If
        End If
        ' Called late-bound on the sender. Every event this handler is attached to comes from a
        ' TextBox.
        sender.SelectAll()
    End Sub

    Private Sub Texto_PreviewTextInput(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) Handles TxtCodigo.PreviewTextInput
        If sender Is TxtCodigo Then
            ' Only the first character of the composed text is checked. Setting Handled discards
            ' the input when Numero_Correto rejects it.
            If e.Text <> String.Empty Then e.Handled = Not Sistema.Functions.Numero_Correto(e.Text.Chars(0))
        End If
    End Sub

    Private Sub Texto_LostFocus(sender As Object, e As EventArgs) Handles TxtCodigo.LostFocus
        If sender Is TxtCodigo Then LblPressione.Visibility = Windows.Visibility.Hidden
    End Sub

    Private Sub BtnTrocarCodigo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnTrocarCodigo.Click
        Trocar_Codigo()
    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Cancelar()
    End Sub

    Private Sub BtnConfirmar_Click(sender As Object, e As EventArgs) Handles BtnConfirmar.Click
        Confirmar()
    End Sub

    Private Sub BtnFechar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnFechar.Click
        Fechar()
    End Sub

    Private Sub BtnExcluir_Click(sender As Object, e As EventArgs) Handles BtnExcluir.Click
        Excluir()
    End Sub

    Private Sub Telas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Telas.SelectionChanged
        ' SelectionChanged bubbles up from child selectors such as LstResultados and CmbCor, so
        ' only changes raised by Telas itself are handled.
        If CType(e, RoutedEventArgs).OriginalSource Is Telas Then
            Select Case Telas.SelectedIndex
                Case 0
                    ' Coming back from the search tab restores the insert, edit or ready state
                    ' held before Localizar. Focus then goes to the code box if it is editable,
                    ' and otherwise to the description.
                    If Status = eStatus.Localizar Then Status = StatusAnterior
                    If Not TxtCodigo.IsReadOnly Then
                        TxtCodigo.Focus()
                    Else
                        TxtDescricao.Focus()
                    End If
                Case 1
                    Status = eStatus.Localizar
                    TxtLocalizar.Focus()
            End Select
        End If
    End Sub

    Private Sub BtnLocalizar_Click(sender As Object, e As EventArgs) Handles BtnLocalizar.Click
        Telas.SelectedIndex = 1
        ' Focus is deferred until the dispatcher is idle, so the newly selected tab's content
        ' exists before TxtLocalizar is focused.
        Dispatcher.BeginInvoke(Sub()
                                   TxtLocalizar.Focus()
                               End Sub, Windows.Threading.DispatcherPriority.ApplicationIdle)
    End Sub

    Private Sub BtnPesquisar_Click(sender As Object, e As EventArgs) Handles BtnPesquisar.Click
        Try
            ' Loading disables BtnPesquisar and starts the busy animation.
            ' Localizar_RunWorkerCompleted sets Localizar again, which ends it.
            Status = eStatus.Loading
            LstResultados.ItemsSource = Nothing
            NoResults.Visibility = Windows.Visibility.Collapsed
            _Localizar = TxtLocalizar.Text
            Dim _BW As New BackgroundWorker
            AddHandler _BW.DoWork, AddressOf Localizar_DoWork
            AddHandler _BW.RunWorkerCompleted, AddressOf Localizar_RunWorkerCompleted
            ' DoWork runs off the UI thread. RunWorkerCompleted comes back on the UI thread
            ' because the worker is started from it.
            _BW.RunWorkerAsync()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
            TxtLocalizar.Focus()
            Status = eStatus.Localizar
        End Try
    End Sub

    Private Sub LstResultados_DoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles LstResultados.MouseDoubleClick
        ' Only a double-click on an element bound to a result item opens it, not one on empty list
        ' space.
        If e.OriginalSource.DataContext IsNot Nothing Then Retornar_Item()
    End Sub

    ''' <summary>
    ''' The list order and the stored codes differ (codes 0, 1, 2, 4, 3, 5, 6), so Ler and Gravar
    ''' work with DefaultItem.Codigo and never with the list index.
    ''' </summary>
    Public Sub Carregar_Cores()
        CmbCor.Items.Add(New DefaultItem(My.Resources.Language.NENHUMA.ToUpper, 0))
        CmbCor.Items.Add(New DefaultItem(My.Resources.Language.AZUL.ToUpper, 1))
        CmbCor.Items.Add(New DefaultItem(My.Resources.Language.VERDE.ToUpper, 2))
        CmbCor.Items.Add(New DefaultItem(My.Resources.Language.VERMELHO.ToUpper, 4))
        CmbCor.Items.Add(New DefaultItem(My.Resources.Language.AMARELO.ToUpper, 3))
        CmbCor.Items.Add(New DefaultItem(My.Resources.Language.LARANJA.ToUpper, 5))
        CmbCor.Items.Add(New DefaultItem(My.Resources.Language.ROXO.ToUpper, 6))
    End Sub

    Public Sub Proximo_Codigo()
        Try
            ' Lendo is not recorded as a previous state, so the final line returns to whichever of
            ' Pronto, Inserir or Editar was active. If the lookup fails, the box gets "0".
            Status = eStatus.Lendo
            TxtCodigo.Text = CStr(Data.Proximo_Codigo)
        Catch ex As Exception
            TxtCodigo.Text = "0"
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
        End Try
        Status = StatusAnterior
    End Sub

    Public Sub Ler()
        Try
            Status = eStatus.Lendo
            ' Val makes non-numeric text 0, and any code of 0 or less raises the invalid-code
            ' message, which the Catch block turns back into Pronto with Codigo cleared.
            If Val(TxtCodigo.Text) > 0 Then
                Dim _Tabela As DataTable = Data.GetByCodigo(Val(TxtCodigo.Text)).Tables(0)
                ' No row for the code means a new record, so the same code goes to Inserir. An
                ' existing row fills the fields and goes to Editar.
                If _Tabela.Rows.Count > 0 Then
                    TxtDescricao.Text = _Tabela.Rows(0).Item("Descricao").ToString
                    Dim Situacao As Object = _Tabela.Rows(0).Item("Status")
                    ' The Status column maps True to Ativo and False to Inativo. Any other value
                    ' leaves the radio buttons as they are.
                    Select Case Situacao
                        Case True
                            RadAtivo.IsChecked = True
                        Case False
                            RadInativo.IsChecked = True
                    End Select
                    ' Selects the colour whose Codigo matches the stored Cor. If none matches, the
                    ' previous selection stays.
                    For Each Item As DefaultItem In CmbCor.Items
                        If _Tabela.Rows(0).Item("Cor") = Item.Codigo Then
                            CmbCor.SelectedItem = Item
                            Exit For
                        End If
                    Next
                    Status = eStatus.Editar
                Else
                    Status = eStatus.Inserir
                End If
                _Tabela = Nothing
            Else
                Throw New Exception(My.Resources.Language.CODIGO_INVALIDO)
            End If
            ' The code is locked and kept as Codigo only after a successful read. From then on,
            ' Update and Delete use it as the key.
            Codigo = Val(TxtCodigo.Text)
            TxtCodigo.IsReadOnly = True
            TxtCodigo.Background = Brushes.WhiteSmoke
            TxtDescricao.Focus()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
            Codigo = 0
            TxtCodigo.Focus()
            TxtCodigo.SelectAll()
            Status = eStatus.Pronto
        End Try
    End Sub

    Public Sub Gravar()
        Try
            ' Setting Gravando first is what places Inserir or Editar into StatusAnterior, and the
            ' branch below depends on that.
            Status = eStatus.Gravando
            Dim _Categoria As New Categoria
            _Categoria.Codigo = Val(TxtCodigo.Text)
            _Categoria.Descricao = TxtDescricao.Text
            ' CmbCor.SelectedItem is accessed late-bound, and its Codigo is narrowed to a signed
            ' byte for the Cor field.
            _Categoria.Cor = CSByte(CmbCor.SelectedItem.Codigo)
            _Categoria.Status = RadAtivo.IsChecked
            If StatusAnterior = eStatus.Inserir Then
                ' When Sistema.Verificar_Licenca returns False, inserting is refused once 3
                ' categories exist. For example, a total of 3 fails here, while editing fails only
                ' above 3.
                If Not Sistema.Verificar_Licenca AndAlso Data.GetTotalCategorias >= 3 Then Throw New Exception(My.Resources.Language.NUMERO_MAX_CATEGORIAS)
                If Sistema.Solicitar_Passaporte Then
                    Data.Insert(_Categoria)
                    Alterou = True
                Else
                    Throw New Exception(My.Resources.Language.SEM_PERMISSOES_INSERIR)
                End If
            ElseIf StatusAnterior = eStatus.Editar Then
                If Not Sistema.Verificar_Licenca AndAlso Data.GetTotalCategorias > 3 Then Throw New Exception(My.Resources.Language.NUMERO_MAX_CATEGORIAS)
                If Sistema.Solicitar_Passaporte Then
                    ' Codigo is the key of the loaded record and _Categoria.Codigo is the code in
                    ' the box, so after Trocar_Codigo this write also changes the record's code.
                    Data.Update(Codigo, _Categoria)
                    Alterou = True
                Else
                    Throw New Exception(My.Resources.Language.SEM_PERMISSOES_EDITAR)
                End If
            Else : Throw New Exception(My.Resources.Language.STATUS_ERROR)
            End If
        Catch
            ' Errors go back to the caller, Confirmar or Fechar, which shows them and restores the
            ' editing state.
            Throw
        End Try
    End Sub

    Public Sub Confirmar()
        Try
            Gravar()
            Limpar_Campos()
            Status = eStatus.Pronto
            Telas.SelectedIndex = 0
            TxtCodigo.Focus()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
            ' On failure, the form returns to the Inserir or Editar state it was in before
            ' Gravando, with the entered data kept.
            Status = StatusAnterior
            Telas.SelectedIndex = 0
            TxtDescricao.Focus()
        End Try
    End Sub

    Public Sub Cancelar()
        Limpar_Campos()
        Status = eStatus.Pronto
        Telas.SelectedIndex = 0
        TxtCodigo.Focus()
        ' If focusing the code box did not already fill it through Texto_GotFocus (for instance
        ' because it already had focus), the next code is fetched here.
        If TxtCodigo.Text = "" Then
            Proximo_Codigo()
            TxtCodigo.SelectAll()
        End If
    End Sub

    Public Sub Fechar()
        If Status = eStatus.Inserir Or Status = eStatus.Editar Then
            ' Only the Yes and No answers act: Yes saves and closes only if saving succeeds, No
            ' closes without saving, and any other answer keeps the window open.
            Select Case MsgBox(My.Resources.Language.QUESTION_GRAVAR, MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore, "AlreTia PRO 2015.0.8")
                Case MsgBoxResult.Yes
                    Try
                        Gravar()
                        Me.Close()
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
                        Status = StatusAnterior
                        Telas.SelectedIndex = 0
                        TxtDescricao.Focus()
                    End Try
                Case MsgBoxResult.No
                    Me.Close()
            End Select
        Else : Me.Close()
        End If
    End Sub

    Public Sub Excluir()
        ' DefaultButton2 makes No the default, so pressing Enter in the prompt does not delete.
        If MsgBox(My.Resources.Language.QUESTION_EXCLUIR & vbNewLine & TxtDescricao.Text, MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, "AlreTia PRO 2015.0.8") = MsgBoxResult.Yes Then
            Try
                Status = eStatus.Excluindo
                If Sistema.Solicitar_Passaporte Then
                    Data.Delete(Codigo)
                    Limpar_Campos()
                    Status = eStatus.Pronto
                    Telas.SelectedIndex = 0
                    TxtCodigo.Focus()
                    Alterou = True
                Else
                    Throw New Exception(My.Resources.Language.SEM_PERMISSOES_EXCLUIR)
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
                ' A failed delete goes straight back to Editar, because deleting is only offered
                ' from that state.
                Status = eStatus.Editar
                Telas.SelectedIndex = 0
                TxtDescricao.Focus()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Unlocks the code box so the user can type a new code for the loaded record. The Enter and
    ''' Escape handling in Window_PreviewKeyDown locks it again.
    ''' </summary>
    Public Sub Trocar_Codigo()
        TxtCodigo.IsReadOnly = False
        TxtCodigo.Background = Brushes.White
        Telas.SelectedIndex = 0
        TxtCodigo.Focus()
    End Sub

    ''' <summary>
    ''' Resets the form to a blank, unloaded state. Codigo at 0 means no record is loaded, and the
    ''' code box becomes editable again.
    ''' </summary>
    Public Sub Limpar_Campos()
        TxtCodigo.IsReadOnly = False
        TxtCodigo.Background = Brushes.White
        Codigo = 0
        TxtCodigo.Text = ""
        TxtDescricao.Text = ""
        RadAtivo.IsChecked = True
        CmbCor.SelectedIndex = 0
    End Sub

#End Region

#Region "LOCALIZAÇÃO"

    Public Sub Localizar_DoWork(sender As Object, e As DoWorkEventArgs)
        Dim _DataSet As New DataSet
        Dim _Resultados As List(Of Categoria) = Nothing
        Try
            ' Blank search text lists every category. Otherwise Data.Search filters by the text.
            If _Localizar.Trim = "" Then _DataSet = Data.GetAll() Else _DataSet = Data.Search(_Localizar)
            Dim _Dt As DataTable = _DataSet.Tables(0)
            ' With no rows, _Resultados stays Nothing, and the completion handler shows the
            ' no-results message instead of an empty list.
            If _Dt.Rows.Count > 0 Then
                _Resultados = New List(Of Categoria)
                For Each _DR As DataRow In _Dt.Rows
                    Dim _Categoria As New Categoria
                    _Categoria.Codigo = _DR.Item("Codigo")
                    _Categoria.Descricao = _DR.Item("Descricao")
                    _Categoria.Cor = CSByte(_DR.Item("Cor"))
                    _Categoria.Status = _DR.Item("Status")
                    _Resultados.Add(_Categoria)
                Next
            End If
            _Dt = Nothing
            e.Result = _Resultados
        Catch
            ' Rethrown exceptions do not crash the worker. They come back as e.Error in
            ' Localizar_RunWorkerCompleted.
            Throw
        End Try
    End Sub

    Public Sub Localizar_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs)
        ' Runs on the UI thread, so the handler can touch controls directly. It always ends by
        ' setting Localizar, which closes the Loading state and its animation.
        BtnLocalizar.IsEnabled = True
        If e.Error Is Nothing Then
            If e.Result IsNot Nothing Then
                LstResultados.ItemsSource = e.Result
                ' The first result is selected and focused, so pressing Enter opens it straight
                ' away through Retornar_Item.
                LstResultados.SelectedIndex = 0
                LstResultados.Focus()
            Else
                NoResults.Visibility = System.Windows.Visibility.Visible
                TxtLocalizar.Focus()
            End If
        Else
            MsgBox(e.Error.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
            TxtLocalizar.Focus()
        End If
        Status = eStatus.Localizar
    End Sub

    Public Sub Retornar_Item()
        If LstResultados.SelectedItem Is Nothing Then Exit Sub
        ' SelectedItem is read late-bound as the Categoria built in Localizar_DoWork.
        Dim _Codigo As Long = LstResultados.SelectedItem.Codigo()
        If _Codigo > 0 Then
            ' If a record was being inserted or edited before the search, it is discarded so the
            ' chosen code opens on a clean form.
            If StatusAnterior <> eStatus.Pronto Then Call Limpar_Campos()
            TxtCodigo.Text = _Codigo
            ' Switching to tab 0 restores the state from before the search. UpdateLayout then
            ' makes the edit tab's controls ready before Ler reads the code and moves focus.
            Telas.SelectedIndex = 0
            UpdateLayout()
            Ler()
            TxtDescricao.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Returns to the edit tab. Telas_SelectedIndexChanged then restores the status and focus.
    ''' </summary>
    Public Sub Voltar()
        Telas.SelectedIndex = 0
    End Sub

#End Region

End Class
