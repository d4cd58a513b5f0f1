' Shows a contact list filtered by category and by one of four modes: by initial letter, recent,
' favorites or birthdays on a chosen day. It also offers a name search that waits for typing to
' pause. Categories load on the UI thread, and mode loads run on a BackgroundWorker whose
' completion handler binds the list. Both wait on a shared AutoResetEvent so their queries do not
' overlap. Name search runs on its own background thread, which polls the time of the last
' keystroke. The nested ViewModel holds the filter state, and changing its Tipo triggers the
' reload through this window, while Status plays the begin and finish animations.
Imports System.ComponentModel
Imports System.Threading
Imports System.Windows
Imports System.Windows.Input
Imports SIC.Business
Imports SIC.Objects

Public Class MainWindow : Inherits System.Windows.Window

#Region "Private Properties - Business"

    ''' <summary>
    ''' Business object whose GetByStatus(True) supplies the active categories for the combo box.
    ''' </summary>
    Private Categorias As New Categorias

    ''' <summary>
    ''' Business object used for every contact query and for updating access, favorite and delete.
    ''' </summary>
    Private Contatos As New Contatos

    ''' <summary>
    ''' Business object queried in Bloquear_Sistema to decide whether locking first needs the lock
    ''' dialog.
    ''' </summary>
    Private Passaporte As New Passaporte

#End Region '------------------------------------------------------------------------------'

#Region "Private Properties - Visual"

    ''' <summary>
    ''' Backing field for Status, starting as Pronto. The setter reads the old value here to pick
    ''' which finish animation to play.
    ''' </summary>
    Private _Status As eStatus = eStatus.Pronto

#End Region '------------------------------------------------------------------------------'

