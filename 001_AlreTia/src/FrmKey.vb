' Runs a product key activation dialog with four panels: key entry, waiting, success and error.
' The CurrentPage property is the single switch that shows one panel and sets the buttons to
' match. As the user types, the key box is filtered and regrouped into hyphenated blocks of five.
' Activate validates the 29-character key and stores it in Sistema.Key. It then runs
' Sistema.Ativar_DoWork on a BackgroundWorker, and the completion handler reloads and checks the
' license to choose the success or error panel.
Imports System.ComponentModel
Imports System.Windows.Forms

Public Class FrmKey

    ''' <summary>
    ''' Page index: 0 entry, 1 waiting, 2 success, 3 error. Values outside 0 to 3 are stored but
    ''' change nothing on screen.
    ''' </summary>
    Private _CurrentPage As Byte = 0
    Private Property CurrentPage() As Byte
        Set(ByVal value As Byte)
            _CurrentPage = value
            ' Each case makes exactly one of Page0 to Page3 visible and turns the wait cursor on
            ' only while waiting.
            Select Case value
                Case 0%  'Welcome Page

                    Me.BtnAtivar.Text = "&" & My.Resources.Strings.ATIVAR
                    Me.BtnAtivar.Enabled = True
                    Page0.Visible = True
                    Page1.Visible = False
                    Page2.Visible = False
                    Page3.Visible = False
                    Me.UseWaitCursor = False

                    TxtChave.Focus()

                Case 1% 'Wait Page

                    Me.BtnAtivar.Text = "&" & My.Resources.Strings.ATIVAR
                    ' The main button stays disabled during page 1, so a second activation cannot
                    ' start while the worker runs.
                    Me.BtnAtivar.Enabled = False

                    Page0.Visible = False
                    Page1.Visible = True
                    Page2.Visible = False
                    Page3.Visible = False

                    Me.UseWaitCursor = True

                Case 2% 'Complete Page

                    Me.BtnAtivar.Text = "&" & My.Resources.Strings.CONCLUIR
                    Me.BtnAtivar.Enabled = True
                    ' Only the success page disables Cancel and Trial, leaving Concluir as the
                    ' only way to close with an OK result.
                    Me.BtnCancelar.Enabled = False
                    Me.BtnTrial.Enabled = False
                    Page0.Visible = False
                    Page1.Visible = False
                    Page2.Visible = True
                    Page3.Visible = False

                    Me.UseWaitCursor = False

                Case 3% 'ERROR Page

                    Me.BtnAtivar.Text = "&" & My.Resources.Strings.TENTAR_NOVAMENTE
                    Me.BtnAtivar.Enabled = True
                    Page0.Visible = False
                    Page1.Visible = False
                    Page2.Visible = False
                    Page3.Visible = True

                    Me.UseWaitCursor = False

            End Select
        End Set
        Get
            Return _CurrentPage
        End Get

    End Property

#Region "Form Events"

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = "AlreTia PRO 2014.3.2"
        CurrentPage = 0

    End Sub

    Private Sub Form_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        ' The first line separates the content area from PanelControls; the other two draw a
        ' two-tone edge just right of PanelBanner.
        e.Graphics.DrawLine(Pens.DarkGray, 0, DisplayRectangle.Height - PanelControls.Height - 1, Me.Width, DisplayRectangle.Height - PanelControls.Height - 1)
        e.Graphics.DrawLine(Pens.SlateBlue, PanelBanner.Width + 1, 0, PanelBanner.Width + 1, DisplayRectangle.Height - PanelControls.Height - 2)
        e.Graphics.DrawLine(Pens.LightSteelBlue, PanelBanner.Width, 0, PanelBanner.Width, DisplayRectangle.Height - PanelControls.Height - 2)

    End Sub

    Private Sub Form_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        TxtChave.Focus()

    End Sub

    Private Sub Form_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode

            Case Keys.Enter
                ' Enter acts like Tab and moves focus to the next control; suppressing the key
                ' stops the default Enter behaviour.
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True

            Case Keys.Escape
                Me.Fechar()

        End Select

    End Sub

