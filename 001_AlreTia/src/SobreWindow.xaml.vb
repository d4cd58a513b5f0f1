Imports AlreTia.Sistema

Partial Public Class SobreWindow

	Private Sub Window_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
		Me.Title = "AlreTia PRO 2015.0.8"
		LblSistema.Text = "AlreTia PRO"
		LblVersao.Text = My.Resources.Language.VERSAO & " 2015.0.8"
		LblCopyright.Text = "Copyright © 2023 - Empresa Exemplo"

		' A licensed copy shows the holder's name in capitals. Otherwise the trial-version text is
		' shown.
		If Sistema.Verificar_Licenca = True Then
			LblRegistrado.Text = Sistema.License.Nome.ToUpper
		Else
			LblRegistrado.Text = My.Resources.Language.VERSAO_TESTES
		End If
	End Sub

	' Abre links externos
	Private Sub Hyperlink_RequestNavigate(ByVal sender As Object, ByVal e As System.Windows.Navigation.RequestNavigateEventArgs)
		' A Hyperlink inside a Window does not navigate on its own. The shell opens the URI with
		' its default handler, so a mailto link starts the mail program.
		Process.Start(e.Uri.ToString())
	End Sub

	Private Sub BtnSair_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles BtnSair.Click
		Me.Close()
	End Sub

	Private Sub Facebook_MouseUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles Facebook.MouseUp
		Try
			' If the browser fails to start, the error is shown as a message instead of ending the
			' program.
			Process.Start("https://www.facebook.com/exemplo")
		Catch ex As Exception
			MsgBox(ex.Message, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "AlreTia PRO 2015.0.8")
		End Try
	End Sub
End Class
