' Prints contact and category reports page by page through System.Drawing.Printing. The abstract
' Relatorios holds the fonts, colours, the vertical cursor Y and the layout options (DataSet,
' Tipo, CNPJCPF, IERG), and five nested subclasses each lay out one report from the first table of
' DataSet. The caller sets DataSet, then the print run calls BeginPrint once to reset the cursors
' and PrintPage once per page. Each PrintPage draws the header, puts Y below it and runs a phase
' state machine (group heading, contact line, details, notes, phones) until a phase asks for a new
' page or the rows end. Row position, contact, group key, note line and phase live in fields, so
' printing resumes there on the next page, and a group or contact ends at the first row whose key
' differs.
Imports System.Drawing.Printing
Imports SIC.Objects
Imports SIC
Imports SIC.Functions


''' <summary>
''' Base for the report printers: holds the drawing resources and the running Y position that the
''' nested reports reach through inheritance, plus the options that choose the layout and the
''' labels.
''' </summary>
Public MustInherit Class Relatorios

    ''' <summary>
    ''' BASICO goes from each contact line straight to its phone rows; DETALHADO puts the document,
    ''' address and notes block between them.
    ''' </summary>
    Public Enum eTipo As Byte
        BASICO
        DETALHADO
    End Enum

#Region "Constantes"

    ''' <summary>
    ''' Created once per instance and reused on every page the instance draws; only the notes,
    ''' heading and body text sizes differ between them.
    ''' </summary>
    Private Fonte_Titulo = New Font("Cambria", 14, FontStyle.Bold)
    Private Fonte_Cabecalho = New Font("Arial", 11, FontStyle.Regular)
    Private Fonte_Padrao As Font = New Font("Arial", 10, FontStyle.Regular)
    Private Fonte_Bold = New Font("Arial", 10, FontStyle.Bold)
    Private Fonte_Italic = New Font("Arial", 10, FontStyle.Italic)
    Private Fonte_Obs = New Font("Arial", 8, FontStyle.Italic)
    Private Fonte_Small = New Font("Arial", 9, FontStyle.Regular)

    ''' <summary>
    ''' Background_Color shades alternate rows and the document band, Text_Color draws column
    ''' headings, and Background_Letra fills the side tabs of the letter and month reports.
    ''' </summary>
    Private Background_Color As Color = Color.FromArgb(255, 230, 235, 245)
    Private Text_Color As Color = Color.FromArgb(255, 54, 95, 145)
    Private Background_Letra As Color = Color.FromArgb(255, 40, 60, 128)
    ''' <summary>
    ''' Vertical drawing cursor in page units; each PrintPage sets it to MarginBounds.Top + 100,
    ''' just under the header, and every drawing step moves it down by the height it used.
    ''' </summary>
    Private Y As Single = 0

    ''' <summary>
    ''' Width of the tab at the right page edge, also the indent of note lines and phone icons and
    ''' the right margin width needed before the letter tab is drawn.
    ''' </summary>
    Private Const LARGURA_RECTANGLE As Integer = 40
#End Region

    ''' <summary>
    ''' Only Tables(0) of this DataSet is read; each report expects its own set of columns there and
    ''' reads them by name.
    ''' </summary>
    Private _DataSet As DataSet = Nothing
    Private _Items As List(Of Contato)

    ''' <summary>
    ''' Must be set before printing: every PrintPage reads Tables(0) of it at once.
    ''' </summary>
    Property DataSet() As DataSet
        Get
            Return Me._DataSet
        End Get
        Set(ByVal value As DataSet)
            Me._DataSet = value
        End Set
    End Property

    Property Items() As List(Of Contato)
        Get
            Return Me._Items
        End Get
        Set(ByVal value As List(Of Contato))
            Me._Items = value
        End Set
    End Property


    ''' <summary>
    ''' Defaults to BASICO; the constructors of the contact reports overwrite it.
    ''' </summary>
    Private _Tipo As eTipo = eTipo.BASICO

    ''' <summary>
    ''' Read by each Imprimir_Contato to pick the phase that follows the name line.
    ''' </summary>
    Property Tipo() As eTipo
        Get
            Return Me._Tipo
        End Get
        Set(ByVal value As eTipo)
            Me._Tipo = value
        End Set
    End Property

    ''' <summary>
    ''' True labels the document number with the literal CNPJ/CPF text, False with the CNPJCPF_GERAL
    ''' resource; it only shows in DETALHADO output.
    ''' </summary>
    Private _CNPJCPF As Boolean = True

    Property CNPJCPF() As Boolean
        Get
            Return Me._CNPJCPF
        End Get
        Set(ByVal value As Boolean)
            Me._CNPJCPF = value
        End Set
    End Property

    ''' <summary>
    ''' True labels the second number with the literal IE/RG text, False with the IERG_GERAL
    ''' resource; like CNPJCPF it only matters in DETALHADO output.
    ''' </summary>
    Private _IERG As Boolean = True

    Property IERG() As Boolean
        Get
            Return Me._IERG
        End Get
        Set(ByVal value As Boolean)
            Me._IERG = value
        End Set
    End Property

    ''' <summary>
    ''' Runs once before the first page; overrides reset the row cursor, phase and page counter, so
    ''' the same instance can be printed again from the first row.
    ''' </summary>
    Public MustOverride Sub BeginPrint(ByRef sender As Object, ByRef e As PrintEventArgs)

    ''' <summary>
    ''' Runs for each page; overrides draw the whole page and set e.HasMorePages True to ask for
    ''' another one.
    ''' </summary>
    Public MustOverride Sub PrintPage(ByRef sender As Object, ByRef e As PrintPageEventArgs)

    ''' <summary>
    ''' Contact list grouped by initial letter: each letter starts a new page and is marked by a tab
    ''' on the right edge whose slot follows the letter's place in the alphabet.
    ''' </summary>
    Class OrdemAlfabetica : Inherits Relatorios

        ''' <summary>
        ''' Stores the layout choices only; DataSet is set separately before printing.
        ''' </summary>
        Sub New(ByVal Tipo As eTipo, ByVal CNPJCPF As Boolean, ByVal IERG As Boolean)
            Me.Tipo = Tipo
            Me.CNPJCPF = CNPJCPF
            Me.IERG = IERG
        End Sub

        ''' <summary>
        ''' Kept between PrintPage calls: RegistroAtual is the row being printed, LetraAtual the
        ''' group letter, ContatoAtual the Contatos.Codigo whose phones are listed, LinhaAtual the
        ''' next notes line, Background the shading toggle and Lines the wrapped notes.
        ''' </summary>
        Private Pagina As Integer
        Private RegistroAtual As UInt32
        Private LetraAtual As String
        Private ContatoAtual As UInt32
        Private LinhaAtual As UInt32
        Private Background As Boolean
        Private Fase As eFase
        Private Lines As List(Of String)

        ''' <summary>
        ''' Phases per contact run in this order; LETRA is never dispatched by the loop because
        ''' PrintPage calls Imprimir_Letra directly, and FIM ends the loop.
        ''' </summary>
        Public Enum eFase As Byte
            LETRA
            CONTATO
            DETALHES
            OBSERVACOES
            TELEFONES
            FIM
        End Enum

        Public Overrides Sub BeginPrint(ByRef sender As Object, ByRef e As Drawing.Printing.PrintEventArgs)
            ' Starting at LETRA with an empty LetraAtual means the first row always opens a group.
            Me.Fase = eFase.LETRA
            Me.Pagina = 1
            Me.RegistroAtual = 0
            Me.LetraAtual = String.Empty
            Me.ContatoAtual = 0
        End Sub

        ''' <summary>
        ''' Per page: header, cursor under it, letter tab and headings for the row at RegistroAtual,
        ''' then phases until one asks for a new page or FIM is reached. An empty table returns
        ''' after the header with HasMorePages still False, which ends printing.
        ''' </summary>
        Public Overrides Sub PrintPage(ByRef sender As Object, ByRef e As PrintPageEventArgs)
            Me.Imprimir_Cabecalho(e)
            Y = e.MarginBounds.Top + 100
            With Me.DataSet.Tables(0)
                If .Rows.Count = 0 Then Exit Sub
                ' Imprimir_Letra ends by setting Fase to CONTATO, so every page begins with the
                ' name line of the row at RegistroAtual, whatever phase the previous page stopped
                ' in.
                Me.Imprimir_Letra(e)
                ' Relies on HasMorePages being False as the page starts; a phase that runs out of
                ' room sets it True and returns, which ends this loop for the page.
                While Not e.HasMorePages
                    Select Case Me.Fase
                        Case eFase.CONTATO : Me.Imprimir_Contato(e)
                        Case eFase.DETALHES : Me.Imprimir_Detalhes(e)
                        Case eFase.OBSERVACOES : Me.Imprimir_Observacoes(e)
                        Case eFase.TELEFONES : Me.Imprimir_Telefone(e)
                        Case eFase.FIM : Exit While
                    End Select
                End While
                ' Counted after drawing, so the header of the next page shows the next number.
                Me.Pagina += 1
            End With

        End Sub

        ''' <summary>
        ''' Draws the logo at the top-left margin corner, the title and a fixed caption 70 units to
        ''' its right, and on the right the page number and the current date and time.
        ''' </summary>
        Private Sub Imprimir_Cabecalho(ByRef e As PrintPageEventArgs)
            e.Graphics.DrawImageUnscaled(My.Resources.Logo_Impressao, e.MarginBounds.Left, e.MarginBounds.Top)
            e.Graphics.DrawString(My.Resources.Strings.RELATORIO_CONTATOS, Fonte_Titulo, Brushes.Navy, e.MarginBounds.Left + 70, e.MarginBounds.Top + 7)
            e.Graphics.DrawString("AlreTia PRO 2014.3.2", Fonte_Cabecalho, Brushes.Black, e.MarginBounds.Left + 70, e.MarginBounds.Top + 32)
            ' The page number is padded to two digits, so page 3 prints as "03" and page 12 as
            ' "12".
            Sistema.Functions.DrawStringRightAligned(e.Graphics, My.Resources.Strings.PAGINA & " " & Format(Me.Pagina, "00"), Fonte_Cabecalho, Brushes.Black, e.MarginBounds.Right, e.MarginBounds.Top + 8)
            Sistema.Functions.DrawStringRightAligned(e.Graphics, FormatDateTime(Date.Now, DateFormat.ShortDate) & " " & FormatDateTime(Date.Now, DateFormat.LongTime), Fonte_Cabecalho, Brushes.Black, e.MarginBounds.Right, e.MarginBounds.Top + 32)
        End Sub

        ''' <summary>
        ''' Finds the group letter of the current row, draws its tab and the column headings at Top
        ''' + 80 with a rule at Top + 97, and switches to CONTATO.
        ''' </summary>
        Private Sub Imprimir_Letra(ByVal e As Drawing.Printing.PrintPageEventArgs)
            ' Slot order of the tab: 27 slots, the letters A to Z and then "*" for rows not
            ' grouped by letter.
            Dim Items As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ*"
            Dim Background As New SolidBrush(Me.Background_Letra)
            Dim LarguraBarra As Integer = 0
            Dim Restante As Integer = 0
            With Me.DataSet.Tables(0)
                ' When the Letra column is True the group is the upper-cased first character of
                ' the name; otherwise the row goes under "*". Imprimir_Telefone repeats this rule
                ' to see where a group ends.
                If .Rows(Me.RegistroAtual).Item("Letra") = True Then
                    LetraAtual = Left(.Rows(Me.RegistroAtual).Item("Contatos.Nome"), 1).ToUpper
                Else
                    LetraAtual = "*"
                End If
            End With
            ' The tab is drawn only when the right page margin is wider than the tab itself.
            If (e.PageBounds.Right - e.MarginBounds.Right) > Relatorios.LARGURA_RECTANGLE Then
                ' The margin height is split into 27 slots: a 900-unit margin gives 900 / 27 =
                ' 33.3, stored as 33, and letter C (InStr 3) starts at Top + 33 * 2 = Top + 66. A
                ' character outside the list gets InStr 0 and lands one slot above the margin top.
                LarguraBarra = e.MarginBounds.Height / Items.Length
                Restante = e.MarginBounds.Top + (LarguraBarra * (InStr(Items, Me.LetraAtual) - 1))
                e.Graphics.FillRectangle(Background, New Rectangle(e.PageBounds.Right - Relatorios.LARGURA_RECTANGLE, Restante, Relatorios.LARGURA_RECTANGLE, LarguraBarra))
                Using Fonte As New Font("Tahoma", 16, FontStyle.Bold)
                    ' The letter is drawn in white 31 units in from the page edge, about halfway
                    ' down its slot.
                    e.Graphics.DrawString(Me.LetraAtual, Fonte, Brushes.White, e.PageBounds.Right - 31, Restante + (LarguraBarra / 2) - 13)
                End Using
            End If
            Background.Dispose()

            Using Pincel As New SolidBrush(Me.Text_Color)
                e.Graphics.DrawString(My.Resources.Strings.NOME.ToUpper, Fonte_Bold, Pincel, e.MarginBounds.Left, e.MarginBounds.Top + 80)
                Sistema.Functions.DrawStringRightAligned(e.Graphics, My.Resources.Strings.DATA_NASCIMENTO.ToUpper, Fonte_Bold, Pincel, e.MarginBounds.Right - 200, e.MarginBounds.Top + 80)
                Sistema.Functions.DrawStringRightAligned(e.Graphics, My.Resources.Strings.CATEGORIA.ToUpper, Fonte_Bold, Pincel, e.MarginBounds.Right, e.MarginBounds.Top + 80)
            End Using
            ' The headings rule sits at Top + 97, just above where Y starts at Top + 100.
            e.Graphics.DrawLine(Pens.Black, e.MarginBounds.Left, e.MarginBounds.Top + 97, e.MarginBounds.Right, e.MarginBounds.Top + 97)
            ' Always CONTATO, so the row at RegistroAtual gets its name line even when it is part
            ' way through its phones.
            Fase = eFase.CONTATO
        End Sub

        ''' <summary>
        ''' Draws the contact's name line (name, birth date, category) and records the contact code
        ''' whose phone rows follow.
        ''' </summary>
        Private Sub Imprimir_Contato(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
            With Me.DataSet.Tables(0)
                ' With a 45-unit reserve, the 20-unit name line leaves Y at most Bottom - 25. In
                ' BASICO the first phone row's 20-unit check then passes, so a name is never left
                ' alone at the foot of a page.
                If Y > e.MarginBounds.Bottom - 45 Then
                    e.HasMorePages = True
                    Exit Sub
                Else
                    ' Phone rows are drawn while Contatos.Codigo equals this value.
                    Me.ContatoAtual = .Rows(Me.RegistroAtual).Item("Contatos.Codigo")
                End If

                ' Restarts the alternating shading so the first phone row of every contact is
                ' shaded.
                Me.Background = True

                ' The name is clipped to a box 270 units narrower than the margin and 15 high,
                ' which keeps it clear of the date and category columns.
                e.Graphics.DrawString(.Rows(Me.RegistroAtual).Item("Contatos.Nome"), Me.Fonte_Bold, Brushes.Black, New RectangleF(e.MarginBounds.Left, Y, e.MarginBounds.Width - 270, 15))
                If .Rows(Me.RegistroAtual).Item("DataNascimento") IsNot DBNull.Value Then
                    Sistema.Functions.DrawStringRightAligned(e.Graphics, Format(.Rows(Me.RegistroAtual).Item("DataNascimento"), My.Resources.Strings.DATE_FORMAT), Fonte_Bold, Brushes.Black, e.MarginBounds.Right - 200, Y)
                End If
                ' A null category prints the SEM_CATEGORIA resource text instead.
                Sistema.Functions.DrawStringRightAligned(e.Graphics, IIf(.Rows(Me.RegistroAtual).Item("Descricao") Is DBNull.Value, My.Resources.Strings.SEM_CATEGORIA, .Rows(Me.RegistroAtual).Item("Descricao")), Fonte_Bold, Brushes.Black, e.MarginBounds.Right, Y)
                Y = Y + 20
            End With

            ' Tipo picks the phase after the name line: phones directly, or the details block
            ' first.
            Select Case Me.Tipo
                Case eTipo.BASICO : Me.Fase = eFase.TELEFONES
                Case eTipo.DETALHADO : Me.Fase = eFase.DETALHES
            End Select

        End Sub

        ''' <summary>
        ''' Draws up to two detail lines for DETALHADO: a shaded document line and an address line,
        ''' each only when its fields have text. It then resets the notes counter and moves to
        ''' OBSERVACOES.
        ''' </summary>
        Private Sub Imprimir_Detalhes(ByVal e As Drawing.Printing.PrintPageEventArgs)
            Dim Cidade As String
            With Me.DataSet.Tables(0)

                ' One check covers both lines, so both land on the same page.
                If Y > e.MarginBounds.Bottom - 45 Then
                    e.HasMorePages = True
                    Exit Sub
                End If

                ' The band is 20 high, starting 2 units above Y, so it matches the 20-unit step
                ' taken after the line.
                If .Rows(Me.RegistroAtual).Item("CNPJCPF") <> String.Empty Or .Rows(Me.RegistroAtual).Item("IERG") <> String.Empty Then
                    Using Fundo As New SolidBrush(Me.Background_Color)
                        e.Graphics.FillRectangle(Fundo, New Rectangle(e.MarginBounds.Left, Y - 2, e.MarginBounds.Width, 20))
                    End Using
                    ' The CNPJCPF and IERG flags choose between the literal labels and the generic
                    ' labels from resources.
                    ' CNPJ/CPF is drawn only when it has a value, and IE/RG then goes in a second
                    ' column 310 from the left.
                    If .Rows(Me.RegistroAtual).Item("CNPJCPF") <> String.Empty Then
                        e.Graphics.DrawString(IIf(Me.CNPJCPF, "CNPJ/CPF: ", My.Resources.Strings.CNPJCPF_GERAL & ": ") & .Rows(Me.RegistroAtual).Item("CNPJCPF"), Me.Fonte_Italic, Brushes.Black, New RectangleF(e.MarginBounds.Left, Y, 300, 15))
                        e.Graphics.DrawString(IIf(Me.IERG, "IE/RG: ", My.Resources.Strings.IERG_GERAL & ": ") & .Rows(Me.RegistroAtual).Item("IERG"), Me.Fonte_Italic, Brushes.Black, New RectangleF(e.MarginBounds.Left + 310, Y, 250, 15))
                    Else
                        e.Graphics.DrawString(IIf(Me.IERG, "IE/RG: ", My.Resources.Strings.IERG_GERAL & ": ") & .Rows(Me.RegistroAtual).Item("IERG"), Me.Fonte_Italic, Brushes.Black, New RectangleF(e.MarginBounds.Left, Y, 300, 15))
                    End If
                    ' CEP is right-aligned on the shaded line, so it only prints when a CNPJ/CPF
                    ' or IE/RG value exists.
                    Sistema.Functions.DrawStringRightAligned(e.Graphics, .Rows(Me.RegistroAtual).Item("CEP"), Me.Fonte_Italic, Brushes.Black, e.MarginBounds.Right, Y)
                    Y = Y + 20
                End If

                ' The address line appears when either Endereco or Cidade has text.
                If .Rows(Me.RegistroAtual).Item("Endereco") <> String.Empty Or .Rows(Me.RegistroAtual).Item("Cidade") <> String.Empty Then
                    ' City and state are joined as "city / UF", for example "Campinas / SP".
                    Cidade = .Rows(Me.RegistroAtual).Item("Cidade") & " / " & .Rows(Me.RegistroAtual).Item("UF")
                    ' The address box ends 20 units before the measured city text. With margins
                    ' Left 100 and Right 750 and a city 130 wide, it is 750 - 130 - 20 - 100 = 500
                    ' wide, and a longer address is clipped.
                    e.Graphics.DrawString(.Rows(Me.RegistroAtual).Item("Endereco") & ", " & .Rows(Me.RegistroAtual).Item("Numero"), Me.Fonte_Italic, Brushes.Black, New RectangleF(e.MarginBounds.Left, Y, (e.MarginBounds.Right - e.Graphics.MeasureString(Cidade, Me.Fonte_Italic).Width - 20) - e.MarginBounds.Left, 15))
                    Sistema.Functions.DrawStringRightAligned(e.Graphics, Cidade, Me.Fonte_Italic, Brushes.Black, e.MarginBounds.Right, Y)
                    Y = Y + 21
                End If
            End With
            ' Resetting here makes Imprimir_Observacoes start with its heading and wrap the notes
            ' anew for this contact.
            Me.LinhaAtual = 0

            Me.Fase = eFase.OBSERVACOES

        End Sub

        ''' <summary>
        ''' Prints the notes one wrapped line per call and returns to the phase loop after each
        ''' line, so the page bottom is checked before every line; empty notes go straight to
        ''' TELEFONES.
        ''' </summary>
        Private Sub Imprimir_Observacoes(ByVal e As Drawing.Printing.PrintPageEventArgs)
            With Me.DataSet.Tables(0)
                If .Rows(Me.RegistroAtual).Item("Observacoes") <> String.Empty Then
                    ' On a break the next page goes back through Imprimir_Letra to CONTATO, so
                    ' this contact's name and details are drawn again and the notes start over
                    ' from their first line.
                    If Y > e.MarginBounds.Bottom - 45 Then
                        e.HasMorePages = True
                        Exit Sub
                    Else
                        ' First line only: top rule, small heading and the wrapping into Lines,
                        ' which later calls index by LinhaAtual.
                        If Me.LinhaAtual = 0 Then
                            e.Graphics.DrawLine(Pens.Gray, e.MarginBounds.Left, Y, e.MarginBounds.Right, Y)
                            Y = Y + 2
                            e.Graphics.DrawString(My.Resources.Strings.OBSERVACOES.ToUpper, Me.Fonte_Obs, Brushes.Black, e.MarginBounds.Left, Y)
                            Y = Y + 18
                            Me.Lines = Dividir_Linhas(e)
                        End If

                        ' Trim removes the trailing space that Dividir_Linhas leaves at a word
                        ' break.
                        e.Graphics.DrawString(Me.Lines(Me.LinhaAtual).Trim, Me.Fonte_Obs, Brushes.Black, e.MarginBounds.Left + Relatorios.LARGURA_RECTANGLE, Y)
                        Me.LinhaAtual = Me.LinhaAtual + 1
                        Y = Y + 20
                        ' More lines keep the phase; after the last one a closing grey rule is
                        ' drawn and the phones follow.
                        If Me.LinhaAtual < (Me.Lines.Count) Then
                            Me.Fase = eFase.OBSERVACOES
                        Else
                            e.Graphics.DrawLine(Pens.Gray, e.MarginBounds.Left, Y, e.MarginBounds.Right, Y)
                            Y = Y + 2
                            Me.Fase = eFase.TELEFONES
                        End If
                    End If
                Else
                    Me.Fase = eFase.TELEFONES
                End If
            End With
        End Sub

        ''' <summary>
        ''' Draws the current contact's phone rows, one per data row, until the contact code or
        ''' letter group changes or the rows end, then picks the next phase.
        ''' </summary>
        Private Sub Imprimir_Telefone(ByVal e As Drawing.Printing.PrintPageEventArgs)
            Dim StringFormat As Drawing.StringFormat
            With Me.DataSet.Tables(0)
                ' The first pass always matches, since LetraAtual and ContatoAtual came from this
                ' same row, so each contact uses up at least one row once there is room for it.
                While Me.RegistroAtual < .Rows.Count
                    ' A different letter means the group has ended, even if the contact code were
                    ' the same.
                    If IIf(.Rows(Me.RegistroAtual).Item("Letra"), Left(.Rows(Me.RegistroAtual).Item("Contatos.Nome"), 1).ToUpper, "*") <> Me.LetraAtual Then Exit While

                    ' Rows of one contact must be adjacent: the listing stops at the first row
                    ' with another code.
                    If .Rows(Me.RegistroAtual).Item("Contatos.Codigo") <> Me.ContatoAtual Then Exit While

                    ' A phone row needs only 20 units. On a break RegistroAtual still points at
                    ' the row not yet drawn, and the next page draws the contact's name again
                    ' before it.
                    If Y > e.MarginBounds.Bottom - 20 Then
                        e.HasMorePages = True
                        Exit Sub
                    End If


                    ' Alternates shading, starting shaded because Imprimir_Contato set Background
                    ' True.
                    If Me.Background Then
                        Using Fundo As New SolidBrush(Me.Background_Color)
                            e.Graphics.FillRectangle(Fundo, (New Rectangle(e.MarginBounds.Left, Y - 2, e.MarginBounds.Width, 20)))
                        End Using
                        Me.Background = False
                    Else
                        Me.Background = True
                    End If

                    ' A new StringFormat for each row, disposed once the row is drawn.
                    StringFormat = New Drawing.StringFormat
                    StringFormat.Trimming = StringTrimming.EllipsisCharacter

                    ' On this fresh format, adding NoWrap to the flags sets it, and with ellipsis
                    ' trimming the label and number stay on one line and are cut with "..." inside
                    ' their boxes.
                    With StringFormat : .FormatFlags = .FormatFlags + CType(Drawing.StringFormatFlags.NoWrap, Drawing.StringFormatFlags) : End With

                    ' Item 1 gets the default-phone icon and any other value the plain one, both
                    ' drawn 40 units in from the left margin.
                    If .Rows(Me.RegistroAtual).Item("Item") = 1 Then
                        e.Graphics.DrawImageUnscaled(My.Resources.default_phone_icon_300dpi, e.MarginBounds.Left + Relatorios.LARGURA_RECTANGLE, Y + 2)
                    Else
                        e.Graphics.DrawImageUnscaled(My.Resources.phone_icon_300dpi, e.MarginBounds.Left + Relatorios.LARGURA_RECTANGLE, Y + 1)
                    End If

                    ' Columns: label in 180 units from Left + 60, number in 170 units from Left +
                    ' 240, and the e-mail unbounded from Left + 410.
                    e.Graphics.DrawString(.Rows(Me.RegistroAtual).Item("ContatosTelefones.Nome"), Me.Fonte_Small, Brushes.Black, New RectangleF(e.MarginBounds.Left + 60, Y + 3, 180, 20), StringFormat)
                    e.Graphics.DrawString(.Rows(Me.RegistroAtual).Item("Telefone"), Me.Fonte_Small, Brushes.Black, New RectangleF(e.MarginBounds.Left + 240, Y + 3, 170, 20), StringFormat)
                    e.Graphics.DrawString(.Rows(Me.RegistroAtual).Item("Email"), Me.Fonte_Small, Brushes.Black, e.MarginBounds.Left + 410, Y + 2)
                    StringFormat.Dispose()
                    Y = Y + 20
                    ' Each drawn phone row consumes one data row, so RegistroAtual moves through
                    ' the contact's rows.
                    Me.RegistroAtual = Me.RegistroAtual + 1
                End While
                ' If the next row is in the same letter, leave a 20-unit gap and start its contact
                ' line. A new letter forces a new page so each letter begins a page, and no rows
                ' left ends the report.
                If Me.RegistroAtual < .Rows.Count Then
                    If IIf(.Rows(Me.RegistroAtual).Item("Letra"), Left(.Rows(Me.RegistroAtual).Item("Contatos.Nome"), 1).ToUpper, "*") = Me.LetraAtual Then
                        Y = Y + 20
                        Me.Fase = eFase.CONTATO
                    Else
                        Me.Fase = eFase.LETRA
                        e.HasMorePages = True
                    End If
                Else
                    Me.Fase = eFase.FIM
                End If
            End With
        End Sub

        ''' <summary>
        ''' Wraps the current row's notes into lines that fit between the left margin and the right
        ''' margin less LARGURA_RECTANGLE, measured with the notes font.
        ''' </summary>
        Private Function Dividir_Linhas(ByVal e As Drawing.Printing.PrintPageEventArgs) As List(Of String)
            Dim Linhas As New List(Of String)
            ' CR-LF pairs become spaces, so the notes are reflowed as one paragraph.
            Dim Texto As String = Me.DataSet.Tables(0).Rows(Me.RegistroAtual).Item("Observacoes").ToString.Replace(vbCrLf, Space(1))
            Dim Funcao As String = String.Empty

            ' Characters are appended one at a time and the line is measured after each one.
            For i As Integer = 0 To Texto.Length - 1
                Funcao = Funcao & Texto(i).ToString
                If e.Graphics.MeasureString(Funcao, Me.Fonte_Obs).Width >= (e.MarginBounds.Right - e.MarginBounds.Left - Relatorios.LARGURA_RECTANGLE) Then
                    ' On an overflow in mid-word with more than 20 characters, up to 20 characters
                    ' are removed from the end until a space, and i steps back once per removal so
                    ' they are read again. For "...hello wor" overflowing on r, it removes r, o
                    ' and w, keeps "...hello " and restarts at w.
                    If Texto(i).ToString <> " " And Funcao.Count > 20 Then
                        ' The bounds are worked out once, on the length at the overflow, so at
                        ' most 20 characters move to the next line; with no space among them all
                        ' 20 move.
                        For j As Integer = Funcao.Count - 1 To Funcao.Count - 20 Step -1
                            If Funcao(j) = " " Then
                                Exit For
                            Else
                                Funcao = Funcao.Remove(j, 1)
                                i = i - 1
                            End If
                        Next
                    End If
                    ' An overflow on a space ends the line right there, with that space at its
                    ' end.
                    Linhas.Add(Funcao)
                    Funcao = String.Empty
                End If
            Next
            ' What remains after the last character becomes the final line; empty notes give an
            ' empty list.
            If Funcao <> String.Empty Then
                Linhas.Add(Funcao)
            End If
            Return Linhas
        End Function

    End Class


    ''' <summary>
    ''' Contact list grouped by category, each group headed by its description. A new category
    ''' starts a new page, and a coloured tab at the right edge moves down one of 16 slots per
    ''' category, wrapping to the top after the 16th.
    ''' </summary>
    Class ByCategorias : Inherits Relatorios

        Sub New(ByVal Tipo As eTipo, ByVal CNPJCPF As Boolean, ByVal IERG As Boolean)
            Me.Tipo = Tipo
            Me.CNPJCPF = CNPJCPF
            Me.IERG = IERG
        End Sub

        ''' <summary>
        ''' Number of tab slots down the page.
        ''' </summary>
        Public Const POSITION_MAX As Integer = 16

        Private Pagina As Integer
        Private RegistroAtual As UInt32
        Private CategoriaAtual As String
        Private ContatoAtual As UInt32
        Private LinhaAtual As UInt32
        Private Background As Boolean
        ''' <summary>
        ''' Slot of the current category, 1 to POSITION_MAX; 0 only before the first category is
        ''' reached.
        ''' </summary>
        Private Position As Integer
        Private Fase As eFase
        Private Lines As List(Of String)

        ''' <summary>
        ''' Here CATEGORIA is a real phase: it runs at the start, after each category change and
        ''' after page breaks in the contact or phone phases.
        ''' </summary>
        Public Enum eFase As Byte
            CATEGORIA
            CONTATO
            DETALHES
            OBSERVACOES
            TELEFONES
            FIM
        End Enum

        ''' <summary>
        ''' Position goes back to 0 so the first category takes slot 1.
        ''' </summary>
        Public Overrides Sub BeginPrint(ByRef sender As Object, ByRef e As PrintEventArgs)
            Me.Fase = eFase.CATEGORIA
            Me.Pagina = 1
            Me.RegistroAtual = 0
            Me.CategoriaAtual = String.Empty
            Me.ContatoAtual = 0
            Me.Position = 0
        End Sub

        ''' <summary>
        ''' The tab and column headings are not drawn here; they come from Imprimir_Categoria when
        ''' the loop reaches CATEGORIA.
        ''' </summary>
        Public Overrides Sub PrintPage(ByRef sender As Object, ByRef e As PrintPageEventArgs)
            Me.Imprimir_Cabecalho(e)
            Y = e.MarginBounds.Top + 100
            With Me.DataSet.Tables(0)
                If .Rows.Count = 0 Then Exit Sub
                ' A page that broke inside DETALHES or OBSERVACOES keeps that phase, so it
                ' continues without the tab or column headings.
                While Not e.HasMorePages
                    Select Case Me.Fase
                        Case eFase.CATEGORIA : Me.Imprimir_Categoria(e)
                        Case eFase.CONTATO : Me.Imprimir_Contato(e)
                        Case eFase.DETALHES : Me.Imprimir_Detalhes(e)
                        Case eFase.OBSERVACOES : Me.Imprimir_Observacoes(e)
                        Case eFase.TELEFONES : Me.Imprimir_Telefone(e)
                        Case eFase.FIM : Exit While
                    End Select
                End While
                Me.Pagina += 1
            End With

        End Sub

        ''' <summary>
        ''' Same header as the alphabetical report but without column headings, which
        ''' Imprimir_Categoria draws under the group title.
        ''' </summary>
        Private Sub Imprimir_Cabecalho(ByRef e As PrintPageEventArgs)
            e.Graphics.DrawImageUnscaled(My.Resources.Logo_Impressao, e.MarginBounds.Left, e.MarginBounds.Top)
            e.Graphics.DrawString(My.Resources.Strings.RELATORIO_CONTATOS, Fonte_Titulo, Brushes.Navy, e.MarginBounds.Left + 70, e.MarginBounds.Top + 7)
            e.Graphics.DrawString("AlreTia PRO 2014.3.2", Fonte_Cabecalho, Brushes.Black, e.MarginBounds.Left + 70, e.MarginBounds.Top + 32)
            Sistema.Functions.DrawStringRightAligned(e.Graphics, My.Resources.Strings.PAGINA & " " & Format(Me.Pagina, "00"), Fonte_Cabecalho, Brushes.Black, e.MarginBounds.Right, e.MarginBounds.Top + 8)
            Sistema.Functions.DrawStringRightAligned(e.Graphics, FormatDateTime(Date.Now, DateFormat.ShortDate) & " " & FormatDateTime(Date.Now, DateFormat.LongTime), Fonte_Cabecalho, Brushes.Black, e.MarginBounds.Right, e.MarginBounds.Top + 32)
        End Sub

        ''' <summary>
        ''' Fills the current category's slot on the right edge with the category colour.
        ''' </summary>
        Private Sub Imprimir_Borda(ByVal e As Drawing.Printing.PrintPageEventArgs)
            Dim LarguraBarra As Integer = 0
            Dim Restante As Integer = 0

            With Me.DataSet.Tables(0)
                ' The slot height is the margin height over 16: a 960-unit margin gives 60, so
                ' Position 3 starts at Top + 60 * 2 = Top + 120.
                LarguraBarra = e.MarginBounds.Height / Relatorios.ByCategorias.POSITION_MAX
                Restante = e.MarginBounds.Top + (LarguraBarra * (Me.Position - 1))

                Dim Cor As Categoria.eCor

                ' Category 0 draws its tab with NENHUMA; other categories take their color from
                ' the Cor column.
                If .Rows(Me.RegistroAtual).Item("Categoria") = 0 Then
                    Cor = Categoria.eCor.NENHUMA
                Else
                    Cor = CType(.Rows(Me.RegistroAtual).Item("Cor"), Categoria.eCor)
                End If

                ' Sistema.Tiles gives the Color for the colour value. The rectangle starts 20
                ' units in from the page's right edge.
                Using Fundo As New SolidBrush(Sistema.Tiles(Cor))
                    e.Graphics.FillRectangle(Fundo, New Rectangle(e.PageBounds.Right - 20, Restante, Relatorios.LARGURA_RECTANGLE, LarguraBarra))
                End Using
            End With
        End Sub

        ''' <summary>
        ''' The title and rule print only when the category text differs from CategoriaAtual, which
        ''' also moves the tab one slot. The tab and the name / birth date headings print on every
        ''' call, so a continued category gets them again on a new page.
        ''' </summary>
        Private Sub Imprimir_Categoria(ByVal e As PrintPageEventArgs)
            With Me.DataSet.Tables(0)
                ' A null Descricao compares as the SEM_CATEGORIA text, so all uncategorised rows
                ' form one group.
                If Me.CategoriaAtual <> IIf(.Rows(Me.RegistroAtual).Item("Descricao") Is DBNull.Value, My.Resources.Strings.SEM_CATEGORIA, .Rows(Me.RegistroAtual).Item("Descricao")) Then
                    Me.CategoriaAtual = IIf(.Rows(Me.RegistroAtual).Item("Descricao") Is DBNull.Value, My.Resources.Strings.SEM_CATEGORIA, .Rows(Me.RegistroAtual).Item("Descricao"))
                    Me.Position = Me.Position + 1
                    ' After slot 16 the tab goes back to slot 1, so the 17th category shares the
                    ' first one's place.
                    If Me.Position > Relatorios.ByCategorias.POSITION_MAX Then Me.Position = 1
                    Using Fonte As New Font("Arial", 12, FontStyle.Bold)
                        e.Graphics.DrawString(Me.CategoriaAtual, Fonte, Brushes.Black, e.MarginBounds.Left, Y)
                    End Using
                    ' Title 22 units high, then a black rule, then a 2-unit gap before the
                    ' headings.
                    Y = Y + 22
                    e.Graphics.DrawLine(Pens.Black, e.MarginBounds.Left, Y, e.MarginBounds.Right, Y)
                    Y = Y + 2
                End If
            End With
            ' Drawn after the title step so Position already counts a new category.
            Me.Imprimir_Borda(e)
            Using Pincel As New SolidBrush(Me.Text_Color)
                e.Graphics.DrawString(My.Resources.Strings.NOME.ToUpper, Fonte_Bold, Pincel, e.MarginBounds.Left, Y)
                ' This report has no category column, so the birth date heading sits at the right
                ' margin.
                Sistema.Functions.DrawStringRightAligned(e.Graphics, My.Resources.Strings.DATA_NASCIMENTO.ToUpper, Fonte_Bold, Pincel, e.MarginBounds.Right, Y)
            End Using
            Y = Y + 18
            e.Graphics.DrawLine(Pens.Black, e.MarginBounds.Left, Y, e.MarginBounds.Right, Y)
            Y = Y + 2
            Me.Fase = eFase.CONTATO
        End Sub

        ''' <summary>
        ''' Draws the same name line as the other reports but without the category column, and
        ''' records the contact code for the phone rows.
        ''' </summary>
        Private Sub Imprimir_Contato(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
            With Me.DataSet.Tables(0)
                If Y > e.MarginBounds.Bottom - 45 Then
                    ' Switching to CATEGORIA before the break makes the next page redraw the tab
                    ' and headings; CategoriaAtual is unchanged, so the title is not repeated.
                    Me.Fase = eFase.CATEGORIA
                    e.HasMorePages = True
                    Exit Sub
                Else
                    Me.ContatoAtual = .Rows(Me.RegistroAtual).Item("Contatos.Codigo")
                End If

                ' Shading restarts for each contact, so its first phone row is shaded.
                Me.Background = True

                e.Graphics.DrawString(.Rows(Me.RegistroAtual).Item("Contatos.Nome"), Me.Fonte_Bold, Brushes.Black, New RectangleF(e.MarginBounds.Left, Y, e.MarginBounds.Width - 270, 15))
                If .Rows(Me.RegistroAtual).Item("DataNascimento") IsNot DBNull.Value Then
                    ' The birth date goes to the right margin, where the category would be in the
                    ' other layouts.
                    Sistema.Functions.DrawStringRightAligned(e.Graphics, Format(.Rows(Me.RegistroAtual).Item("DataNascimento"), My.Resources.Strings.DATE_FORMAT), Fonte_Bold, Brushes.Black, e.MarginBounds.Right, Y)
                End If

                Y = Y + 20
            End With

            Select Case Me.Tipo
                Case eTipo.BASICO : Me.Fase = eFase.TELEFONES
                Case eTipo.DETALHADO : Me.Fase = eFase.DETALHES
            End Select

        End Sub

        ''' <summary>
        ''' Same detail block as the alphabetical report: a document line only with CNPJCPF or IERG
        ''' text, an address line only with Endereco or Cidade text, then OBSERVACOES.
        ''' </summary>
        Private Sub Imprimir_Detalhes(ByVal e As Drawing.Printing.PrintPageEventArgs)
            Dim Cidade As String
            With Me.DataSet.Tables(0)

                ' A break here leaves Fase at DETALHES, so the next page starts directly with this
                ' block.
                If Y > e.MarginBounds.Bottom - 45 Then
                    e.HasMorePages = True
                    Exit Sub
                End If

                ' The shaded band is 20 high starting 2 units above Y, matching the step taken
                ' after the line.
                If .Rows(Me.RegistroAtual).Item("CNPJCPF") <> String.Empty Or .Rows(Me.RegistroAtual).Item("IERG") <> String.Empty Then
                    Using Fundo As New SolidBrush(Me.Background_Color)
                        e.Graphics.FillRectangle(Fundo, New Rectangle(e.MarginBounds.Left, Y - 2, e.MarginBounds.Width, 20))
                    End Using
                    If .Rows(Me.RegistroAtual).Item("CNPJCPF") <> String.Empty Then
                        e.Graphics.DrawString(IIf(Me.CNPJCPF, "CNPJ/CPF: ", My.Resources.Strings.CNPJCPF_GERAL & ": ") & .Rows(Me.RegistroAtual).Item("CNPJCPF"), Me.Fonte_Italic, Brushes.Black, New RectangleF(e.MarginBounds.Left, Y, 300, 15))
                        e.Graphics.DrawString(IIf(Me.IERG, "IE/RG: ", My.Resources.Strings.IERG_GERAL & ": ") & .Rows(Me.RegistroAtual).Item("IERG"), Me.Fonte_Italic, Brushes.Black, New RectangleF(e.MarginBounds.Left + 310, Y, 250, 15))
                    Else
                        e.Graphics.DrawString(IIf(Me.IERG, "IE/RG: ", My.Resources.Strings.IERG_GERAL & ": ") & .Rows(Me.RegistroAtual).Item("IERG"), Me.Fonte_Italic, Brushes.Black, New RectangleF(e.MarginBounds.Left, Y, 300, 15))
                    End If
                    Sistema.Functions.DrawStringRightAligned(e.Graphics, .Rows(Me.RegistroAtual).Item("CEP"), Me.Fonte_Italic, Brushes.Black, e.MarginBounds.Right, Y)
                    Y = Y + 20
                End If

                If .Rows(Me.RegistroAtual).Item("Endereco") <> String.Empty Or .Rows(Me.RegistroAtual).Item("Cidade") <> String.Empty Then
                    Cidade = .Rows(Me.RegistroAtual).Item("Cidade") & " / " & .Rows(Me.RegistroAtual).Item("UF")
                    ' The address box stops 20 units short of the measured city text so the two
                    ' columns never overlap.
                    e.Graphics.DrawString(.Rows(Me.RegistroAtual).Item("Endereco") & ", " & .Rows(Me.RegistroAtual).Item("Numero"), Me.Fonte_Italic, Brushes.Black, New RectangleF(e.MarginBounds.Left, Y, (e.MarginBounds.Right - e.Graphics.MeasureString(Cidade, Me.Fonte_Italic).Width - 20) - e.MarginBounds.Left, 15))
                    Sistema.Functions.DrawStringRightAligned(e.Graphics, Cidade, Me.Fonte_Italic, Brushes.Black, e.MarginBounds.Right, Y)
                    Y = Y + 21
                End If
            End With
            ' A zero counter makes the notes phase draw its heading and wrap the text for this
            ' contact.
            Me.LinhaAtual = 0

            Me.Fase = eFase.OBSERVACOES

        End Sub

        ''' <summary>
        ''' Same wrapping flow as the alphabetical report; a break here keeps OBSERVACOES, so on the
        ''' next page LinhaAtual carries on from the line where it stopped.
        ''' </summary>
        Private Sub Imprimir_Observacoes(ByVal e As Drawing.Printing.PrintPageEventArgs)
            With Me.DataSet.Tables(0)
                If .Rows(Me.RegistroAtual).Item("Observacoes") <> String.Empty Then
                    If Y > e.MarginBounds.Bottom - 45 Then
                        e.HasMorePages = True
                        Exit Sub
                    Else
                        If Me.LinhaAtual = 0 Then
                            e.Graphics.DrawLine(Pens.Gray, e.MarginBounds.Left, Y, e.MarginBounds.Right, Y)
                            Y = Y + 2
                            e.Graphics.DrawString(My.Resources.Strings.OBSERVACOES.ToUpper, Me.Fonte_Obs, Brushes.Black, e.MarginBounds.Left, Y)
                            Y = Y + 18
                            ' Wrapped once per contact; later calls, even on the next page, only
                            ' index Lines.
                            Me.Lines = Dividir_Linhas(e)
                        End If

                        ' Each call draws one line and returns, so the loop in PrintPage checks
                        ' the page bottom before every line.
                        e.Graphics.DrawString(Me.Lines(Me.LinhaAtual).Trim, Me.Fonte_Obs, Brushes.Black, e.MarginBounds.Left + Relatorios.LARGURA_RECTANGLE, Y)
                        Me.LinhaAtual = Me.LinhaAtual + 1
                        Y = Y + 20
                        If Me.LinhaAtual < (Me.Lines.Count) Then
                            Me.Fase = eFase.OBSERVACOES
                        Else
                            e.Graphics.DrawLine(Pens.Gray, e.MarginBounds.Left, Y, e.MarginBounds.Right, Y)
                            Y = Y + 2
                            Me.Fase = eFase.TELEFONES
                        End If
                    End If
                Else
                    Me.Fase = eFase.TELEFONES
                End If
            End With
        End Sub

        ''' <summary>
        ''' Draws the contact's phone rows until the category or the contact code changes or the
        ''' rows end.
        ''' </summary>
        Private Sub Imprimir_Telefone(ByVal e As Drawing.Printing.PrintPageEventArgs)
            Dim StringFormat As Drawing.StringFormat
            With Me.DataSet.Tables(0)

                While Me.RegistroAtual < .Rows.Count
                    ' Uses the same null-to-SEM_CATEGORIA rule as Imprimir_Categoria, so
                    ' uncategorised rows match CategoriaAtual.
                    If (IIf(.Rows(Me.RegistroAtual).Item("Descricao") Is DBNull.Value, My.Resources.Strings.SEM_CATEGORIA, .Rows(Me.RegistroAtual).Item("Descricao"))) <> Me.CategoriaAtual Then Exit While

                    ' The first row always matches, since ContatoAtual was read from it, so each
                    ' contact uses up at least one row.
                    If .Rows(Me.RegistroAtual).Item("Contatos.Codigo") <> Me.ContatoAtual Then Exit While

                    If Y > e.MarginBounds.Bottom - 20 Then
                        ' Going back to CATEGORIA means the next page draws the tab and headings
                        ' first. CONTATO follows, so the contact's name line is drawn again before
                        ' its remaining phones.
                        Me.Fase = eFase.CATEGORIA
                        e.HasMorePages = True
                        Exit Sub
                    End If

                    ' Alternates shading from the shaded state that Imprimir_Contato set.
                    If Me.Background Then
                        Using Fundo As New SolidBrush(Me.Background_Color)
                            e.Graphics.FillRectangle(Fundo, (New Rectangle(e.MarginBounds.Left, Y - 2, e.MarginBounds.Width, 20)))
                        End Using
                        Me.Background = False
                    Else
                        Me.Background = True
                    End If

                    StringFormat = New Drawing.StringFormat
                    StringFormat.Trimming = StringTrimming.EllipsisCharacter

                    With StringFormat : .FormatFlags = .FormatFlags + CType(Drawing.StringFormatFlags.NoWrap, Drawing.StringFormatFlags) : End With

                    ' Item 1 draws the default-phone icon, other values the plain phone icon.
                    If .Rows(Me.RegistroAtual).Item("Item") = 1 Then
                        e.Graphics.DrawImageUnscaled(My.Resources.default_phone_icon_300dpi, e.MarginBounds.Left + Relatorios.LARGURA_RECTANGLE, Y + 2)
                    Else
                        e.Graphics.DrawImageUnscaled(My.Resources.phone_icon_300dpi, e.MarginBounds.Left + Relatorios.LARGURA_RECTANGLE, Y + 1)
                    End If

                    e.Graphics.DrawString(.Rows(Me.RegistroAtual).Item("ContatosTelefones.Nome"), Me.Fonte_Small, Brushes.Black, New RectangleF(e.MarginBounds.Left + 60, Y + 3, 180, 20), StringFormat)
                    e.Graphics.DrawString(.Rows(Me.RegistroAtual).Item("Telefone"), Me.Fonte_Small, Brushes.Black, New RectangleF(e.MarginBounds.Left + 240, Y + 3, 170, 20), StringFormat)
                    e.Graphics.DrawString(.Rows(Me.RegistroAtual).Item("Email"), Me.Fonte_Small, Brushes.Black, e.MarginBounds.Left + 410, Y + 2)
                    StringFormat.Dispose()
                    Y = Y + 20
                    ' One data row per phone row drawn.
                    Me.RegistroAtual = Me.RegistroAtual + 1
                End While
                ' Same category: a 20-unit gap and the next contact. New category: back to
                ' CATEGORIA on a new page. No rows left: FIM.
                If Me.RegistroAtual < .Rows.Count Then
                    If (IIf(.Rows(Me.RegistroAtual).Item("Descricao") Is DBNull.Value, My.Resources.Strings.SEM_CATEGORIA, .Rows(Me.RegistroAtual).Item("Descricao"))) = Me.CategoriaAtual Then
                        Y = Y + 20
                        Me.Fase = eFase.CONTATO
                    Else
                        Me.Fase = eFase.CATEGORIA
                        e.HasMorePages = True
                    End If
                Else
                    Me.Fase = eFase.FIM
                End If
            End With
        End Sub

        ''' <summary>
        ''' Same word wrap as the alphabetical report: lines break at the last space within 20
        ''' characters of the overflow.
        ''' </summary>
        Private Function Dividir_Linhas(ByVal e As Drawing.Printing.PrintPageEventArgs) As List(Of String)
            Dim Linhas As New List(Of String)
            Dim Texto As String = Me.DataSet.Tables(0).Rows(Me.RegistroAtual).Item("Observacoes").ToString.Replace(vbCrLf, Space(1))
            Dim Funcao As String = String.Empty

            For i As Integer = 0 To Texto.Length - 1
                Funcao = Funcao & Texto(i).ToString
                ' With margins at 100 and 750 a notes line may be 750 - 100 - 40 = 610 units wide.
                If e.Graphics.MeasureString(Funcao, Me.Fonte_Obs).Width >= (e.MarginBounds.Right - e.MarginBounds.Left - Relatorios.LARGURA_RECTANGLE) Then
                    If Texto(i).ToString <> " " And Funcao.Count > 20 Then
                        For j As Integer = Funcao.Count - 1 To Funcao.Count - 20 Step -1
                            If Funcao(j) = " " Then
                                Exit For
                            Else
                                Funcao = Funcao.Remove(j, 1)
                                i = i - 1
                            End If
                        Next
                    End If
                    Linhas.Add(Funcao)
                    Funcao = String.Empty
                End If
            Next
            ' The leftover text after the last overflow becomes the final line.
            If Funcao <> String.Empty Then
                Linhas.Add(Funcao)
            End If
            Return Linhas
        End Function

    End Class


    ''' <summary>
    ''' Birthday list grouped by the month of DataNascimento; each month starts a page, marked by a
    ''' tab with the month number and abbreviation in one of 12 slots.
    ''' </summary>
    Class Aniversariantes : Inherits Relatorios

        Sub New(ByVal Tipo As eTipo, ByVal CNPJCPF As Boolean, ByVal IERG As Boolean)
            Me.Tipo = Tipo
            Me.CNPJCPF = CNPJCPF
            Me.IERG = IERG
        End Sub

        Private Pagina As Integer
        Private RegistroAtual As UInt32
        ''' <summary>
        ''' Month 1 to 12 of the current group; 0 after BeginPrint, so the first row always counts
        ''' as a new month.
        ''' </summary>
        Private MesAtual As Byte
        Private ContatoAtual As UInt32
        Private LinhaAtual As UInt32
        Private Background As Boolean
        Private Fase As eFase
        Private Lines As List(Of String)

        ''' <summary>
        ''' MES heads each month group and is also where every page restarts.
        ''' </summary>
        Public Enum eFase As Byte
            MES
            CONTATO
            DETALHES
            OBSERVACOES
            TELEFONES
            FIM
        End Enum

        Public Overrides Sub BeginPrint(ByRef sender As Object, ByRef e As PrintEventArgs)
            Me.Fase = eFase.MES
            Me.Pagina = 1
            Me.RegistroAtual = 0
            Me.MesAtual = 0
            Me.ContatoAtual = 0
        End Sub

        ''' <summary>
        ''' Imprimir_Borda runs first on each page and ends by setting Fase to MES, so every page
        ''' starts with the month headings before continuing at RegistroAtual.
        ''' </summary>
        Public Overrides Sub PrintPage(ByRef sender As Object, ByRef e As PrintPageEventArgs)
            Me.Imprimir_Cabecalho(e)

            Y = e.MarginBounds.Top + 100
            With Me.DataSet.Tables(0)
                If .Rows.Count = 0 Then Exit Sub
                Me.Imprimir_Borda(e)
                While Not e.HasMorePages
                    Select Case Me.Fase
                        Case eFase.MES : Me.Imprimir_Mes(e)
                        Case eFase.CONTATO : Me.Imprimir_Contato(e)
                        Case eFase.DETALHES : Me.Imprimir_Detalhes(e)
                        Case eFase.OBSERVACOES : Me.Imprimir_Observacoes(e)
                        Case eFase.TELEFONES : Me.Imprimir_Telefone(e)
                        Case eFase.FIM : Exit While
                    End Select
                End While
                Me.Pagina = Me.Pagina + 1
            End With

        End Sub

        Private Sub Imprimir_Cabecalho(ByRef e As PrintPageEventArgs)
            e.Graphics.DrawImageUnscaled(My.Resources.Logo_Impressao, e.MarginBounds.Left, e.MarginBounds.Top)
            e.Graphics.DrawString(My.Resources.Strings.RELATORIO_ANIVERSARIANTES, Fonte_Titulo, Brushes.Navy, e.MarginBounds.Left + 70, e.MarginBounds.Top + 7)
            e.Graphics.DrawString("AlreTia PRO 2014.3.2", Fonte_Cabecalho, Brushes.Black, e.MarginBounds.Left + 70, e.MarginBounds.Top + 32)
            Sistema.Functions.DrawStringRightAligned(e.Graphics, My.Resources.Strings.PAGINA & " " & Format(Me.Pagina, "00"), Fonte_Cabecalho, Brushes.Black, e.MarginBounds.Right, e.MarginBounds.Top + 8)
            Sistema.Functions.DrawStringRightAligned(e.Graphics, FormatDateTime(Date.Now, DateFormat.ShortDate) & " " & FormatDateTime(Date.Now, DateFormat.LongTime), Fonte_Cabecalho, Brushes.Black, e.MarginBounds.Right, e.MarginBounds.Top + 32)
        End Sub

        ''' <summary>
        ''' Draws the month tab for the row at RegistroAtual.
        ''' </summary>
        Private Sub Imprimir_Borda(ByVal e As Drawing.Printing.PrintPageEventArgs)
            Dim Font_Italic As New Font("Tahoma", 12, FontStyle.Bold)
            Dim Font As New Font("Tahoma", 10, FontStyle.Bold)
            Dim Background As New SolidBrush(Me.Background_Letra)
            Dim LarguraBarra As Integer = 0
            Dim Restante As Integer = 0
            Dim Mes As Integer
            With Me.DataSet.Tables(0)
                ' The month comes from the birth date, so that column has to hold a date on every
                ' row.
                Mes = Month(.Rows(Me.RegistroAtual).Item("DataNascimento"))
            End With
            ' 12 slots down the margin: a 900-unit margin gives 75, so April (4) starts at Top +
            ' 75 * 3 = Top + 225.
            LarguraBarra = e.MarginBounds.Height / 12
            Restante = e.MarginBounds.Top + (LarguraBarra * (Mes - 1))
            ' The tab is drawn only when a slot is taller than 40 units, leaving room for its two
            ' text lines.
            If LarguraBarra > Relatorios.LARGURA_RECTANGLE Then
                e.Graphics.FillRectangle(Background, New Rectangle(e.PageBounds.Right - Relatorios.LARGURA_RECTANGLE, Restante, Relatorios.LARGURA_RECTANGLE, LarguraBarra))
                ' The two-digit number ("04") is drawn 15 units above the slot's middle and the
                ' first three upper-case letters of the abbreviated month name 2 units below it,
                ' both centred between 38 units in from the edge and the edge.
                Sistema.Functions.DrawStringCenterAligned(e.Graphics, Format(Mes, "00"), Font_Italic, Brushes.White, e.PageBounds.Right - 38, e.PageBounds.Right, Restante + (LarguraBarra / 2) - 15)
                Sistema.Functions.DrawStringCenterAligned(e.Graphics, Left(MonthName(Mes, True).ToUpper, 3), Font, Brushes.White, e.PageBounds.Right - 38, e.PageBounds.Right, Restante + (LarguraBarra / 2) + 2)
            End If
            Font_Italic.Dispose()
            Font.Dispose()
            Background.Dispose()
            ' Forces MES even when the previous page stopped in another phase, so the next phase
            ' drawn is the month heading.
            Me.Fase = eFase.MES
        End Sub

        ''' <summary>
        ''' Prints the month title and rule only when the month changes, then the column headings on
        ''' every call, and moves to CONTATO.
        ''' </summary>
        Private Sub Imprimir_Mes(ByVal e As Drawing.Printing.PrintPageEventArgs)
            With Me.DataSet.Tables(0)
                ' Compared as month numbers, so the same month from different years is one group.
                If Me.MesAtual <> Month(.Rows(Me.RegistroAtual).Item("DataNascimento")) Then
                    Me.MesAtual = Month(.Rows(Me.RegistroAtual).Item("DataNascimento"))
                    Using Fonte As New Font("Arial", 12, FontStyle.Bold)
                        ' The title text comes from Sistema.Functions.Mes for the month number.
                        e.Graphics.DrawString(Sistema.Functions.Mes(Me.MesAtual), Fonte, Brushes.Black, e.MarginBounds.Left, Y)
                    End Using
                    Y = Y + 22
                    e.Graphics.DrawLine(Pens.Black, e.MarginBounds.Left, Y, e.MarginBounds.Right, Y)
                    Y = Y + 2
                End If
            End With
            Using Pincel As New SolidBrush(Me.Text_Color)
                e.Graphics.DrawString(My.Resources.Strings.NOME.ToUpper, Fonte_Bold, Pincel, e.MarginBounds.Left, Y)
                Sistema.Functions.DrawStringRightAligned(e.Graphics, My.Resources.Strings.DATA_NASCIMENTO.ToUpper, Fonte_Bold, Pincel, e.MarginBounds.Right - 200, Y)
                Sistema.Functions.DrawStringRightAligned(e.Graphics, My.Resources.Strings.CATEGORIA.ToUpper, Fonte_Bold, Pincel, e.MarginBounds.Right, Y)
            End Using
            Y = Y + 18
            e.Graphics.DrawLine(Pens.Black, e.MarginBounds.Left, Y, e.MarginBounds.Right, Y)
            Y = Y + 2
            Me.Fase = eFase.CONTATO
        End Sub

        ''' <summary>
        ''' Draws the name line with birth date and category and records the contact code whose
        ''' phones follow.
        ''' </summary>
        Private Sub Imprimir_Contato(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
            With Me.DataSet.Tables(0)
                ' A 45-unit reserve leaves Y at most Bottom - 25 after the name, so in BASICO the
                ' first phone row still fits.
                If Y > e.MarginBounds.Bottom - 45 Then
                    e.HasMorePages = True
                    Exit Sub
                Else
                    Me.ContatoAtual = .Rows(Me.RegistroAtual).Item("Contatos.Codigo")
                End If

                Me.Background = True

                e.Graphics.DrawString(.Rows(Me.RegistroAtual).Item("Contatos.Nome"), Me.Fonte_Bold, Brushes.Black, New RectangleF(e.MarginBounds.Left, Y, e.MarginBounds.Width - 270, 15))
                ' The date prints with no DBNull check, as every row here is grouped by it.
                Sistema.Functions.DrawStringRightAligned(e.Graphics, Format(.Rows(Me.RegistroAtual).Item("DataNascimento"), My.Resources.Strings.DATE_FORMAT), Fonte_Bold, Brushes.Black, e.MarginBounds.Right - 200, Y)
                Sistema.Functions.DrawStringRightAligned(e.Graphics, IIf(.Rows(Me.RegistroAtual).Item("Descricao") Is DBNull.Value, My.Resources.Strings.SEM_CATEGORIA, .Rows(Me.RegistroAtual).Item("Descricao")), Fonte_Bold, Brushes.Black, e.MarginBounds.Right, Y)
                Y = Y + 20
            End With

            Select Case Me.Tipo
                Case eTipo.BASICO : Me.Fase = eFase.TELEFONES
                Case eTipo.DETALHADO : Me.Fase = eFase.DETALHES
            End Select

        End Sub

        ''' <summary>
        ''' Same detail block as the other contact reports, drawn only in DETALHADO.
        ''' </summary>
        Private Sub Imprimir_Detalhes(ByVal e As Drawing.Printing.PrintPageEventArgs)
            Dim Cidade As String
            With Me.DataSet.Tables(0)

                If Y > e.MarginBounds.Bottom - 45 Then
                    e.HasMorePages = True
                    Exit Sub
                End If

                If .Rows(Me.RegistroAtual).Item("CNPJCPF") <> String.Empty Or .Rows(Me.RegistroAtual).Item("IERG") <> String.Empty Then
                    Using Fundo As New SolidBrush(Me.Background_Color)
                        e.Graphics.FillRectangle(Fundo, New Rectangle(e.MarginBounds.Left, Y - 2, e.MarginBounds.Width, 20))
                    End Using
                    If .Rows(Me.RegistroAtual).Item("CNPJCPF") <> String.Empty Then
                        e.Graphics.DrawString(IIf(Me.CNPJCPF, "CNPJ/CPF: ", My.Resources.Strings.CNPJCPF_GERAL & ": ") & .Rows(Me.RegistroAtual).Item("CNPJCPF"), Me.Fonte_Italic, Brushes.Black, New RectangleF(e.MarginBounds.Left, Y, 300, 15))
                        e.Graphics.DrawString(IIf(Me.IERG, "IE/RG: ", My.Resources.Strings.IERG_GERAL & ": ") & .Rows(Me.RegistroAtual).Item("IERG"), Me.Fonte_Italic, Brushes.Black, New RectangleF(e.MarginBounds.Left + 310, Y, 250, 15))
                    Else
                        e.Graphics.DrawString(IIf(Me.IERG, "IE/RG: ", My.Resources.Strings.IERG_GERAL & ": ") & .Rows(Me.RegistroAtual).Item("IERG"), Me.Fonte_Italic, Brushes.Black, New RectangleF(e.MarginBounds.Left, Y, 300, 15))
                    End If
                    Sistema.Functions.DrawStringRightAligned(e.Graphics, .Rows(Me.RegistroAtual).Item("CEP"), Me.Fonte_Italic, Brushes.Black, e.MarginBounds.Right, Y)
                    Y = Y + 20
                End If

                If .Rows(Me.RegistroAtual).Item("Endereco") <> String.Empty Or .Rows(Me.RegistroAtual).Item("Cidade") <> String.Empty Then
                    Cidade = .Rows(Me.RegistroAtual).Item("Cidade") & " / " & .Rows(Me.RegistroAtual).Item("UF")
                    e.Graphics.DrawString(.Rows(Me.RegistroAtual).Item("Endereco") & ", " & .Rows(Me.RegistroAtual).Item("Numero"), Me.Fonte_Italic, Brushes.Black, New RectangleF(e.MarginBounds.Left, Y, (e.MarginBounds.Right - e.Graphics.MeasureString(Cidade, Me.Fonte_Italic).Width - 20) - e.MarginBounds.Left, 15))
                    Sistema.Functions.DrawStringRightAligned(e.Graphics, Cidade, Me.Fonte_Italic, Brushes.Black, e.MarginBounds.Right, Y)
                    Y = Y + 21
                End If
            End With
            ' A zero counter makes the notes phase start with its heading and a fresh wrap.
            Me.LinhaAtual = 0

            Me.Fase = eFase.OBSERVACOES

        End Sub

        ''' <summary>
        ''' One wrapped notes line per call; empty notes go straight to the phones.
        ''' </summary>
        Private Sub Imprimir_Observacoes(ByVal e As Drawing.Printing.PrintPageEventArgs)
            With Me.DataSet.Tables(0)
                If .Rows(Me.RegistroAtual).Item("Observacoes") <> String.Empty Then
                    ' On a break Imprimir_Borda at the next page start sets MES, so the name and
                    ' details are drawn again and the notes start from their first line.
                    If Y > e.MarginBounds.Bottom - 45 Then
                        e.HasMorePages = True
                        Exit Sub
                    Else
                        If Me.LinhaAtual = 0 Then
                            e.Graphics.DrawLine(Pens.Gray, e.MarginBounds.Left, Y, e.MarginBounds.Right, Y)
                            Y = Y + 2
                            e.Graphics.DrawString(My.Resources.Strings.OBSERVACOES.ToUpper, Me.Fonte_Obs, Brushes.Black, e.MarginBounds.Left, Y)
                            Y = Y + 18
                            Me.Lines = Dividir_Linhas(e)
                        End If

                        e.Graphics.DrawString(Me.Lines(Me.LinhaAtual).Trim, Me.Fonte_Obs, Brushes.Black, e.MarginBounds.Left + Relatorios.LARGURA_RECTANGLE, Y)
                        Me.LinhaAtual = Me.LinhaAtual + 1
                        Y = Y + 20
                        If Me.LinhaAtual < (Me.Lines.Count) Then
                            Me.Fase = eFase.OBSERVACOES
                        Else
                            e.Graphics.DrawLine(Pens.Gray, e.MarginBounds.Left, Y, e.MarginBounds.Right, Y)
                            Y = Y + 2
                            Me.Fase = eFase.TELEFONES
                        End If
                    End If
                Else
                    Me.Fase = eFase.TELEFONES
                End If
            End With
        End Sub

        ''' <summary>
        ''' Draws the contact's phone rows until the birth month or the contact code changes or the
        ''' rows end.
        ''' </summary>
        Private Sub Imprimir_Telefone(ByVal e As Drawing.Printing.PrintPageEventArgs)
            Dim StringFormat As Drawing.StringFormat
            With Me.DataSet.Tables(0)

                While Me.RegistroAtual < .Rows.Count
                    ' A row in another month ends the listing even if it had the same contact
                    ' code.
                    If Month(.Rows(Me.RegistroAtual).Item("DataNascimento")) <> Me.MesAtual Then Exit While

                    If .Rows(Me.RegistroAtual).Item("Contatos.Codigo") <> Me.ContatoAtual Then Exit While

                    ' On a break the phase stays TELEFONES, but Imprimir_Borda at the next page
                    ' start resets it to MES, so the headings and name line come again before the
                    ' remaining phones.
                    If Y > e.MarginBounds.Bottom - 20 Then
                        e.HasMorePages = True
                        Exit Sub
                    End If


                    ' Shading alternates per row, starting shaded after each name line.
                    If Me.Background Then
                        Using Fundo As New SolidBrush(Me.Background_Color)
                            e.Graphics.FillRectangle(Fundo, (New Rectangle(e.MarginBounds.Left, Y - 2, e.MarginBounds.Width, 20)))
                        End Using
                        Me.Background = False
                    Else
                        Me.Background = True
                    End If

                    StringFormat = New Drawing.StringFormat
                    StringFormat.Trimming = StringTrimming.EllipsisCharacter

                    With StringFormat : .FormatFlags = .FormatFlags + CType(Drawing.StringFormatFlags.NoWrap, Drawing.StringFormatFlags) : End With

                    If .Rows(Me.RegistroAtual).Item("Item") = 1 Then
                        e.Graphics.DrawImageUnscaled(My.Resources.default_phone_icon_300dpi, e.MarginBounds.Left + Relatorios.LARGURA_RECTANGLE, Y + 2)
                    Else
                        e.Graphics.DrawImageUnscaled(My.Resources.phone_icon_300dpi, e.MarginBounds.Left + Relatorios.LARGURA_RECTANGLE, Y + 1)
                    End If

                    ' Same column boxes as the other reports: label at Left + 60, number at Left +
                    ' 240, e-mail at Left + 410.
                    e.Graphics.DrawString(.Rows(Me.RegistroAtual).Item("ContatosTelefones.Nome"), Me.Fonte_Small, Brushes.Black, New RectangleF(e.MarginBounds.Left + 60, Y + 2, 180, 20), StringFormat)
                    e.Graphics.DrawString(.Rows(Me.RegistroAtual).Item("Telefone"), Me.Fonte_Small, Brushes.Black, New RectangleF(e.MarginBounds.Left + 240, Y + 2, 170, 20), StringFormat)
                    e.Graphics.DrawString(.Rows(Me.RegistroAtual).Item("Email"), Me.Fonte_Small, Brushes.Black, e.MarginBounds.Left + 410, Y + 1)
                    StringFormat.Dispose()
                    Y = Y + 20
                    Me.RegistroAtual = Me.RegistroAtual + 1
                End While
                If Me.RegistroAtual < .Rows.Count Then
                    ' Same month: a 20-unit gap and the next contact. A new month forces a new
                    ' page. No rows left: FIM.
                    If Month(.Rows(Me.RegistroAtual).Item("DataNascimento")) = Me.MesAtual Then
                        Y = Y + 20
                        Me.Fase = eFase.CONTATO
                    Else
                        Me.Fase = eFase.MES
                        e.HasMorePages = True
                    End If
                Else
                    Me.Fase = eFase.FIM
                End If
            End With
        End Sub

        ''' <summary>
        ''' Same word wrap as the other grouped reports, within the margin width less
        ''' LARGURA_RECTANGLE.
        ''' </summary>
        Private Function Dividir_Linhas(ByVal e As Drawing.Printing.PrintPageEventArgs) As List(Of String)
            Dim Linhas As New List(Of String)
            Dim Texto As String = Me.DataSet.Tables(0).Rows(Me.RegistroAtual).Item("Observacoes").ToString.Replace(vbCrLf, Space(1))
            Dim Funcao As String = String.Empty

            For i As Integer = 0 To Texto.Length - 1
                Funcao = Funcao & Texto(i).ToString
                If e.Graphics.MeasureString(Funcao, Me.Fonte_Obs).Width >= (e.MarginBounds.Right - e.MarginBounds.Left - Relatorios.LARGURA_RECTANGLE) Then
                    If Texto(i).ToString <> " " And Funcao.Count > 20 Then
                        For j As Integer = Funcao.Count - 1 To Funcao.Count - 20 Step -1
                            If Funcao(j) = " " Then
                                Exit For
                            Else
                                Funcao = Funcao.Remove(j, 1)
                                i = i - 1
                            End If
                        Next
                    End If
                    Linhas.Add(Funcao)
                    Funcao = String.Empty
                End If
            Next
            If Funcao <> String.Empty Then
                Linhas.Add(Funcao)
            End If
            Return Linhas
        End Function

    End Class


    ''' <summary>
    ''' Flat contact list with no grouping: contacts follow one another and a page breaks only when
    ''' it fills.
    ''' </summary>
    Class Selecionados : Inherits Relatorios

        Sub New(ByVal Tipo As eTipo, ByVal CNPJCPF As Boolean, ByVal IERG As Boolean)
            Me.Tipo = Tipo
            Me.CNPJCPF = CNPJCPF
            Me.IERG = IERG
        End Sub

        Private Pagina As Integer
        Private RegistroAtual As UInt32
        Private ContatoAtual As UInt32
        Private LinhaAtual As UInt32
        Private Background As Boolean
        Private Fase As eFase

        ''' <summary>
        ''' No group phase: every contact begins at CONTATO.
        ''' </summary>
        Public Enum eFase As Byte
            CONTATO
            DETALHES
            OBSERVACOES
            TELEFONES
            FIM
        End Enum

        Public Overrides Sub BeginPrint(ByRef sender As Object, ByRef e As PrintEventArgs)
            Me.Fase = eFase.CONTATO
            Me.Pagina = 1
            Me.RegistroAtual = 0
            Me.ContatoAtual = 0
        End Sub

        ''' <summary>
        ''' Fase is not changed at the start of a page, so each page continues in the phase where
        ''' the previous one stopped.
        ''' </summary>
        Public Overrides Sub PrintPage(ByRef sender As Object, ByRef e As PrintPageEventArgs)
            Me.Imprimir_Cabecalho(e)

            Y = e.MarginBounds.Top + 100
            With Me.DataSet.Tables(0)
                ' An empty table ends printing after the header and headings.
                If .Rows.Count = 0 Then Exit Sub
                While Not e.HasMorePages
                    Select Case Me.Fase
                        Case eFase.CONTATO : Me.Imprimir_Contato(e)
                        Case eFase.DETALHES : Me.Imprimir_Detalhes(e)
                        Case eFase.OBSERVACOES : Me.Imprimir_Observacoes(e)
                        Case eFase.TELEFONES : Me.Imprimir_Telefone(e)
                        Case eFase.FIM : Exit While
                    End Select
                End While
                Me.Pagina = Me.Pagina + 1
            End With

        End Sub

        ''' <summary>
        ''' Adds the name, birth date and category headings with a rule at Top + 97 to every page,
        ''' as there are no group headings to carry them.
        ''' </summary>
        Private Sub Imprimir_Cabecalho(ByRef e As PrintPageEventArgs)
            e.Graphics.DrawImageUnscaled(My.Resources.Logo_Impressao, e.MarginBounds.Left, e.MarginBounds.Top)
            e.Graphics.DrawString(My.Resources.Strings.RELATORIO_CONTATOS, Fonte_Titulo, Brushes.Navy, e.MarginBounds.Left + 70, e.MarginBounds.Top + 7)
            e.Graphics.DrawString("AlreTia PRO 2014.3.2", Fonte_Cabecalho, Brushes.Black, e.MarginBounds.Left + 70, e.MarginBounds.Top + 32)
            Sistema.Functions.DrawStringRightAligned(e.Graphics, My.Resources.Strings.PAGINA & " " & Format(Me.Pagina, "00"), Fonte_Cabecalho, Brushes.Black, e.MarginBounds.Right, e.MarginBounds.Top + 8)
            Sistema.Functions.DrawStringRightAligned(e.Graphics, FormatDateTime(Date.Now, DateFormat.ShortDate) & " " & FormatDateTime(Date.Now, DateFormat.LongTime), Fonte_Cabecalho, Brushes.Black, e.MarginBounds.Right, e.MarginBounds.Top + 32)
            Using Pincel As New SolidBrush(Me.Text_Color)
                e.Graphics.DrawString(My.Resources.Strings.NOME.ToUpper, Fonte_Bold, Pincel, e.MarginBounds.Left, e.MarginBounds.Top + 80)
                Sistema.Functions.DrawStringRightAligned(e.Graphics, My.Resources.Strings.DATA_NASCIMENTO.ToUpper, Fonte_Bold, Pincel, e.MarginBounds.Right - 200, e.MarginBounds.Top + 80)
                Sistema.Functions.DrawStringRightAligned(e.Graphics, My.Resources.Strings.CATEGORIA.ToUpper, Fonte_Bold, Pincel, e.MarginBounds.Right, e.MarginBounds.Top + 80)
            End Using
            e.Graphics.DrawLine(Pens.Black, e.MarginBounds.Left, e.MarginBounds.Top + 97, e.MarginBounds.Right, e.MarginBounds.Top + 97)
        End Sub

        ''' <summary>
        ''' Draws the name line and records the contact code whose phone rows follow.
        ''' </summary>
        Private Sub Imprimir_Contato(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
            With Me.DataSet.Tables(0)
                ' If this passes, Y is at most Bottom - 25 after the name line, so in BASICO the
                ' first phone row still fits.
                If Y > e.MarginBounds.Bottom - 45 Then
                    e.HasMorePages = True
                    Exit Sub
                Else
                    ' Rows with this code are listed as phones until the code changes.
                    Me.ContatoAtual = .Rows(Me.RegistroAtual).Item("Contatos.Codigo")
                End If

                Me.Background = True

                e.Graphics.DrawString(.Rows(Me.RegistroAtual).Item("Contatos.Nome"), Me.Fonte_Bold, Brushes.Black, New RectangleF(e.MarginBounds.Left, Y, e.MarginBounds.Width - 270, 15))
                If .Rows(Me.RegistroAtual).Item("DataNascimento") IsNot DBNull.Value Then
                    Sistema.Functions.DrawStringRightAligned(e.Graphics, Format(.Rows(Me.RegistroAtual).Item("DataNascimento"), My.Resources.Strings.DATE_FORMAT), Fonte_Bold, Brushes.Black, e.MarginBounds.Right - 200, Y)
                End If
                Sistema.Functions.DrawStringRightAligned(e.Graphics, IIf(.Rows(Me.RegistroAtual).Item("Descricao") Is DBNull.Value, My.Resources.Strings.SEM_CATEGORIA, .Rows(Me.RegistroAtual).Item("Descricao")), Fonte_Bold, Brushes.Black, e.MarginBounds.Right, Y)
                Y = Y + 20
            End With

            Select Case Me.Tipo
                Case eTipo.BASICO : Me.Fase = eFase.TELEFONES
                Case eTipo.DETALHADO : Me.Fase = eFase.DETALHES
            End Select

        End Sub

        ''' <summary>
        ''' Same detail block as the other contact reports: document line, address line, then the
        ''' notes phase.
        ''' </summary>
        Private Sub Imprimir_Detalhes(ByVal e As Drawing.Printing.PrintPageEventArgs)
            Dim Cidade As String
            With Me.DataSet.Tables(0)

                If Y > e.MarginBounds.Bottom - 45 Then
                    e.HasMorePages = True
                    Exit Sub
                End If

                If .Rows(Me.RegistroAtual).Item("CNPJCPF") <> String.Empty Or .Rows(Me.RegistroAtual).Item("IERG") <> String.Empty Then
                    Using Fundo As New SolidBrush(Me.Background_Color)
                        e.Graphics.FillRectangle(Fundo, New Rectangle(e.MarginBounds.Left, Y - 2, e.MarginBounds.Width, 20))
                    End Using
                    If .Rows(Me.RegistroAtual).Item("CNPJCPF") <> String.Empty Then
                        e.Graphics.DrawString(IIf(Me.CNPJCPF, "CNPJ/CPF: ", My.Resources.Strings.CNPJCPF_GERAL & ": ") & .Rows(Me.RegistroAtual).Item("CNPJCPF"), Me.Fonte_Italic, Brushes.Black, New RectangleF(e.MarginBounds.Left, Y, 300, 15))
                        e.Graphics.DrawString(IIf(Me.IERG, "IE/RG: ", My.Resources.Strings.IERG_GERAL & ": ") & .Rows(Me.RegistroAtual).Item("IERG"), Me.Fonte_Italic, Brushes.Black, New RectangleF(e.MarginBounds.Left + 310, Y, 250, 15))
                    Else
                        e.Graphics.DrawString(IIf(Me.IERG, "IE/RG: ", My.Resources.Strings.IERG_GERAL & ": ") & .Rows(Me.RegistroAtual).Item("IERG"), Me.Fonte_Italic, Brushes.Black, New RectangleF(e.MarginBounds.Left, Y, 300, 15))
                    End If
                    Sistema.Functions.DrawStringRightAligned(e.Graphics, .Rows(Me.RegistroAtual).Item("CEP"), Me.Fonte_Italic, Brushes.Black, e.MarginBounds.Right, Y)
                    Y = Y + 20
                End If

                If .Rows(Me.RegistroAtual).Item("Endereco") <> String.Empty Or .Rows(Me.RegistroAtual).Item("Cidade") <> String.Empty Then
                    Cidade = .Rows(Me.RegistroAtual).Item("Cidade") & " / " & .Rows(Me.RegistroAtual).Item("UF")
                    e.Graphics.DrawString(.Rows(Me.RegistroAtual).Item("Endereco") & ", " & .Rows(Me.RegistroAtual).Item("Numero"), Me.Fonte_Italic, Brushes.Black, New RectangleF(e.MarginBounds.Left, Y, (e.MarginBounds.Right - e.Graphics.MeasureString(Cidade, Me.Fonte_Italic).Width - 20) - e.MarginBounds.Left, 15))
                    Sistema.Functions.DrawStringRightAligned(e.Graphics, Cidade, Me.Fonte_Italic, Brushes.Black, e.MarginBounds.Right, Y)
                    Y = Y + 21
                End If
            End With
            ' A zero counter makes the notes start at their first piece with the "OBS: " prefix.
            Me.LinhaAtual = 0

            Me.Fase = eFase.OBSERVACOES

        End Sub

        ''' <summary>
        ''' Here the notes are not wrapped to the page width: the text is split again on every call
        ''' and each call draws one trimmed piece, indented by LARGURA_RECTANGLE, the first one
        ''' after "OBS: ".
        ''' </summary>
        Private Sub Imprimir_Observacoes(ByVal e As Drawing.Printing.PrintPageEventArgs)
            Dim Observacoes() As String
            With Me.DataSet.Tables(0)
                If .Rows(Me.RegistroAtual).Item("Observacoes") <> String.Empty Then
                    If Y > e.MarginBounds.Bottom - 45 Then
                        e.HasMorePages = True
                        Exit Sub
                    End If

                    ' LinhaAtual indexes this freshly split array, so the pieces must come out the
                    ' same on every call.
                    Observacoes = .Rows(Me.RegistroAtual).Item("Observacoes").ToString.Split(vbCrLf)


                    ' Notes lines share the alternating shading with the phone rows and continue
                    ' the toggle that Imprimir_Contato started.
                    If Me.Background Then
                        Using Fundo As New SolidBrush(Me.Background_Color)
                            e.Graphics.FillRectangle(Fundo, (New Rectangle(e.MarginBounds.Left, Y - 2, e.MarginBounds.Width, 20)))
                        End Using
                        Me.Background = False
                    Else
                        Me.Background = True
                    End If


                    If Me.LinhaAtual = 0 Then e.Graphics.DrawString("OBS: ", Fonte_Padrao, Brushes.Black, e.MarginBounds.Left, Y)
                    e.Graphics.DrawString(Observacoes(Me.LinhaAtual).Trim, Me.Fonte_Obs, Brushes.Black, e.MarginBounds.Left + Relatorios.LARGURA_RECTANGLE, Y)
                    Me.LinhaAtual = Me.LinhaAtual + 1
                    Y = Y + 20
                    ' After the last piece the phase moves to TELEFONES with no closing rule.
                    If Me.LinhaAtual < Observacoes.Count Then
                        Me.Fase = eFase.OBSERVACOES
                    Else
                        Me.Fase = eFase.TELEFONES
                    End If

                Else
                    Me.Fase = eFase.TELEFONES
                End If

            End With
        End Sub

        ''' <summary>
        ''' Draws the contact's phone rows; only a change of contact code or the end of the rows
        ''' stops them.
        ''' </summary>
        Private Sub Imprimir_Telefone(ByVal e As Drawing.Printing.PrintPageEventArgs)
            Dim StringFormat As Drawing.StringFormat
            With Me.DataSet.Tables(0)
                While Me.RegistroAtual < .Rows.Count

                    If .Rows(Me.RegistroAtual).Item("Contatos.Codigo") <> Me.ContatoAtual Then Exit While

                    ' On a break RegistroAtual still points at the row not yet drawn, and the next
                    ' page resumes in TELEFONES with it.
                    If Y > e.MarginBounds.Bottom - 20 Then
                        e.HasMorePages = True
                        Exit Sub
                    End If


                    If Me.Background Then
                        Using Fundo As New SolidBrush(Me.Background_Color)
                            e.Graphics.FillRectangle(Fundo, (New Rectangle(e.MarginBounds.Left, Y - 2, e.MarginBounds.Width, 20)))
                        End Using
                        Me.Background = False
                    Else
                        Me.Background = True
                    End If

                    StringFormat = New Drawing.StringFormat
                    StringFormat.Trimming = StringTrimming.EllipsisCharacter

                    With StringFormat : .FormatFlags = .FormatFlags + CType(Drawing.StringFormatFlags.NoWrap, Drawing.StringFormatFlags) : End With

                    If .Rows(Me.RegistroAtual).Item("Item") = 1 Then
                        e.Graphics.DrawImageUnscaled(My.Resources.default_phone_icon_300dpi, e.MarginBounds.Left + Relatorios.LARGURA_RECTANGLE, Y + 2)
                    Else
                        e.Graphics.DrawImageUnscaled(My.Resources.phone_icon_300dpi, e.MarginBounds.Left + Relatorios.LARGURA_RECTANGLE, Y + 1)
                    End If

                    e.Graphics.DrawString(.Rows(Me.RegistroAtual).Item("ContatosTelefones.Nome"), Me.Fonte_Small, Brushes.Black, New RectangleF(e.MarginBounds.Left + 60, Y + 3, 180, 20), StringFormat)
                    e.Graphics.DrawString(.Rows(Me.RegistroAtual).Item("Telefone"), Me.Fonte_Small, Brushes.Black, New RectangleF(e.MarginBounds.Left + 240, Y + 3, 170, 20), StringFormat)
                    e.Graphics.DrawString(.Rows(Me.RegistroAtual).Item("Email"), Me.Fonte_Small, Brushes.Black, e.MarginBounds.Left + 410, Y + 2)
                    StringFormat.Dispose()
                    Y = Y + 20
                    Me.RegistroAtual = Me.RegistroAtual + 1
                End While
                ' Any remaining row starts a new contact after a 20-unit gap; no page break is
                ' forced.
                If Me.RegistroAtual < .Rows.Count Then
                    Y = Y + 20
                    Me.Fase = eFase.CONTATO
                Else
                    Me.Fase = eFase.FIM
                End If
            End With
        End Sub

    End Class


    ''' <summary>
    ''' Category summary: one line per row with code, description, colour name, status and contact
    ''' count, then a rule and the grand total. It has no constructor of its own, so Tipo, CNPJCPF
    ''' and IERG keep their defaults, which it never reads.
    ''' </summary>
    Class Categorias : Inherits Relatorios

        Private Pagina As Integer
        Private RegistroAtual As UInt32
        Private Background As Boolean
        ''' <summary>
        ''' Running sum of the Total column over the rows printed so far.
        ''' </summary>
        Private Total As UInt32
        Private Fase As eFase

        Public Enum eFase As Byte
            CATEGORIA
            TOTAL
        End Enum

        ''' <summary>
        ''' Total goes back to 0 so a new print run sums from scratch.
        ''' </summary>
        Public Overrides Sub BeginPrint(ByRef sender As Object, ByRef e As PrintEventArgs)
            Me.Fase = eFase.CATEGORIA
            Me.Pagina = 1
            Me.RegistroAtual = 0
            Me.Total = 0
        End Sub

        ''' <summary>
        ''' Rows print in CATEGORIA until the last one moves the phase to TOTAL. TOTAL runs once and
        ''' leaves the loop; the report ends unless Imprimir_Total asked for another page.
        ''' </summary>
        Public Overrides Sub PrintPage(ByRef sender As Object, ByRef e As PrintPageEventArgs)
            Me.Imprimir_Cabecalho(e)

            Y = e.MarginBounds.Top + 100

            With Me.DataSet.Tables(0)
                If .Rows.Count = 0 Then Exit Sub
                While Not e.HasMorePages
                    Select Case Me.Fase
                        Case eFase.CATEGORIA : Me.Imprimir_Categoria(e)
                        Case eFase.TOTAL : Me.Imprimir_Total(e) : Exit While
                    End Select
                End While
                Pagina = Pagina + 1
            End With

        End Sub

        ''' <summary>
        ''' Column headings sit at the offsets Imprimir_Categoria uses: code at Left, description at
        ''' Left + 80, colour at Right - 260, status at Right - 160, count right-aligned at Right.
        ''' </summary>
        Private Sub Imprimir_Cabecalho(ByRef e As PrintPageEventArgs)
            e.Graphics.DrawImageUnscaled(My.Resources.Logo_Impressao, e.MarginBounds.Left, e.MarginBounds.Top)
            e.Graphics.DrawString(My.Resources.Strings.RELATORIO_CATEGORIAS, Fonte_Titulo, Brushes.Navy, e.MarginBounds.Left + 70, e.MarginBounds.Top + 7)
            e.Graphics.DrawString("AlreTia PRO 2014.3.2", Fonte_Cabecalho, Brushes.Black, e.MarginBounds.Left + 70, e.MarginBounds.Top + 32)
            Sistema.Functions.DrawStringRightAligned(e.Graphics, My.Resources.Strings.PAGINA & " " & Format(Me.Pagina, "00"), Fonte_Cabecalho, Brushes.Black, e.MarginBounds.Right, e.MarginBounds.Top + 8)
            Sistema.Functions.DrawStringRightAligned(e.Graphics, FormatDateTime(Date.Now, DateFormat.ShortDate) & " " & FormatDateTime(Date.Now, DateFormat.LongTime), Fonte_Cabecalho, Brushes.Black, e.MarginBounds.Right, e.MarginBounds.Top + 32)
            Using Pincel As New SolidBrush(Me.Text_Color)
                e.Graphics.DrawString(My.Resources.Strings.CODIGO.ToUpper, Fonte_Bold, Pincel, e.MarginBounds.Left, e.MarginBounds.Top + 80)
                e.Graphics.DrawString(My.Resources.Strings.DESCRICAO.ToUpper, Fonte_Bold, Pincel, e.MarginBounds.Left + 80, e.MarginBounds.Top + 80)
                e.Graphics.DrawString(My.Resources.Strings.COR.ToUpper, Fonte_Bold, Pincel, e.MarginBounds.Right - 260, e.MarginBounds.Top + 80)
                e.Graphics.DrawString(My.Resources.Strings.STATUS.ToUpper, Fonte_Bold, Pincel, e.MarginBounds.Right - 160, e.MarginBounds.Top + 80)
                Sistema.Functions.DrawStringRightAligned(e.Graphics, My.Resources.Strings.CONTATOS.ToUpper, Fonte_Bold, Pincel, e.MarginBounds.Right, e.MarginBounds.Top + 80)
            End Using
            e.Graphics.DrawLine(Pens.Black, e.MarginBounds.Left, e.MarginBounds.Top + 98, e.MarginBounds.Right, e.MarginBounds.Top + 98)
        End Sub

        ''' <summary>
        ''' Prints one category row, adds its count to Total and moves to the next row or to TOTAL.
        ''' </summary>
        Private Sub Imprimir_Categoria(ByVal e As PrintPageEventArgs)
            With Me.DataSet.Tables(0)
                Dim Registro As Categoria

                ' A row needs 20 units; on a break RegistroAtual is unchanged and the next page
                ' prints it first.
                If Y > e.MarginBounds.Bottom - 20 Then
                    e.HasMorePages = True
                    Exit Sub
                End If

                Registro = New Categoria
                ' A null Codigo marks the row of contacts without a category: it prints as code 0,
                ' SEM_CATEGORIA, colour NENHUMA and active.
                If .Rows(Me.RegistroAtual).Item("Codigo") Is DBNull.Value Then
                    Registro.Codigo = 0
                    Registro.Descricao = My.Resources.Strings.SEM_CATEGORIA
                    Registro.Cor = Categoria.eCor.NENHUMA
                    Registro.Status = True
                Else
                    Registro.Codigo = .Rows(Me.RegistroAtual).Item("Codigo")
                    Registro.Descricao = .Rows(Me.RegistroAtual).Item("Descricao")
                    Registro.Cor = CType(.Rows(Me.RegistroAtual).Item("Cor"), Categoria.eCor)
                    ' Status is turned into a Boolean by m_MySQL.[True] before choosing the ATIVO
                    ' or INATIVO text.
                    Registro.Status = m_MySQL.[True](.Rows(Me.RegistroAtual).Item("Status"))
                End If
                e.Graphics.DrawString(Registro.Codigo, Me.Fonte_Padrao, Brushes.Black, e.MarginBounds.Left, Y)
                e.Graphics.DrawString(Registro.Descricao, Me.Fonte_Padrao, Brushes.Black, e.MarginBounds.Left + 80, Y)
                ' Sistema.ColorName gives the printed name for the colour value.
                e.Graphics.DrawString(Sistema.ColorName(Registro.Cor), Me.Fonte_Padrao, Brushes.Black, e.MarginBounds.Right - 260, Y)
                e.Graphics.DrawString(IIf(Registro.Status, My.Resources.Strings.ATIVO, My.Resources.Strings.INATIVO), Me.Fonte_Padrao, Brushes.Black, e.MarginBounds.Right - 160, Y)
                ' The count is right-aligned at the margin, under the contacts heading.
                Sistema.Functions.DrawStringRightAligned(e.Graphics, .Rows(Me.RegistroAtual).Item("Total"), Me.Fonte_Padrao, Brushes.Black, e.MarginBounds.Right, Y)
                Y = Y + 20

                ' Each row's Total is added before moving on: row totals 5, 12 and 3 give a footer
                ' of 20.
                Me.Total = CType(Me.Total + .Rows(Me.RegistroAtual).Item("Total"), Integer)
                Me.RegistroAtual = Me.RegistroAtual + 1

                ' The phase stays CATEGORIA while rows remain; after the last one it becomes
                ' TOTAL.
                If Me.RegistroAtual < .Rows.Count Then
                    Me.Fase = eFase.CATEGORIA
                Else
                    Me.Fase = eFase.TOTAL
                End If

            End With
        End Sub

        ''' <summary>
        ''' Draws a rule at Y and the summed count right-aligned 2 units below it. With under 20
        ''' units left it asks for a page and runs again there, since Fase stays TOTAL.
        ''' </summary>
        Private Sub Imprimir_Total(ByVal e As PrintPageEventArgs)

            If Y > e.MarginBounds.Bottom - 20 Then
                e.HasMorePages = True
                Exit Sub
            End If

            e.Graphics.DrawLine(Pens.Black, e.MarginBounds.Left, Y, e.MarginBounds.Right, Y)
            Y = Y + 2

            Sistema.Functions.DrawStringRightAligned(e.Graphics, Me.Total, Me.Fonte_Bold, Brushes.Black, e.MarginBounds.Right, Y)
        End Sub

    End Class

End Class
