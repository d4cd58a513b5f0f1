' Prints the birthday report as a state machine that runs across print pages. BeginPrint resets
' the shared cursors, and PrintPage calls one Imprimir_ step at a time, chosen by Fase, until a
' step sets HasMorePages or the data runs out. Each step writes its output at the shared vertical
' position Y and moves the phase on. A step that lacks room returns with the phase unchanged, so
' the next page repeats it. The table holds one row per phone, and consecutive rows with the same
' month and contact code are printed as one contact.
Imports System.Drawing

Namespace Reports
Public Class Aniversariantes
    Inherits Relatorio

#Region " Enums "

    ''' <summary>
    ''' Phases of the per-page state machine. Fase stores them as a Byte and PrintPage dispatches on
    ''' it.
    ''' </summary>
    Public Enum eFase As Byte
        MES = 0
        CONTATO = 1
        DETALHES = 2
        OBSERVACOES = 3
        TELEFONES = 4
        FIM = 5
    End Enum

#End Region

#Region " Atributos "

    Private Pagina As Integer
    ''' <summary>
    ''' Index of the table row being printed. Only Imprimir_Telefone advances it, one phone row at a
    ''' time.
    ''' </summary>
    Private RegistroAtual As UInteger
    ''' <summary>
    ''' Month of the group being printed. Zero after BeginPrint, so the first row always prints a
    ''' month title.
    ''' </summary>
    Private MesAtual As Byte
    ''' <summary>
    ''' Contact code from the first row of the current contact. Imprimir_Telefone keeps consuming
    ''' rows while they match it.
    ''' </summary>
    Private ContatoAtual As UInteger
    ''' <summary>
    ''' Index into Lines of the next observation line. It persists across pages so a long note can
    ''' continue on the next page.
    ''' </summary>
    Private LinhaAtual As UInteger
    ''' <summary>
    ''' Toggles per phone row so rows are shaded alternately. Imprimir_Contato sets it to True, so
    ''' each contact's first phone row is shaded.
    ''' </summary>
    Private Background As Boolean
    Private Fase As Byte
    Private Lines As List(Of String)
    ''' <summary>
    ''' True when Imprimir_Detalhes drew a block that ends in a separator line. Imprimir_Observacoes
    ''' then skips its own top line.
    ''' </summary>
    Private Detalhes As Boolean

#End Region

#Region " Construtores "

    ''' <summary>
    ''' Tipo picks the basic layout (phones only) or the detailed one (details and observations).
    ''' CNPJCPF and IERG choose literal field labels over the localized generic ones.
    ''' </summary>
    Public Sub New(ByVal Tipo As eTipo, ByVal CNPJCPF As Boolean, ByVal IERG As Boolean)
        Me.Tipo = Tipo
        Me.CNPJCPF = CNPJCPF
        Me.IERG = IERG
    End Sub

#End Region

#Region " Subs "

    ''' <summary>
    ''' Resets the cursors for each print job, so printing the same object again starts from row 0
    ''' and page 1.
    ''' </summary>
    Public Overrides Sub BeginPrint(ByRef sender As Object, ByRef e As Printing.PrintEventArgs)

        Fase = eFase.MES
        Pagina = 1
        RegistroAtual = 0
        MesAtual = 0
        ContatoAtual = 0
    End Sub
    ''' <summary>
    ''' Each pass prints the page header, leaves room below it, then runs phase steps until one asks
    ''' for a new page or the FIM phase is reached.
    ''' </summary>
    Public Overrides Sub PrintPage(ByRef sender As Object, ByRef e As Printing.PrintPageEventArgs)
        Imprimir_Cabecalho(e)
        Y = e.MarginBounds.Top + 100
        ' Returns before Imprimir_Borda, which reads row RegistroAtual and would fail on an empty
        ' table.
        If DataSet.Tables(0).Rows.Count = 0 Then Exit Sub
        Imprimir_Borda(e)
        ' A page that resumes mid-month gets the column headings again. A page that starts at the
        ' MES phase gets them from Imprimir_Mes instead.
        If Not Fase = eFase.MES Then Imprimir_SubCabecalho(e)
        ' HasMorePages doubles as the loop exit. Each step sets it when the page is full or when a
        ' new month must start on a fresh page.
        Do While e.HasMorePages = False
            Select Case Fase
                Case eFase.MES : Imprimir_Mes(e)
                Case eFase.CONTATO : Imprimir_Contato(e)
                Case eFase.DETALHES : Call Imprimir_Detalhes(e)
                Case eFase.OBSERVACOES : Call Imprimir_Observacoes(e)
                Case eFase.TELEFONES : Call Imprimir_Telefone(e)
                Case eFase.FIM : Exit Do
            End Select
        Loop
        ' Incremented after printing, so the header of the next page shows the next number.
        Pagina += 1
    End Sub

