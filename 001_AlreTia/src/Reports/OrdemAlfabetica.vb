' Prints a contact report from the first table of the inherited DataSet, where each row pairs one
' contact with one of its phones and rows are read in table order, grouped by initial letter and
' contact code. PrintPage runs a small state machine over eFase. Each step draws one part of the
' current contact and advances the shared Y cursor. It then either moves Fase on, or sets
' HasMorePages and returns with Fase, RegistroAtual and LinhaAtual untouched, so the next page
' resumes at the same point. BeginPrint must run first to reset that state, and every change of
' initial letter starts a new page with its own index tab in the right margin.
Imports System.Drawing.Printing

Namespace Reports
    Public Class OrdemAlfabetica
        Inherits Relatorio

        ''' <summary>
        ''' Page number shown in the header, incremented at the end of each PrintPage call.
        ''' </summary>
        Private Pagina As Integer
        ''' <summary>
        ''' Index of the row being printed; only Imprimir_Telefone advances it, one row per phone
        ''' drawn.
        ''' </summary>
        Private RegistroAtual As UInt32
        ''' <summary>
        ''' Initial of the current group, or "*" for rows whose Letra flag is false; each row is
        ''' compared against it to detect the end of a group.
        ''' </summary>
        Private LetraAtual As String
        ''' <summary>
        ''' Contact code of the block in progress; phone rows keep printing while their code matches
        ''' it.
        ''' </summary>
        Private ContatoAtual As UInt32
        ''' <summary>
        ''' Index into Lines of the next observation line to print; Imprimir_Detalhes resets it to 0
        ''' so a new contact redraws the observations heading.
        ''' </summary>
        Private LinhaAtual As UInt32
        ''' <summary>
        ''' Flipped after each phone row so rows alternate between shaded and plain, starting shaded
        ''' for each contact.
        ''' </summary>
        Private Background As Boolean
        Private Fase As Byte
        ''' <summary>
        ''' Wrapped observation lines of the current contact, filled once when LinhaAtual is 0.
        ''' </summary>
        Private Lines As List(Of String)

        ''' <summary>
        ''' BASICO runs CONTATO then TELEFONES; DETALHADO runs CONTATO, DETALHES, OBSERVACOES,
        ''' TELEFONES; FIM ends the report.
        ''' </summary>
        Enum eFase As Byte
            CONTATO = 1
            DETALHES
            OBSERVACOES
            TELEFONES
            FIM
        End Enum

        ''' <summary>
        ''' Stores the layout type and the two label flags that Imprimir_Detalhes reads.
        ''' </summary>
        Public Sub New(ByVal Tipo As Relatorio.eTipo, ByVal CNPJCPF As Boolean, ByVal IERG As Boolean)
            Me.Tipo = Tipo
            Me.CNPJCPF = CNPJCPF
            Me.IERG = IERG
        End Sub

        ''' <summary>
        ''' Resets the cursor state before the first page; without it a second print of the same
        ''' object would resume from the previous run's state.
        ''' </summary>
        Public Overrides Sub BeginPrint(ByRef sender As Object, ByRef e As PrintEventArgs)
            Fase = eFase.CONTATO
            Pagina = 1
            RegistroAtual = 0
            LetraAtual = String.Empty
            ContatoAtual = 0

        End Sub

        ''' <summary>
        ''' Draws the header, letter tab and column titles, then calls phase handlers until one asks
        ''' for a new page or FIM is reached. An empty table yields a single page with only the
        ''' header.
        ''' </summary>
        Public Overrides Sub PrintPage(ByRef sender As Object, ByRef e As PrintPageEventArgs)
            Imprimir_Cabecalho(e)
            ' Rows start 100 units below the top margin, just under the column titles that
            ' Imprimir_Letra draws at +80 and its rule at +97.
            Y = e.MarginBounds.Top + 100

            If DataSet.Tables(0).Rows.Count = 0 Then Exit Sub

            Imprimir_Letra(e)

            ' HasMorePages starts False on each page; a handler sets it True when the next part
            ' does not fit, which both ends this loop and requests another page.
            Do While e.HasMorePages = False
                Select Case Fase
                    Case eFase.CONTATO
                        Imprimir_Contato(e)
                    Case eFase.DETALHES
                        Imprimir_Detalhes(e)
                    Case eFase.OBSERVACOES
                        Imprimir_Observacoes(e)
                    Case eFase.TELEFONES
                        Imprimir_Telefone(e)
                    Case eFase.FIM
                        Exit Do
                End Select
            Loop

            Pagina += 1
        End Sub

        ''' <summary>
        ''' Draws the logo, title, product line, zero-padded page number (page 3 prints as 03) and
        ''' the current date and time at the top of the margin area.
        ''' </summary>
        Private Sub Imprimir_Cabecalho(ByRef e As PrintPageEventArgs)
            e.Graphics.DrawImageUnscaled(My.Resources.reports_logo, e.MarginBounds.Left, e.MarginBounds.Top)
            e.Graphics.DrawString(My.Resources.Language.RELATORIO_CONTATOS, Fonte_Titulo, Brushes.Navy, e.MarginBounds.Left + 70, e.MarginBounds.Top + 7)
            e.Graphics.DrawString("AlreTia PRO 2015.0.8", Fonte_Cabecalho, Brushes.Black, e.MarginBounds.Left + 70, e.MarginBounds.Top + 32)
            Sistema.Functions.DrawStringRightAligned(e.Graphics, My.Resources.Language.PAGINA & " " & Format(Pagina, "00"), Fonte_Cabecalho, Brushes.Black, e.MarginBounds.Right, e.MarginBounds.Top + 8)
            Sistema.Functions.DrawStringRightAligned(e.Graphics, FormatDateTime(Date.Now, DateFormat.ShortDate) & " " & FormatDateTime(Date.Now, DateFormat.LongTime), Fonte_Cabecalho, Brushes.Black, e.MarginBounds.Right, e.MarginBounds.Top + 32)
        End Sub

        ''' <summary>
        ''' Takes the group letter from the row at RegistroAtual, so it matches the contact that
        ''' opens this page.
        ''' </summary>
        Private Sub Imprimir_Letra(ByVal e As PrintPageEventArgs)
            Dim alpha As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ*"
            Dim brush As SolidBrush = New SolidBrush(Background_Letra)
            Dim h As Integer = 0
            Dim t As Integer = 0

            If DataSet.Tables(0).Rows(RegistroAtual)("Letra") = True Then
                LetraAtual = Strings.Left(DataSet.Tables(0).Rows(RegistroAtual)("Contatos.Nome"), 1).ToUpper
            Else
                LetraAtual = "*"
            End If

            ' The tab is drawn only when the right page margin is wider than 40 units. The margin
            ' height is split into 27 slots, one per character of alpha. With a 900-unit height, h
            ' is 33 and "C" (position 3) sits at Top + 66, while "*" takes the last slot.
            If e.PageBounds.Right - e.MarginBounds.Right > 40 Then
                h = e.MarginBounds.Height / alpha.Length
                t = e.MarginBounds.Top + h * (InStr(alpha, LetraAtual) - 1)
                e.Graphics.FillRectangle(brush, New Rectangle(e.PageBounds.Right - 40, t, 40, h))
                Using fonteLetra As New Font("Tahoma", 16, FontStyle.Bold)
                    e.Graphics.DrawString(LetraAtual, fonteLetra, Brushes.White, e.PageBounds.Right - 31, t + (h / 2) - 13)
                End Using
            End If
            brush.Dispose()

            Using textBrush As New SolidBrush(Text_Color)
                e.Graphics.DrawString(My.Resources.Language.NOME.ToUpper, Fonte_Bold, textBrush, e.MarginBounds.Left, e.MarginBounds.Top + 80)
                Sistema.Functions.DrawStringRightAligned(e.Graphics, My.Resources.Language.CATEGORIA.ToUpper, Fonte_Bold, textBrush, e.MarginBounds.Right, e.MarginBounds.Top + 80)
            End Using
            e.Graphics.DrawLine(Pens.Black, e.MarginBounds.Left, e.MarginBounds.Top + 97, e.MarginBounds.Right, e.MarginBounds.Top + 97)

        End Sub

        ''' <summary>
        ''' Draws the contact name, clipped 270 units short of the right margin to leave room for
        ''' the right-aligned category, or the no-category text when Descricao is DBNull. Sets
        ''' ContatoAtual, which bounds the phone loop, and restarts shading so each contact's first
        ''' phone row is shaded.
        ''' </summary>
        Private Sub Imprimir_Contato(ByVal e As PrintPageEventArgs)
            With DataSet.Tables(0)

                'CHECA A NECESSIDADE DE PRÓXIMA FOLHA
                If Y > e.MarginBounds.Bottom - 45 Then e.HasMorePages = True : Exit Sub

                'DEFINE O CÓDIGO DO CONTATO
                ContatoAtual = .Rows(RegistroAtual)("Contatos.Codigo")

                'SELECIONA/DESELECIONA O BACKGROUND NOS REGISTROS
                Background = True

                'DESENHA O NOME DO CONTATO
                e.Graphics.DrawString(.Rows(RegistroAtual)("Contatos.Nome"), Fonte_Bold, Brushes.Black, New RectangleF(e.MarginBounds.Left, Y, e.MarginBounds.Width - 270, 15))

                'DESENHA O NOME DA CATEGORIA
                Sistema.Functions.DrawStringRightAligned(e.Graphics, IIf(.Rows(RegistroAtual)("Descricao") Is System.DBNull.Value, My.Resources.Language.SEM_CATEGORIA, .Rows(RegistroAtual)("Descricao")), Fonte_Bold, Brushes.Black, e.MarginBounds.Right, Y)

                'ATUALIZA A POSIÇÃO DO CABEÇALHO
                Y = Y + 20
            End With

            'DEFINE A FASE SEGUINTE DA IMPRESSÃO
            Select Case Tipo
                ' Basic reports go straight to the phone rows; detailed ones print details and
                ' observations first.
                Case Relatorio.eTipo.BASICO
                    Fase = eFase.TELEFONES
                Case Relatorio.eTipo.DETALHADO
                    Fase = eFase.DETALHES
            End Select

        End Sub

        ''' <summary>
        ''' Prints up to two lines: identification numbers with the CEP on a shaded band, then
        ''' address and city. The page-break check runs once before both lines, and only when at
        ''' least one of these fields has text, so a contact without them never forces a break here.
        ''' </summary>
        Private Sub Imprimir_Detalhes(ByVal e As PrintPageEventArgs)
            With DataSet.Tables(0)

                'CHECA A NECESSIDADE DE PRÓXIMA FOLHA
                If (.Rows(RegistroAtual)("CNPJCPF") <> String.Empty Or .Rows(RegistroAtual)("IERG") <> String.Empty Or .Rows(RegistroAtual)("Endereco") <> String.Empty Or .Rows(RegistroAtual)("Cidade") <> String.Empty) AndAlso Y > e.MarginBounds.Bottom - 45 Then e.HasMorePages = True : Exit Sub

                'HÁ CNPJCPF OU IERG?
                If .Rows(RegistroAtual)("CNPJCPF") <> String.Empty Or .Rows(RegistroAtual)("IERG") <> String.Empty Then

                    'DESENHA O BACKGROUND
                    e.Graphics.FillRectangle(New SolidBrush(Background_Color), New Rectangle(e.MarginBounds.Left, Y - 2, e.MarginBounds.Width, 20))

                    'DESENHA O CNPJ/CPF E O IE/RG
                    ' With a CNPJ/CPF present, IE/RG takes a second column 310 units in.
                    If .Rows(RegistroAtual)("CNPJCPF") <> String.Empty Then
                        ' When the flag is set the fixed label is used, otherwise the localized
                        ' general one; the IE/RG label follows the same rule.
                        e.Graphics.DrawString(IIf(CNPJCPF, "CNPJ/CPF: ", My.Resources.Language.CNPJCPF_GERAL & ": ") & .Rows(RegistroAtual)("CNPJCPF"), Fonte_Italic, Brushes.Black, New RectangleF(e.MarginBounds.Left, Y, 300, 15))
                        e.Graphics.DrawString(IIf(IERG, "IE/RG: ", My.Resources.Language.IERG_GERAL & ": ") & .Rows(RegistroAtual)("IERG"), Fonte_Italic, Brushes.Black, New RectangleF(e.MarginBounds.Left + 310, Y, 250, 15))
                    Else
                        e.Graphics.DrawString(IIf(IERG, "IE/RG: ", My.Resources.Language.IERG_GERAL & ": ") & .Rows(RegistroAtual)("IERG"), Fonte_Italic, Brushes.Black, New RectangleF(e.MarginBounds.Left, Y, 300, 15))
                    End If

                    'DESENHA O CEP
                    Sistema.Functions.DrawStringRightAligned(e.Graphics, .Rows(RegistroAtual)("CEP"), Fonte_Italic, Brushes.Black, e.MarginBounds.Right, Y)

                    'ATUALIZA A POSIÇÃO DO CABEÇALHO
                    Y = Y + 20

                End If
            End With

            ' The address rectangle ends 20 units before the measured width of the "City / UF"
            ' text, so a long address is clipped rather than running into the right-aligned city.
            With DataSet.Tables(0)

                'HÁ ENDEREÇO OU CIDADE?
                If .Rows(RegistroAtual)("Endereco") <> String.Empty Or .Rows(RegistroAtual)("Cidade") <> String.Empty Then

                    'DEFINE A CIDADE COM ESTADO
                    Dim Cidade As String = .Rows(RegistroAtual)("Cidade") & " / " & .Rows(RegistroAtual)("UF")

                    'DESENHA O ENDEREÇO COM NÚMERO
                    e.Graphics.DrawString(.Rows(RegistroAtual)("Endereco") & ", " & .Rows(RegistroAtual)("Numero"), Fonte_Italic, Brushes.Black, New RectangleF(e.MarginBounds.Left, Y, (e.MarginBounds.Right - e.Graphics.MeasureString(Cidade, Fonte_Italic).Width - 20) - e.MarginBounds.Left, 15))

                    'DESENHA A CIDADE
                    Sistema.Functions.DrawStringRightAligned(e.Graphics, Cidade, Fonte_Italic, Brushes.Black, e.MarginBounds.Right, Y)

                    'ATUALIZA A POSIÇÃO DO CABEÇALHO
                    Y = Y + 21

                End If

            End With

            LinhaAtual = 0

            'DEFINE A PRÓXIMA FASE
            Fase = eFase.OBSERVACOES

        End Sub

        ''' <summary>
        ''' Prints one observation line per call and returns, letting PrintPage's loop call it
        ''' again. A page break between calls resumes at LinhaAtual without redrawing the heading. A
        ''' gray rule closes the last line, and contacts without observations go straight to
        ''' TELEFONES.
        ''' </summary>
        Private Sub Imprimir_Observacoes(ByVal e As PrintPageEventArgs)
            If DataSet.Tables(0).Rows(RegistroAtual)("Observacoes") <> String.Empty Then
                If Y > e.MarginBounds.Bottom - 45 Then e.HasMorePages = True : Exit Sub

                If LinhaAtual = 0 Then
                    e.Graphics.DrawLine(Pens.Gray, e.MarginBounds.Left, Y, e.MarginBounds.Right, Y)
                    Y = Y + 2
                    e.Graphics.DrawString(My.Resources.Language.OBSERVACOES.ToUpper, Fonte_Obs, Brushes.Black, e.MarginBounds.Left, Y)
                    Y = Y + 18
                    Lines = Dividir_Linhas(e)
                End If

                ' Lines are indented 40 units, matching the 40 units Dividir_Linhas subtracts from
                ' the width.
                e.Graphics.DrawString(Lines(LinhaAtual).Trim, Fonte_Obs, Brushes.Black, e.MarginBounds.Left + 40, Y)

                LinhaAtual += 1
                Y = Y + 20

                If LinhaAtual < Lines.Count Then
                    Fase = eFase.OBSERVACOES
                Else
                    e.Graphics.DrawLine(Pens.Gray, e.MarginBounds.Left, Y, e.MarginBounds.Right, Y)
                    Y += 2
                    Fase = eFase.TELEFONES
                End If
            Else
                Fase = eFase.TELEFONES
            End If
        End Sub

        ''' <summary>
        ''' Draws every consecutive row that shares the current letter and contact code, one phone
        ''' per row, then picks the next step.
        ''' </summary>
        Private Sub Imprimir_Telefone(ByVal e As PrintPageEventArgs)
            With DataSet.Tables(0)

                Do Until RegistroAtual >= .Rows.Count OrElse (IIf(.Rows(RegistroAtual)("Letra"), Strings.Left(.Rows(RegistroAtual)("Contatos.Nome"), 1).ToUpper, "*") <> LetraAtual OrElse .Rows(RegistroAtual)("Contatos.Codigo") <> ContatoAtual)

                    ' The margin width is split into thirds: the name gets a third minus 80, the
                    ' number a third minus 20, and the email a full third, right-aligned. With a
                    ' 600-unit width the name spans Left+60 to Left+180, the number Left+200 to
                    ' Left+380 and the email Left+400 to Left+600.
                    Dim largura_total As Integer = ((e.MarginBounds.Right - e.MarginBounds.Left) / 3)
                    Dim telefone_nome_total As Integer = ((largura_total) * 1) - 80
                    Dim telefone_numero_total As Integer = ((largura_total) * 1) - 20
                    Dim telefone_email_total As Integer = ((largura_total) * 1)
                    Dim bounds As Integer = 0

                    Dim linha_nome As Integer = e.Graphics.MeasureString(.Rows(RegistroAtual)("ContatosTelefones.Nome"), Fonte_Small, New SizeF(telefone_nome_total, 100)).Height + 5
                    Dim linha_numero As Integer = e.Graphics.MeasureString(.Rows(RegistroAtual)("Telefone"), Fonte_Small, New SizeF(telefone_numero_total, 100)).Height + 5
                    Dim linha_email As Integer = e.Graphics.MeasureString(.Rows(RegistroAtual)("Email"), Fonte_Small, New SizeF(telefone_email_total, 100)).Height + 5

                    ' Row height is the tallest of the three wrapped texts plus 5, never below 20;
                    ' a two-line name measuring 28 gives a 33-unit row. If that row does not fit,
                    ' the page ends with RegistroAtual and Fase unchanged, so the next page
                    ' continues this contact's phones without repeating its name.
                    bounds = Math.Max(20, Math.Max(Math.Max(linha_nome, linha_numero), linha_email))

                    'SE NÃO HOUVER ESPAÇO PARA O REGISTRO, FORÇA A IMPRESSÃO DO PRÓXIMO CONTATO
                    If Y > e.MarginBounds.Bottom - bounds Then e.HasMorePages = True : Exit Sub

                    Dim st = New StringFormat()
                    st.Trimming = StringTrimming.EllipsisCharacter

                    'ATUALIZA A CONTAGEM DO BACKGROUND
                    If Background Then
                        Using bgBrush As New SolidBrush(Background_Color)
                            e.Graphics.FillRectangle(bgBrush, New Rectangle(e.MarginBounds.Left, Y - 2, e.MarginBounds.Width, bounds))
                        End Using
                        Background = False
                    Else
                        Background = True
                    End If

                    'DESENHA O ÍCONE DO TELEFONE
                    If .Rows(RegistroAtual)("Item") = 1 Then
                        ' Item 1 gets a different icon from the contact's other phones.
                        e.Graphics.DrawImageUnscaled(My.Resources.reports_default_phone_icon_300dpi, e.MarginBounds.Left + 40, Y + 2)
                    Else
                        e.Graphics.DrawImageUnscaled(My.Resources.reports_phone_icon_300dpi, e.MarginBounds.Left + 40, Y + 1)
                    End If

                    'IMPRIME AS INFORMAÇÕES DO OBJETO
                    e.Graphics.DrawString(.Rows(RegistroAtual)("ContatosTelefones.Nome"), Fonte_Small, Brushes.Black, New RectangleF(e.MarginBounds.Left + 60, Y + 2, telefone_nome_total, 100), st)
                    e.Graphics.DrawString(.Rows(RegistroAtual)("Telefone"), Fonte_Small, Brushes.Black, New RectangleF(e.MarginBounds.Left + telefone_nome_total + 80, Y + 2, telefone_numero_total, 100), st)
                    ' Alignment changes only after the first two strings are drawn, so only the
                    ' email is right-aligned.
                    st.Alignment = StringAlignment.Far
                    e.Graphics.DrawString(.Rows(RegistroAtual)("Email"), Fonte_Small, Brushes.Black, New RectangleF(e.MarginBounds.Left + telefone_nome_total + telefone_numero_total + 100, Y + 2, telefone_email_total, 100), st)
                    st.Dispose()

                    'ATUALIZA A POSIÇÃO DO CABEÇALHO E O REGISTRO ATUAL
                    Y = Y + bounds
                    ' The row index advances only once a phone row is fully drawn.
                    RegistroAtual += 1

                Loop

                'TEM MAIS REGISTROS DO CONTATO ATUAL?
                If RegistroAtual < .Rows.Count Then

                    'A LETRA DO CONTATO SEGUINTE É IGUAL A LETRA DO CONTATO ANTERIOR?
                    If IIf(.Rows(RegistroAtual)("Letra"), Strings.Left(.Rows(RegistroAtual)("Contatos.Nome"), 1).ToUpper, "*") = LetraAtual Then
                        ' Another contact with the same letter follows on this page after a
                        ' 20-unit gap.
                        Y = Y + 20
                        Fase = eFase.CONTATO
                    Else
                        ' A new letter ends the page so the next one gets its own letter tab.
                        Fase = eFase.CONTATO
                        e.HasMorePages = True
                    End If
                Else
                    'NÃO HÁ MAIS REGISTROS, NO RELATÓRIO. LITERALMENTE.
                    'NÃO CONTA AS LINHAS BRANCAS DA FOLHA. VOCÊ ATÉ TENTOU PENSAR DIFERENTE, NÉ? Õ¬
                    Fase = eFase.FIM
                End If

            End With
        End Sub

        ''' <summary>
        ''' Wraps the contact's observations to the margin width minus 40, after replacing CR+LF
        ''' with spaces. Characters are appended until the measured text no longer fits. If the
        ''' break falls inside a word and the line holds more than 20 characters, up to 20 trailing
        ''' characters are dropped back to the last space, and x moves back by the same count so
        ''' they start the next line. For example, "of the wor" overflowing at "r" drops "wor",
        ''' which begins the next line.
        ''' </summary>
        Private Function Dividir_Linhas(ByVal e As PrintPageEventArgs) As List(Of String)
            Dim lista As New List(Of String)
            Dim observacoes As String = DataSet.Tables(0).Rows(RegistroAtual)("Observacoes").ToString.Replace(vbCrLf, Space(1))

            Dim linha As String = String.Empty
            For x = 0 To observacoes.Length - 1

                linha += observacoes(x).ToString

                If e.Graphics.MeasureString(linha, Fonte_Obs).Width < (e.MarginBounds.Right - e.MarginBounds.Left) - 40 Then Continue For

                'O CARACTERE ATUAL NÃO É ESPAÇO E A LINHA TEM MAIS DE 20 CARACTERES?
                If observacoes(x).ToString <> " " And linha.Count > 20 Then
                    For pos As Integer = linha.Count - 1 To linha.Count - 20 Step -1
                        If linha(pos) = " " Then Exit For
                        linha = linha.Remove(pos, 1)
                        x -= 1
                    Next
                End If

                lista.Add(linha)
                linha = String.Empty

            Next

            ' Text left after the last break becomes the final line.
            If linha <> String.Empty Then lista.Add(linha)

            Return lista
        End Function

    End Class
End Namespace
