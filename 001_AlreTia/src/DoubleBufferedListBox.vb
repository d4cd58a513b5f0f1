''' <summary>
''' Owner-drawn ListBox that paints each item as a contact row (SIC.Objects.Contato) into an
''' off-screen bitmap and raises its own DoubleClick event. My.Settings.ViewType sets the layout: 0
''' draws every row in the large layout, 1 enlarges and draws only the selected row in the large
''' layout, and 2 draws every row in the compact one-line layout. Style picks the phone column
''' widths and the right-side icons (access count for FAVORITOS, last access date for HISTORICO).
''' _SelectedIndex and _LastClickTime are shared by OnSelectedIndexChanged, OnClick and
''' OnMeasureItem. A selection change in view type 1 stores the index and the time. A click on that
''' same index inside the system double-click window then raises DoubleClick.
''' </summary>
Public Class DoubleBufferedListBox
    Inherits ListBox

    ''' <summary>
    ''' Raised by OnDoubleClick, and by OnClick when the click hits the row last cached by
    ''' OnSelectedIndexChanged within the system double-click time of that change.
    ''' </summary>
    Public Event DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' DateTime ticks (100 ns units) of the last selection change seen in view type 1; 0 means no
    ''' click window is open.
    ''' </summary>
    Private _LastClickTime As Long = 0

    ''' <summary>
    ''' Read by OnDrawItem to choose column widths and which right-side icons and figures each row
    ''' shows.
    ''' </summary>
    Public Enum eStyle As Byte
        NORMAL = 0
        HISTORICO = 1
        FAVORITOS = 2
    End Enum

    Private _Style As eStyle = eStyle.NORMAL
    Public Property Style() As eStyle
        Get
            Return _Style
        End Get
        Set(ByVal value As eStyle)
            _Style = value
        End Set
    End Property


    ''' <summary>
    ''' Index last cached by OnSelectedIndexChanged in view type 1; OnMeasureItem gives this row 56
    ''' px, and -1 means no row is enlarged.
    ''' </summary>
    Private _SelectedIndex As Integer = -1

    Public Sub New()
        ' Painting goes through an off-screen buffer and background erase messages are skipped,
        ' which keeps rows from flickering while they are redrawn.
        SetStyle(ControlStyles.DoubleBuffer Or ControlStyles.AllPaintingInWmPaint, True)
        DoubleBuffered = True
    End Sub

    ''' <summary>
    ''' Setting SelectedIndex to -1 first runs OnSelectedIndexChanged, which in view type 1 already
    ''' caches -1 and refreshes. The explicit reset below covers the other view types, so that no
    ''' row stays enlarged and the next selection is seen as a change.
    ''' </summary>
    Public Sub ClearSelectedIndex()
        Me.SelectedIndex = -1
        _SelectedIndex = -1
    End Sub

    Protected Overrides Sub OnClick(ByVal e As EventArgs)
        MyBase.OnClick(e)

        ' Only a click that leaves the selection where it was can count as a double-click; a click
        ' that moved the selection closes the window.
        If (_SelectedIndex = Me.SelectedIndex) Then
            ' DoubleClickTime is in milliseconds and 1 ms is 10,000 ticks, so a 500 ms setting
            ' allows 5,000,000 ticks. When _LastClickTime is 0, the difference is the whole
            ' current tick count, so the test fails.
            If Now.Ticks - _LastClickTime <= (SystemInformation.DoubleClickTime * 10000L) Then
                RaiseEvent DoubleClick(Me, e)
            Else
                _LastClickTime = 0
            End If
        Else
            _LastClickTime = 0
        End If
    End Sub
    ''' <summary>
    ''' Native double-clicks raise the custom event too; the base handler is not called, so that
    ''' path goes only through this event.
    ''' </summary>
    Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
        RaiseEvent DoubleClick(Me, e)
    End Sub

    'Como um clique no SimpleButton é feito com o evento OnClick, o item não fica selecionado,
    'o que dá um comportamento indesejável. O pequeno código abaixo soluciona.
    Protected Overrides Sub OnSelectedIndexChanged(ByVal e As System.EventArgs)
        MyBase.OnSelectedIndexChanged(e)
        ' The cache and the click timer are kept only in view type 1, the one view whose row
        ' heights depend on the selection.
        If (_SelectedIndex <> Me.SelectedIndex AndAlso My.Settings.ViewType = 1) Then
            _SelectedIndex = Me.SelectedIndex

            ' Opens the double-click window that OnClick measures against.
            _LastClickTime = Now.Ticks
            ' Refresh measures the item heights again, so the newly selected row grows to 56 px
            ' (Mono neither measures them again on a rebuilt handle nor survives a rebuild here).
            Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Item heights come from here when the list is owner-drawn with variable heights; the value
    ''' set here fixes the bitmap height used in OnDrawItem.
    ''' </summary>
    Protected Overrides Sub OnMeasureItem(ByVal e As System.Windows.Forms.MeasureItemEventArgs)
        Select Case My.Settings.ViewType
            Case 0
                MyBase.OnMeasureItem(e)
            Case 1
                ' A negative index gets the compact 20 px height.
                If e.Index >= 0 Then
                    ' Example: with _SelectedIndex = 3, row 3 measures 56 px (room for the 52 px
                    ' thumbnail frame drawn from y 1), and every other row measures 20 px.
                    If e.Index = _SelectedIndex Then
                        e.ItemHeight = 56
                    Else
                        e.ItemHeight = 20
                    End If
                Else
                    e.ItemHeight = 20
                End If
                ' The base call runs after the height is set, so MeasureItem handlers still see
                ' and may change it.
                MyBase.OnMeasureItem(e)
            ' View type 2 keeps the base height, like view type 0; any other value sets no height
            ' here and calls no base method.
            Case 2
                MyBase.OnMeasureItem(e)
        End Select
    End Sub

    ''' <summary>
    ''' Each row is composed on a bitmap the size of e.Bounds and copied in one call. X positions
    ''' are offsets from e.Bounds.Left, and Y positions are offsets from the bitmap's top (0).
    ''' </summary>
    Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        MyBase.OnDrawItem(e)

        ' An empty list, or a draw request with index -1, paints nothing.
        If (Me.Items.Count > 0 AndAlso e.Index >= 0) Then

            ' Every item must be a SIC.Objects.Contato, because CType throws InvalidCastException
            ' for any other type.
            Dim Item As SIC.Objects.Contato = CType(Me.Items(e.Index), SIC.Objects.Contato)

            ' Bitmap height equals the measured row height, for example 56 or 20 px in view type
            ' 1.
            Dim ItemImage As New Bitmap(e.Bounds.Width, e.Bounds.Height)

            Dim Overlay As Graphics = Graphics.FromImage(ItemImage)
            Overlay.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
            Overlay.TextContrast = 0
            Overlay.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            Overlay.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic

            Dim Fonte As Font
            Dim ThumbnailImage As Image
            Dim TelefoneX, TelefoneY As Integer
            Dim PhoneIcon As Image
            Dim TelefoneRectCoordinate As RectangleF
            Dim TelefoneTelRectCoordinate As RectangleF
            Dim Telefone As SIC.Objects.Contato.Telefone
            Dim BackgroundColor, ForeColor, ColorHistoricoData, AcessoColor As Color

            ' Selected rows get a blue fill with white text and accents. Unselected rows alternate
            ' between light blue for even indexes and white for odd ones (index 0 tinted, index 1
            ' white).
            If (e.State And DrawItemState.Selected) <> 0 Then
                BackgroundColor = Color.FromArgb(255, 51, 153, 255)
                ForeColor = Color.White
                AcessoColor = Color.White
                ColorHistoricoData = Color.White
                'Exibindo fundo selecionado
                Overlay.FillRectangle(New SolidBrush(BackgroundColor), e.Bounds.Left, 0, e.Bounds.Width, e.Bounds.Height)
            Else
                If (e.Index Mod 2 = 0) Then
                    BackgroundColor = Color.FromArgb(255, 225, 240, 250)
                Else
                    BackgroundColor = Color.White
                End If

                Overlay.FillRectangle(New SolidBrush(BackgroundColor), e.Bounds.Left, 0, e.Bounds.Width, e.Bounds.Height)
                ForeColor = Color.FromArgb(255, 40, 40, 50)
                AcessoColor = Color.FromArgb(255, 145, 60, 0)
                ColorHistoricoData = Color.FromArgb(255, 48, 66, 107)
            End If

            'Desenhando uma faixa marcando a categoria
            Overlay.FillRectangle(New SolidBrush(Sistema.Tiles(Item.T_Categoria.Cor)), e.Bounds.Right - 5, 0, e.Bounds.Right, e.Bounds.Height)


            ' Acanhado is True when DataNascimento falls on today's month and day, whatever the
            ' year; a date equal to Nothing (the default date) is skipped.
            Dim Acanhado As Boolean = False
            If (Item.DataNascimento <> Nothing AndAlso (Month(Item.DataNascimento) = Month(Today) And DateAndTime.Day(Item.DataNascimento) = DateAndTime.Day(Today))) Then Acanhado = True

            ' The large layout (thumbnail, up to three phones, icon row) is used for every row in
            ' view type 0 and only for the selected row in view type 1. All other cases use the
            ' compact one-line layout below.
            If (My.Settings.ViewType = 0 Or (My.Settings.ViewType = 1 And (e.State And DrawItemState.Selected) <> 0)) Then

                ThumbnailImage = Nothing
                If (Item.T_Thumbnail Is Nothing) Then
                    ThumbnailImage = My.Resources.No_Photo
                Else
                    ThumbnailImage = Item.T_Thumbnail
                End If


                ' A white 52x52 square sits behind the 50x50 thumbnail; the two outlines drawn
                ' afterwards frame it.
                Overlay.FillRectangle(Brushes.White, e.Bounds.Left + 4, 1, 52, 52)
                Overlay.DrawImage(ThumbnailImage, e.Bounds.Left + 5, 2, 50, 50)

                'Se possuir mais de 3 telefones, então é exibido um ícone indicando que há mais telefones.
                If (Item.Telefones.Count > 3) Then
                    ' The 12 px badge sits in the thumbnail's bottom-right corner (x 43 to 55, y
                    ' 40 to 52).
                    Overlay.DrawImage(My.Resources.add2, e.Bounds.Left + 43, 40, 12, 12)
                End If

                Overlay.DrawRectangle(Pens.Gray, e.Bounds.Left + 4, 1, 52, 52)
                Overlay.DrawRectangle(Pens.WhiteSmoke, e.Bounds.Left + 5, 2, 50, 50)

                Dim LeftStringFormat As New StringFormat
                LeftStringFormat.Trimming = StringTrimming.EllipsisCharacter

                Overlay.DrawString(Item.Nome, New Font("Arial", 8, FontStyle.Bold), New SolidBrush(ForeColor), New RectangleF(e.Bounds.Left + 60, 2, 350, 15), LeftStringFormat)

                ' TelefoneX counts the phones drawn and TelefoneY is the line's top. Lines land at
                ' y 15, 28 and 41, below the name line, and the loop stops after the third.
                TelefoneX = 0
                TelefoneY = 15
                Fonte = New Font("Arial", 8, FontStyle.Regular)

                LeftStringFormat = New StringFormat
                LeftStringFormat.Trimming = StringTrimming.EllipsisCharacter
                LeftStringFormat.Alignment = StringAlignment.Near

                For Each Telefone In Item.Telefones

                    PhoneIcon = Nothing

                    ' Only the first phone gets the default-phone icon; later ones get the plain
                    ' phone icon.
                    If (TelefoneX = 0) Then
                        PhoneIcon = My.Resources.default_phone_icon
                    Else
                        PhoneIcon = My.Resources.phone_icon
                    End If

                    Overlay.DrawImage(PhoneIcon, e.Bounds.Left + 60, TelefoneY - 1, 16, 16)

                    TelefoneRectCoordinate = New RectangleF()
                    TelefoneTelRectCoordinate = New RectangleF()

                    ' Example for NORMAL: the name column spans Left+75 to Left+300 and the number
                    ' column Left+305 to Left+525. The other styles narrow both columns to fit
                    ' their wider right-side area.
                    If (Style = eStyle.NORMAL) Then
                        TelefoneRectCoordinate = New RectangleF(e.Bounds.Left + 75, TelefoneY, 225, 15)
                        TelefoneTelRectCoordinate = New RectangleF(e.Bounds.Left + 305, TelefoneY, 220, 15)
                    ElseIf (Style = eStyle.HISTORICO) Then
                        TelefoneRectCoordinate = New RectangleF(e.Bounds.Left + 75, TelefoneY, 175, 15)
                        TelefoneTelRectCoordinate = New RectangleF(e.Bounds.Left + 255, TelefoneY, 190, 15)
                    ElseIf (Style = eStyle.FAVORITOS) Then
                        TelefoneRectCoordinate = New RectangleF(e.Bounds.Left + 75, TelefoneY, 195, 15)
                        TelefoneTelRectCoordinate = New RectangleF(e.Bounds.Left + 275, TelefoneY, 190, 15)
                    End If

                    'Desenhando os telefones
                    Overlay.DrawString(Telefone.Nome, Fonte, New SolidBrush(ForeColor), TelefoneRectCoordinate, LeftStringFormat)
                    Overlay.DrawString(Telefone.Numero, Fonte, New SolidBrush(ForeColor), TelefoneTelRectCoordinate, LeftStringFormat)

                    TelefoneX += 1
                    TelefoneY += 13

                    'Permanece com máximo de 3 telefones
                    If (TelefoneX = 3) Then Exit For

                Next

                ' Far alignment pushes the category text against its right limit. With Bounds from
                ' 0 to 700, the box starts at x 430 and is 250 px wide, ending 20 px before the
                ' right edge.
                LeftStringFormat = New StringFormat
                LeftStringFormat.Trimming = StringTrimming.EllipsisCharacter
                LeftStringFormat.Alignment = StringAlignment.Far
                'Exibindo categoria
                Overlay.DrawString(Item.T_Categoria.Descricao.ToUpper(), New Font("Arial", 8, FontStyle.Italic), New SolidBrush(ForeColor), New RectangleF(e.Bounds.Left + 430, 2, e.Bounds.Right - 20 - (e.Bounds.Left + 430), 15), LeftStringFormat)

                'Imagem de polaridade
                Overlay.DrawImage(Sistema.Flags(Item.T_Categoria.Cor), e.Bounds.Right - 45, 22, 24, 24)

                ' The icon row at y 22 is anchored to the right edge: category flag at Right-45,
                ' contact type at Right-80, birthday gift at Right-115 and star at Right-150.
                If (Item.Tipo = SIC.Objects.Contato.eTipo.FISICA) Then
                    Overlay.DrawImage(My.Resources.user1, e.Bounds.Right - 80, 22, 24, 24)
                Else
                    Overlay.DrawImage(My.Resources.factory, e.Bounds.Right - 80, 22, 24, 24)
                End If

                If (Acanhado = True) Then
                    'Acanhado
                    Overlay.DrawImage(My.Resources.gift_box_gold_icon, e.Bounds.Right - 115, 22, 24, 24)
                Else
                    Overlay.DrawImage(My.Resources.gift_box_gold_icon_disabled, e.Bounds.Right - 115, 22, 24, 24)
                End If

                ' FAVORITOS shows a yellow star with the access count; HISTORICO shows a grey star
                ' plus a clock with the last access date and time; any other style shows only the
                ' grey star.
                If (Style = eStyle.FAVORITOS) Then

                    'Quantidade de acessos
                    Overlay.DrawImage(My.Resources.star_yellow, e.Bounds.Right - 150, 22, 24, 24)

                    'quantidade acessos
                    Sistema.Functions.DrawStringRightAligned(Overlay, Item.Acessos, New Font("Arial", 8, FontStyle.Bold), New SolidBrush(AcessoColor), e.Bounds.Right - 155, 28)
                ElseIf (Style = eStyle.HISTORICO) Then
                    ' The date uses the DATE_FORMAT resource pattern and the time uses the long
                    ' time pattern of the current culture.
                    Dim LastAccessData, LastAccessTime As String
                    LastAccessData = ""
                    LastAccessTime = ""

                    'Formata a data
                    LastAccessData = Strings.Format(Item.UltimoAcesso, My.Resources.Strings.DATE_FORMAT)
                    LastAccessTime = FormatDateTime(Item.UltimoAcesso, DateFormat.LongTime)

                    Overlay.DrawImage(My.Resources.star_disabled, e.Bounds.Right - 150, 22, 24, 24)

                    'last_access
                    Overlay.DrawImage(My.Resources.clock, e.Bounds.Right - 250, 24, 16, 16)
                    Sistema.Functions.DrawStringCenterAligned(Overlay, LastAccessData, New Font("Arial", 8, FontStyle.Bold), New SolidBrush(ColorHistoricoData), e.Bounds.Right - 235, e.Bounds.Right - 155, 20)
                    Sistema.Functions.DrawStringCenterAligned(Overlay, LastAccessTime, New Font("Arial", 8, FontStyle.Bold), New SolidBrush(ColorHistoricoData), e.Bounds.Right - 235, e.Bounds.Right - 155, 32)
                Else
                    Overlay.DrawImage(My.Resources.star_disabled, e.Bounds.Right - 150, 22, 24, 24)
                End If
            Else
                ' Compact layout: one line with an icon, the name at Left+20 (up to 340 px) and
                ' the first phone number at Left+370.
                Dim LeftStringFormat As New StringFormat
                LeftStringFormat.Trimming = StringTrimming.EllipsisCharacter

                Overlay.DrawImage(My.Resources.default_phone_icon, e.Bounds.Left + 2, 2, 16, 16)
                Overlay.DrawString(Item.Nome, New Font("Arial", 8, FontStyle.Bold), New SolidBrush(ForeColor), New RectangleF(e.Bounds.Left + 20, 3, 340, 15), LeftStringFormat)
                ' Assumes the contact has at least one phone, since the first entry is read
                ' without a check.
                Overlay.DrawString(Item.Telefones.Item(0).Numero, New Font("Arial", 8, FontStyle.Bold), New SolidBrush(ForeColor), New RectangleF(e.Bounds.Left + 370, 3, 180, 15), LeftStringFormat)

                ' In the compact layout, FAVORITOS shows a star and the access count, and
                ' HISTORICO shows a clock with date and time joined by a space. Other styles show
                ' four 16 px icons right to left: category flag, contact type, birthday gift and a
                ' grey star.
                If (Style = eStyle.FAVORITOS) Then
                    Overlay.DrawImage(My.Resources.star_yellow_16x16, e.Bounds.Right - 90, 2, 16, 16)
                    Overlay.DrawString(Item.Acessos, New Font("Arial", 8, FontStyle.Bold), New SolidBrush(AcessoColor), e.Bounds.Right - 70, 3)
                ElseIf (Style = eStyle.HISTORICO) Then
                    Dim LastAccessData, LastAccessTime As String
                    LastAccessData = ""
                    LastAccessTime = ""

                    'Formata a data
                    LastAccessData = Strings.Format(Item.UltimoAcesso, My.Resources.Strings.DATE_FORMAT)
                    LastAccessTime = FormatDateTime(Item.UltimoAcesso, DateFormat.LongTime)

                    'last_access
                    Overlay.DrawImage(My.Resources.clock, e.Bounds.Right - 140, 2, 16, 16)
                    Overlay.DrawString(LastAccessData & " " & LastAccessTime, New Font("Arial", 7, FontStyle.Bold), New SolidBrush(ColorHistoricoData), e.Bounds.Right - 120, 4)
                Else
                    Overlay.DrawImage(Sistema.Flags16(Item.T_Categoria.Cor), e.Bounds.Right - 30, 2, 16, 16)

                    If (Item.Tipo = SIC.Objects.Contato.eTipo.FISICA) Then
                        Overlay.DrawImage(My.Resources.user1_16x16, e.Bounds.Right - 50, 2, 16, 16)
                    Else
                        Overlay.DrawImage(My.Resources.factory_16x16, e.Bounds.Right - 50, 2, 16, 16)
                    End If

                    If (Acanhado = True) Then
                        'Acanhado
                        Overlay.DrawImage(My.Resources.gift_box_gold_16x16, e.Bounds.Right - 70, 2, 16, 16)
                    Else
                        Overlay.DrawImage(My.Resources.gift_box_gold_disabled_16x16, e.Bounds.Right - 70, 2, 16, 16)
                    End If

                    Overlay.DrawImage(My.Resources.star_disabled_16x16, e.Bounds.Right - 90, 2, 16, 16)
                End If

            End If

            ' The finished row reaches the screen in a single copy, after which the bitmap and its
            ' Graphics are released.
            e.Graphics.DrawImage(ItemImage, e.Bounds.Left, e.Bounds.Top)
            Overlay.Dispose()
            ItemImage.Dispose()
        End If
    End Sub

End Class
