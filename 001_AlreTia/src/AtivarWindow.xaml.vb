' Drives a product activation dialog through the four pages in ePage: key entry, activation in
' progress, done and error. The CurrentPage setter swaps the page content from the window
' resources and sets the buttons and cursor for each page. Key text is filtered and grouped into
' five-character blocks as it is typed. The activate button checks a 29-character key, stores it
' in Sistema.Key and runs Sistema.Ativar_DoWork on a BackgroundWorker; its completion reloads and
' verifies the license to choose the done or error page.
Imports SIC
Imports Calravan.UI
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Public Class AtivarWindow

#Region "Class Scope"

    ''' <summary>
    ''' Each page maps in the CurrentPage setter to one PageNContent resource and one button setup.
    ''' </summary>
    Public Enum ePage As Byte
        ATIVAR = 1
        ATIVANDO = 2
        CONCLUIDO = 3
        ERRO = 4
    End Enum

#End Region

#Region "Window Scope"

    ''' <summary>
    ''' Stays Nothing until Window_Load finds the box inside the page content, so code that runs
    ''' earlier must check it.
    ''' </summary>
    Dim TxtChave As TextBox = Nothing
    Private _CurrentPage As ePage
    Private Property CurrentPage() As ePage
        Get
            Return _CurrentPage
        End Get
        Set(ByVal value As ePage)
            _CurrentPage = value
            ' The cursor is reset to the arrow on every change, so only ATIVANDO leaves the wait
            ' cursor showing.
            Me.Cursor = System.Windows.Input.Cursors.Arrow
            Select Case value
                Case ePage.ATIVAR
                    BtnAtivar.Content = My.Resources.Language.ATIVAR
                    BtnAtivar.IsEnabled = True
                    ContentPresenter.Content = Me.Resources("Page1Content")
                    If Not TxtChave Is Nothing Then TxtChave.Focus()
                Case ePage.ATIVANDO
                    BtnAtivar.Content = My.Resources.Language.ATIVAR
                    ' Disabling the button during ATIVANDO keeps a second click from starting
                    ' another background activation.
                    BtnAtivar.IsEnabled = False
                    ContentPresenter.Content = Me.Resources("Page2Content")
                    Me.Cursor = System.Windows.Input.Cursors.Wait
                Case ePage.CONCLUIDO
                    BtnAtivar.Content = My.Resources.Language.CONCLUIR
                    BtnAtivar.IsEnabled = True
                    ' On the done page the exit and trial buttons are disabled, so the confirm
                    ' button, which closes with DialogResult True, is the way out.
                    BtnSair.IsEnabled = False
                    BtnVersaoTestes.IsEnabled = False
                    ContentPresenter.Content = Me.Resources("Page3Content")
                Case ePage.ERRO
                    BtnAtivar.Content = My.Resources.Language.TENTAR_NOVAMENTE
                    BtnAtivar.IsEnabled = True
                    ContentPresenter.Content = Me.Resources("Page4Content")
            End Select
        End Set
    End Property

    Private Sub Window_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Loaded
        Me.Title = "AlreTia PRO 2015.0.8"
        ' The page is set before the lookup below because the text box exists only once
        ' Page1Content is in the presenter; the null check in the setter covers this first call.
        Me.CurrentPage = ePage.ATIVAR
        Me.TxtChave = Helpers.ElementHelper.FindElementByName(Of TextBox)(Me, "TxtChave")
        Me.TxtChave.Focus()
    End Sub

    Private Sub Window_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown

        Dim UIC As UIElement = CType(Keyboard.FocusedElement, UIElement)

        Select Case e.Key

            Case Key.Escape
                Me.Fechar()

            Case Key.Enter


                ' Enter on a focused button is left alone so the button still acts on it; on other
                ' elements it moves focus to the next control and is marked handled.
                If TypeOf UIC Is Button Then Return

                If UIC IsNot Nothing Then UIC.MoveFocus(New TraversalRequest(FocusNavigationDirection.Next))

                e.Handled = True

        End Select

    End Sub

    Private Sub TxtChave_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        ' All text is selected on focus so that typing a new key replaces the old one.
        sender.SelectAll()
    End Sub

    Private Sub TxtChave_PreviewTextInput(ByVal sender As Object, ByVal e As System.Windows.Input.TextCompositionEventArgs)

        If e.Text = String.Empty Then Return 'Suporte a backspace

        ' A character is let through only if its upper-case form is in the accepted set; anything
        ' else is marked handled and never reaches the box.
        If Not (Array.IndexOf("9E80ADB5CFHIGK6MSJL2NPQW3UXR7T4VYZ1".ToCharArray(), CChar(e.Text.Chars(0).ToString().ToUpper())) >= 0) Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtChave_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim NewValue As String = String.Empty
        Dim FormattedValue As String = String.Empty

        ' Text that does not arrive as typed input, such as a paste, is filtered and upper-cased
        ' again here.
        For Each c As Char In TxtChave.Text
            If Array.IndexOf("9E80ADB5CFHIGK6MSJL2NPQW3UXR7T4VYZ1".ToCharArray(), Char.ToUpper(c)) >= 0 Then
                NewValue = NewValue & c.ToString().ToUpper
            End If
        Next

        ' When no accepted characters remain, the text is left as it is.
        If Not NewValue = String.Empty Then

            Dim i1 As Integer = Me.TxtChave.SelectionStart
            Dim LastCharWasSelected As Boolean = (i1 = Me.TxtChave.Text.Length)

            ' Builds groups of five joined by hyphens, for example "abcdef" becomes "ABCDE-F"; 25
            ' characters give the 29-character form, and any characters past 25 are dropped.
            FormattedValue = Strings.Left(NewValue, 5)
            If NewValue.Length > 5 Then FormattedValue = FormattedValue + "-" + Mid(NewValue, 6, 5)
            If NewValue.Length > 10 Then FormattedValue = FormattedValue + "-" + Mid(NewValue, 11, 5)
            If NewValue.Length > 15 Then FormattedValue = FormattedValue + "-" + Mid(NewValue, 16, 5)
            If NewValue.Length > 20 Then FormattedValue = FormattedValue + "-" + Mid(NewValue, 21, 5)

            ' Setting Text raises TextChanged again; this comparison ends that second pass because
            ' the text is already formatted by then.
            If Not FormattedValue = Me.TxtChave.Text Then
                Me.TxtChave.Text = FormattedValue
                ' A caret at the end moves one further to stay after the last character: caret 6
                ' in "ABCDEF" becomes 7 in "ABCDE-F".
                If LastCharWasSelected Then i1 += 1
                Me.TxtChave.SelectionStart = i1

            End If

        End If

    End Sub

    Private Sub BtnAtivar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAtivar.Click

        ' Only the entry and error pages start an activation; on the done page the same button
        ' confirms.
        If Me.CurrentPage = ePage.ATIVAR Or Me.CurrentPage = ePage.ERRO Then
            Try
                ' 29 is 25 key characters plus the four hyphens that TxtChave_TextChanged inserts.
                If Me.TxtChave.Text.Length = 29 Then
                    Dim K As New SIC.Administration.AlreTia2014.Key
                    K.Import(Me.TxtChave.Text)
                    If K.Validate() Then

                        ' The page switches before the worker is queued, so the button is already
                        ' disabled when the work starts.
                        CurrentPage = ePage.ATIVANDO
                        Sistema.Key = K

                        Dim bw As New BackgroundWorker
                        AddHandler bw.DoWork, AddressOf Sistema.Ativar_DoWork
                        AddHandler bw.RunWorkerCompleted, AddressOf Ativar_RunWorkerCompleted
                        bw.RunWorkerAsync()

                    Else
                        ' A wrong length and a failed Validate throw the same message, which is
                        ' caught below and shown without changing the page.
                        Throw New Exception(My.Resources.Language.CHAVE_INVALIDA)
                    End If
                Else
                    Throw New Exception(My.Resources.Language.CHAVE_INVALIDA)
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
            End Try

        ElseIf Me.CurrentPage = ePage.CONCLUIDO Then
            Me.DialogResult = True
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Runs when Sistema.Ativar_DoWork ends, with any worker exception in e.Error. Without an error
    ''' the license is reloaded and verified, and every path that does not verify ends on the ERRO
    ''' page.
    ''' </summary>
    Private Sub Ativar_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)

        Dim Sucess As Boolean = False
        Dim ex As Exception = e.Error

        If ex Is Nothing Then

            Sistema.Carregar_Licenca()

            If Sistema.Verificar_Licenca() Then
                Sucess = True
                CurrentPage = ePage.CONCLUIDO
                ' Forces Page3Content to be built now so that LblRegistrado can be found and
                ' filled with the licensed name.
                Me.UpdateLayout()
                CType(Helpers.ElementHelper.FindElementByName(Of TextBlock)(Me, "LblRegistrado"), TextBlock).Text = Sistema.License.Nome
            End If
        Else
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
            If CurrentPage = ePage.ATIVAR Then TxtChave.Focus()
        End If

        If Not Sucess Then
            CurrentPage = ePage.ERRO
        End If

    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSair.Click
        ' If any Window remains in the application's collection, only this one closes; otherwise
        ' End stops the whole program.
        If (From x In My.Application.Windows.OfType(Of Window)()).Any Then
            Me.Close()
        Else
            End
        End If

    End Sub

    ''' <summary>
    ''' Closes with DialogResult False; the Escape key and the trial-version button both use it.
    ''' </summary>
    Public Sub Fechar()
        Me.DialogResult = False
        Me.Close()
    End Sub

    Private Sub BtnVersaoTestes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnVersaoTestes.Click
        Fechar()
    End Sub

    Private Sub LblAdquirir_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        Try
            ' A failure to launch is shown in a message box instead of propagating.
            Process.Start("http://www.vendor.example/alretia/")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
        End Try
    End Sub

#End Region

End Class
