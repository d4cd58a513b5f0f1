' Prints a contact report grouped by category, one page per call to PrintPage, from the rows of
' the first DataSet table. The rows are read in order, one row per phone, with category, contact
' and detail columns repeated on each row. BeginPrint resets the cursor state, then PrintPage runs
' a state machine in Fase. The state runs category heading, contact line, optional details and
' notes, then the phone rows. Each step either advances Fase or sets HasMorePages and returns, so
' the next page resumes at the same step and row.
Imports System.Drawing.Printing
Imports SIC.Objects

Namespace Reports
    Public Class ByCategorias : Inherits Relatorio
        ''' <summary>
        ''' Number of vertical slots the right-edge category tab can occupy; the margin height is
        ''' split into this many equal bands.
        ''' </summary>
        Public Const POSITION_MAX As Integer = 16
        ''' <summary>
        ''' Page number shown in the header; incremented at the end of each PrintPage.
        ''' </summary>
        Private Pagina As Integer
        ''' <summary>
        ''' Index of the row being printed; it only advances in Imprimir_Telefone, after a phone row
        ''' is drawn.
        ''' </summary>
        Private RegistroAtual As UInteger
        ''' <summary>
        ''' Heading of the category in progress; a null Descricao counts as SEM_CATEGORIA, and every
        ''' category comparison uses that same substitution.
        ''' </summary>
        Private CategoriaAtual As String
        ''' <summary>
        ''' Contatos.Codigo of the contact in progress, used to tell where its phone rows end.
        ''' </summary>
        Private ContatoAtual As UInteger
        ''' <summary>
        ''' Index into Lines of the next note line to print, so notes can continue on the next page.
        ''' </summary>
        Private LinhaAtual As UInteger
        ''' <summary>
        ''' Shading toggle for phone rows; Imprimir_Contato sets it True so each contact's first
        ''' phone row is shaded.
        ''' </summary>
        Private Background As Boolean
        ''' <summary>
        ''' Tab slot of the current category, from 1 to POSITION_MAX once a category is printed; 0
        ''' before the first one.
        ''' </summary>
        Private Position As Integer
        ''' <summary>
        ''' Current eFase step stored as a Byte; it persists between pages to resume printing.
        ''' </summary>
        Private Fase As Byte
        ''' <summary>
        ''' Wrapped note lines of the current contact, filled by Dividir_Linhas when LinhaAtual is
        ''' 0.
        ''' </summary>
        Private Lines As List(Of String)
        Enum eFase As Byte
            CATEGORIA
            CONTATO
            DETALHES
            OBSERVACOES
            TELEFONES
            FIM
        End Enum

        ''' <summary>
        ''' Keeps the layout choices in base-class members: Tipo picks the basic or detailed layout,
        ''' and the two flags choose fixed "CNPJ/CPF"/"IE/RG" labels instead of the localized
        ''' generic ones.
        ''' </summary>
        Public Sub New(Tipo As eTipo, CNPJCPF As Boolean, IERG As Boolean)
            Me.Tipo = Tipo
            Me.CNPJCPF = CNPJCPF
            Me.IERG = IERG
        End Sub

        Public Overrides Sub BeginPrint(ByRef sender As Object, ByRef e As System.Drawing.Printing.PrintEventArgs)
            ' Resets the cursor so each print run, such as a preview followed by a real print,
            ' starts from the first row and the first tab slot.
            Fase = eFase.CATEGORIA
            Pagina = 1
            RegistroAtual = 0
            CategoriaAtual = String.Empty
            ContatoAtual = 0
            Position = 0
        End Sub

        Public Overrides Sub PrintPage(ByRef sender As Object, ByRef e As System.Drawing.Printing.PrintPageEventArgs)
            Imprimir_Cabecalho(e)
            ' Content starts 100 units below the top margin, under the header block.
            Y = e.MarginBounds.Top + 100
            'Quando não existir dados ignorar processamento
            With DataSet.Tables(0)
                ' With no rows, HasMorePages stays False, so a single page with only the header is
                ' printed.
                If .Rows.Count = 0 Then
                    Exit Sub
                End If
            End With
            Imprimir_Borda(e)
            ' When resuming mid-category on a new page, the column sub-header is repeated; in the
            ' CATEGORIA step Imprimir_Categoria prints it instead.
            If Fase <> eFase.CATEGORIA Then Imprimir_SubCabecalho(e)
            ' Each step returns after one unit of work, and the loop ends when a step signals a
            ' page break or the data runs out.
            While (Fase <> eFase.FIM) AndAlso (Not e.HasMorePages)
                Select Case Fase
                    Case eFase.CATEGORIA
                        Imprimir_Categoria(e)
                    Case eFase.CONTATO
                        Imprimir_Contato(e)
                    Case eFase.DETALHES
                        Imprimir_Detalhes(e)
                    Case eFase.OBSERVACOES
                        Imprimir_Observacoes(e)
                    Case eFase.TELEFONES
                        Imprimir_Telefone(e)
                    Case eFase.FIM
                        Exit While
                End Select
            End While
            ' Runs even on a page break, so the next page's header shows the next number.
            Pagina += 1
        End Sub

        Private Sub Imprimir_Cabecalho(ByRef e As System.Drawing.Printing.PrintPageEventArgs)
            e.Graphics.DrawImageUnscaled(My.Resources.reports_logo, e.MarginBounds.Left, e.MarginBounds.Top)
            e.Graphics.DrawString(My.Resources.Language.RELATORIO_CONTATOS, CType(Fonte_Titulo, Font), Brushes.Navy, e.MarginBounds.Left + 70, e.MarginBounds.Top + 7)

            e.Graphics.DrawString("AlreTia PRO 2015.0.8", CType(Fonte_Cabecalho, Font), Brushes.Black, e.MarginBounds.Left + 70, e.MarginBounds.Top + 32)

            ' The page number is padded to two digits, for example page 3 prints as "03".
            Sistema.Functions.DrawStringRightAligned(e.Graphics, _
                My.Resources.Language.PAGINA & " " & Format(Pagina, "00"), Fonte_Cabecalho, Brushes.Black, CType(e.MarginBounds.Right, Single), e.MarginBounds.Top + 8)

            Sistema.Functions.DrawStringRightAligned(e.Graphics, _
                FormatDateTime(DateTime.Now, DateFormat.ShortDate) & " " & FormatDateTime(DateTime.Now, DateFormat.LongTime), Fonte_Cabecalho, Brushes.Black, CType(e.MarginBounds.Right, Single), e.MarginBounds.Top + 32)
        End Sub

        Private Sub Imprimir_Borda(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
            Dim Height As Integer = 0
            Dim Top As Integer = 0
            Dim Rectangle As Rectangle
            Dim Cor As Categoria.eCor

            ' Each tab band is one sixteenth of the margin height, for example 1000 / 16 gives
            ' 62.5, rounded by CInt.
            Height = CInt(e.MarginBounds.Height / POSITION_MAX)
            ' In the CATEGORIA step Position has not yet been advanced, so the next slot is used:
            ' Position 0 gives slot 1, and Position 16 wraps to 16 Mod 16 + 1 = 1. Otherwise the
            ' current slot is reused.
            Top = e.MarginBounds.Top + (Height * (If(Fase = eFase.CATEGORIA, Position Mod POSITION_MAX + 1, Position) - 1))

            With DataSet.Tables(0)
                ' Rows with Categoria 0 use tile colour 0; other rows use their Cor value cast to
                ' Byte as the index into Sistema.Tiles.
                If .Rows(CInt(RegistroAtual))("Categoria") = 0 Then
                    Cor = 0
                Else
                    Cor = CType(.Rows(CInt(RegistroAtual))("Cor"), Byte)
                End If
            End With
            ' The tab starts 20 units left of the page's right edge and is 40 wide, so half of it
            ' lies past the edge.
            Rectangle = New Rectangle(e.PageBounds.Right - 20, Top, 40, Height)
            Using Pincel As New SolidBrush(Color.FromArgb(255, Sistema.Tiles(Cor).R, Sistema.Tiles(Cor).G, Sistema.Tiles(Cor).B))
                e.Graphics.FillRectangle(Pincel, Rectangle)
            End Using
        End Sub

        Private Sub Imprimir_Categoria(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
            With DataSet.Tables(0)
                ' The heading is only drawn when the category changes; the sub-header and the move
                ' to CONTATO happen either way.
                If CategoriaAtual <> IIf(.Rows(CInt(RegistroAtual))("Descricao") Is DBNull.Value, My.Resources.Language.SEM_CATEGORIA, .Rows(CInt(RegistroAtual))("Descricao")) Then
                    CategoriaAtual = IIf(.Rows(CInt(RegistroAtual))("Descricao") Is DBNull.Value, My.Resources.Language.SEM_CATEGORIA, .Rows(CInt(RegistroAtual))("Descricao"))

                    Position += 1
                    ' Slots cycle 1 to POSITION_MAX, so the seventeenth category reuses slot 1.
                    If Position > POSITION_MAX Then Position = 1

                    Using Fonte As New Font("Arial", 12, FontStyle.Bold)
                        e.Graphics.DrawString(CategoriaAtual, Fonte, Brushes.Black, e.MarginBounds.Left, Y)
                    End Using
                    Y += 22

                    e.Graphics.DrawLine(Pens.Black, e.MarginBounds.Left, Y, e.MarginBounds.Right, Y)
                    Y += 2
                End If
                Imprimir_SubCabecalho(e)

                Fase = eFase.CONTATO
            End With
        End Sub

        Private Sub Imprimir_SubCabecalho(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
            Using Pincel As New SolidBrush(Text_Color)
                e.Graphics.DrawString(My.Resources.Language.NOME.ToUpper, CType(Fonte_Bold, Font), Pincel, e.MarginBounds.Left, Y)
                Sistema.Functions.DrawStringRightAligned(e.Graphics, My.Resources.Language.DATA_NASCIMENTO.ToUpper, Fonte_Bold, Pincel, _
                    e.MarginBounds.Right, Y)
            End Using
            Y += 18

            e.Graphics.DrawLine(Pens.Black, e.MarginBounds.Left, Y, e.MarginBounds.Right, Y)
            Y += 4
        End Sub

        Private Sub Imprimir_Contato(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
            With DataSet.Tables(0)
                ' A contact line needs 45 units of room; otherwise the step stays at CONTATO and
                ' the same contact starts the next page.
                If Y > e.MarginBounds.Bottom - 45 Then
                    e.HasMorePages = True
                    Exit Sub
                End If

                ContatoAtual = CUInt(.Rows(CInt(RegistroAtual))("Contatos.Codigo"))
                Background = True

                ' The name is clipped to a 15-high box that leaves 270 units on the right for the
                ' birth date.
                e.Graphics.DrawString(CType(.Rows(CInt(RegistroAtual))("Contatos.Nome"), String), CType(Fonte_Bold, Font), Brushes.Black, New RectangleF(e.MarginBounds.Left, Y, e.MarginBounds.Width - 270, 15))
                If Not .Rows(CInt(RegistroAtual))("DataNascimento") Is DBNull.Value Then
                    Sistema.Functions.DrawStringRightAligned(e.Graphics, _
                        Format(.Rows(CInt(RegistroAtual))("DataNascimento"), My.Resources.Language.DATE_FORMAT), Fonte_Bold, Brushes.Black, e.MarginBounds.Right, Y)
                End If

                Y += 20

                ' BASICO skips straight to the phones; DETALHADO prints documents, address and
                ' notes first.
                Select Case Tipo
                    Case eTipo.BASICO
                        Fase = eFase.TELEFONES
                    Case eTipo.DETALHADO
                        Fase = eFase.DETALHES
                End Select

            End With
        End Sub

        Private Sub Imprimir_Detalhes(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
            With DataSet.Tables(0)
                ' The room check is only made when at least one detail line will be drawn, so an
                ' empty detail block never forces a page break.
                If (.Rows(CInt(RegistroAtual))("CNPJCPF") <> String.Empty) Or (.Rows(CInt(RegistroAtual))("IERG") <> String.Empty) Or _
                    (.Rows(CInt(RegistroAtual))("Endereco") <> String.Empty) Or (.Rows(CInt(RegistroAtual))("Cidade") <> String.Empty) Then

                    If Y > e.MarginBounds.Bottom - 45 Then
                        e.HasMorePages = True
                        Exit Sub
                    End If
                End If

                ' The document line gets a shaded 20-high band starting 2 units above Y.
                If (.Rows(CInt(RegistroAtual))("CNPJCPF") <> String.Empty) Or (.Rows(CInt(RegistroAtual))("IERG") <> String.Empty) Then
                    Using Fundo As New SolidBrush(Background_Color)
                        e.Graphics.FillRectangle(Fundo, _
                            New Rectangle(e.MarginBounds.Left, CInt(Y - 2), e.MarginBounds.Width, 20))
                    End Using

                    ' With a CNPJCPF value both labels are drawn side by side, IE/RG at 310 units
                    ' from the left; without it only IE/RG is drawn, at the left margin.
                    If .Rows(CInt(RegistroAtual))("CNPJCPF") <> String.Empty Then
                        e.Graphics.DrawString(IIf(CNPJCPF = True, "CNPJ/CPF: ", My.Resources.Language.CNPJCPF_GERAL & ": ") & .Rows(CInt(RegistroAtual))("CNPJCPF"), CType(Fonte_Italic, Font), Brushes.Black, New RectangleF(e.MarginBounds.Left, Y, 300, 15))
                        e.Graphics.DrawString(IIf(IERG = True, "IE/RG: ", My.Resources.Language.IERG_GERAL & ": ") & .Rows(CInt(RegistroAtual))("IERG"), CType(Fonte_Italic, Font), Brushes.Black, New RectangleF(e.MarginBounds.Left + 310, Y, 250, 15))
                    Else
                        e.Graphics.DrawString(IIf(IERG = True, "IE/RG: ", My.Resources.Language.IERG_GERAL & ": ") & .Rows(CInt(RegistroAtual))("IERG"), CType(Fonte_Italic, Font), Brushes.Black, New RectangleF(e.MarginBounds.Left, Y, 300, 15))
                    End If

                    ' CEP is right-aligned on the same line as the documents.
                    Sistema.Functions.DrawStringRightAligned(e.Graphics, CType(.Rows(CInt(RegistroAtual))("CEP"), String), Fonte_Italic, Brushes.Black, CType(e.MarginBounds.Right, Single), Y)
                    Y += 20
                End If

                If (.Rows(CInt(RegistroAtual))("Endereco") <> String.Empty) Or .Rows(CInt(RegistroAtual))("Cidade") <> String.Empty Then
                    Dim Local As String

                    Local = .Rows(CInt(RegistroAtual))("Cidade") & " / " & .Rows(CInt(RegistroAtual))("UF")

                    ' The address box ends 20 units before the right-aligned "Cidade / UF" text.
                    ' For example, with margins 100 to 800 and a 150-wide Local, the width is 800
                    ' - 150 - 20 - 100 = 530.
                    e.Graphics.DrawString(.Rows(CInt(RegistroAtual))("Endereco") & ", " & .Rows(CInt(RegistroAtual))("Numero"), CType(Fonte_Italic, Font), Brushes.Black, New RectangleF(e.MarginBounds.Left, Y, (e.MarginBounds.Right - e.Graphics.MeasureString(Local, CType(Fonte_Italic, Font)).Width - 20) - e.MarginBounds.Left, 15))
                    Sistema.Functions.DrawStringRightAligned(e.Graphics, Local, Fonte_Italic, Brushes.Black, CType(e.MarginBounds.Right, Single), Y)
                    Y += 21
                End If

            End With

            ' Resets the note cursor so Imprimir_Observacoes wraps the notes afresh for this
            ' contact.
            LinhaAtual = 0
            Fase = eFase.OBSERVACOES
        End Sub

        Private Sub Imprimir_Observacoes(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
            If DataSet.Tables(0).Rows(CInt(RegistroAtual))("Observacoes") <> String.Empty Then
                ' Only one note line is drawn per call, so the room check runs before every line
                ' and long notes can split across pages.
                If Y > e.MarginBounds.Bottom - 45 Then
                    e.HasMorePages = True
                    Exit Sub
                End If

                ' The separator, title and line wrapping are done once per contact; on a resumed
                ' page the stored Lines are reused.
                If LinhaAtual = 0 Then
                    e.Graphics.DrawLine(Pens.Gray, e.MarginBounds.Left, Y, e.MarginBounds.Right, Y)
                    Y += 2

                    e.Graphics.DrawString(My.Resources.Language.OBSERVACOES.ToUpper, CType(Fonte_Obs, Font), Brushes.Black, e.MarginBounds.Left, Y)
                    Y += 18

                    Lines = Dividir_Linhas(e)
                End If

                ' Lines are trimmed because Dividir_Linhas keeps the breaking space at the end of
                ' a line.
                e.Graphics.DrawString(Lines.Item(CInt(LinhaAtual)).Trim, CType(Fonte_Obs, Font), Brushes.Black, e.MarginBounds.Left + 40, Y)
                LinhaAtual += 1
                Y += 20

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

        Private Sub Imprimir_Telefone(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
            With DataSet.Tables(0)
                ' Draws consecutive rows while category and contact match the current ones; the
                ' contact's own row is the first phone row.
                Do While (RegistroAtual < .Rows.Count)
                    If IIf(.Rows(CInt(RegistroAtual))("Descricao") Is DBNull.Value, My.Resources.Language.SEM_CATEGORIA, .Rows(CInt(RegistroAtual))("Descricao")) <> CategoriaAtual OrElse _
                        .Rows(CInt(RegistroAtual))("Contatos.Codigo") <> ContatoAtual Then

                        Exit Do
                    End If

                    ' The width is split into thirds for name, number and email. For example, with
                    ' width 600: Base 200, so widths are 120, 180 and 200, at x offsets 60, 200
                    ' and 400.
                    Dim Base As Integer = CInt((e.MarginBounds.Right - e.MarginBounds.Left) / 3)
                    Dim Width_1 As Integer = CInt(Base * (1.0 / 1) - 80)
                    Dim Width_2 As Integer = CInt(Base * (1.0 / 1) - 20)
                    Dim Width_3 As Integer = CInt(Base * (1.0 / 1))
                    Dim Height As Integer = 0

                    ' The row height is the tallest of the three wrapped texts plus 5, at least
                    ' 20, and each text is measured in a box up to 100 high.
                    Height = CInt(Math.Max(20, Math.Max(Math.Max(e.Graphics.MeasureString(CType(.Rows(CInt(RegistroAtual))("ContatosTelefones.Nome"), String), CType(Fonte_Small, Font), New SizeF(Width_1, 100)).Height + 5, e.Graphics.MeasureString(CType(.Rows(CInt(RegistroAtual))("Telefone"), String), CType(Fonte_Small, Font), New SizeF(Width_2, 100)).Height + 5), _
                        e.Graphics.MeasureString(CType(.Rows(CInt(RegistroAtual))("Email"), String), CType(Fonte_Small, Font), New SizeF(Width_3, 100)).Height + 5)))
                    ' If the row does not fit, the step stays at TELEFONES with RegistroAtual on
                    ' this row, so it is printed first on the next page.
                    If Y > e.MarginBounds.Bottom - Height Then
                        e.HasMorePages = True
                        Exit Sub
                    End If
                    Dim Formatacao As New StringFormat

                    Formatacao.Trimming = StringTrimming.EllipsisCharacter

                    ' Shading alternates row by row, starting shaded for each contact.
                    If Background = True Then
                        Using Fundo As New SolidBrush(Background_Color)
                            e.Graphics.FillRectangle(Fundo, New Rectangle(e.MarginBounds.Left, CInt(Y - 2), e.MarginBounds.Width, Height))
                        End Using
                        Background = False
                    Else
                        Background = True
                    End If

                    ' Rows with Item = 1 get the default-phone icon; all others get the plain
                    ' phone icon.
                    If .Rows(CInt(RegistroAtual))("Item") = 1 Then
                        e.Graphics.DrawImageUnscaled(My.Resources.reports_default_phone_icon_300dpi, e.MarginBounds.Left + 40, CInt(Y + 2))
                    Else
                        e.Graphics.DrawImageUnscaled(My.Resources.reports_phone_icon_300dpi, e.MarginBounds.Left + 40, CInt(Y + 1))
                    End If

                    e.Graphics.DrawString(CType(.Rows(CInt(RegistroAtual))("ContatosTelefones.Nome"), String), CType(Fonte_Small, Font), Brushes.Black, New RectangleF(e.MarginBounds.Left + 60, Y + 2, Width_1, 100), Formatacao)
                    e.Graphics.DrawString(CType(.Rows(CInt(RegistroAtual))("Telefone"), String), CType(Fonte_Small, Font), Brushes.Black, New RectangleF(e.MarginBounds.Left + Width_1 + 80, Y + 2, Width_2, 100), Formatacao)
                    ' Alignment is set after the first two texts, so only the email is
                    ' right-aligned within its column.
                    Formatacao.Alignment = StringAlignment.Far
                    e.Graphics.DrawString(CType(.Rows(CInt(RegistroAtual))("Email"), String), CType(Fonte_Small, Font), Brushes.Black, New RectangleF(e.MarginBounds.Left + Width_1 + Width_2 + 100, Y + 2, Width_3, 100), Formatacao)

                    Y += Height
                    RegistroAtual += 1
                Loop

                If (RegistroAtual < .Rows.Count) Then
                    ' The next row starts another contact in the same category, so the step
                    ' returns to CONTATO after a 20-unit gap.
                    If IIf(.Rows(CInt(RegistroAtual))("Descricao") Is DBNull.Value, My.Resources.Language.SEM_CATEGORIA, .Rows(CInt(RegistroAtual))("Descricao")) = CategoriaAtual Then
                        Y += 20

                        Fase = eFase.CONTATO
                    Else
                        ' A new category forces a page break, so each category starts on its own
                        ' page with its own tab slot.
                        Fase = eFase.CATEGORIA

                        e.HasMorePages = True
                    End If
                Else
                    ' All rows are printed, which ends the PrintPage loop and the document.
                    Fase = eFase.FIM
                End If
            End With
        End Sub

        Private Function Dividir_Linhas(e As PrintPageEventArgs) As List(Of String)
            Dim Lines As New List(Of String)
            ' Line breaks in the notes become spaces, so wrapping depends only on measured width.
            Dim Source As String = DataSet.Tables(0).Rows(CInt(RegistroAtual))("Observacoes").ToString.Replace(vbNewLine, Space(1))
            Dim Line As String = String.Empty

            For Counter As Integer = 0 To Source.Length - 1
                Line &= Source(Counter).ToString

                ' The limit is the margin width minus the 40-unit indent used when note lines are
                ' drawn.
                If (e.Graphics.MeasureString(Line, CType(Fonte_Obs, Font)).Width) >= (e.MarginBounds.Right - e.MarginBounds.Left) - 40 Then
                    ' When a word is cut, up to 20 trailing characters are removed back to a
                    ' space, and Counter is stepped back once per removed character so they are
                    ' read again. For example, cutting at the last letter of "barbaz" removes six
                    ' characters, and the next line starts again at its "b".
                    If ((Source(Counter).ToString <> " ") And (Line.Count > 20)) Then
                        For InternalCounter As Integer = (Line.Count - 1) To (Line.Count - 20) Step -1
                            If (Line.Chars(InternalCounter) = " ") Then Exit For
                            Line = Line.Remove(InternalCounter, 1)
                            Counter -= 1
                        Next InternalCounter
                    End If
                    Lines.Add(Line)
                    Line = String.Empty
                End If
            Next Counter

            ' Any remaining text shorter than the limit becomes the last line; empty input gives
            ' an empty list.
            If (Line <> String.Empty) Then Lines.Add(Line)

            Return Lines
        End Function
    End Class
End Namespace
