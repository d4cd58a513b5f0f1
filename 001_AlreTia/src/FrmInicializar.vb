' Runs start-up work on a background thread while the form shows a "Carregando..." caption, then
' decides which window opens next. The worker initializes the system and stores the license and
' passport results in two fields, which the completion handler reads only after the worker ends.
' The completion handler loads the language, then turns each kind of worker error into a message,
' an update prompt, the options dialog or program exit. Afterwards a missing license opens the key
' dialog, and the passport result chooses the blocked form or the main form.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports SIC.Business.Geral
Imports SIC.Objects.Geral
Imports SIC.Objects
Imports SIC.Business
Imports SIC.Functions
Imports SIC.Importer
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.ServiceModel

Public Class FrmInicializar

    ''' <summary>
    ''' Both stay False if the worker throws before assigning them, so a failed license check leads
    ''' to the key dialog.
    ''' </summary>
    Private Licenca As Boolean = False
    Private Passaporte As Boolean = False

#Region " Form Functions"

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim LoadW As New System.ComponentModel.BackgroundWorker
        AddHandler LoadW.DoWork, AddressOf Inicializar_DoWork
        AddHandler LoadW.RunWorkerCompleted, AddressOf Inicializar_RunWorkerCompleted
        ' The worker is created on the UI thread, so its completion handler runs on that thread
        ' and can show forms directly.
        LoadW.RunWorkerAsync()

        Me.DoubleBuffered = True
        Me.SetStyle(ControlStyles.DoubleBuffer, True)

        ' The two window buttons keep the normal cursor so they still look clickable while
        ' loading.
        Me.UseWaitCursor = True
        Me.BtnClose.UseWaitCursor = False
        Me.BtnMinimize.UseWaitCursor = False

    End Sub

    Private Sub Form_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim FF As New Font("Calibri", 9, FontStyle.Regular)

        e.Graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        e.Graphics.TextContrast = 0

        Using Pincel As New SolidBrush(Color.FromArgb(255, 210, 230, 240))
            ' The caption sits 30 pixels above the bottom edge, so a 300-pixel-high form draws it
            ' at y = 270.
            e.Graphics.DrawString("Carregando...", FF, Pincel, 10, Me.Height - 30)
        End Using
        FF.Dispose()

        e.Dispose()

    End Sub

    Private Sub Inicializar_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        ' Initialization must come first; an exception here skips both checks and arrives as
        ' e.Error.
        Sistema.Inicializar()
        Me.Licenca = Sistema.Verificar_Licenca
        Me.Passaporte = Sistema.Verificar_Passaporte
    End Sub

    Private Sub Inicializar_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)

        ' This runs before the error checks, so it happens even when the worker failed.
        Sistema.Carregar_Idioma()

        Try

            If e.Error IsNot Nothing Then

                If TypeOf e.Error Is DatabaseException Then
                    ' Rethrown so the outer DatabaseException handler deals with it in one place.
                    Throw e.Error

                ElseIf TypeOf e.Error Is DatabaseNewerException Then
                    Me.Hide()

                    If MsgBox(My.Resources.Strings.DB_NEWER, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "AlreTia PRO 2014.3.2") = MsgBoxResult.Yes Then
                        Process.Start("http://www.vendor.example/alretia/")
                        End
                    End If

                    ' Declining the prompt ends in the same options-dialog path as other database
                    ' errors.
                    Throw New DatabaseException(My.Resources.Strings.DB_INVALID)

                ElseIf TypeOf e.Error Is DatabaseOlderException Then
                    Me.Hide()

                    If MsgBox(My.Resources.Strings.DB_OLDER, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "AlreTia PRO 2014.3.2") = MsgBoxResult.Yes Then
                        ' The arguments are the language as a number and the database filename,
                        ' separated by one space, the filename in quotes.
                        Dim P As Process = Process.Start(IO.Path.Combine(My.Application.Info.DirectoryPath, "SIC.Updater.exe"), CByte(Sistema.CurrentLanguage) & Space(1) & """" & DatabaseInfo.Filename & """")
                        ' Blocks until the updater ends; exit code 0 counts as success and ends
                        ' the program, and any other code falls through to the error below.
                        P.WaitForExit()

                        If P.ExitCode = 0 Then
                            MsgBox(My.Resources.Strings.SISTEMA_ATUALIZADO, MsgBoxStyle.Information, "AlreTia PRO 2014.3.2")
                            End
                        End If
                    End If

                    Throw New DatabaseException(My.Resources.Strings.DB_INVALID)

                ElseIf TypeOf e.Error Is SIC.Objects.Geral.LicenseException Then
                    MsgBox(e.Error.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
                    ' Execution continues, so the key dialog below still opens because the license
                    ' flag is False.
                    Sistema.License = Nothing

                Else
                    MsgBox(e.Error.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
                    End

                End If

            End If

            If Not Me.Licenca Then
                Me.Hide()

                FrmKey.ShowDialog()
                FrmKey.Dispose()
            End If

            ' A True passport result shows the blocked form instead of the main form.
            If Me.Passaporte = True Then
                Me.Hide()

                FrmBloqueado.Show()
            Else
                Me.Hide()

                FrmPrincipal.Show()
            End If

        Catch ex As DatabaseException

            ' A 4-byte pointer means a 32-bit process, so "(x86)" is appended, otherwise "(x64)".
            MsgBox(My.Resources.Strings.DB_ERROR & ": " & ex.Message & " " & IIf(IntPtr.Size = 4, "(x86)", "(x64)"), MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
            Me.Hide()

            ' Any result other than OK ends the program; after OK this handler opens neither the
            ' main nor the blocked form.
            FrmOpcoes.Erro = True

            If FrmOpcoes.ShowDialog <> Windows.Forms.DialogResult.OK Then
                End
            End If

            FrmOpcoes.Dispose()

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
            End

        End Try

    End Sub

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

    Private Sub BtnMinimize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMinimize.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

#End Region

    Private Sub PictureBox1_Click(sender As System.Object, e As System.EventArgs) Handles PicLoading.Click

    End Sub

End Class
