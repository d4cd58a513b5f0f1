Public Class FrmSobre

    'MÉTODOS DO SISTEMA

    Private Sub Form_Load(sender As Object, e As EventArgs) Handles Me.Load
        LblNome.Text = "AlreTia PRO"
        ' Appended with &= so the label's designer text stays as a prefix.
        LblVersao.Text &= " 2014.3.2"
        LblCopyright.Text = "Copyright © 2015 - Exemplo Software"
        If Sistema.Verificar_Licenca() = True Then
            LblRegistrado.Text = Sistema.License.Nome
        Else
            LblRegistrado.Text = My.Resources.Strings.VERSAO_TESTES
        End If
    End Sub

    Private Sub Form_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Horizontal rule across the full width, one pixel above the bottom controls panel.
        e.Graphics.DrawLine(Pens.DarkGray, 0, Me.DisplayRectangle.Height() - Me.PanelControls.Height() - 1, Me.Width(), Me.DisplayRectangle.Height() - Me.PanelControls.Height() - 1)
        ' Together with the next line, draws a two-pixel vertical divider at the banner's right
        ' edge.
        e.Graphics.DrawLine(Pens.SlateBlue, Me.PanelBanner.Width() + 1, 0, Me.PanelBanner.Width() + 1, Me.DisplayRectangle.Height() - (Me.PanelControls.Height()) - 2)
        e.Graphics.DrawLine(Pens.LightSteelBlue, Me.PanelBanner.Width(), 0, Me.PanelBanner.Width(), Me.DisplayRectangle.Height() - Me.PanelControls.Height() - 2)
    End Sub

    Private Sub Form_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                SendKeys.Send("{TAB}")
                ' Keeps Enter from also reaching the focused control after it is turned into Tab.
                e.SuppressKeyPress = True
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub

    Private Sub BtnFechar_Click(sender As Object, e As EventArgs) Handles BtnFechar.Click
        Me.Close()
    End Sub

    Private Sub LblSite_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LblSite.LinkClicked
        Try
            Process.Start("http://www.agendavendor.example/")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
        End Try
    End Sub

    Private Sub LblEmail_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LblEmail.LinkClicked
        Try
            Process.Start("mailto:comercial@agendavendor.example")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
        End Try
    End Sub

End Class
