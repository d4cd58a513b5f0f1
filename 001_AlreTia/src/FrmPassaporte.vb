''' <summary>
''' Modal dialog that only lets the caller continue once the typed password matches a Passaporte.
''' The caller must set Passaporte before showing the form, because Load reads its reminder text.
''' Confirming hashes the input with Sistema.Functions.MD5 and compares the result to Senha. A match
''' closes the form with OK; otherwise an error box appears and the form stays open. Escape or the
''' exit button close it with Cancel.
''' </summary>
Public Class FrmPassaporte
    Public Property Passaporte As SIC.Objects.Passaporte
    Private Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.LblLembrete.Text = Me.Passaporte.Lembrete.ToUpper
    End Sub

    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Me.TxtPassaporte.Focus()
    End Sub

    Private Sub Form_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Enter
                ' Enter behaves like Tab and moves focus to the next control, and suppressing the
                ' key stops the focused control from also receiving it.
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            Case Keys.Escape
                Me.Fechar()
        End Select
    End Sub

    Private Sub Form_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        Dim pen As New Pen(Color.FromArgb(255, 66, 115, 220))
        'Linha superior separadora do painel principal
        e.Graphics.DrawLine(pen, 0, Me.Banner.Height + 1, Me.Banner.Width, Me.Banner.Height + 1)
        pen.Dispose()
        'Painel inferior de botões
        e.Graphics.DrawLine(Pens.White, 0, Me.Height - Me.PanelControls.Height - 29, Me.Width, Me.Height - Me.PanelControls.Height - 29)
        e.Graphics.DrawLine(Pens.DarkGray, 0, Me.Height - Me.PanelControls.Height - 30, Me.Width, Me.Height - Me.PanelControls.Height - 30)
    End Sub

    Private Sub Texto_GotFocus(sender As Object, e As EventArgs) Handles TxtPassaporte.GotFocus
        ' Selecting all the text on focus lets a retry replace the previous attempt with a single
        ' keystroke.
        sender.SelectAll()
    End Sub

    Private Sub BtnSair_Click(sender As Object, e As EventArgs) Handles BtnSair.Click
        Me.Fechar()
    End Sub

    Private Sub BtnConfirmar_Click(sender As Object, e As EventArgs) Handles BtnConfirmar.Click
        Try
            If (Sistema.Functions.MD5(Me.TxtPassaporte.Text) = Me.Passaporte.Senha) Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                ' A mismatch is thrown so that the same Catch reports it, along with any error
                ' raised by the hashing call.
                Throw New Exception(My.Resources.Strings.PASSAPORTE_INVALIDO)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
        End Try
    End Sub

    Private Sub Fechar()
        ' Setting Cancel lets the caller's ShowDialog tell leaving apart from a confirmed
        ' password.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