#Region "Public Properties - Visual"

    ''' <summary>
    ''' Created with this window as owner. The ViewModel reaches back into the window to start
    ''' loads, reset the date picker and play storyboards.
    ''' </summary>
    Public Property Model As ViewModel = New ViewModel(Me)

    ''' <summary>
    ''' Set by ViewModel.Tipo. It is Visible only in Recentes mode and Collapsed in the other three.
    ''' </summary>
    Public Property HistoryVisibility As Visibility = Visibility.Visible

    Public ReadOnly Property History As Boolean
        Get
            ' Reads the auto-property's backing field, so it returns True exactly when
            ' HistoryVisibility is Visible.
            Return _HistoryVisibility = Visibility.Visible
        End Get
    End Property

    Public ReadOnly Property IconsVisibility As Visibility
        Get
            ' Icons hide only when history is shown and the list uses the dynamic (1) or simple
            ' (2) template. For example, Recentes with setting 2 gives Collapsed, while Recentes
            ' with setting 0, or any other mode, gives Visible.
            If Me.HistoryVisibility = Visibility.Visible And (My.Settings.Visualization = 2 Or My.Settings.Visualization = 1) Then
                Return Visibility.Collapsed
            Else
                Return Visibility.Visible
            End If
        End Get
    End Property

#End Region '------------------------------------------------------------------------------'

#Region "Constructors"

    ''' <summary>
    ''' Persists the window size and maximized flag, which the constructor and Window_Loaded restore
    ''' on the next start.
    ''' </summary>
    Private Sub Window_Closing(sender As Object, e As Global.System.ComponentModel.CancelEventArgs) Handles Me.Closing
        My.Settings.Width = Me.Width
        My.Settings.Height = Me.Height
        My.Settings.Maximized = IIf(Me.WindowState = Windows.WindowState.Maximized, True, False)

        My.Settings.Save()
    End Sub

    Public Sub New()

        ' Runs before InitializeComponent so the larger font resources are in place when the XAML
        ' is built. Setting 0, or any other value, keeps the default fonts.
        Select Case My.Settings.Font
            Case 1 : FontManager.ChangeFont(Application.Current, FontManager.GetFont("LargeFonts"))
            Case 2 : FontManager.ChangeFont(Application.Current, FontManager.GetFont("ExtraLargeFonts"))
        End Select

        InitializeComponent()

        ' Applied after InitializeComponent so the saved size overrides any size set in the XAML.
        ' The maximized state is restored later, in Window_Loaded.
        Me.Width = My.Settings.Width
        Me.Height = My.Settings.Height
    End Sub

#End Region

#Region "Private Methods - Controller"

    Private Property Status As eStatus
        Get
            Return _Status
        End Get
        Set(ByVal value As eStatus)
            ' Entering Carregando or Pesquisando always plays its begin animation. Moving to
            ' Pronto plays the finish animation of the previous state, and Pronto to Pronto plays
            ' nothing. For example, Pesquisando to Carregando plays only OnBeginLoadingStoryboard.
            Select Case value
                Case eStatus.Pronto
                    Select Case _Status
                        Case eStatus.Pesquisando
                            DirectCast(Me.Resources("OnFinishSearchStoryboard"), System.Windows.Media.Animation.Storyboard).Begin()
                        Case eStatus.Carregando
                            DirectCast(Me.Resources("OnFinishLoadingStoryboard"), System.Windows.Media.Animation.Storyboard).Begin()
                    End Select
                Case eStatus.Carregando
                    DirectCast(Me.Resources("OnBeginLoadingStoryboard"), System.Windows.Media.Animation.Storyboard).Begin()
                Case eStatus.Pesquisando
                    DirectCast(Me.Resources("OnBeginSearchStoryboard"), System.Windows.Media.Animation.Storyboard).Begin()
            End Select
            ' Stored last because the Pronto case above needs the old value.
            _Status = value
        End Set
    End Property

    Private Sub Carregar_Template()
        ' Values 0 to 2 select a template. Any other value leaves the current template unchanged.
        ' Called at load and after the options dialog is accepted.
        Select Case My.Settings.Visualization
            Case 0 : LstContatos.ItemTemplate = Me.FindResource("DefaultItemTemplate")
            Case 1 : LstContatos.ItemTemplate = Me.FindResource("DynamicItemTemplate")
            Case 2 : LstContatos.ItemTemplate = Me.FindResource("SimpleItemTemplate")
        End Select
    End Sub

#End Region '------------------------------------------------------------------------------'

#Region "Private Methods - User Controller"

    Private Sub Window_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded

        Try
            Me.Title = "AlreTia PRO 2015.0.8"
            LblCopyright.Text = "Copyright © 2023 - Empresa Exemplo"
            LblSistema.Text = "AlreTia PRO 2015.0.8"
            ' The label text depends on the result of the license check.
            LblVersion.Text = IIf(Sistema.Verificar_Licenca, My.Resources.Language.VERSAO_REGISTRADA, My.Resources.Language.VERSAO_TESTES)

            ' Limits the picker to three calendar years: all of last year, this year and next
            ' year.
            DatePicker.DisplayDateStart = New Date(Today.Year() - 1, 1, 1)
            DatePicker.DisplayDateEnd = New Date(Today.Year() + 1, 12, 31)
            DatePicker.SelectedDate = Today

            ' Categories must be loaded before SelectedIndex is set below, because that selection
            ' raises CmbCategorias_SelectionChanged, which sets SelectedCategoria and starts the
            ' first contact load.
            Carregar_Template()
            Carregar_Categorias()

            Model.SelectedRadioButton = RadioButtonA
            Model.SelectedLetra = "A"

            CmbCategorias.SelectedIndex = 0

            If My.Settings.Maximized Then
                Me.WindowState = WindowState.Maximized
            End If

            TxtPesquisar.Focus()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "AlreTia PRO 2015.0.8")
        End Try

    End Sub

    Private Sub Letras_Checked(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.LstContatos IsNot Nothing Then 'Prevent false click event
            If Model.Tipo <> ViewModel.eTipo.Todos Then
                BtnTodos.IsChecked = True
            End If
            Model.SelectedRadioButton = DirectCast(sender, System.Windows.Controls.RadioButton)
            Model.SelectedLetra = sender.Content
            Carregar_Contatos()
        End If
    End Sub

    Private Sub CmbCategorias_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles CmbCategorias.SelectionChanged
        ' SelectedItem can be Nothing while the combo's ItemsSource is being replaced, and those
        ' events are skipped.
        If sender Is CmbCategorias AndAlso CmbCategorias.SelectedItem IsNot Nothing Then
            Model.SelectedCategoria = DirectCast(CmbCategorias.SelectedItem, Categoria)

            Carregar_Contatos()
        End If
    End Sub

    Private Sub BtnTodos_Checked(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnTodos.Checked
        Model.Tipo = ViewModel.eTipo.Todos
    End Sub

    Private Sub BtnTodos_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BtnTodos.Click
        If BtnTodos.IsChecked = True Then
            If Model.SelectedRadioButton IsNot Nothing Then
                If Model.SelectedRadioButton.IsChecked = False Then
                    Model.SelectedRadioButton.IsChecked = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each mode's Checked handler only sets Tipo. The ViewModel setter does the animation and the
    ''' load.
    ''' </summary>
    Private Sub BtnRecentes_Checked(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnRecentes.Checked
        Model.Tipo = ViewModel.eTipo.Recentes
    End Sub

    Private Sub BtnAniversariantes_Checked(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAniversariantes.Checked
        Model.Tipo = ViewModel.eTipo.Aniversariantes
    End Sub

    Private Sub BtnFavoritos_Checked(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnFavoritos.Checked
        Model.Tipo = ViewModel.eTipo.Favoritos
    End Sub

    Private Sub DatePicker_SelectedDateChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles DatePicker.SelectedDateChanged
        ' Date changes load only in birthday mode. The Tipo setter resets the picker after storing
        ' the new mode, so that reset does not trigger a load here.
        If Model.Tipo = ViewModel.eTipo.Aniversariantes AndAlso DatePicker.SelectedDate.HasValue Then
            Model.SelectedDate = DatePicker.SelectedDate.Value
            Carregar_Contatos()
        End If
    End Sub

    Private Sub LstContatos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles LstContatos.KeyDown
        ' Enter opens the selected contact, and Delete asks to delete it. Other keys are ignored.
        Select Case e.Key
            Case Key.Enter : Visualizar_Contato()
            Case Key.Delete : Deletar_Contato()
        End Select
    End Sub

    Private Sub LstContatos_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles LstContatos.MouseDoubleClick
        Visualizar_Contato()
    End Sub

#End Region '------------------------------------------------------------------------------'

#Region "Private Methods - Data Intraction (Without Thread)"

    ''' <summary>
    ''' Builds the combo list in a fixed order: first the "all" entry, then "no category" with
    ''' Codigo 0, then the active categories. Index 0 is therefore always the "all" entry, which
    ''' Window_Loaded and Atualizar_Categorias fall back to.
    ''' </summary>
    Private Sub Carregar_Categorias()
        Try
            Dim dSet As DataSet = Nothing

            Dim aux As Categoria
            Dim Result As New List(Of Categoria)

            aux = New Todas(My.Resources.Language.TODAS.ToUpper())
            Result.Add(aux)

            aux = New Categoria()
            aux.Codigo = 0
            aux.Descricao = My.Resources.Language.SEM_CATEGORIA.ToUpper()
            aux.Cor = Categoria.eCor.Branco
            aux.Status = True
            Result.Add(aux)

            ' Runs on the UI thread, so the window blocks until any running contact query releases
            ' the event.
            WaitHandle.WaitOne()
            dSet = Categorias.GetByStatus(True)
            WaitHandle.Set()

            ' Columns are read by position: code, description, color and status.
            For Each dRow As DataRow In dSet.Tables(0).Rows
                aux = New Categoria()
                aux.Codigo = CType(dRow.Item(0), Integer)
                aux.Descricao = dRow.Item(1).ToString().ToUpper()
                aux.Cor = CType(dRow.Item(2), SByte)
                aux.Status = CType(dRow.Item(3), Boolean)

                Result.Add(aux)
            Next

            Model.Categorias = New ObjectModel.ObservableCollection(Of Categoria)(Result)
            CmbCategorias.ItemsSource = Model.Categorias

        Catch ex As Exception
            ' Releases the event so a failed category query does not leave later loads waiting
            ' forever.
            WaitHandle.Set()
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "AlreTia PRO 2015.0.8")
        End Try

    End Sub

    Private Sub Carregar_Contatos()

        Try
            ' Clears the list at once, and the loading animation runs until the worker finishes.
            LstContatos.ItemsSource = Nothing
            Status = eStatus.Carregando

            ' A new worker is made for each call. Its query runs in Contatos_DoWork on a pool
            ' thread, and Contatos_RunWorkerCompleted binds the result on the UI thread.
            Dim bw As BackgroundWorker = New BackgroundWorker()

            AddHandler bw.DoWork, AddressOf Contatos_DoWork
            AddHandler bw.RunWorkerCompleted, AddressOf Contatos_RunWorkerCompleted

            bw.RunWorkerAsync()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "AlreTia PRO 2015.0.8")
            ' On a failure to start the worker, Status goes back to Pronto so the loading
            ' animation stops.
            Status = eStatus.Pronto
        End Try

    End Sub

    ''' <summary>
    ''' Reloads categories after the categories dialog and reselects the previous one by code. For
    ''' example, if category 5 was selected and then deleted, it is not found and the "all" entry at
    ''' index 0 is selected. Either assignment raises SelectionChanged, which reloads the contacts.
    ''' </summary>
    Private Sub Atualizar_Categorias()
        Dim Codigo As Integer = Model.SelectedCategoria.Codigo
        Dim Encontrada As Boolean = False

        Carregar_Categorias()

        For Each Objeto As Categoria In CmbCategorias.Items
            If Objeto.Codigo = Codigo Then
                CmbCategorias.SelectedItem = Objeto
                Encontrada = True
                Exit For
            End If
        Next

        If Not Encontrada Then
            CmbCategorias.SelectedIndex = 0
        End If
    End Sub

    Private Sub Atualizar()
        If Model.Tipo = ViewModel.eTipo.Todos Then
            If Model.SelectedRadioButton.IsChecked = False Then
                Prepare_Search()
            Else
                Carregar_Contatos()
            End If
        Else
            Carregar_Contatos()
        End If
    End Sub

#End Region '------------------------------------------------------------------------------'

#Region "Private Methods - Data Intraction (With Thread)"

    ''' <summary>
    ''' Reads the filter state the UI thread set before the worker started. Every eTipo value has a
    ''' case, and the event is held for the whole query.
    ''' </summary>
    Private Sub Contatos_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Dim Result As List(Of Contato) = Nothing

        Try
            WaitHandle.WaitOne()
            Select Case Model.Tipo
                Case ViewModel.eTipo.Todos
                    Result = Contatos.GetByLetraAndCategoria(Model.SelectedLetra, Model.SelectedCategoria.Codigo)
                Case ViewModel.eTipo.Recentes
                    Result = Contatos.GetRecentes(Model.SelectedCategoria.Codigo)
                Case ViewModel.eTipo.Favoritos
                    Result = Contatos.GetFavoritos(Model.SelectedCategoria.Codigo)
                Case ViewModel.eTipo.Aniversariantes
                    Result = Contatos.GetBirthdays(Model.SelectedDate, Model.SelectedCategoria.Codigo)
            End Select
            WaitHandle.Set()

            e.Result = Result

        Catch ex As Exception
            ' Releases the event, then rethrows so the completion handler receives the exception
            ' in e.Error.
            WaitHandle.Set()
            Throw
        End Try

    End Sub

    Private Sub Contatos_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)

        Try
            ' Errors are rethrown into the local catch so success and failure share one message
            ' path. Status returns to Pronto in both cases.
            If e.Error Is Nothing Then
                Model.Contatos = New ObjectModel.ObservableCollection(Of Contato)(DirectCast(e.Result, List(Of Contato)))
                LstContatos.ItemsSource = Model.Contatos
            Else : Throw e.Error
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "AlreTia PRO 2015.0.8")
        End Try

        Status = eStatus.Pronto
    End Sub

#End Region '------------------------------------------------------------------------------'

#Region "Private Methods - Data Search"

    ''' <summary>
    ''' Starts signalled so the first WaitOne passes. As an auto-reset event, it lets one waiter
    ''' through and closes again until Set.
    ''' </summary>
    Private WaitHandle As New AutoResetEvent(True) ' True = Signalled
    ''' <summary>
    ''' Starts as an unstarted thread, so IsAlive is False and the first non-empty keystroke starts
    ''' a real search thread.
    ''' </summary>
    Private SearchThread As Thread = New Thread(AddressOf SearchThread_Run)
    ''' <summary>
    ''' Time of the last keystroke. Date.MinValue means no search is pending, and that value ends
    ''' the search loop.
    ''' </summary>
    Private LastModified As Date = Date.MinValue
    ''' <summary>
    ''' The text is copied here so the search thread does not read the TextBox.
    ''' </summary>
    Private ToSearch As String = String.Empty

    Private Sub TxtPesquisar_TextChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.TextChangedEventArgs) Handles TxtPesquisar.TextChanged
        ' Clearing the box in Abort_Search also comes through here.
        ToSearch = TxtPesquisar.Text
        Prepare_Search()
    End Sub

    Private Sub Cancel_MouseLeftButtonDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles Cancel.MouseLeftButtonDown
        Abort_Search()
    End Sub

    Private Sub Prepare_Search()
        ' Each keystroke moves the timestamp. A running search thread sees the newer stamp and
        ' keeps waiting, so only one thread is started at a time.
        LastModified = Now

        ' Whitespace-only text counts as empty. Emptying the box during a search cancels it, and
        ' otherwise an empty box does nothing.
        If TxtPesquisar.Text.Trim() <> String.Empty Then
            If Not SearchThread.IsAlive Then
                SearchThread = New Thread(AddressOf SearchThread_Run)
                SearchThread.IsBackground = True
                SearchThread.Start()
            End If
            Status = eStatus.Pesquisando
        Else
            If Status = eStatus.Pesquisando Then
                Abort_Search()
            End If
        End If
    End Sub

    Private Sub Abort_Search()
        Try
            ' The aborted thread receives a ThreadAbortException, which SearchThread_Run rethrows
            ' instead of showing it.
            SearchThread.Abort()

            TxtPesquisar.Text = String.Empty
            ' Resetting the stamp also satisfies the loop's exit condition if the thread is still
            ' running.
            LastModified = Date.MinValue
            Status = eStatus.Pronto

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "AlreTia PRO 2015.0.8")
        End Try
    End Sub

    Private Sub SearchThread_Run()

        ' The query starts once 750 ms pass with no keystroke, checked every 100 ms. For example,
        ' typing three letters 200 ms apart starts the query 750 to 850 ms after the third key.
        Do While (LastModified <> Date.MinValue And ToSearch <> String.Empty)
            Dim interval As New TimeSpan(Now.Ticks - LastModified.Ticks)

            If interval.TotalMilliseconds >= 750 Then
                ' Snapshot used after the query to tell whether the user typed while it ran.
                Dim Started As Date = LastModified
                Try
                    ' The query runs on this thread, and the UI changes below are made on the
                    ' dispatcher with Invoke, which waits for them.
                    Model.Contatos = New ObjectModel.ObservableCollection(Of Contato)(Contatos.SearchByNome(ToSearch, Model.SelectedCategoria.Codigo))
                    Me.Dispatcher.Invoke(Sub()
                                             Me.BtnTodos.IsChecked = True
                                             Me.Model.SelectedRadioButton.IsChecked = False

                                             Me.LstContatos.ItemsSource = Me.Model.Contatos

                                             Me.Status = eStatus.Pronto
                                         End Sub)
                Catch ex As ThreadAbortException
                    ' Rethrown so an abort from Abort_Search ends the thread without a message
                    ' box.
                    Throw
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "AlreTia PRO 2015.0.8")
                End Try

                ' Marks the search as done and ends the thread, unless a keystroke arrived during
                ' the query. The next non-empty keystroke starts a new one.
                If LastModified = Started Then
                    LastModified = Date.MinValue
                    Exit Do
                End If
            End If

            ' Polling interval, which sets how soon a pause in typing is noticed.
            Thread.Sleep(100)
        Loop
    End Sub

