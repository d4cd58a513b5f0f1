Imports AlreTia.Helpers
Imports System.Net.Mail
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Public Class BloquearWindow
    ''' <summary>
    ''' Page order matters: REDEFINIR=0, BLOQUEAR=1, REDEFINICAO=2, EXCLUIDO=3, and the Next and
    ''' Back buttons move between pages with += 1 and -= 1 on these values.
    ''' </summary>
    Public Enum ePage As Byte
        REDEFINIR
        BLOQUEAR
        REDEFINICAO
        EXCLUIDO
    End Enum
    ''' <summary>
    ''' Chosen by the caller before the window loads: NORMAL starts at the new-passport page,
    ''' REDEFINIR asks for the current passport first, and ESQUECEU goes straight to setting a new
    ''' one.
    ''' </summary>
    Public Enum eState As Byte
        NORMAL
        REDEFINIR
        ESQUECEU
    End Enum

#Region "Window Variables"
    ''' <summary>
    ''' References to controls inside the page templates, looked up by name the first time each page
    ''' is shown and kept for later steps.
    ''' </summary>
    Private TxtPassaporteAtual As System.Windows.Controls.PasswordBox = Nothing
    Private TxtPassaporte As System.Windows.Controls.PasswordBox = Nothing
    Private TxtConfirme As System.Windows.Controls.PasswordBox = Nothing
    Private TxtLembrete As System.Windows.Controls.TextBox = Nothing
    Private TxtEmail As System.Windows.Controls.TextBox = Nothing
    Private TxtConfirmeEmail As System.Windows.Controls.TextBox = Nothing
    Private RadRedefinir As System.Windows.Controls.RadioButton = Nothing
    Private RadExcluir As System.Windows.Controls.RadioButton = Nothing
    Private ChkEditar As System.Windows.Controls.CheckBox = Nothing

    ''' <summary>
    ''' Data access for the single passport record, which every call here addresses with code 1.
    ''' </summary>
    Private Data As New SIC.Business.Passaporte

    Private _Excluido As Boolean = False
#End Region
#Region "Properties"
    ''' <summary>
    ''' Set to True only when the user finished on the EXCLUIDO page, so the caller can tell a
    ''' deletion from a normal save.
    ''' </summary>
    Property Excluido As Boolean
        Get
            Return Me._Excluido
        End Get
        Set(value As Boolean)
            Me._Excluido = value
        End Set
    End Property
    Private _CurrentPage As ePage = ePage.BLOQUEAR
    Property State As eState = eState.NORMAL
    ''' <summary>
    ''' Setting this swaps the page template into ContentPresenter, sets the Back/Next buttons,
    ''' finds that page's controls on the first visit and gives focus to its first field.
    ''' </summary>
    Property CurrentPage As ePage
        Get
            Return Me._CurrentPage
        End Get
        Set(value As ePage)
            Me._CurrentPage = value
            Select Case value
                Case ePage.REDEFINIR

                    Me.BtnAnterior.IsEnabled = False
                    Me.BtnProximo.Content = My.Resources.Language.PROXIMO & " >"
                    ' UpdateLayout is needed so the template's controls exist in the visual tree
                    ' before they are searched by name; without it the lookups find nothing.
                    Me.ContentPresenter.Content = Me.Resources("Page1Content")

                    ' aqui não tem jeito, vou ter que fazer, pois não estão sendo tratadas as RoutedEvents diretamente
                    Me.UpdateLayout()

                    ' Only the first control of each group is checked, since the whole group is
                    ' found together on the first visit.
                    If Me.TxtPassaporteAtual Is Nothing Then
                        Me.TxtPassaporteAtual = ElementHelper.FindElementByName(Of System.Windows.Controls.PasswordBox)(Me, "TxtPassaporteAtual")
                        Me.RadRedefinir = ElementHelper.FindElementByName(Of System.Windows.Controls.RadioButton)(Me, "RadRedefinir")
                        Me.RadExcluir = ElementHelper.FindElementByName(Of System.Windows.Controls.RadioButton)(Me, "RadExcluir")
                    End If

                    Me.TxtPassaporteAtual.Focus()
                Case ePage.BLOQUEAR
                    ' Back is only offered here when the user came from the current-passport page,
                    ' that is in REDEFINIR state.
                    If Me.State = eState.REDEFINIR Then
                        Me.BtnAnterior.IsEnabled = True
                    Else
                        Me.BtnAnterior.IsEnabled = False
                    End If

                    Me.BtnProximo.Content = My.Resources.Language.PROXIMO & " >"
                    Me.ContentPresenter.Content = Me.Resources("Page2Content")

                    ' aqui não tem jeito, vou ter que fazer, pois não estão sendo tratadas as RoutedEvents diretamente
                    Me.UpdateLayout()

                    If Me.TxtPassaporte Is Nothing Then
                        Me.TxtPassaporte = ElementHelper.FindElementByName(Of System.Windows.Controls.PasswordBox)(Me, "TxtPassaporte")
                        Me.TxtConfirme = ElementHelper.FindElementByName(Of System.Windows.Controls.PasswordBox)(Me, "TxtConfirme")
                        Me.ChkEditar = ElementHelper.FindElementByName(Of System.Windows.Controls.CheckBox)(Me, "ChkEditar")
                    End If

                    Me.TxtPassaporte.Focus()
                Case ePage.REDEFINICAO
                    Me.BtnAnterior.IsEnabled = True
                    Me.BtnProximo.Content = My.Resources.Language.CONCLUIR
                    Me.ContentPresenter.Content = Me.Resources("Page3Content")

                    ' aqui não tem jeito, vou ter que fazer, pois não estão sendo tratadas as RoutedEvents diretamente
                    Me.UpdateLayout()

                    If Me.TxtLembrete Is Nothing Then
                        Me.TxtLembrete = ElementHelper.FindElementByName(Of System.Windows.Controls.TextBox)(Me, "TxtLembrete")
                        Me.TxtEmail = ElementHelper.FindElementByName(Of System.Windows.Controls.TextBox)(Me, "TxtEmail")
                        Me.TxtConfirmeEmail = ElementHelper.FindElementByName(Of System.Windows.Controls.TextBox)(Me, "TxtConfirmeEmail")
                    End If

                    Me.TxtLembrete.Focus()
                ' The confirmation page has no input controls to find or focus.
                Case ePage.EXCLUIDO
                    Me.BtnAnterior.IsEnabled = False
                    Me.BtnProximo.Content = My.Resources.Language.CONCLUIR
                    Me.ContentPresenter.Content = Me.Resources("Page4Content")
            End Select


        End Set
    End Property
