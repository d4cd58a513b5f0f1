' Lock window that holds the application until a passport password is entered, and then opens
' LoginWindow. The State property swaps the window's content and height between two resource
' templates: NORMAL asks for the password, and ESQUECEU takes a recovery code. On load, and after
' a redefinition dialog, Carregar_Dados reads the passport row with code 1. It fills the reminder,
' caches Email and decides whether the read-only button shows. BtnEnviarEmail_Click sends a
' recovery code by SOAP. BtnConfirmar_Click checks the password or the code against Passaporte.
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Controls

Partial Public Class BloqueadoWindow

#Region " Declarations "

#Region " Variables "

    ''' <summary>
    ''' Controls that live inside the swapped content templates, so they are not XAML-generated
    ''' fields; the State setter fills them the first time each template is shown.
    ''' </summary>
    Dim TxtPassaporte As PasswordBox = Nothing
    Dim TxtCodigo As TextBox = Nothing
    Dim LbLLembrete As TextBlock = Nothing
    Dim LblEmail As TextBlock = Nothing

    ''' <summary>
    ''' Set by Carregar_Dados and copied into LblEmail when the ESQUECEU template exists, so either
    ''' order of loading and switching shows the address.
    ''' </summary>
    Dim Email As String = String.Empty

#End Region

#Region " Objects "

    Private Passaporte As New SIC.Business.Passaporte

#End Region

#End Region

#Region " State "

    Private Enum eState As Byte
        NORMAL
        ESQUECEU
    End Enum

    Private _State As eState
    Private Property State As eState
        Get
            Return _State
        End Get
        Set(value As eState)

            _State = value
            ' Each branch sets the content, then calls UpdateLayout so the template's elements
            ' exist in the visual tree before FindElementByName searches for them.
            Select Case value
                Case eState.NORMAL
                    Me.Height = Resources("DefaultHeight")
                    ContentPresenter.Content = Resources("DefaultContent")

                    Me.UpdateLayout()

                    ' Lookups run only once per template, which assumes the same resource instance
                    ' is shown again so the cached references stay live.
                    If TxtPassaporte Is Nothing Then
                        TxtPassaporte = Helpers.ElementHelper.FindElementByName(Of PasswordBox)(Me, "TxtPassaporte")
                        LbLLembrete = Helpers.ElementHelper.FindElementByName(Of TextBlock)(Me, "LblLembrete")
                    End If

                    'Setando propriedades
                    TxtPassaporte.Focus()
                Case eState.ESQUECEU
                    Me.Height = Resources("EsqueceuHeight")
                    ContentPresenter.Content = Resources("EsqueceuContent")

                    Me.UpdateLayout()

                    If TxtCodigo Is Nothing Then
                        TxtCodigo = Helpers.ElementHelper.FindElementByName(Of TextBox)(Me, "TxtCodigo")
                        LblEmail = Helpers.ElementHelper.FindElementByName(Of TextBlock)(Me, "LblEmail")

                        'Setando propriedades
                        LblEmail.Text = Email
                    End If

                    'Setando propriedades
                    TxtCodigo.Focus()
            End Select
        End Set
    End Property

#End Region

