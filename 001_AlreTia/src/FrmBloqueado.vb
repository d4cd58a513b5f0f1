' Lock screen that keeps the application closed until the user enters a passport that
' Passaporte.GetByPassaporte finds, then opens FrmPrincipal and closes itself. The State property
' switches between a passport panel and a recovery panel and resizes the form to fit. In recovery,
' the user can have a code e-mailed through a SOAP service, or type a received code to continue in
' FrmBloquear. Carregar_Dados runs at load to fill the reminder and e-mail labels from the record
' with code 1. Escape, BtnSair and a load failure all go through Fechar, which ends the whole
' process.
Imports SIC.Objects, SIC.Business, SIC.Functions
Imports System.Text, System.Data, System.Data.SqlClient, System.IO.Stream

Public Class FrmBloqueado

#Region " Declarations "
    ''' <summary>
    ''' NORMAL shows Panel0 for passport entry; ESQUECEU shows Panel1 for code recovery.
    ''' </summary>
    Private Enum eState As Byte
        NORMAL
        ESQUECEU
    End Enum

    Private Passaporte As New SIC.Business.Passaporte
    Private _State As eState
#End Region

#Region " Property "
    ''' <summary>
    ''' Setting the value does more than store it: it swaps the visible panel and resizes the form.
    ''' Assigning the same value again repeats that layout.
    ''' </summary>
    Private Property State() As eState
        Get
            Return _State
        End Get
        Set(ByVal value As eState)
            _State = value

            ' A Graphics is created only to read the screen's vertical DPI and is disposed after
            ' the Select.
            Dim g As Graphics = Me.CreateGraphics

            Select Case value
                Case eState.NORMAL

                    ' The design height of 240 is passed with DpiY to Sistema.GetMeasureDPI, so
                    ' the compact layout is sized for the current DPI. The recovery layout uses
                    ' 390 in the same way.
                    Me.Height = Sistema.GetMeasureDPI(240, g.DpiY)
                    Panel0.Visible = True
                    Panel1.Visible = False

                Case eState.ESQUECEU

                    Panel0.Visible = False
                    Panel1.Visible = True
                    Me.Height = Sistema.GetMeasureDPI(390, g.DpiY)
                    Me.Refresh()

            End Select
            g.Dispose()
        End Set
    End Property
#End Region

#Region " Default Events "
    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The state is set before the data loads, so the form starts in the compact passport
        ' layout even if loading fails.
        State = eState.NORMAL
        Me.Text = "AlreTia PRO 2014.3.2"

        Try
            Carregar_Dados()
        Catch ex As Exception
            ' If no passport record can be loaded, the application closes without opening the
            ' main form.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
            Fechar()
        End Try

    End Sub

    Private Sub Form_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        TxtPassaporte.Focus()
    End Sub

    Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter acts like Tab and moves focus to the next control. Suppressing the key
                ' press keeps Enter from reaching the focused control.
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            Case Keys.Escape
                Fechar()
        End Select
    End Sub

    Private Sub Form_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim P As New Pen(Color.FromArgb(255, 66, 115, 220))
        ' The blue line sits one pixel below the banner.
        e.Graphics.DrawLine(P, 0, Me.Banner.Height + 1, Me.Banner.Width, Me.Banner.Height + 1)
        P.Dispose()
        ' The white and dark-gray lines form a one-pixel etched separator 30 pixels above the
        ' button panel. For example, with Height 240 and PanelControls.Height 50, the gray line is
        ' at y=160 and the white line at y=161.
        e.Graphics.DrawLine(Pens.White, 0, Me.Height - Me.PanelControls.Height - 30 + 1, Me.Width, Me.Height - Me.PanelControls.Height - 30 + 1)
        e.Graphics.DrawLine(Pens.DarkGray, 0, Me.Height - Me.PanelControls.Height - 30, Me.Width, Me.Height - Me.PanelControls.Height - 30)
    End Sub

    Private Sub Texto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPassaporte.GotFocus, TxtCodigo.GotFocus
        ' sender is used late-bound, so SelectAll resolves at run time on whichever text box
        ' raised the event.
        sender.SelectAll()
    End Sub

    Private Sub BtnSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSair.Click
        Fechar()
    End Sub

    Private Sub BtnConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnConfirmar.Click
        Select Case State
            Case eState.NORMAL

                Try
                    ' Any matching row counts as a valid passport. The form hides, shows the main
                    ' form, and closes.
                    Dim Ds As DataSet = Passaporte.GetByPassaporte(TxtPassaporte.Text)
                    With Ds.Tables(0)
                        If .Rows.Count > 0 Then
                            Me.Hide()
                            FrmPrincipal.Show()
                            Me.DialogResult = Windows.Forms.DialogResult.OK
                            Me.Close()
                        Else
                            ' An empty result is thrown so it shares the catch block's message box
                            ' and refocus.
                            Throw New Exception(My.Resources.Strings.PASSAPORTE_INVALIDO)
                        End If
                    End With
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
                    TxtPassaporte.Focus()
                End Try
            Case eState.ESQUECEU

                Try
                    ' A blank code is rejected before any database lookup.
                    If TxtCodigo.Text.Trim <> String.Empty Then
                        Dim Ds As DataSet = Passaporte.GetByCode(TxtCodigo.Text)
                        With Ds.Tables(0)
                            If .Rows.Count > 0 Then
                                Me.Hide()
                                ' A valid code opens FrmBloquear in its ESQUECEU state, and this
                                ' form closes.
                                With FrmBloquear
                                    .State = FrmBloquear.eState.ESQUECEU
                                    .Show()
                                End With
                                Me.Close()
                            Else
                                Throw New Exception(My.Resources.Strings.CODIGO_INVALIDO)
                            End If
                        End With
                    Else
                        Throw New Exception(My.Resources.Strings.CODIGO_INVALIDO)
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
                    TxtCodigo.Focus()
                End Try

        End Select

    End Sub

    Private Sub LblRedefinir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblRedefinir.Click
        Dim Result As DialogResult
        With FrmBloquear
            .State = FrmBloquear.eState.REDEFINIR
            Result = .ShowDialog()
        End With
        ' The default instance is disposed, so the next use of FrmBloquear builds a fresh form.
        FrmBloquear.Dispose()

        ' OK reloads the reminder and e-mail labels. Ignore skips the lock and opens the main
        ' form. Any other result leaves this form as it is.
        If Result = Windows.Forms.DialogResult.OK Then
            Try
                Carregar_Dados()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
            End Try
        ElseIf Result = Windows.Forms.DialogResult.Ignore Then
            FrmPrincipal.Show()
            Me.Close()
        End If
    End Sub

#End Region

#Region " Custom Events "
    Private Sub Carregar_Dados()
        ' Only the record with code 1 is read. Its Lembrete and Email columns fill the labels, and
        ' no row raises PASSAPORTE_NAO_ENCONTRADO.
        Dim Ds As DataSet = Passaporte.GetByCodigo(1)
        With Ds.Tables(0)
            If .Rows.Count > 0 Then
                LblLembrete.Text = .Rows(0)("Lembrete")
                LblEmail.Text = .Rows(0)("Email")
            Else
                Throw New Exception(My.Resources.Strings.PASSAPORTE_NAO_ENCONTRADO)
            End If
        End With
    End Sub

    Private Sub LblVoltar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblVoltar.Click
        State = eState.NORMAL
    End Sub

    Private Sub LblEsqueceu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblEsqueceu.Click
        State = eState.ESQUECEU
    End Sub

    Private Sub BtnEnviarEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEnviarEmail.Click
        Try

            ' The button is disabled and the wait cursor is shown during the service call. Because
            ' the catch block swallows errors, both are always restored at the end.
            Me.BtnEnviarEmail.Enabled = False
            Me.UseWaitCursor = True

            Dim Ds As DataSet = Passaporte.GetByCodigo(1)
            Dim Code As String = String.Empty

            With Ds.Tables(0)

                If .Rows.Count > 0 Then

                    ' A stored code is reused, while an empty one is replaced by a newly generated
                    ' code. Only the reuse path is subject to the 10-minute check.
                    If .Rows(0)("Code") <> String.Empty Then

                        ' The resend is allowed only when more than 10 whole minutes have passed
                        ' since Data. If Data is 14:00, at 14:07 the difference is 7 and
                        ' EMAIL_10_MINUTOS is raised; at 14:11 it is 11 and the stored code is
                        ' sent again.
                        If DateDiff(DateInterval.Minute, CDate(.Rows(0)("Data")), Now) > 10 Then
                            Code = .Rows(0)("Code")
                        Else
                            Throw New Exception(My.Resources.Strings.EMAIL_10_MINUTOS)
                        End If
                    Else
                        Code = Sistema.Gerar_Codigo_Passaporte
                    End If

                    Dim Crypt As New SIC.Functions.Sistema
                    Dim Client As New Services.SoapClient(Crypt.Decrypt(Sistema.SERVICES_URI, Nothing))
                    Dim Idioma As Services.IAlreTia.eLanguage

                    ' The current application language is mapped to the service's language. A
                    ' language outside these three leaves Idioma at its default value.
                    Select Case Sistema.CurrentLanguage
                        Case SIC.Objects.Geral.eLanguage.PORTUGUES
                            Idioma = Services.IAlreTia.eLanguage.PT_BR
                        Case SIC.Objects.Geral.eLanguage.INGLES
                            Idioma = Services.IAlreTia.eLanguage.EN_US
                        Case SIC.Objects.Geral.eLanguage.ESPANHOL
                            Idioma = Services.IAlreTia.eLanguage.ES_ES
                    End Select

                    ' Both the service address and the authentication value are decrypted at call
                    ' time. The code is sent to the Email stored in the record.
                    Client.RetrievePassport(Crypt.Decrypt(SIC.Administration.AlreTia2014.Geral.AUTH_PASSPORT, Nothing), Idioma, Code, .Rows(0)("Email"))
                    ' Code and timestamp are saved only after RetrievePassport returns. If the
                    ' call throws, nothing is stored and the 10-minute window does not start.
                    Passaporte.UpdateCodeAndData(Code)
                    MsgBox(My.Resources.Strings.EMAIL_ENVIADO, MsgBoxStyle.Information, "AlreTia PRO 2014.3.2")

                Else
                    Throw New Exception(My.Resources.Strings.PASSAPORTE_NAO_ENCONTRADO)
                End If

            End With

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
        End Try

        Me.BtnEnviarEmail.Enabled = True
        Me.UseWaitCursor = False
    End Sub
#End Region

#Region " Functions "
    Private Sub Fechar()
        ' The Cancel result is set, but End then terminates the entire process at once, so no
        ' other form opens afterwards.
        DialogResult = Windows.Forms.DialogResult.Cancel
        End
    End Sub
#End Region

End Class