#Region " Subs Imprimir "

    Private Sub Imprimir_Cabecalho(ByRef e As System.Drawing.Printing.PrintPageEventArgs)
        e.Graphics.DrawImageUnscaled(My.Resources.Reports_Logo, e.MarginBounds.Left, e.MarginBounds.Top)
        e.Graphics.DrawString(My.Resources.Language.RELATORIO_ANIVERSARIANTES, Fonte_Titulo, Brushes.Navy, e.MarginBounds.Left + 70, e.MarginBounds.Top + 7)
        e.Graphics.DrawString("AlreTia PRO 2015.0.8", Fonte_Cabecalho, Brushes.Black, e.MarginBounds.Left + 70, e.MarginBounds.Top + 32)
        ' The page number is padded to two digits, for example page 3 prints as 03.
        Sistema.Functions.DrawStringRightAligned(e.Graphics, My.Resources.Language.PAGINA & " " & Format(Pagina, "00"), Fonte_Cabecalho, Brushes.Black, e.MarginBounds.Right, e.MarginBounds.Top + 8)
        Sistema.Functions.DrawStringRightAligned(e.Graphics, FormatDateTime(Date.Now(), DateFormat.ShortDate) & " " & FormatDateTime(Date.Now(), DateFormat.LongTime), Fonte_Cabecalho, Brushes.Black, e.MarginBounds.Right, e.MarginBounds.Top + 32)
    End Sub
    ''' <summary>
    ''' Draws a month tab on the right page edge, placed in one of twelve equal vertical slots. For
    ''' example, with a margin height of 900 each slot is 75 high, and month 3 starts 150 below the
    ''' top margin.
    ''' </summary>
    Private Sub Imprimir_Borda(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim Fonte_Titulo As New Font("Tahoma", 12, FontStyle.Bold)
        Dim Fonte_SubTitulo As New Font("Tahoma", 10, FontStyle.Bold)
        Dim Brush_Sombreamento As New SolidBrush(Background_Letra)
        Dim Height As Integer = 0
        Dim Top As Integer = 0
        ' Uses the month of the current row, which is the month whose contacts this page is
        ' printing.
        Dim Mes As Integer = Month(DataSet.Tables(0).Rows(RegistroAtual)("DataNascimento"))
        Height = e.MarginBounds.Height / 12
        Top = e.MarginBounds.Top + (Height * (Mes - 1))
        ' Slots 40 or less high are too small for the two text lines, so no tab is drawn.
        If Height > 40 Then
            e.Graphics.FillRectangle(Brush_Sombreamento, New Rectangle(e.PageBounds.Right - 40, Top, 40, Height))
            Sistema.Functions.DrawStringCenterAligned(e.Graphics, Format(Mes, "00"), Fonte_Titulo, Brushes.White, e.PageBounds.Right - 38, e.PageBounds.Right, Top + (Height / 2) - 15)
            Sistema.Functions.DrawStringCenterAligned(e.Graphics, Left(MonthName(Mes, True).ToUpper, 3), Fonte_SubTitulo, Brushes.White, e.PageBounds.Right - 38, e.PageBounds.Right, Top + (Height / 2) + 2)
        End If
        Fonte_Titulo.Dispose()
        Fonte_SubTitulo.Dispose()
        Brush_Sombreamento.Dispose()
    End Sub
    Private Sub Imprimir_Mes(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        With DataSet.Tables(0)
            ' The title is printed only when the month changes. After BeginPrint, MesAtual is 0,
            ' so the first month always gets one.
            If Not MesAtual = Month(.Rows(RegistroAtual)("DataNascimento")) Then
                MesAtual = Month(.Rows(RegistroAtual)("DataNascimento"))
                e.Graphics.DrawString(Sistema.Functions.Mes(MesAtual), New Font("Arial", 12, FontStyle.Bold), Brushes.Black, e.MarginBounds.Left, Y)
                Y += 22
                e.Graphics.DrawLine(Pens.Black, e.MarginBounds.Left, Y, e.MarginBounds.Right, Y)
                Y += 2
            End If
            Imprimir_SubCabecalho(e)
            Fase = eFase.CONTATO
        End With
    End Sub
    Private Sub Imprimir_SubCabecalho(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim Brush_Texto As New SolidBrush(Text_Color)
        e.Graphics.DrawString(My.Resources.Language.NOME.ToUpper, Fonte_Bold, Brush_Texto, e.MarginBounds.Left, Y)
        Sistema.Functions.DrawStringRightAligned(e.Graphics, My.Resources.Language.DATA_NASCIMENTO.ToUpper, Fonte_Bold, Brush_Texto, e.MarginBounds.Right - 200, Y)
        Sistema.Functions.DrawStringRightAligned(e.Graphics, My.Resources.Language.CATEGORIA.ToUpper, Fonte_Bold, Brush_Texto, e.MarginBounds.Right, Y)
        Brush_Texto.Dispose()
        Y += 18
        e.Graphics.DrawLine(Pens.Black, e.MarginBounds.Left, Y, e.MarginBounds.Right, Y)
        Y += 2
    End Sub
    Private Sub Imprimir_Contato(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        With DataSet.Tables(0)
            ' Returns with the phase still CONTATO when fewer than 45 units remain, so the contact
            ' is printed at the top of the next page.
            If Y > e.MarginBounds.Bottom - 45 Then
                e.HasMorePages = True
                Exit Sub
            End If
            ' Reads the contact code but does not advance RegistroAtual. This contact's first
            ' phone row is printed later by Imprimir_Telefone.
            ContatoAtual = .Rows(RegistroAtual)("Contatos.Codigo")
            Background = True
            Dim Formato As New StringFormat
            Formato.Trimming = StringTrimming.EllipsisCharacter
            Formato.FormatFlags += StringFormatFlags.NoWrap
            Formato.Alignment = StringAlignment.Far
            e.Graphics.DrawString(.Rows(RegistroAtual)("Contatos.Nome"), Fonte_Bold, Brushes.Black, New RectangleF(e.MarginBounds.Left, Y, e.MarginBounds.Width - 270, 15))
            Sistema.Functions.DrawStringRightAligned(e.Graphics, Format(.Rows(RegistroAtual)("DataNascimento"), My.Resources.Language.DATE_FORMAT), Fonte_Bold, Brushes.Black, e.MarginBounds.Right - 200, Y)
            ' A null category prints the localized "no category" text. The Far alignment and
            ' ellipsis trimming keep long categories inside the 200-wide right column.
            e.Graphics.DrawString(IIf(.Rows(RegistroAtual)("Descricao") Is DBNull.Value, My.Resources.Language.SEM_CATEGORIA, .Rows(RegistroAtual)("Descricao")), Fonte_Bold, Brushes.Black, New RectangleF(e.MarginBounds.Right - 200, Y, 200, 20), Formato)
            Formato.Dispose()
            Y += 20
            ' BASICO goes straight to the phones. DETALHADO passes through details and
            ' observations first.
            Select Case Tipo
                Case eTipo.BASICO : Fase = eFase.TELEFONES
                Case eTipo.DETALHADO : Fase = eFase.DETALHES
            End Select
        End With
    End Sub
    Private Sub Imprimir_Detalhes(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        With DataSet.Tables(0)
            ' The block is printed only when at least one of the four fields is not empty.
            ' Otherwise Detalhes is cleared and only the phase moves on.
            If .Rows(RegistroAtual)("CNPJCPF") <> String.Empty Or .Rows(RegistroAtual)("IERG") <> String.Empty Or .Rows(RegistroAtual)("Endereco") <> String.Empty Or .Rows(RegistroAtual)("Cidade") <> String.Empty Then
                Detalhes = True
                ' Detalhes is already set when the page break happens. Because the phase stays
                ' DETALHES, the next page re-evaluates the whole block.
                If Y > e.MarginBounds.Bottom - 45 Then
                    e.HasMorePages = True
                    Exit Sub
                End If
                e.Graphics.DrawLine(Pens.LightGray, e.MarginBounds.Left, Y, e.MarginBounds.Right, Y)
                Y += 2
                If .Rows(RegistroAtual)("CNPJCPF") <> String.Empty Or .Rows(RegistroAtual)("IERG") <> String.Empty Then
                    ' With a CNPJ/CPF value, the IE/RG field moves to a second column 310 to the
                    ' right. Otherwise IE/RG takes the first column.
                    If .Rows(RegistroAtual)("CNPJCPF") <> String.Empty Then
                        e.Graphics.DrawString(IIf(CNPJCPF, "CNPJ/CPF: ", My.Resources.Language.CNPJCPF_GERAL & ": ") & .Rows(RegistroAtual)("CNPJCPF"), Fonte_Italic, Brushes.Black, New RectangleF(e.MarginBounds.Left, Y, 300, 15))
                        e.Graphics.DrawString(IIf(IERG, "IE/RG: ", My.Resources.Language.IERG_GERAL & ": ") & .Rows(RegistroAtual)("IERG"), Fonte_Italic, Brushes.Black, New RectangleF(e.MarginBounds.Left + 310, Y, 250, 15))
                    Else
                        e.Graphics.DrawString(IIf(IERG, "IE/RG: ", My.Resources.Language.IERG_GERAL & ": ") & .Rows(RegistroAtual)("IERG"), Fonte_Italic, Brushes.Black, New RectangleF(e.MarginBounds.Left, Y, 300, 15))
                    End If
                    Sistema.Functions.DrawStringRightAligned(e.Graphics, "CEP: " & .Rows(RegistroAtual)("CEP"), Fonte_Italic, Brushes.Black, e.MarginBounds.Right, Y)
                    Y += 18
                End If
                If .Rows(RegistroAtual)("Endereco") <> String.Empty Or .Rows(RegistroAtual)("Cidade") <> String.Empty Then
                    Dim Texto As String = .Rows(RegistroAtual)("Cidade") & " / " & .Rows(RegistroAtual)("UF")
                    ' The address rectangle ends 20 units before the measured width of the
                    ' right-aligned city/state text, so the two never overlap.
                    e.Graphics.DrawString(.Rows(RegistroAtual)("Endereco") & ", " & .Rows(RegistroAtual)("Numero"), Fonte_Italic, Brushes.Black, New RectangleF(e.MarginBounds.Left, Y, (e.MarginBounds.Right - e.Graphics.MeasureString(Texto, Fonte_Italic).Width - 20) - e.MarginBounds.Left, 15))
                    Sistema.Functions.DrawStringRightAligned(e.Graphics, Texto, Fonte_Italic, Brushes.Black, e.MarginBounds.Right, Y)
                    Y += 21
                End If
                e.Graphics.DrawLine(Pens.LightGray, e.MarginBounds.Left, Y, e.MarginBounds.Right, Y)
                Y += 2
            Else
                Detalhes = False
            End If
            ' Resets the line cursor here, so each contact's observations start from their first
            ' line.
            LinhaAtual = 0
            Fase = eFase.OBSERVACOES
        End With
    End Sub
    ''' <summary>
    ''' Prints one wrapped observation line per call. The loop in PrintPage can therefore break the
    ''' page between any two lines.
    ''' </summary>
    Private Sub Imprimir_Observacoes(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        If DataSet.Tables(0).Rows(RegistroAtual)("Observacoes") <> String.Empty Then
            If Y > e.MarginBounds.Bottom - 45 Then
                e.HasMorePages = True
                Exit Sub
            End If
            ' Only the first call for a contact prints the heading and splits the text. Calls
            ' after a page break reuse Lines.
            If LinhaAtual = 0 Then
                If Not Detalhes Then
                    e.Graphics.DrawLine(Pens.LightGray, e.MarginBounds.Left, Y, e.MarginBounds.Right, Y)
                    Y += 2
                End If
                e.Graphics.DrawString(My.Resources.Language.OBSERVACOES.ToUpper, Fonte_Obs, Brushes.Black, e.MarginBounds.Left, Y)
                Y += 18
                Lines = Dividir_Linhas(e)
            End If
            e.Graphics.DrawString(Lines(LinhaAtual).Trim, Fonte_Obs, Brushes.Black, e.MarginBounds.Left + 40, Y)
            LinhaAtual += 1
            Y += 20
            If LinhaAtual < Lines.Count Then
                Fase = eFase.OBSERVACOES
            Else
                e.Graphics.DrawLine(Pens.LightGray, e.MarginBounds.Left, Y, e.MarginBounds.Right, Y)
                Y += 2
                Fase = eFase.TELEFONES
            End If
        Else
            Fase = eFase.TELEFONES
        End If
    End Sub
    ''' <summary>
    ''' Prints consecutive rows that share MesAtual and ContatoAtual, advancing RegistroAtual past
    ''' each one. The first row that does not match ends the contact.
    ''' </summary>
    Private Sub Imprimir_Telefone(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        With DataSet.Tables(0)
            Do While RegistroAtual < .Rows.Count
                If Month(.Rows(RegistroAtual)("DataNascimento")) = MesAtual AndAlso .Rows(RegistroAtual)("Contatos.Codigo") = ContatoAtual Then
                    ' The width is split into thirds. For a 600-wide margin: Width0 is 200, the
                    ' name is 120 wide at Left+60, the phone is 180 wide at Left+200, and the
                    ' email is 200 wide at Left+400.
                    Dim Width0 As Integer = (e.MarginBounds.Right - e.MarginBounds.Left) / 3
                    Dim Width1 As Integer = (Width0 * 1) - 80
                    Dim Width2 As Integer = (Width0 * 1) - 20
                    Dim Width3 As Integer = Width0 * 1
                    Dim Height As Integer = 0
                    ' The row height is the tallest of the three wrapped texts plus 5, with a
                    ' minimum of 20.
                    Height = Math.Max(20, Math.Max(e.Graphics.MeasureString(.Rows(RegistroAtual)("ContatosTelefones.Nome"), Fonte_Small, New SizeF(Width1, 100)).Height + 5, e.Graphics.MeasureString(.Rows(RegistroAtual)("Telefone"), Fonte_Small, New SizeF(Width2, 100)).Height + 5))
                    Height = Math.Max(Height, e.Graphics.MeasureString(.Rows(RegistroAtual)("Email"), Fonte_Small, New SizeF(Width3, 100)).Height + 5)
                    ' A row that does not fit sets HasMorePages without advancing RegistroAtual.
                    ' The row is then printed on the next page.
                    If Y > e.MarginBounds.Bottom - Height Then
                        e.HasMorePages = True
                        Exit Sub
                    End If
                    Dim Formato As New StringFormat
                    Formato.Trimming = StringTrimming.EllipsisCharacter
                    If Background Then
                        Using Brush_Fundo As New SolidBrush(Background_Color)
                            e.Graphics.FillRectangle(Brush_Fundo, New Rectangle(e.MarginBounds.Left, Y - 2, e.MarginBounds.Width, Height))
                        End Using
                        Background = False
                    Else
                        Background = True
                    End If
                    ' Item 1 gets the default-phone icon and every other item gets the plain phone
                    ' icon.
                    If .Rows(RegistroAtual)("Item") = 1 Then
                        e.Graphics.DrawImageUnscaled(My.Resources.Reports_Default_Phone_Icon_300DPI, e.MarginBounds.Left + 40, Y + 2)
                    Else
                        e.Graphics.DrawImageUnscaled(My.Resources.Reports_Phone_Icon_300DPI, e.MarginBounds.Left + 40, Y + 1)
                    End If
                    e.Graphics.DrawString(.Rows(RegistroAtual)("ContatosTelefones.Nome"), Fonte_Small, Brushes.Black, New RectangleF(e.MarginBounds.Left + 60, Y + 2, Width1, 100), Formato)
                    e.Graphics.DrawString(.Rows(RegistroAtual)("Telefone"), Fonte_Small, Brushes.Black, New RectangleF(e.MarginBounds.Left + Width1 + 80, Y + 2, Width2, 100), Formato)
                    Formato.Alignment = StringAlignment.Far
                    e.Graphics.DrawString(.Rows(RegistroAtual)("Email"), Fonte_Small, Brushes.Black, New RectangleF(e.MarginBounds.Left + Width1 + Width2 + 100, Y + 2, Width3, 100), Formato)
                    Formato.Dispose()
                    Y += Height
                    RegistroAtual += 1
                Else
                    Exit Do
                End If
            Loop
            ' A next row in the same month starts a new contact after a 20-unit gap. A row in a
            ' different month returns to MES and forces a new page. Running out of rows ends the
            ' report.
            If RegistroAtual < .Rows.Count Then
                If Month(.Rows(RegistroAtual)("DataNascimento")) = MesAtual Then
                    Y += 20
                    Fase = eFase.CONTATO
                Else
                    Fase = eFase.MES
                    e.HasMorePages = True
                End If
            Else
                Fase = eFase.FIM
            End If
        End With
    End Sub

#End Region

#End Region

#Region " Functions "

    ''' <summary>
    ''' Wraps the observation text into lines that fit the margin width minus the 40-unit indent. It
    ''' measures character by character and backs up to a space when a word would be cut.
    ''' </summary>
    Private Function Dividir_Linhas(ByVal e As System.Drawing.Printing.PrintPageEventArgs) As List(Of String)
        Dim list As New List(Of String)
        ' Line breaks are turned into spaces, so the note flows as a single paragraph.
        Dim text As String = DataSet.Tables(0).Rows(RegistroAtual)("Observacoes").ToString.Replace(vbCrLf, Space(1))
        Dim aux As String = String.Empty
        For i As Integer = 0 To text.Length - 1
            aux += text(i).ToString
            If e.Graphics.MeasureString(aux, Fonte_Obs).Width >= e.MarginBounds.Right - e.MarginBounds.Left - 40 Then
                ' If the overflowing character is not a space and the line is longer than 20
                ' characters, characters are dropped from the end until a space is found. The
                ' limit is 20 characters. Decrementing i makes each dropped character get read
                ' again into the next line.
                If text(i).ToString <> " " And aux.Count > 20 Then
                    ' The bounds are fixed when the loop starts, so it runs at most 20 times. Each
                    ' pass removes the current last character.
                    For x As Integer = aux.Count - 1 To aux.Count - 20 Step -1
                        If aux(x) = " " Then Exit For
                        aux = aux.Remove(x, 1)
                        i -= 1
                    Next
                End If
                list.Add(aux)
                aux = String.Empty
            End If
        Next
        ' Adds the final partial line. An empty note yields an empty list.
        If aux <> String.Empty Then list.Add(aux)
        Return list
    End Function

#End Region

End Class
End Namespace