#Region " Events "

    Private Sub Window_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        State = eState.NORMAL
        Me.Title = "AlreTia PRO 2015.0.8"

        'Setando propriedades
        TxtPassaporte.Focus()

        Try
            'Populando os dados na tela
            Carregar_Dados()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")

            Dim New_window As New LoginWindow
            New_window.Show()
            Me.Close()
        End Try
    End Sub

    Private Sub Window_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown

        'Pegando o objeto que é o foco atual
        Dim Obj As UIElement = DirectCast(Keyboard.FocusedElement, UIElement)

        Select Case e.Key
            Case Key.Escape
                Fechar()
            Case Key.Enter
                ' Enter on a non-button acts like Tab and is swallowed; on a Button it is left
                ' unhandled so the button still clicks.
                If Not (TypeOf Obj Is Button) Then

                    'Testando se o objeto/controle não é nulo
                    If Not (Obj Is Nothing) Then

                        'Movendo o foco do TAB para o próximo controle na janela
                        Obj.MoveFocus(New TraversalRequest(FocusNavigationDirection.[Next]))
                    End If

                    e.Handled = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Late-bound call on sender, so a sender without SelectAll fails at run time.
    ''' </summary>
    Private Sub Texto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        sender.SelectAll()
    End Sub

    Private Sub BtnSair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSair.Click
        Fechar()
    End Sub

    Private Sub BtnConfirmar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnConfirmar.Click
        Select Case State
            Case eState.NORMAL
                Try
                    ' Any matching row accepts the password; Leitura is cleared so the login opens
                    ' without the read-only mode that BtnSomenteLeitura_Click sets.
                    If Passaporte.GetByPassaporte(TxtPassaporte.Password).Tables(0).Rows.Count > 0 Then
                        Me.Hide()
                        Leitura = False

                        Dim New_window As New LoginWindow
                        New_window.Show()
                        Me.Close()
                    Else
                        Throw New Exception(My.Resources.Language.PASSAPORTE_INVALIDO)
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
                    TxtPassaporte.Focus()
                End Try
            Case eState.ESQUECEU
                Try
                    ' A blank or whitespace code fails the same way as a wrong one.
                    If TxtCodigo.Text.Trim <> String.Empty Then
                        If Passaporte.GetByCode(TxtCodigo.Text).Tables(0).Rows.Count > 0 Then
                            ' A matching code deletes the passport row and returns to login.
                            Passaporte.Delete(1)
                            MsgBox(My.Resources.Language.PASSAPORTE_EXCLUIDO, MsgBoxStyle.Information, "AlreTia PRO 2015.0.8")

                            Dim New_window As New LoginWindow
                            New_window.Show()
                            Me.Close()
                        Else
                            Throw New Exception(My.Resources.Language.CODIGO_INVALIDO)
                        End If
                    Else
                        Throw New Exception(My.Resources.Language.CODIGO_INVALIDO)
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
                    TxtCodigo.Focus()
                End Try
        End Select
    End Sub

    Private Sub LblRedefinir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblRedefinir.MouseLeftButtonDown
        Dim New_window As New BloquearWindow
        New_window.State = BloquearWindow.eState.REDEFINIR

        ' ShowDialog gives a nullable Boolean; a cancelled or Nothing result counts as False, so
        ' nothing happens.
        If New_window.ShowDialog Then
            ' Excluido means the dialog removed the passport, so the lock no longer applies;
            ' otherwise the data is reloaded to show any changed reminder or email.
            If New_window.Excluido Then
                Dim Main_window As New LoginWindow
                Main_window.Show()
                Me.Close()
            Else
                Try
                    'Populando os dados na tela
                    Carregar_Dados()

                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
                End Try
            End If
        End If
    End Sub

#End Region

#Region " Methods "

#Region " Public "

    Private Sub Carregar_Dados()
        ' Needs at least one row; with none it throws, and the callers catch the exception and
        ' show the message.
        Dim Table As DataTable = Passaporte.GetByCodigo(1).Tables(0)

        'Informação obtida com sucesso
        If Table.Rows.Count > 0 Then
            LbLLembrete.Text = Table.Rows(0)("Lembrete")
            Email = Table.Rows(0)("Email")

            'Setando propriedades
            If Not LblEmail Is Nothing Then
                LblEmail.Text = Email
            End If

            'Habilitando somente leitura
            If Table.Rows(0)("Editar") = True Then
                BtnSomenteLeitura.Visibility = Windows.Visibility.Visible
            Else
                BtnSomenteLeitura.Visibility = Windows.Visibility.Hidden
            End If
        Else
            Throw New Exception(My.Resources.Language.PASSAPORTE_NAO_ENCONTRADO)
        End If

        Table = Nothing 'Limpando a memória primária
    End Sub

    Private Sub LblVoltar_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        State = eState.NORMAL
    End Sub

    Private Sub LblEsqueceu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblEsqueceu.MouseLeftButtonDown
        State = eState.ESQUECEU
    End Sub

    Private Sub BtnEnviarEmail_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            sender.IsEnabled = False
            Me.Cursor = Cursors.Wait

            ' Reads the same passport row as Carregar_Dados to get any pending code and its
            ' timestamp.
            Dim Dataset As DataSet = Passaporte.GetByCodigo(1)
            Dim Code As String = String.Empty
            Dim Table As DataTable = Dataset.Tables(0)

            If Table.Rows.Count > 0 Then
                ' An empty stored code means none is pending, so a fresh one is generated.
                If Table.Rows(0)("Code") <> String.Empty Then
                    ' A pending code is resent only when its timestamp is more than 10 minutes
                    ' old: 11 minutes resends it, and 5 minutes throws the wait message.
                    If DateDiff(DateInterval.Minute, CDate(Table.Rows(0)("Data")), Now) > 10 Then
                        Code = Table.Rows(0)("Code")
                    Else
                        Throw New Exception(My.Resources.Language.EMAIL_10_MINUTOS)
                    End If
                Else
                    Code = Sistema.Gerar_Codigo_Passaporte
                End If

                Dim Encrypter As New SIC.Functions.Sistema
                ' The service address is kept encrypted and decrypted just before building the
                ' client.
                Dim Alretia As New Services.SoapClient(Encrypter.Decrypt(Sistema.SERVICES_URI, Nothing))
                Dim Lang As Services.IAlreTia.eLanguage

                ' A language outside these three leaves Lang at the enum's default value.
                Select Case Sistema.CurrentLanguage
                    Case SIC.Objects.Geral.eLanguage.PT_BR
                        Lang = Services.IAlreTia.eLanguage.PT_BR
                    Case SIC.Objects.Geral.eLanguage.EN_US
                        Lang = Services.IAlreTia.eLanguage.EN_US
                    Case SIC.Objects.Geral.eLanguage.ES_ES
                        Lang = Services.IAlreTia.eLanguage.ES_ES
                End Select

                Alretia.RetrievePassport(Encrypter.Decrypt(SIC.Administration.AlreTia2014.Geral.AUTH_PASSPORT, Nothing), Lang, Code, Table.Rows(0)("Email"))

                'Recebendo o código
                Passaporte.UpdateCodeAndData(Code)

                MsgBox(My.Resources.Language.EMAIL_ENVIADO, MsgBoxStyle.Information, "AlreTia PRO 2015.0.8")
            Else
                Throw New Exception(My.Resources.Language.PASSAPORTE_NAO_ENCONTRADO)
            End If

            Table = Nothing 'Limpando a memória primária
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
        End Try

        ' Outside the Try, so the button and cursor are restored after both success and failure.
        sender.IsEnabled = True
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub Fechar()
        End
    End Sub

    Private Sub BtnSomenteLeitura_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles BtnSomenteLeitura.Click
        Try
            ' Editar is read again here instead of trusting the button's visibility, since the row
            ' may have changed after Carregar_Dados ran.
            Dim Table As DataTable = Passaporte.GetByCodigo(1).Tables(0)

            'Informação obtida com sucesso
            If Table.Rows.Count > 0 Then
                'Habilitando somente leitura
                If Table.Rows(0)("Editar") = True Then
                    Me.Hide()
                    Leitura = True

                    Dim New_window As New LoginWindow
                    New_window.Show()
                    Me.Close()
                Else
                    Throw New Exception("Operação não permitida.")
                End If
            Else
                Throw New Exception(My.Resources.Language.PASSAPORTE_INVALIDO)
            End If

            Table = Nothing 'Limpando a memória primária
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
            TxtPassaporte.Focus()
        End Try
    End Sub

#End Region

#End Region

End Class