#End Region '------------------------------------------------------------------------------'

#Region "Private Methods - Contato Controller"

    ''' <summary>
    ''' The access update is attempted first, and a failure is reported but still opens the dialog.
    ''' The dialog receives only the contact's name. The list is refreshed only if it reports a
    ''' change.
    ''' </summary>
    Private Sub Visualizar_Contato()
        If LstContatos.SelectedItem IsNot Nothing Then

            Try
                Contatos.UpdateAcesso(LstContatos.SelectedItem.Codigo)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "AlreTia PRO 2015.0.8")
            End Try

            Dim w As New ContatosWindow With {.Nome = LstContatos.SelectedItem.Nome}
            w.ShowDialog()

            If w.Alterou Then
                Atualizar()
            End If

        End If
    End Sub

    Private Sub Deletar_Contato()
        If LstContatos.SelectedItem IsNot Nothing Then

            Try
                ' The question defaults to No. The message box returns Yes only on explicit
                ' confirmation.
                If MsgBox(My.Resources.Language.QUESTION_EXCLUIR & vbNewLine & "Nome: " & LstContatos.SelectedItem.Nome, MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "AlreTia PRO 2015.0.8") = MsgBoxResult.Yes Then

                    ' Deletion also needs Sistema.Solicitar_Passaporte to return True. Otherwise
                    ' the thrown message is shown through the same catch.
                    If Sistema.Solicitar_Passaporte Then
                        Dim Codigo As Integer = LstContatos.SelectedItem.Codigo

                        Contatos.Delete(Codigo)
                        ' Removes the row from the bound collection by code so the list updates
                        ' without a reload.
                        Model.Contatos.Remove(Model.Contatos.FirstOrDefault(Function(f As Contato) (f.Codigo = Codigo)))
                    Else
                        Throw New Exception(My.Resources.Language.SEM_PERMISSOES_EXCLUIR)
                    End If

                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "AlreTia PRO 2015.0.8")
            End Try

        End If
    End Sub

#End Region '------------------------------------------------------------------------------'

#Region "Private Methods - Windows Controller"

    Private Sub BtnCategorias_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BtnCategorias.Click
        Dim w As New CategoriasWindow
        w.ShowDialog()

        ' Categories are reloaded only when the dialog reports a change.
        If w.Alterou Then
            Atualizar_Categorias()
        End If
    End Sub

    Private Sub BtnContatos_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BtnContatos.Click
        Dim w As New ContatosWindow
        w.ShowDialog()

        If w.Alterou Then
            ' Refreshes the current view only when the new-contact dialog reports a change.
            Atualizar()
        End If
    End Sub

    Private Sub BtnOpcoes_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BtnOpcoes.Click
        Dim w As New OpcoesWindow

        ' ShowDialog returns a nullable Boolean, and only True reapplies the list template.
        If w.ShowDialog() Then
            Carregar_Template()
        End If
    End Sub

    Private Sub BtnBloquear_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BtnBloquear.Click
        Bloquear_Sistema()
    End Sub

    Private Sub BtnSair_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BtnSair.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Attached from XAML. The sender's DataContext is the row's contact, and its IsChecked (late
    ''' bound) is the new favorite state saved for that code.
    ''' </summary>
    Private Sub BtnDefinirFavorito_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If sender.DataContext IsNot Nothing Then
            Dim Contato As Contato = DirectCast(sender.DataContext, Contato)

            Try
                Contatos.UpdateFavorito(Contato.Codigo, sender.IsChecked)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "AlreTia PRO 2015.0.8")
            End Try
        End If
    End Sub

    Private Sub BtnGerenciadorBackup_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BtnGerenciadorBackup.Click
        Dim w As New BackupWindow
        w.ShowDialog()
    End Sub

    Private Sub BtnImportar_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BtnImportar.Click
        Dim w As New ImportarWindow

        ' Refreshes the current view only when the import dialog returns True.
        If w.ShowDialog Then
            Atualizar()
        End If
    End Sub

    Private Sub BtnImprimir_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BtnImprimir.Click
        ' Nothing is printed before a list has been loaded. The print window gets a separate List
        ' copy of the current rows.
        If Model.Contatos Is Nothing Then
            Exit Sub
        End If

        Dim w As New ImprimirWindow With {.Items = Model.Contatos.ToList()}
        w.ShowDialog()

    End Sub

    Private Sub BtnVisualizarContato_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BtnVisualizarContato.Click
        Visualizar_Contato()
    End Sub

    Private Sub Bloquear_Sistema()
        Try
            Dim bloqueado As Boolean = False

            ' With no passport record for code 1, the user must first confirm in the lock dialog.
            ' With a record, locking goes ahead at once.
            If Passaporte.GetByCodigo(1).Tables(0).Rows.Count = 0 Then

                Dim w As New BloquearWindow With {.State = BloquearWindow.eState.NORMAL}
                If w.ShowDialog() Then
                    bloqueado = True
                End If

            Else
                bloqueado = True
            End If

            If bloqueado Then
                Dim bloq_wind As New BloqueadoWindow
                ' The lock window is shown before this one closes. Closing still runs
                ' Window_Closing, so size and state are saved.
                Me.Hide()
                bloq_wind.Show()

                Me.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "AlreTia PRO 2015.0.8")
        End Try
    End Sub

    Private Sub BtnSobre_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BtnSobre.Click
        Dim w As New SobreWindow
        w.ShowDialog()
    End Sub

    ''' <summary>
    ''' Delegates to the same view path as Enter, double-click and the view button.
    ''' </summary>
    Private Sub Visualizar_Click()
        Visualizar_Contato()
    End Sub

    ''' <summary>
    ''' Delegates to the same confirmed delete path as the Delete key.
    ''' </summary>
    Private Sub Excluir_Click()
        Deletar_Contato()
    End Sub

#End Region '------------------------------------------------------------------------------'

#Region "Controls"

    ''' <summary>
    ''' WithEvents fields let the Handles clauses above attach to these controls. RadioButtonA is
    ''' the letter selected on load.
    ''' </summary>
    Friend WithEvents MainWindow As Global.AlreTia.MainWindow
    Friend WithEvents Menu As System.Windows.Controls.Grid

    Friend WithEvents BtnCategorias As System.Windows.Controls.Button
    Friend WithEvents BtnContatos As System.Windows.Controls.Button

    Friend WithEvents BtnOpcoes As System.Windows.Controls.Button
    Friend WithEvents BtnBloquear As System.Windows.Controls.Button
    Friend WithEvents BtnSobre As System.Windows.Controls.Button
    Friend WithEvents BtnSair As System.Windows.Controls.Button

    Friend WithEvents CmbCategorias As System.Windows.Controls.ComboBox
    Friend WithEvents SearchProgress As System.Windows.Shapes.Rectangle
    Friend WithEvents Cancel As System.Windows.Shapes.Path
    Friend WithEvents TxtPesquisar As System.Windows.Controls.TextBox
    Friend WithEvents Search As System.Windows.Shapes.Path
    Friend WithEvents BtnTodos As System.Windows.Controls.RadioButton
    Friend WithEvents BtnRecentes As System.Windows.Controls.RadioButton
    Friend WithEvents BtnFavoritos As System.Windows.Controls.RadioButton
    Friend WithEvents BtnAniversariantes As System.Windows.Controls.RadioButton
    Friend WithEvents DatePicker As Microsoft.Windows.Controls.DatePicker
    Friend WithEvents RadioButtonA As System.Windows.Controls.RadioButton
    Friend WithEvents RadioButtonB As System.Windows.Controls.RadioButton
    Friend WithEvents RadioButtonC As System.Windows.Controls.RadioButton
    Friend WithEvents RadioButtonD As System.Windows.Controls.RadioButton
    Friend WithEvents RadioButtonE As System.Windows.Controls.RadioButton
    Friend WithEvents RadioButtonF As System.Windows.Controls.RadioButton
    Friend WithEvents RadioButtonG As System.Windows.Controls.RadioButton
    Friend WithEvents RadioButtonH As System.Windows.Controls.RadioButton
    Friend WithEvents RadioButtonI As System.Windows.Controls.RadioButton
    Friend WithEvents RadioButtonJ As System.Windows.Controls.RadioButton
    Friend WithEvents RadioButtonK As System.Windows.Controls.RadioButton
    Friend WithEvents RadioButtonL As System.Windows.Controls.RadioButton
    Friend WithEvents RadioButtonM As System.Windows.Controls.RadioButton
    Friend WithEvents RadioButtonN As System.Windows.Controls.RadioButton
    Friend WithEvents RadioButtonO As System.Windows.Controls.RadioButton
    Friend WithEvents RadioButtonP As System.Windows.Controls.RadioButton
    Friend WithEvents RadioButtonQ As System.Windows.Controls.RadioButton
    Friend WithEvents RadioButtonR As System.Windows.Controls.RadioButton
    Friend WithEvents RadioButtonS As System.Windows.Controls.RadioButton
    Friend WithEvents RadioButtonT As System.Windows.Controls.RadioButton
    Friend WithEvents RadioButtonU As System.Windows.Controls.RadioButton
    Friend WithEvents RadioButtonV As System.Windows.Controls.RadioButton
    Friend WithEvents RadioButtonW As System.Windows.Controls.RadioButton
    Friend WithEvents RadioButtonX As System.Windows.Controls.RadioButton
    Friend WithEvents RadioButtonY As System.Windows.Controls.RadioButton
    Friend WithEvents RadioButtonZ As System.Windows.Controls.RadioButton
    Friend WithEvents RadioButtonOutros As System.Windows.Controls.RadioButton
    Friend WithEvents LstContatos As System.Windows.Controls.ListBox
    Friend WithEvents ProgressRing As Infocamp.UI.Controls.ProgressRing
    Friend WithEvents BtnGerenciadorBackup As System.Windows.Controls.Button
    Friend WithEvents BtnImportar As System.Windows.Controls.Button
    Friend WithEvents BtnImprimir As System.Windows.Controls.Button
    Friend WithEvents BtnVisualizarContato As System.Windows.Controls.Button
    Friend WithEvents LblSistema As System.Windows.Controls.TextBlock
    Friend WithEvents LblVersion As System.Windows.Controls.TextBlock
    Friend WithEvents LblCopyright As System.Windows.Controls.TextBlock

#End Region '------------------------------------------------------------------------------'

#Region "ViewModel"

    ''' <summary>
    ''' Holds the filter state: category, letter, letter button, date and mode. It also holds the
    ''' loaded collections. Changing Tipo drives animations and loads through Owner.
    ''' </summary>
    Public Class ViewModel

#Region "Private Properties"

        Private _Owner As MainWindow

#End Region

#Region "Public Properties"

        Public Property Owner As MainWindow
            Get
                Return _Owner
            End Get
            Set(ByVal value As MainWindow)
                _Owner = value
            End Set
        End Property

#End Region

#Region "Constructors"

        ''' <summary>
        ''' The owner must be set before Tipo changes, because the Tipo setter uses Owner's
        ''' resources, date picker and Carregar_Contatos.
        ''' </summary>
        Public Sub New(ByVal Owner As MainWindow)
            Me.Owner = Owner
        End Sub

#End Region

#Region "Public Properties"

        Public Property Categorias As ObjectModel.ObservableCollection(Of Categoria) = Nothing
        Public Property Contatos As ObjectModel.ObservableCollection(Of Contato) = Nothing

        Public Property SelectedCategoria As Categoria = Nothing
        Public Property SelectedRadioButton As System.Windows.Controls.RadioButton = Nothing
        Public Property SelectedLetra As String = String.Empty

        Private _SelectedDate As Date = Today
        ''' <summary>
        ''' The value is mirrored into BirthdateToBoolean, accessed through its type name, so that
        ''' converter compares birthdays with the chosen day.
        ''' </summary>
        Public Property SelectedDate As Date
            Get
                Return _SelectedDate
            End Get
            Set(ByVal value As Date)
                _SelectedDate = value

                AlreTia.Converters.BirthdateToBoolean.SelectedDate = value
            End Set
        End Property

        Private _Tipo As eTipo = eTipo.Todos
        Public Property Tipo As eTipo
            Get
                Return _Tipo
            End Get
            Set(ByVal value As eTipo)
                Select Case Me.Tipo
                    Case eTipo.Aniversariantes
                        DirectCast(Owner.Resources("OnUnselectBirthdaysStoryboard"), System.Windows.Media.Animation.Storyboard).Begin()
                        ' Also updates the converter's day through the SelectedDate setter.
                        SelectedDate = Today
                        ' The picker shows the reset date too. The new type is stored first, so
                        ' the picker's change event does not load.
                        _Tipo = value
                        Owner.DatePicker.SelectedDate = Today
                End Select

                ' Stored before any load starts, so the worker reads the new type.
                _Tipo = value
                Select Case value
                    Case eTipo.Todos : Owner.HistoryVisibility = Visibility.Collapsed
                    Case eTipo.Recentes
                        Owner.HistoryVisibility = Visibility.Visible
                        If SelectedRadioButton IsNot Nothing Then
                            SelectedRadioButton.IsChecked = False
                        End If
                        Owner.Carregar_Contatos()
                    Case eTipo.Favoritos
                        Owner.HistoryVisibility = Visibility.Collapsed
                        If SelectedRadioButton IsNot Nothing Then
                            SelectedRadioButton.IsChecked = False
                        End If
                        Owner.Carregar_Contatos()
                    Case eTipo.Aniversariantes
                        DirectCast(Owner.Resources("OnSelectBirthdaysStoryboard"), System.Windows.Media.Animation.Storyboard).Begin()

                        Owner.HistoryVisibility = Visibility.Collapsed
                        If SelectedRadioButton IsNot Nothing Then
                            SelectedRadioButton.IsChecked = False
                        End If
                        Owner.Carregar_Contatos()
                End Select
            End Set
        End Property

#End Region

#Region "Enumeration"

        ''' <summary>
        ''' Byte-backed filter modes, numbered 0 to 3 in declaration order.
        ''' </summary>
        Public Enum eTipo As Byte
            Todos = 0
            Recentes
            Favoritos
            Aniversariantes
        End Enum

#End Region

    End Class

#End Region '------------------------------------------------------------------------------'

#Region "Enumeration"

    ''' <summary>
    ''' States used by the Status setter to choose between the search and loading animations.
    ''' </summary>
    Private Enum eStatus As Byte
        Pronto = 0
        Pesquisando = 1
        Carregando = 2
    End Enum

#End Region '------------------------------------------------------------------------------'

End Class
