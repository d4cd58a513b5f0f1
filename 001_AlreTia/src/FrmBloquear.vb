Imports System.Net.Mail
Partial Public Class FrmBloquear
    ''' <summary>
    ''' Data-access object that reads, deletes and inserts the passport record. Every delete, load
    ''' and save in this form uses record code 1.
    ''' </summary>
    Private Data As New SIC.Business.Passaporte
    ''' <summary>
    ''' Mode the caller sets before showing the form. It chooses the starting page, whether Back
    ''' works on page 1, what closing does, and whether the old record is deleted before saving.
    ''' </summary>
    Public Enum eState As Byte
        NORMAL = 0
        REDEFINIR = 1
        ESQUECEU = 2
    End Enum

    ''' <summary>
    ''' Wizard page index from 0 to 3. Change it only through CurrentPage, so the panels and buttons
    ''' stay in step with it.
    ''' </summary>
    Private _CurrentPage As Byte = 0
    Private _State As eState = eState.NORMAL

    Public Property State As eState
        Get
            Return _State
        End Get
        Set(ByVal value As eState)
            _State = value
        End Set
    End Property

    ''' <summary>
    ''' Setting this stores the index, then switches the visible panel, the Back state, the Next
    ''' caption and the focus. A value outside 0–3 is stored but leaves the screen unchanged. For
    ''' example, setting 2 shows Page2, enables Back, captions Next with CONCLUIR and focuses the
    ''' reminder box.
    ''' </summary>
    Private Property CurrentPage() As Byte
        Get
            Return _CurrentPage
        End Get
        Set(ByVal value As Byte)
            _CurrentPage = value

            Select Case value
                Case 0
                    Me.BtnAnterior.Enabled = False
                    Me.BtnProximo.Text = "&" & My.Resources.Strings.PROXIMO & " >"
                    Page0.Visible = True
                    Page1.Visible = False
                    Page2.Visible = False
                    Page3.Visible = False
                    TxtPassaporteAtual.Focus()
                Case 1
                    ' Back from page 1 can only lead to page 0, and page 0 is used only in
                    ' REDEFINIR mode.
                    If Me.State = eState.REDEFINIR Then Me.BtnAnterior.Enabled = True Else Me.BtnAnterior.Enabled = False
                    Me.BtnProximo.Text = "&" & My.Resources.Strings.PROXIMO & " >"
                    Page0.Visible = False
                    Page1.Visible = True
                    Page2.Visible = False
                    Page3.Visible = False
                    TxtPassaporte.Focus()
                Case 2
                    Me.BtnAnterior.Enabled = True
                    Me.BtnProximo.Text = "&" & My.Resources.Strings.CONCLUIR
                    Page0.Visible = False
                    Page1.Visible = False
                    Page2.Visible = True
                    Page3.Visible = False
                    TxtLembrete.Focus()
                Case 3
                    Me.BtnAnterior.Enabled = False
                    Me.BtnProximo.Text = "&" & My.Resources.Strings.CONCLUIR
                    Page0.Visible = False
                    Page1.Visible = False
                    Page2.Visible = False
                    Page3.Visible = True
                    TxtLembrete.Focus()
            End Select
        End Set
    End Property

    ''' <summary>
    ''' NORMAL mode starts on the new-passport page. The other two modes also preload the stored
    ''' reminder and email from record 1, so the user sees them. If no row is found,
    ''' PASSAPORTE_NAO_ENCONTRADO is shown and the form stays open on its start page.
    ''' </summary>
    Private Sub Form_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Text = "AlreTia PRO 2014.3.2"

        Select Case Me.State
            Case eState.NORMAL
                '// Pular a tela de primeiro acesso...
                Me.CurrentPage = 1

            Case eState.REDEFINIR, eState.ESQUECEU
                If State = eState.REDEFINIR Then Me.CurrentPage = 0 Else Me.CurrentPage = 1
                '// Carregar o Email, para evitar mudanças e também para recuperar senha
                Try
                    Dim Ds As DataSet = Data.GetByCodigo(1)
                    Dim Dt As DataTable = Ds.Tables(0)
                    If Dt.Rows.Count > 0 Then
                        ' The row's Item values are assigned straight to Text. Any conversion
                        ' error here, like the missing-row exception, lands in the Catch below.
                        TxtLembrete.Text = Dt.Rows(0).Item("Lembrete")
                        TxtEmail.Text = Dt.Rows(0).Item("Email")
                        TxtConfirmarEmail.Text = Dt.Rows(0).Item("Email")
                    Else
                        Throw New Exception(My.Resources.Strings.PASSAPORTE_NAO_ENCONTRADO)
                    End If
                    Dt = Nothing
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
                End Try

        End Select
    End Sub

    Private Sub Form_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Draws a gray separator just above the bottom button panel, and a two-tone vertical line
        ' along the banner's right edge. All coordinates are worked out from the panel sizes.
        e.Graphics.DrawLine(Pens.DarkGray, 0, Me.DisplayRectangle.Height - Me.PanelControls.Height - 1, Me.Width, Me.DisplayRectangle.Height - Me.PanelControls.Height - 1)
        e.Graphics.DrawLine(Pens.SlateBlue, Me.PanelBanner.Width + 1, 0, Me.PanelBanner.Width + 1, Me.DisplayRectangle.Height - Me.PanelControls.Height - 2)
        e.Graphics.DrawLine(Pens.LightSteelBlue, Me.PanelBanner.Width, 0, Me.PanelBanner.Width, Me.DisplayRectangle.Height - Me.PanelControls.Height - 2)
    End Sub

    ''' <summary>
    ''' Focus is set again here because Focus calls made during Load run before the form is visible
    ''' and may not take effect.
    ''' </summary>
    Private Sub Form_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        Select Case State
            Case eState.NORMAL
                TxtPassaporte.Focus()
            Case eState.REDEFINIR
                TxtPassaporteAtual.Focus()
            Case eState.ESQUECEU
                TxtPassaporte.Focus()
        End Select
    End Sub

    Private Sub Form_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter behaves like Tab and moves to the next control. SuppressKeyPress stops the
                ' key from also reaching the focused control.
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True

            Case Keys.Escape
                Me.Fechar()

        End Select
    End Sub

    Private Sub Texto_GotFocus(sender As Object, e As System.EventArgs) Handles _
        TxtPassaporte.GotFocus, TxtConfirmarPassaporte.GotFocus, _
        TxtEmail.GotFocus, TxtConfirmarEmail.GotFocus, TxtLembrete.GotFocus
        ' The sender is an Object, so SelectAll is late-bound. This works because every event
        ' listed is raised by a text box.
        sender.SelectAll()
    End Sub

    '/ -----------------------------------------------------------------
    '/ BOTÕES
    '/ -----------------------------------------------------------------
    Private Sub BtnProximo_Click(sender As System.Object, e As System.EventArgs) Handles BtnProximo.Click
        ' Next checks the current page before moving on. Each failure throws an exception with a
        ' localized message, which the same case catches and shows, so the user stays on that
        ' page.
        Select Case CurrentPage
            Case 0
                '// Página da Senha antiga
                Try
                    ' On page 0 nothing happens outside REDEFINIR mode. The typed current passport
                    ' must return at least one row from GetByPassaporte, otherwise
                    ' PASSAPORTE_INVALIDO is raised.
                    If State = eState.REDEFINIR Then
                        Dim Ds As DataSet = Data.GetByPassaporte(TxtPassaporteAtual.Text)
                        Dim Dt As DataTable = Ds.Tables(0)
                        If Dt.Rows.Count = 0 Then
                            Throw New Exception(My.Resources.Strings.PASSAPORTE_INVALIDO)
                        End If
                        Dt = Nothing
                        ' RadRedefinir decides the branch. Checked moves on to the new-passport
                        ' page. Unchecked deletes record 1 right away and jumps to the final page
                        ' 3.
                        If RadRedefinir.Checked Then
                            CurrentPage += 1
                        Else
                            '// Apaga o Passaporte atual
                            Data.Delete(1)
                            CurrentPage = 3 '// Ultima tela de magic
                        End If
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
                    TxtPassaporteAtual.Focus()
                End Try

            Case 1
                '// Página de nova senha
                Try
                    ' The code checks only a minimum of 3 characters. For example, "ab" is
                    ' rejected, while "abc" with the same confirmation moves on to page 2.
                    If TxtPassaporte.Text.Length >= 3 Then
                        If TxtPassaporte.Text = TxtConfirmarPassaporte.Text Then
                            CurrentPage += 1
                        Else
                            Throw New Exception(My.Resources.Strings.PASSAPORTES_NAO_CONFEREM)
                        End If
                    Else
                        Throw New Exception(My.Resources.Strings.PASSAPORTE_3_A_20_CARACTERES)
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
                    TxtPassaporte.Focus()
                End Try

            Case 2
                Try
                    ' A blank email is rejected. Otherwise the MailAddress constructor serves only
                    ' as a format check, and its parse failure becomes EMAIL_INVALIDO. The address
                    ' must then match the confirmation exactly, including case.
                    If TxtEmail.Text.Trim <> String.Empty Then
                        Try
                            Dim email As New MailAddress(TxtEmail.Text)
                        Catch ex As Exception
                            Throw New Exception(My.Resources.Strings.EMAIL_INVALIDO)
                        End Try

                        If TxtEmail.Text = TxtConfirmarEmail.Text Then
                            ' The record is saved before closing. In ESQUECEU mode the main form
                            ' is shown, and the OK result tells the caller a new passport was
                            ' written.
                            Me.Gravar()
                            If State = eState.ESQUECEU Then FrmPrincipal.Show()
                            Me.DialogResult = Windows.Forms.DialogResult.OK
                            Me.Close()
                        Else
                            Throw New Exception(My.Resources.Strings.EMAILS_NAO_CONFEREM)
                        End If
                    Else
                        Throw New Exception(My.Resources.Strings.EMAIL_INVALIDO)
                    End If
                Catch ex As Exception
                    TxtLembrete.Focus()
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
                End Try

            ' Page 3 is reached only after a deletion. It closes with Ignore, so the caller can
            ' tell it apart from a save (OK) and a cancel (Cancel).
            Case 3
                Me.DialogResult = Windows.Forms.DialogResult.Ignore
                Me.Close()

        End Select
    End Sub

    ''' <summary>
    ''' Back steps from page 1 to page 0 only in REDEFINIR mode, and from page 2 to page 1 always.
    ''' On any other page it does nothing.
    ''' </summary>
    Private Sub BtnAnterior_Click(sender As Object, e As System.EventArgs) Handles BtnAnterior.Click
        Select Case CurrentPage
            Case 1
                If State = eState.REDEFINIR Then
                    '// Retornar para a página da senha antiga
                    CurrentPage -= 1
                End If

            Case 2
                '// Página de pergunta de frase e resposta
                CurrentPage -= 1

        End Select
    End Sub

    Private Sub BtnCancelar_Click(sender As Object, e As System.EventArgs) Handles BtnCancelar.Click
        Me.Fechar()
    End Sub

    ''' <summary>
    ''' Builds the passport with the fixed code 1 from the entered values. In REDEFINIR and ESQUECEU
    ''' modes record 1 is deleted first, so the insert replaces it. In NORMAL mode it is only
    ''' inserted.
    ''' </summary>
    Private Sub Gravar()
        Dim Passaporte As New SIC.Objects.Passaporte
        With Passaporte
            .Codigo = 1
            .Senha = TxtPassaporte.Text
            .Lembrete = TxtLembrete.Text
            .Email = TxtEmail.Text
        End With

        If State = eState.REDEFINIR Or State = eState.ESQUECEU Then
            Data.Delete(1)
        End If
        Data.Insert(Passaporte)
    End Sub

    ''' <summary>
    ''' In ESQUECEU mode, End ends the whole application, not just this form. In the other modes the
    ''' form closes and returns Cancel.
    ''' </summary>
    Private Sub Fechar()
        If Me.State = eState.ESQUECEU Then
            End
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub
End Class
