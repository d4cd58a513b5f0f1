''' <summary>
''' A dialog where the user frames a contact photo by dragging and zooming PicFoto inside the fixed
''' viewport PanelLimites. Foto.Taxa holds the zoom as a percentage of the image's own size, and
''' Ajustar_Tamanho turns it into PicFoto's width and height. Drag handling clamps PicFoto's
''' location so the viewport stays covered or the picture stays inside it. On confirm, PicFoto's
''' offset inside PanelLimites and the zoom are converted with Sistema's DPI helpers and written
''' back to Foto. Foto must be assigned before the form loads.
''' </summary>
Public Class FrmAjustarFoto

    Private _Foto As SIC.Objects.Contato.Photo
    ''' <summary>
    ''' Grab offset, stored negated by PicFoto_MouseDown and added by PicFoto_MouseMove to every
    ''' drag position.
    ''' </summary>
    Private Cordinates As Point
    Private RectangleFoto As New Rectangle
    Private RectangleMark As New Rectangle

    Public Sub New()
        InitializeComponent()
        ' MouseDown is attached here instead of with Handles; without it Cordinates is never set
        ' and dragging would make the picture jump to the cursor.
        AddHandler PicFoto.MouseDown, AddressOf PicFoto_MouseDown
    End Sub

    Public Property Foto() As SIC.Objects.Contato.Photo
        Get
            Return _Foto
        End Get
        Set(ByVal value As SIC.Objects.Contato.Photo)
            _Foto = value
        End Set
    End Property

    Public Sub Form_Load() Handles MyBase.Load

        'Eventual
        PicFoto.Image = Foto.Imagem
        ' A Taxa of 0 means there is no saved framing, so the picture is fitted and centred;
        ' otherwise the saved X, Y and Taxa, kept in the original DPI by BtnConfirmar_Click, are
        ' reapplied at the screen's DPI.
        If Foto.Taxa = 0 Then
            Restaurar_Ajustes()
            Ajustar_Tamanho()
            Centralizar_Imagem()
        Else
            ' CreateGraphics is used only to read the screen's DpiX and DpiY, and is disposed
            ' straight after.
            Dim Grafi = Me.CreateGraphics
            Foto.Taxa = Sistema.GetMeasureDPI(Foto.Taxa, Grafi.DpiY)
            PicFoto.Left = Sistema.GetMeasureDPI(Foto.X, Grafi.DpiX)
            PicFoto.Top = Sistema.GetMeasureDPI(Foto.Y, Grafi.DpiY)
            Grafi.Dispose()
            ' For example, a 400 px wide image with Taxa 50 gives PicFoto a width of 200.
            PicFoto.Width = Foto.Imagem.Width * (Foto.Taxa / 100)
            PicFoto.Height = Foto.Imagem.Height * (Foto.Taxa / 100)
        End If
    End Sub

    Private Sub PanelButtons_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelButtons.Paint

        'Linha de cima
        e.Graphics.DrawLine(Pens.Gray, 0, 1, PanelButtons.Width, 1)
        e.Graphics.DrawLine(Pens.White, 0, 2, PanelButtons.Width, 2)

    End Sub

    Private Sub PanelBanner_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelBanner.Paint

        'Linha de baixo
        e.Graphics.DrawLine(Pens.DarkGray, 0, PanelBanner.Height - 2, PanelBanner.Width, PanelBanner.Height - 2)
        e.Graphics.DrawLine(Pens.White, 0, PanelBanner.Height - 1, PanelBanner.Width, PanelBanner.Height - 1)

    End Sub

    Private Sub PicFoto_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicFoto.MouseMove

        'Eventual
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim Ponto As Point
            Dim X_OK As Boolean = True
            Dim Y_OK As Boolean = True

            'Ponto de referencia
            Ponto = PanelLimites.PointToClient(Control.MousePosition)
            Ponto.Offset(Cordinates.X, Cordinates.Y)
            'Posicionamento do X
            If PicFoto.Width > PanelLimites.Width Then
                If Ponto.X > 0 Then
                    Ponto.X = 0
                End If
                If Ponto.X + sender.Width < PanelLimites.Width Then
                    Ponto.X = PanelLimites.Width - sender.Width
                End If
            Else
                If Ponto.X < 0 Then
                    Ponto.X = 0
                End If
                If Ponto.X + sender.Width > PanelLimites.Width Then
                    Ponto.X = PanelLimites.Width - sender.Width
                End If
            End If
            'Posicionamento do Y
            If PicFoto.Height > PanelLimites.Height Then
                If Ponto.Y > 0 Then
                    Ponto.Y = 0
                End If
                If Ponto.Y + sender.Height < PanelLimites.Height Then
                    Ponto.Y = PanelLimites.Height - sender.Height
                End If
            Else
                If Ponto.Y < 0 Then
                    Ponto.Y = 0
                End If
                If Ponto.Y + sender.Height > PanelLimites.Height Then
                    Ponto.Y = PanelLimites.Height - sender.Height
                End If
            End If
            'Posicao final
            sender.Location = Ponto
        End If

    End Sub

    Private Sub PicFoto_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        'Guarda onde a foto foi pega, para que ela acompanhe o mouse sem saltar
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Cordinates = New Point(-e.X, -e.Y)
            Me.Cursor = System.Windows.Forms.Cursors.SizeAll
        End If

    End Sub

    Private Sub PicFoto_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicFoto.MouseUp

        'Cursor 
        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

    Private Sub PicMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicMinus.Click

        'Diminui em 1%
        If Foto.Taxa > 5 Then
            Foto.Taxa -= 1
            Ajustar_Tamanho()
        End If

    End Sub

    Private Sub PicMinus_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicMinus.DoubleClick

        'Diminui em 2%
        If Foto.Taxa > 5 Then
            Foto.Taxa -= 2
            Ajustar_Tamanho()
        End If

    End Sub

    Private Sub PicPlus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicPlus.Click

        'Aumenta em 1%
        Foto.Taxa += 1
        Ajustar_Tamanho()

    End Sub

    Private Sub PicPlus_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicPlus.DoubleClick

        'Aumenta em 2%
        Foto.Taxa += 2
        Ajustar_Tamanho()

    End Sub

    Private Sub PicRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicRefresh.Click

        'Restaura o tamanho padrao
        Restaurar_Ajustes()
        Ajustar_Tamanho()
        Centralizar_Imagem()

    End Sub

    Sub Restaurar_Ajustes()

        'Eventual
        Dim Porcentagem_Largura As Single
        Dim Porcentagem_Altura As Single
        ' Taking the larger of the two ratios makes the picture cover the whole viewport. A
        ' 300x300 image in a 150x200 panel gives ratios 0.5 and 0.667, so Taxa is 66.67 and the
        ' picture becomes 200x200, with 50 px of width to spare.
        Porcentagem_Largura = PanelLimites.Width / Foto.Imagem.Width
        Porcentagem_Altura = PanelLimites.Height / Foto.Imagem.Height
        Foto.Taxa = Math.Round(Math.Max(Porcentagem_Largura, Porcentagem_Altura) * 100, 2)

    End Sub

    Sub Ajustar_Tamanho()

        'Eventual
        Dim Largura_Atual As Single
        Dim Altura_Atual As Single
        ' The old size is kept so the change can be split equally on both sides, zooming around
        ' the picture's centre: growing from 200 to 210 wide moves Left 5 px to the left.
        Largura_Atual = PicFoto.Width
        Altura_Atual = PicFoto.Height
        PicFoto.Width = Foto.Imagem.Width * (Foto.Taxa / 100)
        PicFoto.Height = Foto.Imagem.Height * (Foto.Taxa / 100)
        ' Only when the picture is smaller than the viewport in both directions is it recentred.
        If PicFoto.Height < PanelLimites.Height And PicFoto.Width < PanelLimites.Width Then
            Centralizar_Imagem()
        Else
            PicFoto.Left = PicFoto.Left - ((PicFoto.Width - Largura_Atual) / 2)
            PicFoto.Top = PicFoto.Top - ((PicFoto.Height - Altura_Atual) / 2)
        End If

    End Sub

    Sub Centralizar_Imagem()

        'Eventual
        PicFoto.Left = (PanelLimites.Width / 2) - (PicFoto.Width / 2)
        PicFoto.Top = (PanelLimites.Height / 2) - (PicFoto.Height / 2)

    End Sub

    Private Sub Canvas_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Canvas.Paint

        'Borda
        e.Graphics.DrawRectangle(Pens.Gray, PanelLimites.Left - 2, PanelLimites.Top - 2, PanelLimites.Width + 3, PanelLimites.Height + 3)
        e.Graphics.DrawRectangle(Pens.WhiteSmoke, PanelLimites.Left - 1, PanelLimites.Top - 1, PanelLimites.Width + 1, PanelLimites.Height + 1)

    End Sub

    Private Sub PanelControls_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelControls.Paint

        'Moldura
        e.Graphics.DrawRectangle(Pens.Gray, 0, 0, sender.Width - 1, sender.Height)

    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click

        'Cancela
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        ' Cancelling stores no X or Y and skips the conversion back to the original DPI.
        Me.Close()

    End Sub

    Private Sub BtnConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnConfirmar.Click

        'Confirma
        Foto.X = PicFoto.Left
        Foto.Y = PicFoto.Top
        Dim Grafi = Me.CreateGraphics
        ' Saved in the original DPI so that Form_Load can reapply them with GetMeasureDPI, which
        ' also converts Taxa against DpiY.
        Foto.X = Sistema.GetMeasureInOriginalDPI(Foto.X, Grafi.DpiX)
        Foto.Y = Sistema.GetMeasureInOriginalDPI(Foto.Y, Grafi.DpiY)
        Foto.Taxa = Sistema.GetMeasureInOriginalDPI(Foto.Taxa, Grafi.DpiY)
        Grafi.Dispose()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub PicFoto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicFoto.Click

    End Sub

End Class
