' Edits category records (description, active flag and colour) on a two-tab form. Tab 0 reads,
' inserts, updates or deletes one record by its numeric code, and tab 1 searches and lists
' matches. The Status property sets which buttons and fields are enabled and remembers the last
' stable state in StatusAnterior, so busy states can return to it and Gravar can choose between
' insert and update. Searches run on a BackgroundWorker whose DoWork sends progress and cancel
' checks to the UI thread through Invoke. Picking a result puts its code in TxtCodigo and calls
' Ler, the same path as typing a code and pressing Enter.
Imports SIC.Business
Imports SIC.Objects
Imports System.ComponentModel
Imports SIC.Objects.Geral
Imports System.Drawing
Imports System.Drawing.Drawing2D
Public Class FrmCategorias
    ''' <summary>
    ''' Business object behind every read, write, delete, search and next-code lookup on this form.
    ''' </summary>
    Private Data As New SIC.Business.Categorias
    ''' <summary>
    ''' Code of the record loaded by Ler, kept apart from TxtCodigo so that Update and Delete still
    ''' target the stored key after Trocar_Codigo lets the user type a new one; zero when nothing is
    ''' loaded.
    ''' </summary>
    Private Property Codigo As Long = 0
    Private _Status As eStatus
    ''' <summary>
    ''' Setting this first resets all buttons to a baseline and then enables the ones the new state
    ''' allows, so callers never toggle buttons themselves.
    ''' </summary>
    Private Property Status() As eStatus
        Get
            Return _Status
        End Get
        Set(ByVal value As eStatus)
            ' Only the stable states Inserir, Editar and Pronto are remembered. For example,
            ' Editar followed by Gravando leaves StatusAnterior as Editar, which Gravar then reads
            ' to pick Update; Localizar followed by Localizando keeps the earlier Editar.
            If _Status = eStatus.Inserir Or _Status = eStatus.Editar Or _Status = eStatus.Pronto Then
                StatusAnterior = _Status
            End If
            _Status = value
            ' Re-enabling search here is what restores BtnPesquisar after a search, when the
            ' completion handler sets Localizar.
            BtnPesquisar.Enabled = True
            BtnTrocarCodigo.Enabled = False
            BtnConfirmar.Enabled = False
            BtnCancelar.Enabled = False
            BtnExcluir.Enabled = False
            Me.UseWaitCursor = False
            Select Case _Status
                Case eStatus.Pronto
                    LblStatus.Text = My.Resources.Strings.STATUS_PRONTO
                    TxtCodigo.Enabled = True
                    TxtCodigo.ReadOnly = False
                    Habilitar_Campos(False)
                Case eStatus.Inserir
                    LblStatus.Text = My.Resources.Strings.STATUS_INSERIR
                    BtnConfirmar.Enabled = True
                    BtnCancelar.Enabled = True
                    Habilitar_Campos(True)
                    ' A new record cannot be created inactive; the inactive option stays locked
                    ' until the record is saved and reopened.
                    RadInativo.Enabled = False
                Case eStatus.Editar
                    LblStatus.Text = My.Resources.Strings.STATUS_EDITAR
                    BtnConfirmar.Enabled = True
                    BtnCancelar.Enabled = True
                    BtnExcluir.Enabled = True
                    BtnTrocarCodigo.Enabled = True
                    Habilitar_Campos(True)
                Case eStatus.Localizar
                    LblStatus.Text = My.Resources.Strings.STATUS_LOCALIZAR
                    Habilitar_Campos(False)
                Case eStatus.Lendo
                    LblStatus.Text = My.Resources.Strings.STATUS_LENDO
                    Habilitar_Campos(False)
                    Me.UseWaitCursor = True
                Case eStatus.Gravando
                    LblStatus.Text = My.Resources.Strings.STATUS_GRAVANDO
                    Habilitar_Campos(False)
                    Me.UseWaitCursor = True
                Case eStatus.Excluindo
                    LblStatus.Text = My.Resources.Strings.STATUS_EXCLUINDO
                    Habilitar_Campos(False)
                    Me.UseWaitCursor = True
                Case eStatus.Localizando
                    LblStatus.Text = My.Resources.Strings.STATUS_LOCALIZANDO
                    Habilitar_Campos(False)
                    BtnPesquisar.Enabled = False
                    Me.UseWaitCursor = True
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Last stable state saved by the Status setter; busy states set it back when they finish, and
    ''' Gravar reads it to choose between Insert and Update.
    ''' </summary>
    Public Property StatusAnterior As eStatus
    Sub Habilitar_Campos(ByVal Enabled As Boolean)
        TxtDescricao.Enabled = Enabled
        RadAtivo.Enabled = Enabled
        RadInativo.Enabled = Enabled
        CmbCor.Enabled = Enabled
    End Sub
    ''' <summary>
    ''' Colours must be loaded before index 0 is selected, and setting Pronto last leaves the form
    ''' ready for a code.
    ''' </summary>
    Private Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Carregar_Cores()
        CmbCor.SelectedIndex = 0
        Status = eStatus.Pronto
    End Sub
    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        TxtCodigo.Focus()
    End Sub
    Private Sub Form_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' In Pronto, Enter loads the typed code, and an empty box is read as code 0. While
                ' editing, Enter only matters after Trocar_Codigo has unlocked the box: a value of
                ' zero or below reverts to the loaded Codigo, and the box locks again.
                If TxtCodigo.Focused Then
                    If Status = eStatus.Pronto Then
                        If TxtCodigo.Text.Trim = "" Then TxtCodigo.Text = "0"
                        Ler()
                    ElseIf Status = eStatus.Inserir Or Status = eStatus.Editar Then
                        If TxtCodigo.ReadOnly = False Then
                            Try
                                If Val(TxtCodigo.Text) <= 0 Then
                                    TxtCodigo.Text = Codigo
                                End If
                            Catch ex As Exception
                                MsgBox(My.Resources.Strings.CODIGO_INVALIDO, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
                                TxtCodigo.Text = Codigo
                            End Try
                            TxtCodigo.ReadOnly = True
                            TxtCodigo.BackColor = Color.WhiteSmoke
                            TxtDescricao.Focus()
                        End If
                    End If
                ElseIf LstResultados.Focused Then
                    Retornar_Item()
                Else
                    ' Anywhere else, Enter moves focus to the next control like Tab.
                    SendKeys.Send("{TAB}")
                End If
                ' Suppressing the key keeps Enter from reaching the focused control, so it cannot
                ' beep or add text.
                e.SuppressKeyPress = True
            Case Keys.Left
                If e.Control Then
                    ' Ctrl+Left and Ctrl+Right move between tabs, stopping at the first and last
                    ' tab instead of wrapping.
                    If Not Telas.SelectedIndex <= 0 Then Telas.SelectedIndex -= 1
                    e.SuppressKeyPress = True
                End If
            Case Keys.Right
                If e.Control Then
                    If Not Telas.SelectedIndex >= Telas.TabCount - 1 Then Telas.SelectedIndex += 1
                    e.SuppressKeyPress = True
                End If
            Case Keys.F1
                If TxtCodigo.Focused Then
                    Telas.SelectedIndex = 1
                End If
            Case Keys.F4
                Trocar_Codigo()
            Case Keys.F5
                ' The next free code is offered only while the code box is editable, so a loaded
                ' record's code is never replaced by accident.
                If TxtCodigo.Focused And TxtCodigo.ReadOnly = False Then
                    Proximo_Codigo()
                End If
            Case Keys.Escape
                ' Escape closes the form when idle. While editing, it first undoes an unfinished
                ' code change, and otherwise asks whether to save, discard or keep editing.
                If Status = eStatus.Pronto Then
                    Me.Close()
                ElseIf Status = eStatus.Inserir Or Status = eStatus.Editar Then
                    If TxtCodigo.Focused And TxtCodigo.ReadOnly = False Then
                        TxtCodigo.Text = Codigo
                        TxtCodigo.ReadOnly = True
                        TxtCodigo.BackColor = Color.WhiteSmoke
                        TxtDescricao.Focus()
                    Else
                        Select Case MsgBox(My.Resources.Strings.QUESTION_GRAVAR, MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel, "AlreTia PRO 2014.3.2")
                            Case MsgBoxResult.Yes
                                Confirmar()
                            Case MsgBoxResult.No
                                Cancelar()
                            Case MsgBoxResult.Cancel
                        End Select
                    End If
                End If
                e.SuppressKeyPress = True
        End Select
    End Sub
    Private Sub Texto_GotFocus(sender As Object, e As EventArgs) Handles TxtCodigo.GotFocus, _
        TxtDescricao.GotFocus, TxtLocalizar.GotFocus
        ' Entering an empty code box while idle fetches the next free code at once, so a new
        ' record can be started by simply confirming it.
        If sender Is TxtCodigo Then
            If Status = eStatus.Pronto Then
                If TxtCodigo.Text = "" Then
                    Proximo_Codigo()
                End If
                LblPressione.Visible = True
            End If
        End If
        ' Late-bound call; works because all three handled controls are text boxes.
        sender.SelectAll()
    End Sub
    Private Sub Texto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigo.KeyPress

        If sender Is TxtCodigo Then
            ' Each typed character in the code box is replaced by whatever the shared number
            ' filter returns for it.
            e.KeyChar = Sistema.Functions.Numero_Correto(e.KeyChar)
        End If
    End Sub
    Private Sub Texto_LostFocus(sender As Object, e As EventArgs) Handles TxtCodigo.LostFocus
        If sender Is TxtCodigo Then
            LblPressione.Visible = False
        End If
    End Sub
    Private Sub BtnTrocarCodigo_Click(sender As System.Object, e As System.EventArgs) Handles BtnTrocarCodigo.Click
        Trocar_Codigo()
    End Sub
    Private Sub BtnCancelar_Click(sender As System.Object, e As System.EventArgs) Handles BtnCancelar.Click
        Cancelar()
    End Sub
    Private Sub BtnConfirmar_Click(sender As System.Object, e As System.EventArgs) Handles BtnConfirmar.Click
        Confirmar()
    End Sub
    Private Sub BtnFechar_Click(sender As System.Object, e As System.EventArgs) Handles BtnFechar.Click
        Fechar()
    End Sub
    Private Sub BtnExcluir_Click(sender As System.Object, e As System.EventArgs) Handles BtnExcluir.Click
        Excluir()
    End Sub
    ''' <summary>
    ''' Going back to tab 0 restores the state saved before the search tab was opened, then focuses
    ''' the code box if it is still editable, otherwise the description.
    ''' </summary>
    Private Sub Telas_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles Telas.SelectedIndexChanged
        Select Case Telas.SelectedIndex
            Case 0
                If Status = eStatus.Localizar Then
                    Status = StatusAnterior
                End If
                If TxtCodigo.ReadOnly = False Then
                    TxtCodigo.Focus()
                Else
                    TxtDescricao.Focus()
                End If
            Case 1
                Status = eStatus.Localizar
                TxtLocalizar.Focus()
        End Select
    End Sub
    Private Sub BtnLocalizar_Click(sender As System.Object, e As System.EventArgs) Handles BtnLocalizar.Click
        Telas.SelectedIndex = 1
    End Sub
    Private Sub BtnPesquisar_Click(sender As System.Object, e As System.EventArgs) Handles BtnPesquisar.Click
        Try
            Status = eStatus.Localizando
            BtnPesquisar.Enabled = False
            ' The loading form is shown first and then centred over this form. For example, Left
            ' 100, Width 800 and a loading form 300 wide give 100 + 400 - 150 = 350.
            With FrmCarregando
                .Style = ProgressBarStyle.Continuous
                .Status = My.Resources.Strings.CARREGANDO_ITENS
                .Show()
                .Location = New Point(Me.Left + ((Me.Width / 2) - (FrmCarregando.Width / 2)), Me.Top + ((Me.Height / 2) - (FrmCarregando.Height / 2)))
            End With
            Dim backgroundworker = New BackgroundWorker()
            AddHandler backgroundworker.DoWork, AddressOf Localizar_DoWork
            AddHandler backgroundworker.RunWorkerCompleted, AddressOf Localizar_RunWorkerCompleted
            ' The search text is passed as the worker argument so DoWork never reads controls from
            ' the worker thread.
            backgroundworker.RunWorkerAsync(TxtLocalizar.Text)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
            TxtLocalizar.Focus()
            ' If starting the search fails, the form returns to the search state, which also
            ' re-enables the search button.
            Status = eStatus.Localizar
        End Try
    End Sub
    Private Sub LstResultados_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles LstResultados.SelectedIndexChanged
        LblEscolherItem.Visible = False
        If LstResultados.SelectedItems.Count > 0 Then
            ' The pick hint appears only for a real result; the no-results row has no Tag, so Val
            ' gives 0 and the hint stays hidden.
            If LstResultados.Focused And Val(LstResultados.SelectedItems(0).Tag) > 0 Then LblEscolherItem.Visible = True
        End If
    End Sub
    Private Sub LstResultados_DoubleClick(sender As System.Object, e As System.EventArgs) Handles LstResultados.DoubleClick
        Retornar_Item()
    End Sub
    Private Sub LblEscolherItem_Click(sender As System.Object, e As System.EventArgs) Handles LblEscolherItem.Click
        Retornar_Item()
    End Sub
    Private Sub LblVoltar_Click(sender As System.Object, e As System.EventArgs) Handles LblVoltar.Click
        Voltar()
    End Sub
    ''' <summary>
    ''' Items are matched by their stored colour code, not their list position, so the order does
    ''' not follow the codes: red has code 4 but sits at index 3.
    ''' </summary>
    Public Sub Carregar_Cores()
        CmbCor.Items.Add(New DefaultItem(My.Resources.Strings.NENHUMA.ToUpper, 0))
        CmbCor.Items.Add(New DefaultItem(My.Resources.Strings.AZUL.ToUpper, 1))
        CmbCor.Items.Add(New DefaultItem(My.Resources.Strings.VERDE.ToUpper, 2))
        CmbCor.Items.Add(New DefaultItem(My.Resources.Strings.VERMELHO.ToUpper, 4))
        CmbCor.Items.Add(New DefaultItem(My.Resources.Strings.AMARELO.ToUpper, 3))
        CmbCor.Items.Add(New DefaultItem(My.Resources.Strings.LARANJA.ToUpper, 5))
        CmbCor.Items.Add(New DefaultItem(My.Resources.Strings.ROXO.ToUpper, 6))
    End Sub
    Public Sub Proximo_Codigo()
        Try
            ' Lendo saves the current stable state, and the last line restores it, so this works
            ' from Pronto as well as while inserting.
            Status = eStatus.Lendo
            TxtCodigo.Text = Data.Proximo_Codigo
        Catch ex As Exception
            TxtCodigo.Text = "0"
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
        End Try
        Status = StatusAnterior
    End Sub
    Sub Ler()
        Try
            Status = eStatus.Lendo
            ' A missing row is not an error: the code is free, and the form switches to inserting
            ' it.
            Dim dsResultado As DataSet = Data.GetByCodigo(Val(TxtCodigo.Text))
            With dsResultado.Tables(0)
                If .Rows.Count > 0 Then
                    TxtDescricao.Text = .Rows(0)("Descricao").ToString
                    Dim CodigoStatus = .Rows(0)("Status")
                    ' Status may be neither True nor False, for example a null value, in which
                    ' case the radio buttons keep their current setting.
                    If CodigoStatus = True Then
                        RadAtivo.Checked = True
                    ElseIf CodigoStatus = False Then
                        RadInativo.Checked = True
                    End If
                    For Each i As SIC.Objects.DefaultItem In CmbCor.Items
                        ' Selects the combo item whose code equals the stored colour; if no item
                        ' matches, the previous selection stays.
                        If .Rows(0)("Cor") = i.Codigo Then
                            CmbCor.SelectedItem = i : Exit For
                        End If
                    Next
                    Status = eStatus.Editar
                Else
                    Status = eStatus.Inserir
                End If
            End With
            ' Remembers the key that was read, even for a new record, and locks the code box until
            ' Trocar_Codigo unlocks it.
            Codigo = Val(TxtCodigo.Text)
            TxtCodigo.ReadOnly = True
            TxtCodigo.BackColor = Color.WhiteSmoke
            TxtDescricao.Focus()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
            ' On a read error the form returns to idle with no record loaded.
            Codigo = 0
            TxtCodigo.Focus()
            Status = eStatus.Pronto
        End Try
    End Sub
    Public Sub Gravar()
        Try
            ' Gravando must be set before the StatusAnterior checks below, because this assignment
            ' is what records Inserir or Editar there.
            Status = eStatus.Gravando
            Dim item As New SIC.Objects.Categoria
            item.Codigo = Val(TxtCodigo.Text)
            item.Descricao = TxtDescricao.Text
            item.Cor = CType(CmbCor.SelectedItem.Codigo, Categoria.eCor)
            item.Status = RadAtivo.Checked
            ' Without a licence, an insert is refused once three categories exist, while an edit
            ' is refused only above three. So with exactly three records, editing still works but
            ' adding a fourth does not.
            If StatusAnterior = eStatus.Inserir Then
                If Sistema.Verificar_Licenca = False Then
                    If Data.GetTotalCategorias() >= 3 Then Throw New Exception(My.Resources.Strings.NUMERO_MAX_CATEGORIAS)
                End If
                Data.Insert(item)
            ElseIf StatusAnterior = eStatus.Editar Then
                If Sistema.Verificar_Licenca = False Then
                    If Data.GetTotalCategorias() > 3 Then Throw New Exception(My.Resources.Strings.NUMERO_MAX_CATEGORIAS)
                End If
                ' Updates the row stored under the originally loaded Codigo with the item built
                ' from the current fields, which may carry a changed code.
                Data.Update(Codigo, item)
            Else
                Throw New Exception(My.Resources.Strings.STATUS_ERROR)
            End If
        Catch
            ' Errors go up to Confirmar or Fechar, which show them and restore the editing state.
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' After a successful save the form clears and returns to idle on tab 0. On failure it goes
    ''' back to the saved editing state with the entered values kept.
    ''' </summary>
    Public Sub Confirmar()
        Try
            Gravar()
            Limpar_Campos()
            Status = eStatus.Pronto
            Telas.SelectedIndex = 0
            TxtCodigo.Focus()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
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
    End Sub
    Public Sub Fechar()
        If Status = eStatus.Inserir Or Status = eStatus.Editar Then
            ' Yes saves and closes only if the save succeeds. No closes without saving. Cancel, or
            ' closing the dialog, keeps the form open.
            Select Case MsgBox(My.Resources.Strings.QUESTION_GRAVAR, MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel, "AlreTia PRO 2014.3.2")
                Case MsgBoxResult.Yes
                    Try
                        Gravar()
                        Me.Close()
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
                        Status = StatusAnterior
                        Telas.SelectedIndex = 0
                        TxtDescricao.Focus()
                    End Try
                Case MsgBoxResult.No
                    Me.Close()
                Case MsgBoxResult.Cancel
            End Select
        Else
            Me.Close()
        End If
    End Sub
    Public Sub Excluir()
        ' The question names the record and makes No the default button, so pressing Enter does
        ' not delete.
        If MsgBox(My.Resources.Strings.QUESTION_EXCLUIR & vbNewLine & TxtDescricao.Text, vbQuestion + vbYesNo + vbDefaultButton2, "AlreTia PRO 2014.3.2") = vbYes Then
            Try
                Status = eStatus.Excluindo
                Data.Delete(Codigo)
                Limpar_Campos()
                Status = eStatus.Pronto
                Telas.SelectedIndex = 0
                TxtCodigo.Focus()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
                ' A failed delete leaves the record loaded and editable.
                Status = eStatus.Editar
                Telas.SelectedIndex = 0
                TxtDescricao.Focus()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Only unlocks the code box. The new code is applied by the next save, and Enter or Escape can
    ''' still revert it to Codigo.
    ''' </summary>
    Public Sub Trocar_Codigo()
        TxtCodigo.ReadOnly = False
        TxtCodigo.BackColor = Color.White
        Telas.SelectedIndex = 0
        TxtCodigo.Focus()
    End Sub
    Public Sub Limpar_Campos()
        ' Also clears the search results and resets Codigo to zero, so no later Update or Delete
        ' can target the record that was just left.
        TxtCodigo.ReadOnly = False
        TxtCodigo.BackColor = Color.White
        Codigo = 0
        TxtCodigo.Text = ""
        TxtDescricao.Text = ""
        RadAtivo.Checked = True
        LstResultados.Items.Clear()
        LblEscolherItem.Visible = False
        CmbCor.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Runs on the worker thread. A blank search loads all records, and any other text is passed to
    ''' Search. The result is Nothing when there are no rows, and only part of the list when the
    ''' user cancels.
    ''' </summary>
    Sub Localizar_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs)
        Dim ds As New DataSet
        Dim itens As List(Of ListViewItem) = Nothing
        Try

            If CStr(e.Argument).Trim = "" Then
                ds = Data.GetAll()
            Else
                ds = Data.Search(e.Argument)
            End If
            With ds.Tables(0)
                If .Rows.Count > 0 Then
                    itens = New List(Of ListViewItem)

                    ' Every touch of the loading form goes through the Invoke helpers below,
                    ' because that form belongs to the UI thread.
                    SetMaxProgress(.Rows.Count)
                    For Each Row As DataRow In .Rows
                        If IsCancelled() Then Exit For
                        Dim item As New ListViewItem(Row("Descricao").ToString)
                        item.SubItems.Add(Row("Codigo").ToString)
                        Dim CodigoStatus = Row("Status")
                        If CodigoStatus = True Then
                            item.SubItems.Add("Ativo")
                        ElseIf CodigoStatus = False Then
                            item.SubItems.Add("Inativo")
                        End If
                        ' The code is kept in Tag so Retornar_Item can read it back as Int64
                        ' without parsing the displayed text.
                        item.Tag = Row("Codigo")
                        itens.Add(item)
                        UpdateProgress(itens.Count)
                    Next
                End If
            End With
            e.Result = itens
        Catch
            ' A rethrown exception ends up in e.Error, which the completion handler shows.
            Throw
        End Try
    End Sub
    Private Delegate Function DelegateIsCancelled() As Boolean
    ''' <summary>
    ''' Each helper calls itself again through Invoke when run from another thread, so the real work
    ''' always happens on the UI thread.
    ''' </summary>
    Private Function IsCancelled() As Boolean
        If Me.InvokeRequired Then
            Return CBool(Me.Invoke(New DelegateIsCancelled(AddressOf IsCancelled)))
        Else
            Return FrmCarregando.Cancel
        End If
    End Function
    Private Delegate Sub DelegateSetMaxProgress(Value As Integer)
    Private Sub SetMaxProgress(Value As Integer)
        If Me.InvokeRequired Then
            Me.Invoke(New DelegateSetMaxProgress(AddressOf SetMaxProgress), Value)
        Else
            FrmCarregando.MaxProgress = Value
        End If
    End Sub
    Private Delegate Sub DelegateUpdateProgress(Value As Integer)
    Private Sub UpdateProgress(Value As Integer)
        If Me.InvokeRequired Then
            Me.Invoke(New DelegateUpdateProgress(AddressOf UpdateProgress), Value)
        Else
            FrmCarregando.Progress = Value
        End If
    End Sub
    ''' <summary>
    ''' Runs on the UI thread after DoWork ends, whether it succeeded, failed or was cancelled, and
    ''' always returns to the search state.
    ''' </summary>
    Sub Localizar_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
        FrmCarregando.Dispose()
        BtnLocalizar.Enabled = True
        LblEscolherItem.Visible = False
        LstResultados.Items.Clear()
        If e.Error Is Nothing Then
            If Not e.Result Is Nothing AndAlso e.Result.Count > 0 Then
                ' The first result is selected and focused so that Enter or a double-click can
                ' pick it at once.
                LstResultados.Items.AddRange(e.Result.ToArray)
                LstResultados.Items(0).Selected = True
                LstResultados.Focus()
                LblEscolherItem.Visible = True
            Else
                ' The no-results row has no Tag, so Retornar_Item ignores it.
                LstResultados.Items.Add(My.Resources.Strings.SEM_RESULTADOS)
                TxtLocalizar.Focus()
            End If
        Else
            MsgBox(e.Error.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
            TxtLocalizar.Focus()
        End If
        Status = eStatus.Localizar
    End Sub
    Sub Retornar_Item()
        If LstResultados.SelectedItems.Count > 0 Then
            ' A row with no Tag converts to 0, and the check below skips it.
            Dim item As Int64 = CType(LstResultados.SelectedItems(0).Tag, Int64)
            If item > 0 Then
                ' Leaving an open record clears its fields, and Codigo with them, before the
                ' picked code is loaded.
                If Status <> eStatus.Pronto Then
                    Limpar_Campos()
                End If
                TxtLocalizar.Text = ""
                TxtCodigo.Text = item
                ' Switching to tab 0 first brings back the state saved before searching, and Ler
                ' then moves to Editar or Inserir.
                Telas.SelectedIndex = 0
                Ler()
                TxtDescricao.Focus()
            End If
        End If
    End Sub
    Sub Voltar()
        Telas.SelectedIndex = 0
    End Sub
    Private Sub CmbCategoria_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles CmbCor.DrawItem
        If e.Index >= 0 Then
            ' Fixed highlight colour used behind the focused item.
            Dim colorSelect As Color = Color.FromArgb(255, 186, 228, 246)
            Dim foreground As SolidBrush = Nothing
            Dim item As DefaultItem
            item = Me.CmbCor.Items.Item(e.Index)

            e.Graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
            e.Graphics.TextContrast = 0
            If (e.State And DrawItemState.Focus) <> 0 Then
                Using selectBrush As New SolidBrush(colorSelect)
                    e.Graphics.FillRectangle(selectBrush, New Rectangle(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
                End Using
                foreground = Brushes.Black
            Else
                foreground = Brushes.Black
                Dim backgroundBrush As SolidBrush
                ' Dropdown rows alternate between a tinted and a white background by index, while
                ' the closed edit area is always white.
                If (e.State And DrawItemState.ComboBoxEdit) = 0 Then
                    If (e.Index Mod 2) = 0 Then
                        backgroundBrush = New SolidBrush(Color.FromArgb(255, 239, 247, 252))
                    Else
                        backgroundBrush = Brushes.White
                    End If
                Else
                    backgroundBrush = Brushes.White
                End If
                e.Graphics.FillRectangle(backgroundBrush, New Rectangle(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
                ' Only the tinted brush was created here; the shared white brush must not be
                ' disposed.
                If backgroundBrush IsNot Brushes.White Then backgroundBrush.Dispose()
            End If

            ' Each row draws a 14-pixel swatch in the colour for its code, with a faint
            ' translucent inner outline and a darker border, and the text begins 25 pixels in so
            ' it clears the swatch.
            Using swatchBrush As New SolidBrush(Sistema.Cores(CType(item.Codigo, Categoria.eCor))), highlightPen As New Pen(Color.FromArgb(100, 255, 255, 255)), borderPen As New Pen(Sistema.Borders(CType(item.Codigo, Categoria.eCor))), textFont As New Font("Tahoma", 8.0F, FontStyle.Regular)
                e.Graphics.FillRectangle(swatchBrush, e.Bounds.Left + 2, e.Bounds.Top + 2, 14, 14)
                e.Graphics.DrawRectangle(highlightPen, e.Bounds.Left + 3, e.Bounds.Top + 3, 13, 13)
                e.Graphics.DrawRectangle(borderPen, e.Bounds.Left + 2, e.Bounds.Top + 2, 14, 14)
                e.Graphics.DrawString(item.Descricao, textFont, foreground, e.Bounds.X + 25, e.Bounds.Y + 2)
            End Using
            e.DrawFocusRectangle()

        End If
    End Sub

    Private Sub CmbCor_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCor.SelectedIndexChanged

    End Sub
End Class
