' Prints a report of categories through the print events, one line per row of the first table in
' the inherited DataSet, followed by a grand total. BeginPrint resets the paging state. Each
' PrintPage call draws the header and then prints rows until the page is full. The vertical cursor
' Y, the current row and the phase live in fields, so a page that fills up leaves the next
' PrintPage call to resume at the same row or at the total.
Namespace Reports

    Public Class Categorias
        Inherits Relatorio

        Public Enum eFase As Byte
            CATEGORIA = 0
            TOTAL = 1
        End Enum

        ''' <summary>
        ''' Page number shown in the header. It starts at 1 and rises after each page that has rows.
        ''' </summary>
        Private Pagina As Integer
        ''' <summary>
        ''' Index of the next row to print. It is kept across PrintPage calls so a new page
        ''' continues where the last one stopped.
        ''' </summary>
        Private RegistroAtual As UInteger

        Private Background As Boolean
        ''' <summary>
        ''' Running sum of the "Total" column over all pages, printed at the end.
        ''' </summary>
        Private Total As UInteger
        Private Fase As Byte
        
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Resetting here lets the same document be printed again from row 0 on page 1 with a zero
        ''' total.
        ''' </summary>
        Public Overrides Sub BeginPrint(ByRef sender As Object, ByRef e As System.Drawing.Printing.PrintEventArgs)
            Fase = Reports.Categorias.eFase.CATEGORIA
            Pagina = 1
            RegistroAtual = 0
            Total = 0

        End Sub

        Public Overrides Sub PrintPage(ByRef sender As Object, ByRef e As System.Drawing.Printing.PrintPageEventArgs)
            Imprimir_Cabecalho(e)

            ' Rows start just below the header rule drawn at Top+98.
            Y = e.MarginBounds.Top + 100

            ' With no rows only the header prints, and HasMorePages stays False, so printing ends.
            If DataSet.Tables(0).Rows.Count = 0 Then Exit Sub

            ' A phase call either draws one item or sets HasMorePages when the page is full, which
            ' ends the loop. The TOTAL phase leaves the loop once it has drawn, which ends the
            ' document.
            Do While Not e.HasMorePages
                Select Case Fase
                    Case Reports.Categorias.eFase.CATEGORIA : Imprimir_Categoria(e)
                    Case Reports.Categorias.eFase.TOTAL : Imprimir_Total(e) : Exit Do
                End Select
            Loop

            Pagina += 1
        End Sub

        ''' <summary>
        ''' These column x positions match the ones in Imprimir_Categoria, so the headings sit over
        ''' their values.
        ''' </summary>
        Private Sub Imprimir_Cabecalho(ByRef e As System.Drawing.Printing.PrintPageEventArgs)
            With e.Graphics
                .DrawImageUnscaled(My.Resources.reports_logo, e.MarginBounds.Left, e.MarginBounds.Top)

                .DrawString(My.Resources.Language.RELATORIO_CATEGORIAS, Fonte_Titulo, Brushes.Navy, e.MarginBounds.Left + 70, e.MarginBounds.Top + 7)
                .DrawString("AlreTia PRO 2015.0.8", Fonte_Cabecalho, Brushes.Black, e.MarginBounds.Left + 70, e.MarginBounds.Top + 32)

                Sistema.Functions.DrawStringRightAligned(e.Graphics, My.Resources.Language.PAGINA & " " & Format(Pagina, "00"), Fonte_Cabecalho, Brushes.Black, e.MarginBounds.Right, e.MarginBounds.Top + 8)
                Sistema.Functions.DrawStringRightAligned(e.Graphics, FormatDateTime(Date.Now, DateFormat.ShortDate) & " " & FormatDateTime(Date.Now, DateFormat.LongTime), Fonte_Cabecalho, Brushes.Black, e.MarginBounds.Right, e.MarginBounds.Top + 32)

                Using _Brush As New SolidBrush(Text_Color)
                    .DrawString(My.Resources.Language.CODIGO.ToUpper, Fonte_Bold, _Brush, e.MarginBounds.Left, e.MarginBounds.Top + 80)
                    .DrawString(My.Resources.Language.DESCRICAO.ToUpper, Fonte_Bold, _Brush, e.MarginBounds.Left + 80, e.MarginBounds.Top + 80)

                    .DrawString(My.Resources.Language.COR.ToUpper, Fonte_Bold, _Brush, e.MarginBounds.Right - 260, e.MarginBounds.Top + 80)

                    .DrawString(My.Resources.Language.STATUS.ToUpper, Fonte_Bold, _Brush, e.MarginBounds.Right - 160, e.MarginBounds.Top + 80)

                    Sistema.Functions.DrawStringRightAligned(e.Graphics, My.Resources.Language.CONTATOS.ToUpper, Fonte_Bold, _Brush, e.MarginBounds.Right, e.MarginBounds.Top + 80)
                End Using

                .DrawLine(Pens.Black, e.MarginBounds.Left, e.MarginBounds.Top + 98, e.MarginBounds.Right, e.MarginBounds.Top + 98)

            End With
        End Sub

        Private Sub Imprimir_Categoria(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
            Dim _Categoria As SIC.Objects.Categoria
            Dim _Table As System.Data.DataTable

            _Table = DataSet.Tables(0)

            ' Each row takes 20 pixels. With Top=100 and Bottom=1000, Y runs from 200 to 980, so
            ' the page holds 40 rows before a break.
            If Y > e.MarginBounds.Bottom - 20 Then
                e.HasMorePages = True
                Exit Sub
            End If

            _Categoria = New SIC.Objects.Categoria

            ' A row with a null Codigo prints as a placeholder with code 0, black and active. Its
            ' Total is still read and added below.
            If _Table.Rows(RegistroAtual)("Codigo") Is DBNull.Value Then
                _Categoria.Codigo = 0
                _Categoria.Descricao = My.Resources.Language.SEM_CATEGORIA
                _Categoria.Cor = SIC.Objects.Categoria.eCor.Preto
                _Categoria.Status = True
            Else
                _Categoria.Codigo = _Table.Rows(RegistroAtual)("Codigo")
                _Categoria.Descricao = _Table.Rows(RegistroAtual)("Descricao")
                _Categoria.Cor = _Table.Rows(RegistroAtual)("Cor")
                _Categoria.Status = _Table.Rows(RegistroAtual)("Status")
            End If

            With e.Graphics
                .DrawString(_Categoria.Codigo, Fonte_Padrao, Brushes.Black, e.MarginBounds.Left, Y)
                .DrawString(_Categoria.Descricao, Fonte_Padrao, Brushes.Black, e.MarginBounds.Left + 80, Y)

                .DrawString(Sistema.ColorName(_Categoria.Cor), Fonte_Padrao, Brushes.Black, e.MarginBounds.Right - 260, Y)

                .DrawString(IIf(_Categoria.Status = True, My.Resources.Language.ATIVO, My.Resources.Language.INATIVO), Fonte_Padrao, Brushes.Black, e.MarginBounds.Right - 160, Y)

                Sistema.Functions.DrawStringRightAligned(e.Graphics, _Table.Rows(RegistroAtual)("Total"), Fonte_Padrao, Brushes.Black, e.MarginBounds.Right, Y)
            End With

            Y += 20
            Total += _Table.Rows(RegistroAtual)("Total")
            RegistroAtual += 1

            ' Once the last row is printed, the next loop pass prints the total, on this page or
            ' the next.
            If RegistroAtual < _Table.Rows.Count Then
                Fase = Reports.Categorias.eFase.CATEGORIA
            Else
                Fase = Reports.Categorias.eFase.TOTAL
            End If

            _Table = Nothing
            _Categoria = Nothing
        End Sub

        Private Sub Imprimir_Total(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
            ' The same room check applies here, so the total can move alone to a new page. The
            ' loop re-enters the TOTAL phase there.
            If Y > e.MarginBounds.Bottom - 20 Then
                e.HasMorePages = True
                Exit Sub
            End If

            With e.Graphics
                .DrawLine(Pens.Black, e.MarginBounds.Left, Y, e.MarginBounds.Right, Y)

                ' The total is drawn 2 pixels below its rule line.
                Y += 2
            End With

            Sistema.Functions.DrawStringRightAligned(e.Graphics, Total, Fonte_Bold, Brushes.Black, e.MarginBounds.Right, Y)
        End Sub

    End Class

End Namespace