#End Region

    Private Sub TxtChave_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtChave.GotFocus
        ' Selecting all on focus lets a new key replace the old one in a single paste or typing
        ' pass.
        sender.SelectAll()

    End Sub

    Private Sub TxtChave_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChave.KeyDown

        If e.KeyCode = Keys.Back Then e.Handled = False
    End Sub

    Private Sub TxtChave_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtChave.KeyPress

        ' Control characters such as Backspace pass through; other keys are upper-cased and
        ' rejected unless they appear in the allowed character set.
        If Not Char.IsControl(e.KeyChar) Then
            If Array.IndexOf("9E80ADB5CFHIGK6MSJL2NPQW3UXR7T4VYZ1".ToCharArray, CChar(e.KeyChar.ToString.ToUpper)) < 0 Then
                e.Handled = True

            End If

        End If

    End Sub

    Private Sub TxtChave_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TxtChave.TextChanged

        Dim originalString As String = String.Empty
        Dim characterString As String = String.Empty

        ' Rebuilds the key from scratch: hyphens and any disallowed characters (for example from a
        ' paste) are dropped and the rest upper-cased.
        For Each item As Char In TxtChave.Text
            If Array.IndexOf("9E80ADB5CFHIGK6MSJL2NPQW3UXR7T4VYZ1".ToCharArray, Char.ToUpper(item)) >= 0 Then
                originalString = originalString & item.ToString.ToUpper
            End If
        Next

        ' If nothing valid remains, the text is left exactly as it is.
        If originalString <> String.Empty Then

            Dim keyStartPosition As Integer = TxtChave.SelectionStart
            Dim atEndPosition As Boolean = keyStartPosition = TxtChave.Text.Length

            ' Groups of five are joined with hyphens and anything past 25 characters is dropped,
            ' so a full key is 29 characters. For example, typing F after ABCDE gives ABCDEF,
            ' which becomes ABCDE-F.
            characterString = Strings.Left(originalString, 5)
            If originalString.Length > 5 Then characterString = characterString & "-" & Mid(originalString, 6, 5)
            If originalString.Length > 10 Then characterString = characterString & "-" & Mid(originalString, 11, 5)
            If originalString.Length > 15 Then characterString = characterString & "-" & Mid(originalString, 16, 5)
            If originalString.Length > 20 Then characterString = characterString & "-" & Mid(originalString, 21, 5)

            'If the change caused by a Keydown event then update the text in the control
            If characterString <> TxtChave.Text Then
                ' Setting Text raises TextChanged again, but the second pass yields the same
                ' string and stops there.
                TxtChave.Text = characterString

                ' When the caret was at the end, it moves past the inserted hyphen: in the ABCDE-F
                ' example it goes from 6 to 7. A caret in the middle keeps its numeric position.
                If atEndPosition Then keyStartPosition = keyStartPosition + 1
                TxtChave.SelectionStart = keyStartPosition

            End If
        End If
    End Sub

#Region "Buttons Events"

    Private Sub BtnAtivar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAtivar.Click

        If (Me.CurrentPage = 0%) Or (Me.CurrentPage = 3%) Then  'Welcome or error Page

            Try
                ' 29 means 25 key characters plus four hyphens. Any other length, like a failed
                ' Validate, raises the invalid-key message through the Catch below.
                If Me.TxtChave.Text.Length = 29 Then

                    Dim ProductKey As New SIC.Administration.AlreTia2014.Key
                    ProductKey.Import(TxtChave.Text)

                    If ProductKey.Validate Then

                        ' The waiting page is shown before the worker starts, so the button is
                        ' already disabled.
                        CurrentPage = 1

                        'Set the new product's key
                        Sistema.Key = ProductKey

                        'Insert the new key and activate the product
                        Dim ActivateProduct As New System.ComponentModel.BackgroundWorker()
                        ' DoWork runs Sistema's activation off the UI thread; the completion
                        ' handler is raised back on the UI thread, so it can update controls.
                        AddHandler ActivateProduct.DoWork, AddressOf Sistema.Ativar_DoWork
                        AddHandler ActivateProduct.RunWorkerCompleted, AddressOf Ativar_RunWorkerCompleted

                        ActivateProduct.RunWorkerAsync()

                    Else : Throw New Exception(My.Resources.Strings.CHAVE_INVALIDA)

                    End If
                Else : Throw New Exception(My.Resources.Strings.CHAVE_INVALIDA)

                End If

            Catch ex As Exception

                ' Focus returns to the key box only on the entry page; on the error page the box
                ' is hidden.
                If Me.CurrentPage = 0% Then Me.TxtChave.Focus()

                MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")

            End Try

        ElseIf Me.CurrentPage = 2% Then 'Complete page

            ' The OK result tells the caller that activation finished.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        End If

    End Sub
    Private Sub Ativar_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)

        Dim ProductActivated As Boolean = False

        ' A worker exception is reported and ends on the error page. A run with no exception still
        ' fails silently to the error page if the reloaded license does not verify.
        If e.Error Is Nothing Then

            'Update the application's license
            Sistema.Carregar_Licenca()

            'Verify if the activation succeed and if the product was activated
            If Sistema.Verificar_Licenca Then

                ProductActivated = True
                ' Shows the licensee name from the freshly loaded license on the success page.
                Me.LblRegistrado.Text = Sistema.License.Nome
                Me.CurrentPage = 2%

            End If

        Else : MsgBox(e.Error.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")

        End If

        If ProductActivated = False Then Me.CurrentPage = 3%

    End Sub
    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click

        ' If the main form is not showing, End terminates the whole application instead of just
        ' closing this dialog.
        If FrmPrincipal.Visible = False Then End

        Me.Close()

    End Sub

#End Region

#Region "Custom Methods"

    ''' <summary>
    ''' Shared close path for Escape and the trial button; the Cancel result lets the caller tell
    ''' these apart from a completed activation.
    ''' </summary>
    Public Sub Fechar()

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub


#End Region


    Private Sub LblLicenca_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LblLicenca.LinkClicked

        Try
            ' Opens the purchase page in the default browser; if it cannot be launched, the error
            ' is shown instead of being thrown.
            System.Diagnostics.Process.Start("http://www.vendor.example/alretia/buy.aspx")

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")

        End Try

    End Sub

    Private Sub BtnTrial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTrial.Click
        ' Continuing as a trial is simply closing with a Cancel result.
        Me.Fechar()
    End Sub

    Private Sub Label10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label10.Click

    End Sub

End Class
