' Lists the backup history and creates and restores database backups. Loading fills LstBackups
' from Backups.GetAll. Creating copies the current database file to a chosen .mdb path on a
' BackgroundWorker. Restoring opens a chosen or listed .mdb, checks its Sistema row and optional
' password, then replaces the Categorias, Contatos and ContatosTelefones tables of the current
' database through temporary tables. The fields Filename and Data are set on the UI thread before
' each worker starts and are read inside it; each completion handler closes the loading form,
' re-enables the button, reloads the list and reports the result.
Imports SIC

Public Class FrmBackup

    'Objetos globais
    '-------------------------------------------------------------------------
    Private Backups As New Business.Backups
    ''' <summary>
    ''' Path shared between the click handlers and the worker threads: the destination file when
    ''' creating, the source file when restoring.
    ''' </summary>
    Private Filename As String = String.Empty  'Ficheiro da Base de Dados
    ''' <summary>
    ''' Timestamp taken once when the save dialog opens, so the suggested file name and the recorded
    ''' backup date are the same instant.
    ''' </summary>
    Private Data As Date = Date.MinValue        'Data do backup
    '-------------------------------------------------------------------------


    'Função executada no carregamento do formulário
    Private Sub Form_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' Fills the history list as soon as the form opens.
        Carregar_Backups()
    End Sub


    'Formulário desenha uma linha no canto superior
    '-------------------------------------------------------------------------
    Private Sub Form_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        ' Pen for the separator under the banner, drawn one pixel below its bottom edge.
        Dim myPen As New Drawing.Pen(Drawing.Color.FromArgb(255, 66, 115, 220))

        e.Graphics.DrawLine(myPen, 0, Me.Banner.Height + 1, Me.Banner.Width, Me.Banner.Height + 1)
        ' This white line and the dark gray one below it sit one pixel apart, giving an etched
        ' separator above PanelControls; with Height 400 and a panel 50 high they land at y=321
        ' and y=320.
        e.Graphics.DrawLine(Pens.White, 0, Me.Height - Me.PanelControls.Height - 29, Me.Width, Me.Height - Me.PanelControls.Height - 29)
        e.Graphics.DrawLine(Pens.DarkGray, 0, Me.Height - Me.PanelControls.Height - 30, Me.Width, Me.Height - Me.PanelControls.Height - 30)
        ' Light line directly above the list's top edge.
        e.Graphics.DrawLine(Pens.Gainsboro, 0, LstBackups.Top - 1, Me.Width, LstBackups.Top - 1)
    End Sub


    'Criar um novo backup
    '-------------------------------------------------------------------------
    Private Sub BtnCriarBackup_Click(sender As System.Object, e As System.EventArgs) Handles BtnCriarBackup.Click

        Dim Ficheiro As New SaveFileDialog

        ' Captured before the dialog so the time does not drift while the user picks a folder.
        Me.Data = Now  'Guardar a data numa variável

        Ficheiro.Filter = My.Resources.Strings.DATABASE & " (*.mdb) | *.mdb"
        Ficheiro.DefaultExt = ".mdb"

        ' A backup started at 14:05:09 is suggested as Backup_ plus the eight-digit date, a hyphen
        ' and 140509; DefaultExt then supplies .mdb.
        Ficheiro.FileName = "Backup_" & Format(Me.Data, "yyyyMMdd") & "-" & Format(Me.Data, "HHmmss")
        Ficheiro.OverwritePrompt = True

        If Ficheiro.ShowDialog() = DialogResult.OK Then

            ' Stays disabled until CriarBackup_RunWorkerCompleted, so a second copy cannot start
            ' while one is running.
            Me.BtnCriarBackup.Enabled = False

            FrmCarregando.Style = ProgressBarStyle.Marquee
            FrmCarregando.Status = My.Resources.Strings.CRIANDO_BACKUP
            FrmCarregando.Show()

            ' Centres the loading form over this form; with Left 100, Width 600 and a loader 200
            ' wide, X = 100 + 300 - 100 = 300. The Double results of / are converted to Integer
            ' for the Point.
            FrmCarregando.Location = New Drawing.Point((Me.Left) + ((Me.Width / 2) - (FrmCarregando.Width / 2)), (Me.Top) + ((Me.Height / 2) - (FrmCarregando.Height / 2)))

            Try

                ' Must be set before RunWorkerAsync because CriarBackup_DoWork reads it on the
                ' worker thread.
                Me.Filename = Ficheiro.FileName  'Guarda o caminho do backup num objeto global partilhado

                Dim Worker As New System.ComponentModel.BackgroundWorker
                AddHandler Worker.DoWork, AddressOf CriarBackup_DoWork
                AddHandler Worker.RunWorkerCompleted, AddressOf CriarBackup_RunWorkerCompleted

                ' The Try only covers starting the worker; exceptions thrown inside DoWork arrive
                ' later as e.Error in the completion handler.
                Worker.RunWorkerAsync()

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
            End Try

        End If
    End Sub


    'Restaurar um backup
    '-------------------------------------------------------------------------
    Private Sub BtnRestaurarBackup_Click(sender As System.Object, e As System.EventArgs) Handles BtnRestaurarBackup.Click

        ' Restoring from an arbitrary file is offered only when Verificar_Licenca returns True.
        If Verificar_Licenca() Then

            Dim Ficheiro As New OpenFileDialog

            Dim Data As Date = Now

            Ficheiro.Filter = My.Resources.Strings.DATABASE & " (*.mdb) | *.mdb"
            Ficheiro.DefaultExt = ".mdb"

            If Ficheiro.ShowDialog() = DialogResult.OK Then
                ' The chosen path is stored first because Preparar_Restauracao and the worker read
                ' it from the field.
                Me.Filename = Ficheiro.FileName
                Preparar_Restauracao()
            End If

        Else
            MsgBox(My.Resources.Strings.FUNCAO_NAO_DISPONIVEL, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
        End If

    End Sub


    'Restaurar o backup selecionado
    '-------------------------------------------------------------------------
    Private Sub LstBackups_DoubleClick(sender As Object, e As System.EventArgs) Handles LstBackups.DoubleClick

        ' Double-click restores only rows whose type column Tag is CRIACAO; rows that record a
        ' past restore are ignored.
        If (LstBackups.SelectedItems.Count > 0) Then
            If (LstBackups.SelectedItems(0).SubItems(2).Tag = Objects.Backup.eTipo.CRIACAO) Then
                If Verificar_Licenca() Then
                    ' Column 3 holds the backup file path, per the layout built in
                    ' Carregar_Backups.
                    Me.Filename = LstBackups.SelectedItems(0).SubItems(3).Text
                    Preparar_Restauracao()
                Else
                    MsgBox(My.Resources.Strings.FUNCAO_NAO_DISPONIVEL, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
                End If
            End If
        End If

    End Sub


    'Restaurar um backup
    '-------------------------------------------------------------------------
    Private Sub RestaurarBackupToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RestaurarBackupToolStripMenuItem.Click

        ' Same selection rule as the double-click; LstBackups_MouseClick already disables this
        ' menu item for non-CRIACAO rows.
        If (LstBackups.SelectedItems.Count > 0) Then
            If (LstBackups.SelectedItems(0).SubItems(2).Tag = Objects.Backup.eTipo.CRIACAO) Then
                Me.Filename = LstBackups.SelectedItems(0).SubItems(3).Text
                Preparar_Restauracao()
            End If
        End If

    End Sub


    'Preparar a restauração
    '-------------------------------------------------------------------------
    Private Sub Preparar_Restauracao()

        Dim Reply As MsgBoxResult

        ' DefaultButton2 makes No the default answer, so pressing Enter does not start an
        ' overwrite of the live tables.
        Reply = MsgBox(My.Resources.Strings.CONFIRMAR_RESTAURACAO, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "AlreTia PRO 2014.3.2")

        If Reply = MsgBoxResult.Yes Then

            ' Re-enabled only in Restaurar_RunWorkerCompleted.
            Me.BtnRestaurarBackup.Enabled = False
            FrmCarregando.Style = ProgressBarStyle.Marquee
            FrmCarregando.Status = My.Resources.Strings.RESTAURANDO_BACKUP
            FrmCarregando.Show()

            FrmCarregando.Location = New Drawing.Point((Me.Left) + ((Me.Width / 2) - (FrmCarregando.Width / 2)), (Me.Top) + ((Me.Height / 2) - (FrmCarregando.Height / 2)))

            Try

                ' Filename has already been set by the caller; the worker reads it from the field.
                Dim Worker As New System.ComponentModel.BackgroundWorker
                AddHandler Worker.DoWork, AddressOf RestaurarBackup_DoWork
                AddHandler Worker.RunWorkerCompleted, AddressOf Restaurar_RunWorkerCompleted

                Worker.RunWorkerAsync()

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
            End Try

        End If

    End Sub


    'Carregar os backups
    '-------------------------------------------------------------------------
    Private Sub Carregar_Backups()

        ' Cleared first because the list is rebuilt after every create and restore, and rows would
        ' otherwise repeat.
        LstBackups.Items.Clear()

        Try

            Dim Dados As DataSet = Backups.GetAll()

            For Each Ln As DataRow In Dados.Tables(0).Rows

                ' Column order is date, long time, type text, file path, computer; other handlers
                ' read SubItems(2) and SubItems(3) by position, so reordering breaks them.
                Dim Binder As ListViewItem = LstBackups.Items.Add(Format(Ln("Data"), My.Resources.Strings.DATE_FORMAT))
                Binder.SubItems.Add(FormatDateTime(Ln("Data"), DateFormat.LongTime))
                Dim SubItem As ListViewItem.ListViewSubItem = Binder.SubItems.Add(IIf(Ln("Tipo") = Objects.Backup.eTipo.CRIACAO, My.Resources.Strings.CRIACAO, My.Resources.Strings.RESTAURACAO))
                ' The raw Tipo value is kept in Tag so comparisons do not depend on the translated
                ' label text.
                SubItem.Tag = Ln("Tipo")
                Binder.SubItems.Add(Ln("Arquivo").ToString)
                Binder.SubItems.Add(Ln("Computador").ToString)

                ' Rows at index 0, 2, 4 and so on get a tinted background for striping.
                If Binder.Index Mod 2 = 0 Then
                    Binder.BackColor = Drawing.Color.FromArgb(255, 239, 247, 252)
                End If

            Next

        Catch ex As Exception
            ' On failure the list keeps whatever rows were added before the error.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
        End Try

    End Sub


    '*************************************************************************
    'THREAD - Criar um backup
    '*************************************************************************
    Private Sub CriarBackup_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)

        Call Carregar_Idioma()

        ' Missing current database file ends the worker with DB_NOT_FOUND, shown by the completion
        ' handler.
        If IO.File.Exists(Business.Geral.DatabaseInfo.Filename) Then

            ' Plain string equality of the two paths.
            If Not Me.Filename = Business.Geral.DatabaseInfo.Filename Then  'Verifica se o backup não está a ser criado sobre a Database atual

                ' The copy runs before the history row is written, so a failed copy leaves no
                ' record.
                IO.File.Copy(Business.Geral.DatabaseInfo.Filename, Me.Filename) 'Copia o ficheiro

                Try

                    ' Failure to write the history row is swallowed: the copied file still counts
                    ' as a success, but it will not appear in the list.
                    Dim ItemBackup As New Objects.Backup
                    ItemBackup.Data = Me.Data
                    ItemBackup.Tipo = Objects.Backup.eTipo.CRIACAO
                    ItemBackup.Arquivo = Me.Filename
                    ItemBackup.Computador = My.Computer.Name

                    '-------------------------------------------------------------
                    ' Executa o comando SQL
                    '-------------------------------------------------------------
                    Me.Backups.Insert(ItemBackup)

                Catch ex As Exception
                    'Não faz nada
                End Try

            Else
                Throw New Exception(My.Resources.Strings.LOCAL_INVALIDO)
            End If

        Else
            Throw New Exception(My.Resources.Strings.DB_NOT_FOUND)
        End If

    End Sub


    '................
    ' FIM - Criar um backup
    '................
    Private Sub CriarBackup_RunWorkerCompleted(sender As Object, e As ComponentModel.RunWorkerCompletedEventArgs)

        ' Closes the loading form; as a default form instance, the next access to FrmCarregando
        ' creates a fresh one.
        FrmCarregando.Dispose()
        Me.BtnCriarBackup.Enabled = True

        ' A null Error means DoWork finished without throwing; the list is reloaded to show the
        ' new row.
        If e.Error Is Nothing Then
            Carregar_Backups()
            MsgBox(My.Resources.Strings.BACKUP_CRIADO, MsgBoxStyle.Information, "AlreTia PRO 2014.3.2")
        Else
            MsgBox(e.Error.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
        End If

    End Sub


    '*************************************************************************
    'THREAD - Restaurar um backup
    '*************************************************************************
    Private Sub RestaurarBackup_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)

        Call Carregar_Idioma()

        ' Same guards as creation: the live file must exist and must not be the file being
        ' restored from.
        If IO.File.Exists(Business.Geral.DatabaseInfo.Filename) Then

            If Not Me.Filename = Business.Geral.DatabaseInfo.Filename Then  'Verifica se o backup não está a ser restaurado pela própria Database

                ' The backup is opened with the current database's provider and password, so a
                ' backup file with a different database password cannot be read here.
                Dim BackupDatabase As New Business.Database(New Objects.Database.OleDBDatabase(Business.Geral.DatabaseInfo.Provider, Me.Filename, Business.Geral.DatabaseInfo.Password))
                Dim Database As New Business.Database(Business.Geral.DatabaseInfo)
                Dim Dados As DataSet = Nothing

                Dim Version_Major As String = String.Empty
                Dim Version_Minor As String = String.Empty
                Dim Version_Revision As String = String.Empty

                Try

                    Dim Valid_Database As Boolean = False

                    '-------------------------------------------------------------
                    '1. Verificar se a Base de Dados é compatível
                    '-------------------------------------------------------------
                    BackupDatabase.CommandText = "SELECT * FROM Sistema WHERE Codigo=1"
                    ' Step 1 reads the single Sistema row with Codigo=1 from the backup.
                    Dados = BackupDatabase.Execute()
                    Dim Sistema As DataTable = Dados.Tables(0)

                    If Sistema.Rows.Count > 0 Then

                        ' Compatible only when Nome matches case-insensitively and Version_Major
                        ' equals the literal "2015"; minor and revision are kept for step 4.
                        If Sistema.Rows(0).Item("Nome").ToString.ToUpper = "AlreTia PRO".ToString.ToUpper And Sistema.Rows(0).Item("Version_Major") = "2015" Then
                            '-------------------------------------------------------------
                            'Guarda os dados em variáveis globais
                            '-------------------------------------------------------------
                            Valid_Database = True
                            Version_Major = Sistema.Rows(0).Item("Version_Major")
                            Version_Minor = Sistema.Rows(0).Item("Version_Minor")
                            Version_Revision = Sistema.Rows(0).Item("Version_Revision")
                        End If

                    End If
                    Sistema = Nothing

                    ' No Sistema row or a mismatch both end here with DATABASE_NOT_COMPATIBLE.
                    If Valid_Database = False Then  'Caso a base de dados seja invalida
                        Throw New Exception(My.Resources.Strings.DATABASE_NOT_COMPATIBLE)
                    End If

                    '-------------------------------------------------------------
                    '2. Verificar a palavra-passe
                    '-------------------------------------------------------------
                    Dim Validado As Boolean = False

                    ' If the backup has no non-null Passaporte row, no prompt is shown and the
                    ' restore goes on.
                    BackupDatabase.CommandText = "SELECT * FROM Passaporte WHERE Passaporte IS NOT NULL"
                    Dados = BackupDatabase.Execute()
                    Dim Passaporte As DataTable = Dados.Tables(0)
                    If Passaporte.Rows.Count > 0 Then
                        Dim PassaporteItem As New Objects.Passaporte
                        ' Only the first row's password and reminder are handed to the prompt.
                        PassaporteItem.Senha = Passaporte.Rows(0).Item("Passaporte")
                        PassaporteItem.Lembrete = Passaporte.Rows(0).Item("Lembrete")

                        ' Solicitar_Passaporte is called from the worker thread and marshals
                        ' itself to the UI thread; a cancelled or failed prompt aborts before
                        ' anything is written.
                        If Not Solicitar_Passaporte(PassaporteItem) Then
                            'Caso não seja validada a Password do Backup
                            'cancela o processo
                            '-------------------------------------------------------------
                            Throw New Exception(My.Resources.Strings.PASSAPORTE_NAO_FORNECIDO)
                        End If
                    End If
                    Passaporte = Nothing

                    '-------------------------------------------------------------
                    '3. Tabelas temporárias 
                    '-------------------------------------------------------------
                    Call Delete_Temporary(Database)  'Caso as tabelas temporárias do último backup ainda existirem

                    ' Each SELECT INTO, run on the backup connection, uses the bracketed
                    ' external-database syntax to write a copy of a backup table into the current
                    ' database file as Temporary_*. Copying first means a failure here leaves the
                    ' live tables untouched.
                    BackupDatabase.CommandText = "SELECT * INTO [';PWD=" & Business.Geral.DatabaseInfo.Password & ";DATABASE=" & Business.Geral.DatabaseInfo.Filename & "'].Temporary_Categorias FROM Categorias"
                    BackupDatabase.ExecuteNonQuery()
                    BackupDatabase.CommandText = "SELECT * INTO [';PWD=" & Business.Geral.DatabaseInfo.Password & ";DATABASE=" & Business.Geral.DatabaseInfo.Filename & "'].Temporary_Contatos FROM Contatos"
                    BackupDatabase.ExecuteNonQuery()
                    BackupDatabase.CommandText = "SELECT * INTO [';PWD=" & Business.Geral.DatabaseInfo.Password & ";DATABASE=" & Business.Geral.DatabaseInfo.Filename & "'].Temporary_ContatosTelefones FROM ContatosTelefones"
                    BackupDatabase.ExecuteNonQuery()

                    '-------------------------------------------------------------
                    '4. IMPORTAÇÃO - Por Migração
                    '-------------------------------------------------------------
                    Try
                        ' Step 4 drops the three live tables, rebuilds them from the temporary
                        ' copies and stamps Sistema with the backup's minor version and revision,
                        ' all inside one transaction.
                        Business.Geral.BeginTransaction()
                        Database.CommandText = "DROP TABLE Categorias"
                        Database.ExecuteNonQuery()
                        Database.CommandText = "DROP TABLE Contatos"
                        Database.ExecuteNonQuery()
                        Database.CommandText = "DROP TABLE ContatosTelefones"
                        Database.ExecuteNonQuery()
                        Database.CommandText = "SELECT * INTO Categorias FROM Temporary_Categorias"
                        Database.ExecuteNonQuery()
                        Database.CommandText = "SELECT * INTO Contatos FROM Temporary_Contatos"
                        Database.ExecuteNonQuery()
                        Database.CommandText = "SELECT * INTO ContatosTelefones FROM Temporary_ContatosTelefones"
                        Database.ExecuteNonQuery()
                        Database.CommandText = "UPDATE Sistema SET Version_Minor=@PRM1, Version_Revision=@PRM2 WHERE Codigo=1"
                        ' Parameters are added in the order @PRM1 then @PRM2, matching their order
                        ' in the UPDATE text.
                        Database.Create_Parameter("@PRM1", Version_Minor, DbType.String)
                        Database.Create_Parameter("@PRM2", Version_Revision, DbType.String)
                        Database.ExecuteNonQuery()
                        Business.Geral.Commit()
                    Catch
                        ' RollBack is called only when the transaction mode is not AutoCommit; the
                        ' error is then rethrown to the outer Catch.
                        If Business.Geral.AutoCommit = False Then
                            Business.Geral.RollBack()
                        End If
                        Throw
                    End Try

                    '-------------------------------------------------------------
                    '5. Tabelas temporárias 
                    '-------------------------------------------------------------
                    Call Delete_Temporary(Database)

                    '-------------------------------------------------------------
                    '6. Guarda o evento
                    '-------------------------------------------------------------
                    Try

                        Dim ItemBackup As New Objects.Backup
                        ItemBackup.Data = Now
                        ' Recorded as RESTAURACAO, so this history row can never itself be picked
                        ' for restoring.
                        ItemBackup.Tipo = Objects.Backup.eTipo.RESTAURACAO
                        ItemBackup.Arquivo = Me.Filename
                        ItemBackup.Computador = My.Computer.Name

                        '-------------------------------------------------------------
                        ' Executa o comando SQL
                        '-------------------------------------------------------------
                        Me.Backups.Insert(ItemBackup)

                    Catch
                        'Não faz nada
                    End Try

                Catch
                    ' Whatever step failed, the temporary tables are dropped before the error is
                    ' rethrown into e.Error.
                    Call Delete_Temporary(Database)
                    Throw
                End Try

            Else
                ' Restoring from the live database file itself is refused.
                Throw New Exception(My.Resources.Strings.LOCAL_INVALIDO_RESTAURAR)
            End If

        Else
            Throw New Exception(My.Resources.Strings.DB_NOT_FOUND)
        End If

    End Sub


    '................
    ' FIM - Restaurar um backup
    '................
    Private Sub Restaurar_RunWorkerCompleted(sender As Object, e As ComponentModel.RunWorkerCompletedEventArgs)

        ' Runs on the UI thread after the worker ends, successfully or not.
        FrmCarregando.Dispose()
        Me.BtnRestaurarBackup.Enabled = True

        If e.Error Is Nothing Then
            ' The list is reloaded and shown only briefly, since a successful restore ends the
            ' process just below.
            Carregar_Backups()
            MsgBox(My.Resources.Strings.BACKUP_RESTAURADO, MsgBoxStyle.Information, "AlreTia PRO 2014.3.2")
            Threading.Thread.Sleep(500)
            ' The application ends only after a successful restore (End: under Mono,
            ' Application.Exit inside this dialog leaves the program running without windows). A
            ' failure leaves it running with the message shown.
            End
        Else
            ' On failure the form stays open and the restore button is usable again.
            MsgBox(e.Error.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
        End If

    End Sub


    '*************************************************************************
    'THREAD - Solicitar a palavra-passe
    '*************************************************************************
    Private Delegate Function DelegateSolicitarPassaporte(ByVal Item As Objects.Passaporte) As Boolean

    ''' <summary>
    ''' Called from the restore worker. When InvokeRequired is True, Invoke reruns this function on
    ''' the UI thread and blocks the worker until the dialog closes; the boxed result becomes the
    ''' Boolean return.
    ''' </summary>
    Private Function Solicitar_Passaporte(ByVal Item As Objects.Passaporte) As Boolean

        If Me.InvokeRequired Then
            Return Me.Invoke(New DelegateSolicitarPassaporte(AddressOf Solicitar_Passaporte), New Object() {Item})
        Else

            ' Hands the backup's password data to the prompt form.
            FrmPassaporte.Passaporte = Item

            ' The loading form is hidden so it does not cover the modal prompt, and is made
            ' visible again in both branches.
            FrmCarregando.Hide()
            If FrmPassaporte.ShowDialog() = DialogResult.OK Then
                FrmCarregando.Visible = True
                ' Disposing the default instance means the next restore gets a new prompt form.
                FrmPassaporte.Dispose()
                Return True
            Else
                FrmCarregando.Visible = True
                FrmPassaporte.Dispose()
                Return False
            End If

        End If

    End Function


    'Eliminar as tabelas temporárias
    '-------------------------------------------------------------------------
    Private Sub Delete_Temporary(ByRef Database As Business.Database)

        ' Any error, such as a table that does not exist, is ignored, so this can run both before
        ' an import and as cleanup after one.
        Try
            Database.CommandText = "DROP TABLE Temporary_Categorias"
            Database.ExecuteNonQuery()
            Database.CommandText = "DROP TABLE Temporary_Contatos"
            Database.ExecuteNonQuery()
            Database.CommandText = "DROP TABLE Temporary_ContatosTelefones"
            Database.ExecuteNonQuery()
        Catch ex As Exception
            'Não faz nada
        End Try

    End Sub


    'Fechar o formulário
    '-------------------------------------------------------------------------
    Private Sub BtnFechar_Click(sender As System.Object, e As System.EventArgs) Handles BtnFechar.Click
        ' Closes the backup form.
        Me.Close()
    End Sub


    'Apresentar o menu de opções para cada item
    '-------------------------------------------------------------------------
    Private Sub LstBackups_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles LstBackups.MouseClick

        ' The context menu opens only for a right-click while a row is selected.
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso Me.LstBackups.SelectedItems.Count > 0 Then
            ' Restore is offered only for created backups; Abrir Pasta stays available for every
            ' row.
            If Me.LstBackups.SelectedItems(0).SubItems(2).Tag = Objects.Backup.eTipo.CRIACAO Then
                Me.RestaurarBackupToolStripMenuItem.Enabled = True
            Else
                Me.RestaurarBackupToolStripMenuItem.Enabled = False
            End If
            ' Shown at the click position, relative to the list.
            Me.ContextMenuStrip1.Show(Me.LstBackups, e.Location)
        End If

    End Sub


    'Abrir a pasta onde se encontra o backup selecionado
    '-------------------------------------------------------------------------
    Private Sub AbrirPastaToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AbrirPastaToolStripMenuItem.Click

        If (Me.LstBackups.SelectedItems.Count > 0) Then
            ' Only created backups have a file path worth opening.
            If (Me.LstBackups.SelectedItems(0).SubItems(2).Tag = Objects.Backup.eTipo.CRIACAO) Then
                Try
                    Dim Dir As String = Nothing
                    ' Folder part of the stored backup path.
                    Dir = IO.Path.GetDirectoryName(Me.LstBackups.SelectedItems(0).SubItems(3).Text)

                    If IO.Directory.Exists(Dir) Then
                        ' Passes the folder path to the shell, which opens it in the system file
                        ' browser.
                        Process.Start(Dir)
                    Else
                        ' Thrown into the local Catch, so a missing folder is reported as a
                        ' message box.
                        Throw New Exception(My.Resources.Strings.PASTA_NAO_ENCONTRADA)
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
                End Try
            End If
        End If

    End Sub


    'Não faz nada quando o índice selecionado se altera
    '-------------------------------------------------------------------------    
    Private Sub LstBackups_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles LstBackups.SelectedIndexChanged

    End Sub


End Class
