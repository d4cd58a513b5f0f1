' Options dialog for choosing the database file, the visualization mode, the font size and the
' interface language. Window_Loaded copies the current database info and user settings into the
' fields and controls. The radio-button handlers keep the Visualization and Font fields in sync. A
' language change is written to settings as soon as the combo selection changes.
' BtnConfirmar_Click checks a changed database path, writes the new database info to the encrypted
' configuration file and saves the settings. The DBInfo loaded at open is what gets put back into
' DatabaseInfo whenever the new path fails or a restart is requested.
Imports System.IO
Imports System.IO.Path
Imports System.Windows.Controls
Imports System.Windows.Input
Imports SIC.Business.Geral
Imports SIC.Functions
Imports SIC.Objects.Database
Imports SIC.Objects.Geral

Public Class OpcoesWindow

    ''' <summary>
    ''' Combo box item that pairs an eLanguage value with its display name and a pack URI to its
    ''' flag image; CmbIdioma displays these, and CmbIdioma_SelectionChanged reads Id back from the
    ''' selected item.
    ''' </summary>
    Public Class Idioma
        Public Property Id As eLanguage = Nothing
        Public Property Nome As String = String.Empty
        Public Property ImageSource As String = String.Empty

        ''' <summary>
        ''' Instancia um novo <see cref="Idioma"/>.
        ''' </summary>
        ''' <param name="Id">Id do idioma, de acordo com o <see cref="eLanguage"/></param>
        ''' <param name="Nome">Nome do idioma para exibição em tela</param>
        ''' <param name="ImageSource">Caminho para a imagem da bandeira</param>
        Sub New(ByVal Id As eLanguage, ByVal Nome As String, ByVal ImageSource As String)
            Me.Id = Id
            Me.Nome = Nome
            Me.ImageSource = ImageSource
        End Sub
    End Class

    ''' <summary>
    ''' Set by the caller; when True, the confirm and restore paths end the whole application with
    ''' End after the restart message instead of just closing, and a confirm always rewrites the
    ''' database configuration even if the path is unchanged.
    ''' </summary>
    Public Property HasError() As Boolean = False

    ''' <summary>
    ''' Database info as loaded when the window opened; it stays Nothing if loading failed, and it
    ''' is the value written back to DatabaseInfo after a failed or restart-pending confirm.
    ''' </summary>
    Private DBInfo As OleDBDatabase
    Private Language As eLanguage = eLanguage.PORTUGUES_BRASIL
    ''' <summary>
    ''' Working copies of the choices; the radio Checked handlers overwrite them and
    ''' BtnConfirmar_Click persists them.
    ''' </summary>
    Private Visualization As Sistema.eVisualization = Sistema.eVisualization.PADRAO
    Private Font As Sistema.eFont = Sistema.eFont.PADRAO

    ''' <summary>
    ''' Abre a janela de Opções.
    ''' </summary>
    Private Sub Window_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded
        Title = "AlreTia PRO 2015.0.8"
        Try
            ' If reading the database info throws, the error message is shown and DBInfo stays
            ' Nothing, which BtnConfirmar_Click then treats as a changed path.
            Me.DBInfo = DatabaseInfo()
            Try
                ' An invalid or relative path that GetFullPath cannot resolve falls back to
                ' showing the stored filename unchanged, and DBInfo.Filename is then left as it
                ' was.
                Dim DBFile As String = GetFullPath(DBInfo.Filename)
                TxtCaminho.Text = DBFile
                Me.DBInfo.Filename = DBFile
            Catch ex As Exception
                TxtCaminho.Text = DBInfo.Filename
            End Try
        Catch ex As Exception
            MsgBox(My.Resources.Language.DB_XML_ERROR, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
        End Try

        ' Carrega as configurações de visualização
        Me.Visualization = My.Settings.Visualization
        ' A stored value that matches none of the cases leaves every visualization radio
        ' unchecked, while the field still holds the raw stored value.
        Select Case Me.Visualization
            Case Sistema.eVisualization.PADRAO
                'Radio button define o item selecionado
                RadVisualizacaoPadrao.IsChecked = True
            Case Sistema.eVisualization.DINAMICA
                'Radio button define o item selecionado
                RadVisualizacaoDinamica.IsChecked = True
            Case Sistema.eVisualization.SIMPLES
                'Radio button define o item selecionado
                RadVisualizacaoSimples.IsChecked = True
        End Select

        ' Carrega as configurações de fonte
        Me.Font = My.Settings.Font
        Select Case Me.Font
            Case Sistema.eFont.PADRAO
                'Radio button define o item selecionado
                RadFontePadrao.IsChecked = True
            Case Sistema.eFont.GRANDE
                'Radio button define o item selecionado
                RadFonteGrande.IsChecked = True
            Case Sistema.eFont.EXTRA_GRANDE
                'Radio button define o item selecionado
                RadFonteExtraGrande.IsChecked = True
        End Select

        Me.Language = Sistema.CurrentLanguage

        ' Carrega os Idiomas
        Carregar_Idiomas()

        ' Seleciona o item
        For Each item As OpcoesWindow.Idioma In CmbIdioma.Items
            ' Setting SelectedItem raises CmbIdioma_SelectionChanged, so loading also re-saves the
            ' settings tied to the current language; if the current language is not one of the
            ' three listed, nothing is selected.
            If item.Id = Me.Language Then CmbIdioma.SelectedItem = item
        Next

        ' Define o foco
        TxtCaminho.Focus()
    End Sub

    ''' <summary>
    ''' Ao ser pressionado alguma tecla dentro da Janela de Opções.
    ''' </summary>
    Private Sub Window_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles MyBase.PreviewKeyDown
        Dim focusedControl As System.Windows.UIElement = Keyboard.FocusedElement
        Select Case e.Key
            Case Key.Enter
                ' On a button, Enter is left unhandled so the button itself can react to it.
                If TypeOf focusedControl Is Button Then Return

                If focusedControl IsNot Nothing Then
                    focusedControl.MoveFocus(New TraversalRequest(FocusNavigationDirection.Next))
                End If

                ' Marking Enter handled stops it reaching the focused control, making Enter behave
                ' like Tab on other controls.
                e.Handled = True
            Case Key.Escape
                Fechar()
        End Select
    End Sub

    ''' <summary>
    ''' Ao receber foco uma <c>TextBox</c> seleciona todo o texto.
    ''' </summary>
    ''' <param name="sender"><c>TextBox</c></param>
    Private Sub Texto_GotFocus(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles TxtCaminho.GotFocus
        ' Late-bound call on the sender; it is only wired to TxtCaminho, so sender is always that
        ' TextBox.
        sender.SelectAll()
    End Sub

    ''' <summary>
    ''' Abre a janela de procura de arquivos e seleciona um banco de dados.
    ''' </summary>
    Private Sub BtnProcurar_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BtnProcurar.Click
        Dim OpenFileDialog As New Microsoft.Win32.OpenFileDialog
        OpenFileDialog.Filter = "Access Database (*.mdb)|*.mdb"
        ' ShowDialog returns a nullable Boolean; a cancelled dialog leaves the path box untouched.
        If OpenFileDialog.ShowDialog Then
            TxtCaminho.Text = OpenFileDialog.FileName
        End If
    End Sub

    ''' <summary>
    ''' Abre a pasta do banco de dados.
    ''' </summary>
    Private Sub BtnAbrirLocal_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BtnAbrirLocal.Click
        Try
            ' Uses the path loaded at open, not the text box, so a path typed but not yet
            ' confirmed is not opened; any failure, including DBInfo being Nothing, ends in the
            ' message box.
            Dim DBFile As String = GetFullPath(DBInfo.Filename)
            If File.Exists(DBFile) Then
                Process.Start(GetDirectoryName(DBFile))
            Else
                Throw New Exception(My.Resources.Language.DB_NOT_FOUND)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
        End Try
    End Sub

    ''' <summary>
    ''' Fecha a Janela de Opções.
    ''' </summary>
    Private Sub BtnSair_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BtnSair.Click
        Fechar()
    End Sub

    ''' <summary>
    ''' Restaurar as configurações padroes.
    ''' </summary>
    Private Sub BtnRestaurarPadroes_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BtnRestaurarPadroes.Click
        ' Limpa as preferencias de visualização
        My.Settings.Visualization = 0
        My.Settings.Font = 0
        My.Settings.Save()

        ' Errors from deleting the configuration file, such as it not existing, are ignored so
        ' that it is always recreated below.
        Try
            File.Delete(Sistema.DATABASE_XML)
        Catch ex As Exception
        End Try

        Try
            ' If recreation fails, the window stays open with the error shown and the settings
            ' already reset and saved.
            Sistema.Criar_Database_XML()
            MsgBox(My.Resources.Language.REINICIAR_SISTEMA, MsgBoxStyle.Information, "AlreTia PRO 2015.0.8")
            If Me.HasError Then End
            Me.DialogResult = True
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
        End Try
    End Sub


    ''' <summary>
    ''' Each Checked handler only records the choice; nothing is saved until BtnConfirmar_Click.
    ''' </summary>
    Private Sub RadVisualizacaoPadrao_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RadVisualizacaoPadrao.Checked
        Me.Visualization = Sistema.eVisualization.PADRAO
    End Sub

    Private Sub RadVisualizacaoDinamica_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RadVisualizacaoDinamica.Checked
        Me.Visualization = Sistema.eVisualization.DINAMICA
    End Sub

    Private Sub RadVisualizacaoSimples_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RadVisualizacaoSimples.Checked
        Me.Visualization = Sistema.eVisualization.SIMPLES
    End Sub

    Private Sub RadFontePadrao_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RadFontePadrao.Checked
        Me.Font = Sistema.eFont.PADRAO
    End Sub

    Private Sub RadFonteGrande_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RadFonteGrande.Checked
        Me.Font = Sistema.eFont.GRANDE
    End Sub

    Private Sub RadFonteExtraGrande_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RadFonteExtraGrande.Checked
        Me.Font = Sistema.eFont.EXTRA_GRANDE
    End Sub

    ''' <summary>
    ''' Carrega todos os idiomas disponíveis.
    ''' </summary>
    Private Sub Carregar_Idiomas()
        ' Clearing first keeps the list at exactly three entries if this runs more than once.
        CmbIdioma.Items.Clear()
        CmbIdioma.Items.Add(New OpcoesWindow.Idioma(eLanguage.PORTUGUES_BRASIL, My.Resources.Language.PORTUGUES_COMPLETO, "/AlreTia;component/Resources/flag_brazil_23x23.tif"))
        CmbIdioma.Items.Add(New OpcoesWindow.Idioma(eLanguage.INGLES_USA, My.Resources.Language.INGLES_COMPLETO, "/AlreTia;component/Resources/flag_usa_23x23.tif"))
        CmbIdioma.Items.Add(New OpcoesWindow.Idioma(eLanguage.ESPANHOL_ESPANHA, My.Resources.Language.ESPANHOL_COMPLETO, "/AlreTia;component/Resources/flag_spain_23x23.tif"))
    End Sub

    ''' <summary>
    ''' Confirma todas as alterações e fecha a Janela de Opções.
    ''' </summary>
    Private Sub BtnConfirmar_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BtnConfirmar.Click
        Dim msgRestart As Boolean = False

        Try
            Me.Cursor = Cursors.Wait

            ' The database part runs only when no info was loaded, the path text differs from the
            ' loaded filename, or HasError is set; otherwise only visualization and font are
            ' saved.
            If DBInfo Is Nothing OrElse TxtCaminho.Text <> DBInfo.Filename Or Me.HasError Then
                Dim DB_Info As New OleDBDatabase
                With DB_Info
                    .Provider = "Microsoft.JET.OLEDB.4.0"
                    .Filename = TxtCaminho.Text
                    .Password = If(DBInfo Is Nothing, Nothing, DBInfo.Password)
                End With

                ' The new info is published before Sistema.Verificar_BD, presumably so the check
                ' runs against the chosen file; every failure path below restores DBInfo.
                DatabaseInfo = DB_Info

                Try
                    ' Verifica o banco de dados
                    Sistema.Verificar_BD()
                Catch ex As DatabaseNewerException
                    Throw
                    ' Chamar o atualizador
                Catch ex As DatabaseOlderException
                    If MsgBox(My.Resources.Language.DB_OLDER, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "AlreTia PRO 2015.0.8") = MsgBoxResult.Yes Then
                        ' The updater receives the current language as a byte number, then the
                        ' database filename in double quotes, for example 0 "C:\dados\base.mdb",
                        ' and this method blocks until it exits.
                        Dim CRU As Process = Process.Start(My.Application.Info.DirectoryPath & "\SIC.Updater.exe", CByte(Sistema.CurrentLanguage) & Space(1) & Chr(34) & DatabaseInfo().Filename & Chr(34))
                        CRU.WaitForExit()
                        ' Any non-zero exit code is reported as an invalid database, which the
                        ' outer handler shows before restoring DBInfo.
                        If CRU.ExitCode <> 0 Then Throw New DatabaseException(My.Resources.Language.DB_INVALID)
                    Else
                        Throw New DatabaseException(My.Resources.Language.DB_INVALID)
                    End If
                Catch ex As Exception
                    Throw
                End Try

                Try
                    Dim System As New SIC.Functions.Sistema
                    Using Writer As New BinaryWriter(New FileStream(Sistema.DATABASE_XML, FileMode.Create))
                        ' The serialized info is encrypted into an array of integers; the file
                        ' holds a fixed text header followed by each integer written as a 4-byte
                        ' binary value, with FileMode.Create truncating any previous file.
                        Dim Key() As Integer = System.Encrypt(DB_Info.ToXML, Nothing)

                        Writer.Write("ALRETIA     2015    DATABASE     XML     FILE")

                        For Each c As Integer In Key
                            Writer.Write(c)
                        Next
                    End Using
                    msgRestart = True
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
                    ' A write failure is shown and the previous info is put back, but the method
                    ' goes on to save visualization and font.
                    DatabaseInfo = DBInfo
                End Try
            End If

            ' Visualization is saved every time, but only a font change asks for a restart.
            My.Settings.Visualization = CByte(Me.Visualization)

            If My.Settings.Font <> CByte(Me.Font) Then
                My.Settings.Font = CByte(Me.Font)
                msgRestart = True
            End If

            My.Settings.Save()

            If msgRestart Then
                MsgBox(My.Resources.Language.REINICIAR_SISTEMA, MsgBoxStyle.Information, "AlreTia PRO 2015.0.8")
                ' After a successful write the in-memory info goes back to the one loaded at open,
                ' so the newly written file is what a restart will read.
                DatabaseInfo = DBInfo
                If Me.HasError Then End
            End If

            Me.DialogResult = True
            Me.Close()
        Catch ex As DatabaseNewerException
            ' A database newer than the program is not opened; the user may open the vendor page
            ' and the window stays open with the old info restored.
            If MsgBox(My.Resources.Language.DB_NEWER, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "AlreTia PRO 2015.0.8") = MsgBoxResult.Yes Then
                Process.Start("http://www.vendor.example/alretia/")
            End If
            DatabaseInfo = DBInfo
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
            DatabaseInfo = DBInfo
        End Try

        ' Reached after both success and handled errors; on success the window is already closed.
        Me.Cursor = Cursors.Arrow

        ' Define o foco
        TxtCaminho.Focus()
    End Sub

    Private Sub Fechar()
        ' Closing through here, via Escape or the exit button, reports False to ShowDialog
        ' callers, but a language already chosen in the combo stays applied.
        DialogResult = False
        Me.Close()
    End Sub

    Private Sub CmbIdioma_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles CmbIdioma.SelectionChanged
        If CmbIdioma.SelectedItem IsNot Nothing Then
            Sistema.CurrentLanguage = CmbIdioma.SelectedItem.Id

            ' The two flags are turned on for the Portuguese languages and off for English and
            ' Spanish, and they are saved at once rather than on confirm.
            Select Case Sistema.CurrentLanguage
                Case eLanguage.ESPANHOL_ESPANHA, eLanguage.INGLES_USA
                    My.Settings.CNPJCPF = False
                    My.Settings.IERG = False
                    My.Settings.Save()
                Case eLanguage.PORTUGUES_BRASIL, eLanguage.PORTUGUES_PORTUGAL
                    My.Settings.CNPJCPF = True
                    My.Settings.IERG = True
                    My.Settings.Save()
            End Select
        End If
    End Sub

End Class