#End Region
#Region "Methods"
    Private Sub Window_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Loaded
        Me.Title = "AlreTia PRO 2015.0.8"

        ' In REDEFINIR and ESQUECEU the REDEFINICAO page is shown first only so its text boxes get
        ' found and filled from the stored record; the window then moves to its real starting
        ' page.
        Select Case Me.State
            Case eState.NORMAL
                Me.CurrentPage = ePage.BLOQUEAR
                Me.TxtPassaporte.Focus()
            Case eState.REDEFINIR, eState.ESQUECEU
                Me.CurrentPage = ePage.REDEFINICAO

                Try
                    ' Reads record code 1; an empty result or a data error is shown as a message,
                    ' but the window still goes on to its starting page.
                    Dim dt As DataTable = Data.GetByCodigo(1).Tables(0)

                    If dt.Rows.Count > 0 Then
                        Me.TxtLembrete.Text = dt.Rows(0)("Lembrete")
                        Me.TxtEmail.Text = dt.Rows(0)("Email")
                        Me.TxtConfirmeEmail.Text = dt.Rows(0)("Email")
                    Else
                        Throw New Exception(My.Resources.Language.PASSAPORTE_NAO_ENCONTRADO)
                    End If

                    dt = Nothing
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
                End Try

                If Me.State = eState.REDEFINIR Then
                    Me.CurrentPage = ePage.REDEFINIR
                    Me.TxtPassaporteAtual.Focus()
                Else
                    Me.CurrentPage = ePage.BLOQUEAR
                    Me.TxtPassaporte.Focus()
                End If


        End Select

    End Sub

    ''' <summary>
    ''' Enter moves focus to the next control like Tab, except on a button, where it is left alone
    ''' so the button can handle it; Escape closes through Fechar.
    ''' </summary>
    Private Sub Window_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        Dim control As UIElement
        control = Keyboard.FocusedElement

        Select Case e.Key

            Case Key.Enter
                If TypeOf control Is Button Then
                    ' do nothing
                Else
                    If control IsNot Nothing Then control.MoveFocus(New TraversalRequest(FocusNavigationDirection.Next))
                    e.Handled = True
                End If
            Case Key.Escape
                Me.Fechar()
        End Select
    End Sub

    ''' <summary>
    ''' sender is called late-bound, so the same handler serves both TextBox and PasswordBox, each
    ''' of which has SelectAll.
    ''' </summary>
    Private Sub Texto_GotFocus(ByVal sender As Object, ByVal e As EventArgs)
        sender.SelectAll()
    End Sub

    Private Sub BtnProximo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnProximo.Click
        Select Case Me.CurrentPage
            Case ePage.REDEFINIR
                ' In states other than REDEFINIR nothing happens on this page.
                Try
                    If Me.State = eState.REDEFINIR Then
                        ' The current passport is accepted if a lookup by the typed text returns
                        ' at least one row.
                        If Me.Data.GetByPassaporte(Me.TxtPassaporteAtual.Password).Tables(0).Rows.Count = 0 Then
                            Throw New Exception(My.Resources.Language.PASSAPORTE_INVALIDO)
                        Else
                            If Me.RadRedefinir.IsChecked = True Then
                                Me.CurrentPage += 1
                            Else
                                ' Choosing delete removes record code 1 at once, before the
                                ' EXCLUIDO page is shown.
                                Me.Data.Delete(1)
                                Me.CurrentPage = ePage.EXCLUIDO
                            End If
                        End If
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
                    Me.TxtPassaporteAtual.Focus()
                End Try
            Case ePage.BLOQUEAR
                Try
                    ' At least 3 characters are needed, e.g. "ab" fails while "abc" passes on to
                    ' the match check against the confirmation box.
                    If Me.TxtPassaporte.Password.Length >= 3 Then

                        If Me.TxtPassaporte.Password = Me.TxtConfirme.Password Then
                            Me.CurrentPage += 1
                        Else
                            Throw New Exception(My.Resources.Language.PASSAPORTES_NAO_CONFEREM)
                        End If

                    Else
                        Throw New Exception(My.Resources.Language.PASSAPORTE_3_A_20_CARACTERES)
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
                    Me.TxtPassaporte.Focus()
                End Try
            Case ePage.REDEFINICAO
                Try
                    ' A blank or whitespace-only address fails; otherwise MailAddress parses it
                    ' and any parse error becomes EMAIL_INVALIDO.
                    If Me.TxtEmail.Text.Trim <> String.Empty Then

                        Try
                            Dim mail = New System.Net.Mail.MailAddress(Me.TxtEmail.Text)
                        Catch ex As Exception
                            Throw New Exception(My.Resources.Language.EMAIL_INVALIDO)
                        End Try

                        ' The compare is exact and untrimmed, so addresses that differ only in
                        ' case or spaces are rejected.
                        If Me.TxtEmail.Text = Me.TxtConfirmeEmail.Text Then
                            Gravar()
                            If Me.State = eState.ESQUECEU Then
                                ' In ESQUECEU a PasswordSent window is opened before this dialog
                                ' closes with success.
                                Dim NovaSenha As New PasswordSent
                                NovaSenha.Show()
                            End If
                            Me.DialogResult = True
                            Me.Close()
                        Else
                            Throw New Exception(My.Resources.Language.EMAILS_NAO_CONFEREM)
                        End If
                    Else
                        Throw New Exception(My.Resources.Language.EMAIL_INVALIDO)
                    End If
                Catch ex As Exception
                    Me.TxtLembrete.Focus()
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
                End Try
            Case ePage.EXCLUIDO
                Me.Excluido = True
                Me.DialogResult = True
                Me.Close()
        End Select
    End Sub

    Private Sub BtnAnterior_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAnterior.Click
        Select Case Me.CurrentPage
            Case ePage.BLOQUEAR
                ' From BLOQUEAR, going back is only valid when the REDEFINIR page came first.
                If Me.State = eState.REDEFINIR Then Me.CurrentPage -= 1
            Case ePage.REDEFINICAO
                Me.CurrentPage -= 1
        End Select
    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCancelar.Click
        Me.Fechar()
    End Sub

    ''' <summary>
    ''' Builds a record with code 1 from the plain passport text, hint, email and edit flag, then
    ''' inserts it; in REDEFINIR and ESQUECEU the old record is deleted first so only one record
    ''' remains.
    ''' </summary>
    Private Sub Gravar()
        Dim _Passaporte As New SIC.Objects.Passaporte
        _Passaporte.Codigo = 1
        _Passaporte.Passaporte = Me.TxtPassaporte.Password
        _Passaporte.Lembrete = Me.TxtLembrete.Text
        _Passaporte.Email = Me.TxtEmail.Text
        ' IsChecked must be True or False here, since reading Value when it is Nothing throws.
        _Passaporte.Editar = Me.ChkEditar.IsChecked.Value

        If Me.State = eState.REDEFINIR = True Or Me.State = eState.ESQUECEU = True Then
            Me.Data.Delete(1)
        End If

        Me.Data.Insert(_Passaporte)
    End Sub

    ''' <summary>
    ''' In ESQUECEU, End stops the whole application rather than just closing this dialog; otherwise
    ''' the dialog closes with result False.
    ''' </summary>
    Private Sub Fechar()
        If Me.State = eState.ESQUECEU Then
            End
        Else
            Me.DialogResult = False
            Me.Close()
        End If
    End Sub
#End Region

End Class
