' Prints a contact report across as many pages as needed by running a small state machine over one
' data table. BeginPrint resets the cursors, and each PrintPage call draws the header and then
' dispatches on Fase: the contact line, the optional detail lines, one observation line per pass,
' and then the phone rows. Any step that finds no room sets HasMorePages and returns without
' advancing Fase or RegistroAtual, so the next PrintPage resumes at the same step and row. A
' contact's rows must be consecutive, because Imprimir_Telefone stops at the first row whose
' contact code differs from ContatoAtual.
Imports AlreTia.Sistema

Namespace Reports
Public Class Selecionados : Inherits Relatorio
	''' <summary>
	''' Página atual sendo impresso
	''' </summary>
	Private Pagina As Integer

	''' <summary>
	''' Registro atual a ser impresso
	''' </summary>
	Private RegistroAtual As UInteger

	''' <summary>
	''' Último contato a ser impresso
	''' </summary>
	Private ContatoAtual As UInteger

	''' <summary>
	''' Linha atual a ser impresso caso tenha uma observação multilinha
	''' </summary>
	Private LinhaAtual As UInteger

	''' <summary>
	''' Se a linha deve ser pintada ou não
	''' </summary>
	Private Background As Boolean

	''' <summary>
	''' Indica a fase de impressão
	''' </summary>
	Private Fase As Byte

	''' <summary>
	''' Fase de impressão do relatório
	''' </summary>
	Enum eFase As Byte
		CONTATO
		DETALHES
		OBSERVACOES
		TELEFONES
		FIM
	End Enum

	''' <summary>
	''' CNPJCPF and IERG choose between the literal labels "CNPJ/CPF: " and "IE/RG: " and the
	''' generic labels from the language resources.
	''' </summary>
	Public Sub New(ByVal Tipo As Relatorio.eTipo, ByVal CNPJCPF As Boolean, ByVal IERG As Boolean)
		Me.Tipo = Tipo
		Me.CNPJCPF = CNPJCPF
		Me.IERG = IERG
	End Sub

	''' <summary>
	''' Resets the page number and row cursors so a new print job starts at the first record.
	''' LinhaAtual and Background are not reset here; the contact and detail steps set them before
	''' they are read.
	''' </summary>
	Public Overrides Sub BeginPrint(ByRef sender As Object, ByRef e As System.Drawing.Printing.PrintEventArgs)
		Fase = 0
		Pagina = 1
		RegistroAtual = 0
		ContatoAtual = 0
	End Sub

	Public Overrides Sub PrintPage(ByRef sender As Object, ByRef e As System.Drawing.Printing.PrintPageEventArgs)
		Imprimir_Cabecalho(e)

		' Content starts 100 pixels below the top margin, just under the column rule that the
		' header draws at +97.
		Y = e.MarginBounds.Top + 100

		' With no rows, only the header is printed and HasMorePages stays False, which ends the
		' job.
		If DataSet.Tables(0).Rows.Count = 0 Then : Return : End If

		' Each step either advances Fase or sets HasMorePages, so the loop ends at a page break or
		' at FIM.
		While Not e.HasMorePages
			Select Case Fase
				Case eFase.CONTATO : Imprimir_Contato(e)
				Case eFase.DETALHES : Imprimir_Detalhes(e)
				Case eFase.OBSERVACOES : Imprimir_Observacoes(e)
				Case eFase.TELEFONES : Imprimir_Telefone(e)
				Case eFase.FIM : Exit While
			End Select
		End While

		' Advanced after the page is drawn so the next header shows the next number, formatted
		' "00" (page 3 prints as "03").
		Pagina += 1
	End Sub

	Private Sub Imprimir_Cabecalho(ByRef e As System.Drawing.Printing.PrintPageEventArgs)
		' Logotipo
		e.Graphics.DrawImageUnscaled(My.Resources.reports_logo, e.MarginBounds.Left, e.MarginBounds.Top)
		e.Graphics.DrawString(My.Resources.Language.RELATORIO_CONTATOS, Fonte_Titulo, Brushes.Navy, e.MarginBounds.Left + 70, e.MarginBounds.Top + 7)
		' Software e versão + página + data e hora
		e.Graphics.DrawString("AlreTia PRO 2015.0.8", Fonte_Cabecalho, Brushes.Black, e.MarginBounds.Left + 70, e.MarginBounds.Top + 32)
		Functions.DrawStringRightAligned(e.Graphics, My.Resources.Language.PAGINA & " " & Format(Pagina, "00"), Fonte_Cabecalho, Brushes.Black, e.MarginBounds.Right, e.MarginBounds.Top + 8)
		Functions.DrawStringRightAligned(e.Graphics, FormatDateTime(Date.Now, DateFormat.ShortDate) & " " & FormatDateTime(Date.Now, DateFormat.LongTime), Fonte_Cabecalho, Brushes.Black, e.MarginBounds.Right, e.MarginBounds.Top + 32)

		' Linhas de referencia
		e.Graphics.DrawString(My.Resources.Language.NOME.ToUpper, Fonte_Bold, New SolidBrush(Text_Color), e.MarginBounds.Left, e.MarginBounds.Top + 80)
		Functions.DrawStringRightAligned(e.Graphics, My.Resources.Language.CATEGORIA.ToUpper, Fonte_Bold, New SolidBrush(Text_Color), e.MarginBounds.Right, e.MarginBounds.Top + 80)
		e.Graphics.DrawLine(Pens.Black, e.MarginBounds.Left, e.MarginBounds.Top + 97, e.MarginBounds.Right, e.MarginBounds.Top + 97)
	End Sub

	''' <summary>
	''' Breaks the page when Y is within 45 pixels of the bottom margin. ContatoAtual is recorded so
	''' the phone step knows which rows belong to this contact.
	''' </summary>
	Private Sub Imprimir_Contato(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
		With DataSet.Tables(0)
			' Quebra de página
			If Y > e.MarginBounds.Bottom - 45 Then : e.HasMorePages = True : Return : End If

			' Armazena o código do último contato impresso
			ContatoAtual = .Rows(RegistroAtual).Item("Contatos.Codigo")
			' The first shaded band after the name belongs to whatever is drawn next; the
			' observation and phone steps alternate the band from here.
			Background = True

			' Nome da empresa e categoria
			e.Graphics.DrawString(.Rows(RegistroAtual).Item("Contatos.Nome"), Fonte_Bold, Brushes.Black, New RectangleF(e.MarginBounds.Left, Y, e.MarginBounds.Width - 270, 15))
			' A null category prints the "no category" resource text instead.
			Functions.DrawStringRightAligned(e.Graphics, IIf(.Rows(RegistroAtual).Item("Descricao") Is DBNull.Value, My.Resources.Language.SEM_CATEGORIA, .Rows(RegistroAtual).Item("Descricao")), Fonte_Bold, Brushes.Black, e.MarginBounds.Right, Y)
			Y += 20

			' The basic report skips the detail and observation steps and goes straight to the
			' phones.
			Select Case Tipo
				Case Tipo.BASICO : Fase = eFase.TELEFONES
				Case Tipo.DETALHADO : Fase = eFase.DETALHES
			End Select
		End With
	End Sub

	Private Sub Imprimir_Detalhes(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
		With DataSet.Tables(0)
			' Quebra de página
			If (.Rows(RegistroAtual).Item("CNPJCPF") <> String.Empty Or .Rows(RegistroAtual).Item("IERG") <> String.Empty Or .Rows(RegistroAtual).Item("Endereco") <> String.Empty Or .Rows(RegistroAtual).Item("Cidade") <> String.Empty) AndAlso Y > e.MarginBounds.Bottom - 45 Then : e.HasMorePages = True : Return : End If

			' CNPJ/CPF ou IE/RG
			If .Rows(RegistroAtual).Item("CNPJCPF") <> String.Empty Or .Rows(RegistroAtual).Item("IERG") <> String.Empty Then
				e.Graphics.FillRectangle(New SolidBrush(Background_Color), New Rectangle(e.MarginBounds.Left, Y - 2, e.MarginBounds.Width, 20))
				' When CNPJ/CPF is present, it goes in the left slot and IE/RG goes 310 pixels to
				' the right, even if IE/RG is empty. When only IE/RG is present, it takes the left
				' slot.
				If .Rows(RegistroAtual).Item("CNPJCPF") <> String.Empty Then
					e.Graphics.DrawString(IIf(CNPJCPF, "CNPJ/CPF: ", My.Resources.Language.CNPJCPF_GERAL & ": ") & .Rows(RegistroAtual).Item("CNPJCPF"), Fonte_Italic, Brushes.Black, New RectangleF(e.MarginBounds.Left, Y, 300, 15))
					e.Graphics.DrawString(IIf(IERG, "IE/RG: ", My.Resources.Language.IERG_GERAL & ": ") & .Rows(RegistroAtual).Item("IERG"), Fonte_Italic, Brushes.Black, New RectangleF(e.MarginBounds.Left + 310, Y, 250, 15))
				Else
					e.Graphics.DrawString(IIf(IERG, "IE/RG: ", My.Resources.Language.IERG_GERAL & ": ") & .Rows(RegistroAtual).Item("IERG"), Fonte_Italic, Brushes.Black, New RectangleF(e.MarginBounds.Left, Y, 300, 15))
				End If
				Functions.DrawStringRightAligned(e.Graphics, .Rows(RegistroAtual).Item("CEP"), Fonte_Italic, Brushes.Black, e.MarginBounds.Right, Y)
				Y += 20
			End If

			If .Rows(RegistroAtual).Item("Endereco") <> String.Empty Or .Rows(RegistroAtual).Item("Cidade") <> String.Empty Then
				Dim Local As String = .Rows(RegistroAtual).Item("Cidade") & " / " & .Rows(RegistroAtual).Item("UF")
				' The address is clipped to the space left of the city/UF text plus a 20-pixel
				' gap. For example, with margins 100..750 and city text 130 wide, the width is 750
				' − 130 − 20 − 100 = 500.
				e.Graphics.DrawString(.Rows(RegistroAtual).Item("Endereco") & ", " & .Rows(RegistroAtual).Item("Numero"), Fonte_Italic, Brushes.Black, New RectangleF(e.MarginBounds.Left, Y, e.MarginBounds.Right - e.Graphics.MeasureString(Local, Fonte_Italic).Width - 20 - e.MarginBounds.Left, 15))
				Functions.DrawStringRightAligned(e.Graphics, Local, Fonte_Italic, Brushes.Black, e.MarginBounds.Right, Y)
				Y += 21
			End If

			' Starts the observation cursor at its first line for this contact.
			LinhaAtual = 0

			Fase = eFase.OBSERVACOES
		End With
	End Sub

	Private Sub Imprimir_Observacoes(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
		With DataSet.Tables(0)
			' Se existir observações
			If .Rows(RegistroAtual).Item("Observacoes") <> String.Empty Then
				' Quebra de página
				If Y > e.MarginBounds.Bottom - 45 Then : e.HasMorePages = True : Return : End If

				' Split on CR only; the Trim at the draw call removes the LF that remains from
				' CRLF line endings.
				Dim Observacoes() As String = .Rows(RegistroAtual).Item("Observacoes").ToString.Split(vbCr)

				' Pinta o fundo, caso necessário
				If Background Then
					e.Graphics.FillRectangle(New SolidBrush(Background_Color), New Rectangle(e.MarginBounds.Left, Y - 2, e.MarginBounds.Width, 20))
					Background = False
				Else
					Background = True
				End If

				' Escreve o "OBS:"
				If LinhaAtual = 0 Then : e.Graphics.DrawString("OBS: ", Fonte_Padrao, Brushes.Black, e.MarginBounds.Left, Y) : End If
				e.Graphics.DrawString(Observacoes(LinhaAtual).Trim, Fonte_Obs, Brushes.Black, e.MarginBounds.Left + 40, Y)

				LinhaAtual += 1
				Y += 20


				' Staying in OBSERVACOES prints one line per loop pass, so a page break can fall
				' between lines and resume at LinhaAtual.
				If LinhaAtual < Observacoes.Count Then
					Fase = eFase.OBSERVACOES
				Else
					Fase = eFase.TELEFONES
				End If
			Else
				Fase = eFase.TELEFONES
			End If
		End With
	End Sub

	''' <summary>
	''' Prints one row per phone entry while consecutive rows share ContatoAtual, shading every
	''' other row.
	''' </summary>
	Private Sub Imprimir_Telefone(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
		With DataSet.Tables(0)
			While RegistroAtual < .Rows.Count
				' Sai do laço quando terminar os dados referentes ao contato atual
				If .Rows(RegistroAtual).Item("Contatos.Codigo") <> ContatoAtual Then : Exit While : End If
				' Descobre a altura da linha pelo campo mais longo
				Dim LarguraLabel, LarguraTelefone, LarguraEmail, AlturaLinha As Integer
				' Column widths derive from a third of the printable width. For example, 650 gives
				' 217, so the name column is 137, the phone column 197 and the email column 217.
				' These start at Left+60, Left+217 and Left+434.
				LarguraLabel = CInt((e.MarginBounds.Right - e.MarginBounds.Left) / 3)
				LarguraTelefone = CInt(LarguraLabel * 1R - 80)
				LarguraEmail = CInt(LarguraLabel * 1R - 20)
				LarguraLabel = CInt(LarguraLabel * 1R)

				AlturaLinha = 0
				' The row height is the tallest wrapped field plus 5, but never less than 20.
				AlturaLinha = Math.Max(20, Math.Max(Math.Max(
					e.Graphics.MeasureString(.Rows(RegistroAtual).Item("ContatosTelefones.Nome"), Fonte_Small, New SizeF(LarguraTelefone, 100)).Height + 5,
					e.Graphics.MeasureString(.Rows(RegistroAtual).Item("Telefone"), Fonte_Small, New SizeF(LarguraEmail, 100)).Height + 5),
					e.Graphics.MeasureString(.Rows(RegistroAtual).Item("Email"), Fonte_Small, New SizeF(LarguraLabel, 100)).Height + 5))

				' Se não couber mais na página após a labels, pular
				If Y > e.MarginBounds.Bottom - AlturaLinha Then : e.HasMorePages = True : Return : End If

				Dim Formatador As New StringFormat
				Formatador.Trimming = StringTrimming.EllipsisCharacter

				' Pinta o fundo e escreve os registros
				If Background Then
					Using Pincel As New SolidBrush(Background_Color)
						e.Graphics.FillRectangle(Pincel, New Rectangle(e.MarginBounds.Left, Y - 2, e.MarginBounds.Width, AlturaLinha))
					End Using
					Background = False
				Else
					Background = True
				End If

				' Item
				If .Rows(RegistroAtual).Item("Item") = 1 Then
					e.Graphics.DrawImageUnscaled(My.Resources.reports_default_phone_icon_300dpi, e.MarginBounds.Left + 40, Y + 2)
				Else
					e.Graphics.DrawImageUnscaled(My.Resources.reports_phone_icon_300dpi, e.MarginBounds.Left + 40, Y + 1)
				End If

				' Nome
				e.Graphics.DrawString(.Rows(RegistroAtual).Item("ContatosTelefones.Nome"), Fonte_Small, Brushes.Black, New RectangleF(e.MarginBounds.Left + 60, Y + 2, LarguraTelefone, 100), Formatador)
				' Telefone
				e.Graphics.DrawString(.Rows(RegistroAtual).Item("Telefone"), Fonte_Small, Brushes.Black, New RectangleF(e.MarginBounds.Left + LarguraTelefone + 80, Y + 2, LarguraEmail, 100), Formatador)
				' Email
				Formatador.Alignment = StringAlignment.Far
				e.Graphics.DrawString(.Rows(RegistroAtual).Item("Email"), Fonte_Small, Brushes.Black, New RectangleF(e.MarginBounds.Left + LarguraTelefone + LarguraEmail + 100, Y + 2, LarguraLabel, 100), Formatador)

				Y += AlturaLinha
				RegistroAtual += 1
			End While

			' If rows remain, they belong to the next contact: a 20-pixel gap is added and the
			' cycle restarts. Otherwise the report ends.
			If RegistroAtual < .Rows.Count Then
				Y += 20
				Fase = eFase.CONTATO
			Else
				Fase = eFase.FIM
			End If
		End With
	End Sub
End Class
End Namespace
