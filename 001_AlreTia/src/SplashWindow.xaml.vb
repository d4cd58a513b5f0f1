Imports System.ComponentModel
Imports System.Windows

''' <summary>
''' Splash screen that runs startup work off the UI thread, then opens the activation, blocked or
''' agenda window based on the license and passport checks.
''' </summary>
Public Class SplashWindow
    ''' <summary>
    ''' Written by the background worker and read only in the completion handler. Stays False if any
    ''' exception in DoWork occurs before it is set, which sends the user to activation.
    ''' </summary>
    Private Licenca As Boolean = False
    Private Passaporte As Boolean = False

    Private Sub Window_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Dim bw As New BackgroundWorker

        ' DoWork runs on a pool thread; RunWorkerCompleted is raised after it finishes, on the UI
        ' thread here, so it can open windows.
        AddHandler bw.DoWork, AddressOf Inicializar_DoWork
        AddHandler bw.RunWorkerCompleted, AddressOf Inicializar_RunWorkerCompleted

        bw.RunWorkerAsync()
    End Sub

    Private Sub Inicializar_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        ' An exception here or in the checks below ends DoWork and arrives in e.Error of the
        ' completion handler.
        Sistema.Inicializar()

        Licenca = Sistema.Verificar_Licenca()
        Passaporte = Sistema.Verificar_Passaporte()
    End Sub


    Private Sub Inicializar_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' Runs before any message below, so the resource texts shown are in the loaded language.
        Sistema.Carregar_Idioma()

        Try
            If Not e.Error Is Nothing Then
                ' Rethrowing inside the Try sends plain database errors to the DatabaseException
                ' handler, which offers the options window.
                If TypeOf e.Error Is SIC.Objects.Geral.DatabaseException Then

                    Throw e.Error
                ElseIf TypeOf e.Error Is SIC.Objects.Geral.DatabaseNewerException Then
                    Me.Hide()
                    ' Yes opens the download page and ends the program; No falls through to the
                    ' database error path.
                    If MsgBox(My.Resources.Language.DB_NEWER, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "AlreTia PRO " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor) = MsgBoxResult.Yes Then
                        Process.Start("http://www.software-vendor.example/download/")
                        End
                    End If

                    Throw New SIC.Objects.Geral.DatabaseException(My.Resources.Language.DB_INVALID)
                ElseIf TypeOf e.Error Is SIC.Objects.Geral.DatabaseOlderException Then
                    Me.Hide()
                    If MsgBox(My.Resources.Language.DB_OLDER, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "AlreTia PRO " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor) = MsgBoxResult.Yes Then
                        ' Runs the updater next to the executable, passing the current language as
                        ' a number, a space, then the quoted database file name.
                        Dim p As Process = Process.Start(My.Application.Info.DirectoryPath & "\" & "SIC.Updater.exe", CByte(Sistema.CurrentLanguage) & Space(1) & """" & SIC.Business.Geral.DatabaseInfo.Filename & """")
                        p.WaitForExit()

                        ' Only exit code 0 counts as a successful update, after which the program
                        ' ends so it can be started again.
                        If p.ExitCode = 0 Then
                            MsgBox(My.Resources.Language.SISTEMA_ATUALIZADO, MsgBoxStyle.Information, "AlreTia PRO " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor)
                            End
                        Else
                            Throw New SIC.Objects.Geral.DatabaseException(My.Resources.Language.DB_INVALID)
                        End If
                    Else
                        Throw New SIC.Objects.Geral.DatabaseException(My.Resources.Language.DB_INVALID)
                    End If
                ElseIf TypeOf e.Error Is SIC.Objects.Geral.LicenseException Then
                    ' A license error is not fatal: the license is cleared and startup continues,
                    ' and because Licenca is still False the activation window opens.
                    MsgBox(e.Error.Message, MsgBoxStyle.Critical, "AlreTia PRO " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor)
                    Sistema.License = Nothing
                Else
                    ' Any other startup error is shown and the program ends.
                    MsgBox(e.Error.Message, MsgBoxStyle.Critical, "AlreTia PRO " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor)
                    End
                End If
            End If

            ' The activation dialog is modal, so the passport check below waits until it closes.
            If Not Me.Licenca Then
                Dim w As New AtivarWindow
                Me.Hide()
                w.ShowDialog()
            End If

            ' When Passaporte is True, only the blocked window opens instead of the agenda.
            If Me.Passaporte Then
                Dim w As New BloqueadoWindow()
                Me.Close()
                w.Show()
            Else
                Dim w As New AgendaWindow
                w.Show()
                Me.Close()
            End If
        Catch ex As SIC.Objects.Geral.DatabaseException
            MsgBox(My.Resources.Language.DB_ERROR & ": " & ex.Message, MsgBoxStyle.Critical, "AlreTia PRO " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor)
            Me.Hide()

            ' A False dialog result ends the program; a True result opens the agenda as after a
            ' normal start.
            If (New OpcoesWindow() With {.HasError = True}).ShowDialog() = False Then
                End
            Else
                Dim w As New AgendaWindow
                w.Show()
                Me.Close()
            End If
        Catch ex As Exception
            ' Errors raised while handling the above, including from the windows opened, end the
            ' program after a message.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor)
            End
        End Try
    End Sub

    Private Sub BtnClose_Click(sender As Object, e As RoutedEventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub
End Class
