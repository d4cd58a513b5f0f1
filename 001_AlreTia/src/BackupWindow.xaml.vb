' Lists backup history records, copies the live database file to a user-chosen .mdb path, and
' restores the contact tables from a chosen backup file into the live database. Backup and restore
' each follow the same path: a click handler stores the chosen path in the shared Filename field,
' disables both buttons, starts the loading storyboard and runs a BackgroundWorker. The DoWork
' handler does the file and database work off the UI thread, and the RunWorkerCompleted handler
' reports the result back on the UI thread. Each finished operation is recorded through the
' Backups business object, and the list is reloaded from that object.
Imports System.ComponentModel
Imports System.Threading
Imports SIC.Business
Imports SIC.Objects
Imports Microsoft.Win32
Public Class BackupWindow
    ''' <summary>
    ''' Business object used to read the history with GetAll on the UI thread and to write new
    ''' entries with Insert from the worker threads.
    ''' </summary>
    Private Backups As New SIC.Business.Backups
    ''' <summary>
    ''' Set on the UI thread before a worker starts and read by the DoWork handlers. It holds the
    ''' backup target for a backup and the source file for a restore, so it must not change while a
    ''' worker is running.
    ''' </summary>
    Private Filename As String = String.Empty
    ''' <summary>
    ''' Taken once when the save dialog opens, so the default file name and the history record of
    ''' the same backup carry the same moment.
    ''' </summary>
    Private Data As DateTime = Nothing

    ''' <summary>
    ''' Fills the history list as soon as the window is shown.
    ''' </summary>
    Private Sub Window_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Carregar_Backups()
    End Sub

    Private Sub BtnCriarBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCriarBackup.Click
        Dim OpenFile As New SaveFileDialog
        ' For a backup started at 14:05:09, the time part of the suggested name is "140509".
        Data = Now()
        OpenFile.Filter = My.Resources.Language.DATABASE + " (*.mdb) | *.mdb"
        OpenFile.DefaultExt = ".mdb"
        ' The default name is "AlreTia_" followed by yyyyMMdd, a dash and 24-hour HHmmss.
        OpenFile.FileName = "AlreTia_" + Format(Data, "yyyyMMdd") + "-" + Format(Data, "HHmmss")
        OpenFile.OverwritePrompt = True

        ' ShowDialog returns a nullable Boolean, and only True passes this test. Cancel (False)
        ' and Nothing both leave the window untouched.
        If (OpenFile.ShowDialog() = True) Then
            ' The buttons stay disabled until CriarBackup_RunWorkerCompleted. The Catch below
            ' handles only failures in starting the worker, because exceptions thrown inside
            ' DoWork arrive later as e.Error.
            BtnCriarBackup.IsEnabled = False
            BtnRestaurarBackup.IsEnabled = False
            Me.Resources("OnBeginLoadingStoryboard").Begin()
            Try
                Filename = OpenFile.FileName
                Dim BackGroundWorker As New BackgroundWorker
                AddHandler BackGroundWorker.DoWork, AddressOf CriarBackup_DoWork
                AddHandler BackGroundWorker.RunWorkerCompleted, AddressOf CriarBackup_RunWorkerCompleted
                BackGroundWorker.RunWorkerAsync()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
                Me.Resources("OnFinishLoadingStoryboard").Begin()
                BtnCriarBackup.IsEnabled = True
                BtnRestaurarBackup.IsEnabled = True
            End Try
        End If
    End Sub

    Private Sub BtnRestaurarBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRestaurarBackup.Click
        ' Restoring from an arbitrary file depends on the license check. Without a license, only
        ' the "not available" message is shown.
        If (Sistema.Verificar_Licenca()) Then
            Dim OpenFile As New OpenFileDialog
            Dim Data As DateTime = Now()
            OpenFile.Filter = My.Resources.Language.DATABASE + " (*.mdb) | *.mdb"
            OpenFile.DefaultExt = ".mdb"

            If (OpenFile.ShowDialog() = True) Then
                ' The chosen path is stored first, because Preparar_Restauracao and the worker
                ' both read it from the field.
                Filename = OpenFile.FileName
                Preparar_Restauracao()
            End If
        Else
            MsgBox(My.Resources.Language.FUNCAO_NAO_DISPONIVEL, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
        End If
    End Sub

    ''' <summary>
    ''' Only entries of type Backup can be restored by double-click. Rows of type Restauracao record
    ''' past restores and are ignored here.
    ''' </summary>
    Private Sub LstBackups_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstBackups.MouseDoubleClick
        If (LstBackups.SelectedItems.Count > 0) Then
            If (LstBackups.SelectedItems(0).Tipo = SIC.Objects.Backup.eTipo.Backup) Then
                If (Sistema.Verificar_Licenca()) Then
                    Filename = LstBackups.SelectedItems(0).Arquivo
                    Preparar_Restauracao()
                Else
                    MsgBox(My.Resources.Language.FUNCAO_NAO_DISPONIVEL, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the same Backup-type rule that LstBackups_SelectionChanged uses to enable
    ''' RestaurarMenuItem.
    ''' </summary>
    Private Sub Restaurar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If (LstBackups.SelectedItems.Count > 0) Then
            If (LstBackups.SelectedItems(0).Tipo = SIC.Objects.Backup.eTipo.Backup) Then
                Filename = LstBackups.SelectedItems(0).Arquivo
                Preparar_Restauracao()
            End If
        End If
    End Sub

    Private Sub Preparar_Restauracao()
        ' DefaultButton2 makes No the default answer, so pressing Enter cancels the restore.
        If (MsgBox(My.Resources.Language.CONFIRMAR_RESTAURACAO, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "AlreTia PRO 2015.0.8") = MsgBoxResult.Yes) Then
            Me.Resources("OnBeginLoadingStoryboard").Begin()
            Try
                BtnCriarBackup.IsEnabled = False
                BtnRestaurarBackup.IsEnabled = False
                Dim BackGroundWorker As New BackgroundWorker
                AddHandler BackGroundWorker.DoWork, AddressOf RestaurarBackup_DoWork
                AddHandler BackGroundWorker.RunWorkerCompleted, AddressOf Restaurar_RunWorkerCompleted
                ' Restaurar_RunWorkerCompleted handles both outcomes. On success it does not
                ' re-enable the buttons.
                BackGroundWorker.RunWorkerAsync()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
                Me.Resources("OnFinishLoadingStoryboard").Begin()
                BtnCriarBackup.IsEnabled = True
                BtnRestaurarBackup.IsEnabled = True
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Clears the list before reading, so a failing GetAll leaves it empty. A row that cannot be
    ''' converted stops the loop, leaving the rows before it in place. Errors are shown in a message
    ''' box rather than rethrown.
    ''' </summary>
    Private Sub Carregar_Backups()
        Dim Dataset As DataSet
        LstBackups.Items.Clear()
        Try
            Dataset = Backups.GetAll
            For Each Row As DataRow In Dataset.Tables(0).Rows
                Dim Backup As New SIC.Objects.Backup

                ' The four columns are copied one-to-one into a Backup object, which is what the
                ' list displays and what the other handlers read back through SelectedItems.
                Backup.Data = Row("Data")
                Backup.Tipo = Row("Tipo")
                Backup.Arquivo = Row("Arquivo")
                Backup.Computador = Row("Computador")

                LstBackups.Items.Add(Backup)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
        End Try
    End Sub

    Private Sub CriarBackup_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs)
        ' Runs first on the worker thread, before any localized message below is read.
        Sistema.Carregar_Idioma()

        If (System.IO.File.Exists(Geral.DatabaseInfo.Filename)) Then
            ' The live file must exist, and the backup target must differ from it by plain string
            ' comparison. Otherwise the exception reaches CriarBackup_RunWorkerCompleted as
            ' e.Error.
            If (Not Filename = Geral.DatabaseInfo.Filename) Then
                ' File.Copy with two arguments throws when the target already exists, and that
                ' error is shown by the completion handler.
                System.IO.File.Copy(Geral.DatabaseInfo.Filename, Filename)
                ' Failures while writing the history entry are swallowed. The copy still counts as
                ' a successful backup, but no record appears in the list.
                Try
                    Dim Backup As New SIC.Objects.Backup

                    Backup.Data = Data
                    Backup.Tipo = SIC.Objects.Backup.eTipo.Backup
                    Backup.Arquivo = Filename
                    Backup.Computador = My.Computer.Name

                    Backups.Insert(Backup)
                Catch ex As Exception
                End Try
            Else
                Throw New Exception(My.Resources.Language.LOCAL_INVALIDO)
            End If
        Else
            Throw New Exception(My.Resources.Language.DB_NOT_FOUND)
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork ends. The list is reloaded only on success, and the
    ''' buttons are re-enabled in both cases.
    ''' </summary>
    Private Sub CriarBackup_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)
        Me.Resources("OnFinishLoadingStoryboard").Begin()
        If (e.Error Is Nothing) Then
            Carregar_Backups()
            MsgBox(My.Resources.Language.BACKUP_CRIADO, MsgBoxStyle.Information, "AlreTia PRO 2015.0.8")
        Else
            MsgBox(e.Error.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
        End If
        BtnCriarBackup.IsEnabled = True
        BtnRestaurarBackup.IsEnabled = True
    End Sub

    Private Sub RestaurarBackup_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs)
        ' Called first on the worker thread, as in CriarBackup_DoWork.
        Sistema.Carregar_Idioma()

        If (System.IO.File.Exists(Geral.DatabaseInfo.Filename)) Then
            If (Not Filename = Geral.DatabaseInfo.Filename) Then
                ' The backup file is opened with the live database's provider and password, so a
                ' backup is only readable if it uses the same password.
                Dim DatabaseAntiga As New SIC.Business.Database(New SIC.Objects.Database.OleDBDatabase(Geral.DatabaseInfo.Provider, Filename, Geral.DatabaseInfo.Password))
                Dim DatabaseNova As New SIC.Business.Database(Geral.DatabaseInfo)

                Dim Version_Major As String = String.Empty
                Dim Version_Minor As String = String.Empty
                Dim Version_Revision As String = String.Empty

                Try
                    Dim Compativel As Boolean = False

                    ' Codigo 1 in Sistema holds the name and version parts that decide whether the
                    ' backup is accepted.
                    DatabaseAntiga.CommandText = "SELECT * FROM Sistema WHERE Codigo=1"

                    With DatabaseAntiga.Execute.Tables(0)
                        If (.Rows.Count > 0) Then
                            ' Accepted only when the name is "AlreTia PRO" in any case, or
                            ' exactly "AlreTia", and Version_Major is "2014" or "2015". A
                            ' missing row leaves Compativel False.
                            If (((.Rows(0)("Nome").ToString.ToUpper = "AlreTia PRO".ToString.ToUpper) Or (.Rows(0)("Nome") = "AlreTia")) And ((.Rows(0)("Version_Major") = "2014") Or (.Rows(0)("Version_Major") = "2015"))) Then
                                Compativel = True

                                Dim Version_Major_Antiga As String = .Rows(0)("Version_Major")
                                Version_Minor = .Rows(0)("Version_Minor")
                                Version_Revision = .Rows(0)("Version_Revision")

                                ' These are numeric comparisons on the stored version parts. A
                                ' match refuses the backup even after the user answers the prompt.
                                If (Version_Major_Antiga = "2015" And (Val(Version_Minor) > 0 Or Val(Version_Revision) > 8)) Then
                                    ' Example: Version_Minor "0" with Version_Revision "9" gives
                                    ' Val 9 > 8 and is refused. "0" with "8" is accepted. "1" with
                                    ' "0" is refused. Answering Yes only opens a web page.
                                    If (MsgBox(My.Resources.Language.DB_NEWER, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "AlreTia PRO 2015.0.8") = MsgBoxResult.Yes) Then
                                        Process.Start("http://www.vendor.example/alretia/")
                                    End If
                                    Compativel = False
                                End If
                            End If
                        End If
                    End With

                    ' Any refusal is thrown before anything is written, and the outer Catch passes
                    ' it on to Restaurar_RunWorkerCompleted.
                    If Not (Compativel) Then
                        Throw New Exception(My.Resources.Language.DATABASE_NOT_COMPATIBLE)
                    End If

                    ' Only the first row with a non-null passport is checked. A backup without one
                    ' skips the dialog.
                    DatabaseAntiga.CommandText = "SELECT * FROM Passaporte WHERE Passaporte IS NOT NULL"
                    With DatabaseAntiga.Execute.Tables(0)
                        If (.Rows.Count > 0) Then
                            Dim Passaporte As New SIC.Objects.Passaporte
                            Passaporte.Passaporte = .Rows(0)("Passaporte")
                            Passaporte.Lembrete = .Rows(0)("Lembrete")

                            ' Solicitar_Passaporte blocks this worker until the dialog closes. Any
                            ' result other than True aborts the restore before the live data
                            ' change.
                            If Not Me.Solicitar_Passaporte(Passaporte) Then
                                Throw New Exception(My.Resources.Language.PASSAPORTE_NAO_FORNECIDO)
                            End If
                        End If
                    End With

                    ' SELECT INTO fails when the target table already exists, so staging tables
                    ' left by an earlier interrupted restore are dropped first.
                    Delete_Temporary(DatabaseNova)

                    ' Runs on the backup's connection. The bracketed external-database target
                    ' writes the copy into the live file, using the live path and password, so
                    ' DatabaseNova can read it inside its own transaction.
                    DatabaseAntiga.CommandText = "SELECT * INTO [';PWD=" + Geral.DatabaseInfo.Password + ";DATABASE=" + Geral.DatabaseInfo.Filename + "'].Temporary_Categorias FROM Categorias"
                    DatabaseAntiga.ExecuteNonQuery()

                    DatabaseAntiga.CommandText = "SELECT * INTO [';PWD=" + Geral.DatabaseInfo.Password + ";DATABASE=" + Geral.DatabaseInfo.Filename + "'].Temporary_Contatos FROM Contatos"
                    DatabaseAntiga.ExecuteNonQuery()

                    DatabaseAntiga.CommandText = "SELECT * INTO [';PWD=" + Geral.DatabaseInfo.Password + ";DATABASE=" + Geral.DatabaseInfo.Filename + "'].Temporary_ContatosTelefones FROM ContatosTelefones"
                    DatabaseAntiga.ExecuteNonQuery()

                    Try
                        ' ContatosTelefones is deleted before Contatos and inserted after it, the
                        ' order a relation from phones to contacts would need. Tables other than
                        ' these three keep their live contents.
                        Geral.BeginTransaction()
                        DatabaseNova.CommandText = "DELETE * FROM Categorias"
                        DatabaseNova.ExecuteNonQuery()
                        DatabaseNova.CommandText = "DELETE * FROM ContatosTelefones"
                        DatabaseNova.ExecuteNonQuery()
                        DatabaseNova.CommandText = "DELETE * FROM Contatos"
                        DatabaseNova.ExecuteNonQuery()

                        DatabaseNova.CommandText = "INSERT INTO Categorias SELECT * FROM Temporary_Categorias"
                        DatabaseNova.ExecuteNonQuery()
                        DatabaseNova.CommandText = "INSERT INTO Contatos SELECT * FROM Temporary_Contatos"
                        DatabaseNova.ExecuteNonQuery()
                        DatabaseNova.CommandText = "INSERT INTO ContatosTelefones SELECT * FROM Temporary_ContatosTelefones"
                        DatabaseNova.ExecuteNonQuery()
                        Geral.Commit()
                    Catch ex As Exception
                        ' Rollback happens only when Geral is not in auto-commit mode. The
                        ' exception is then rethrown, so the outer Catch drops the staging tables
                        ' and the completion handler shows the error.
                        If Not Geral.AutoCommit Then
                            Geral.RollBack()
                        End If
                        Throw
                    End Try

                    ' After a successful commit the staging tables are no longer needed. The outer
                    ' Catch drops them on every failure path.
                    Delete_Temporary(DatabaseNova)

                    ' Records the restore as type Restauracao, using the moment it finished.
                    ' Insert failures are swallowed, as for backups.
                    Try
                        Dim Backup As New SIC.Objects.Backup

                        Backup.Data = Now()
                        Backup.Tipo = SIC.Objects.Backup.eTipo.Restauracao
                        Backup.Arquivo = Filename
                        Backup.Computador = My.Computer.Name

                        Backups.Insert(Backup)
                    Catch ex As Exception
                    End Try
                Catch ex As Exception
                    Delete_Temporary(DatabaseNova)
                    Throw
                End Try
            Else
                Throw New Exception(My.Resources.Language.LOCAL_INVALIDO_RESTAURAR)
            End If
        Else
            Throw New Exception(My.Resources.Language.DB_NOT_FOUND)
        End If
    End Sub

    Private Sub Restaurar_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)
        ' On success the application shuts down after a 500 ms pause, so the buttons and the
        ' storyboard are left as they are. On failure both buttons come back and the storyboard is
        ' stopped.
        If (e.Error Is Nothing) Then
            MsgBox(My.Resources.Language.BACKUP_RESTAURADO, MsgBoxStyle.Information, "AlreTia PRO 2015.0.8")
            Thread.Sleep(500)
            My.Application.Shutdown()
        Else
            MsgBox(e.Error.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
            BtnCriarBackup.IsEnabled = True
            BtnRestaurarBackup.IsEnabled = True
            Me.Resources("OnFinishLoadingStoryboard").Begin()
        End If
    End Sub

    ''' <summary>
    ''' Called from the worker thread. Dispatcher.Invoke runs the lambda on the window's UI thread,
    ''' where PassaporteWindow must be created, and blocks until it returns. Only a nullable result
    ''' of True counts as a correct passport.
    ''' </summary>
    Private Function Solicitar_Passaporte(ByVal Item As SIC.Objects.Passaporte) As Boolean
        Return Me.Dispatcher.Invoke(Function()
                                        Dim PassaporteWindow As New PassaporteWindow

                                        PassaporteWindow.Passaporte = Item

                                        Dim Resultado As Boolean? = PassaporteWindow.ShowDialog
                                        If Resultado = True Then
                                            Return True
                                        Else
                                            Return False
                                        End If
                                    End Function)
    End Function

    ''' <summary>
    ''' All three DROPs share one Try. If the first table is missing, the later DROPs are skipped.
    ''' Errors are only written to the console and never reach the caller.
    ''' </summary>
    Private Sub Delete_Temporary(ByRef Database As SIC.Business.Database)
        Try
            Database.CommandText = "DROP TABLE Temporary_Categorias"
            Database.ExecuteNonQuery()
            Database.CommandText = "DROP TABLE Temporary_Contatos"
            Database.ExecuteNonQuery()
            Database.CommandText = "DROP TABLE Temporary_ContatosTelefones"
            Database.ExecuteNonQuery()
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try
    End Sub

    Private Sub BtnFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFechar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the folder of a Backup-type entry in the shell. A folder that no longer exists
    ''' produces PASTA_NAO_ENCONTRADA, shown through the Catch.
    ''' </summary>
    Private Sub AbrirPasta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If (LstBackups.SelectedItems.Count > 0) Then
            If (LstBackups.SelectedItems(0).Tipo = SIC.Objects.Backup.eTipo.Backup) Then
                Try
                    Dim Pasta As String = Nothing
                    Pasta = IO.Path.GetDirectoryName(LstBackups.SelectedItems(0).Arquivo)
                    If (IO.Directory.Exists(Pasta)) Then
                        Process.Start(Pasta)
                    Else
                        Throw New Exception(My.Resources.Language.PASTA_NAO_ENCONTRADA)
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
                End Try
            End If
        End If
    End Sub

    Private Sub LstBackups_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles LstBackups.SelectionChanged
        ' SelectionChanged is a routed event, so events bubbling from child selectors are filtered
        ' out by checking the sender.
        If (sender Is LstBackups) Then
            ' The menu item is disabled first and turned back on only when the first selected
            ' entry is of type Backup. Empty selections and Restauracao entries leave it disabled.
            RestaurarMenuItem.IsEnabled = False
            If (LstBackups.SelectedItems.Count > 0) Then
                If (LstBackups.SelectedItems(0).Tipo = SIC.Objects.Backup.eTipo.Backup) Then
                    RestaurarMenuItem.IsEnabled = True
                End If
            End If
        End If
    End Sub
End Class
