Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Shapes
Imports SIC.Objects
Imports SIC

Public Class AjustarFotoWindow

    ''' <summary>
    ''' Must be set before the window loads, since Window_Loaded reads Foto.Imagem and Foto.Taxa.
    ''' </summary>
    Public Property Foto() As Contato.Photo

    Private Cordinates As Point
    Private RectangleFoto As New Rectangle
    Private RectangleMark As New Rectangle

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub Window_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded

        ' Define imagem a ser ajustada
        Me.PicFoto.Source = Foto.Imagem
        ' Ajustes...

        If (Foto.Taxa = 0) Then
            ' Taxa 0 means no saved adjustment, so the cover rate is computed and the image
            ' centred.
            Restaurar_Ajustes()

            ' Ajusta imagem ao tamanho máximo
            PicFoto.Width = Foto.Imagem.PixelWidth * (Foto.Taxa / 100)
            PicFoto.Height = Foto.Imagem.PixelHeight * (Foto.Taxa / 100)

            ' Centraliza imagem caso não exceda o local de plotagem
            Centralizar_Imagem()
        Else
            PicFoto.Margin = New Thickness(Foto.X, Foto.Y, 0, 0)
            PicFoto.Width = Foto.Imagem.PixelWidth * (Foto.Taxa / 100)
            PicFoto.Height = Foto.Imagem.PixelHeight * (Foto.Taxa / 100)
        End If

    End Sub

    Private Sub PicFoto_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles PicFoto.MouseDown
        ' Stores the grab point inside the image, negated, so adding it to the pointer position in
        ' Limites gives the new top-left margin. Grabbing at (40,30) with the pointer at (100,80)
        ' gives margin (60,50).
        Cordinates = New Point(-e.GetPosition(sender).X, -e.GetPosition(sender).Y)
        Me.Cursor = Cursors.SizeAll
    End Sub

    Private Sub PicFoto_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles PicFoto.MouseMove
        If (e.LeftButton = MouseButtonState.Pressed) Then

            Dim NewPoint As Point = e.GetPosition(Limites)
            NewPoint.Offset(Cordinates.X, Cordinates.Y)

            ' Verifica se o espaço onde a imagem vai ser mostrada é pequeno, caso seja pequeno...
            ' Verifica se a posição horizontal é inválida
            If (PicFoto.Width > Limites.Width) Then
                ' Verifica se possível reduzir a posição horizontal
                If (NewPoint.X > 0) Then
                    ' For a larger image, X stays between Limites.Width - width and 0, so no gray
                    ' gap shows. A 450-wide image allows -150 to 0.
                    NewPoint.X = 0
                End If
                ' Verifica se possível aumentar a posição horizontal
                If (NewPoint.X + sender.Width < Limites.Width) Then
                    NewPoint.X = Limites.Width - sender.Width
                End If
            Else ' Caso seja grande....
                ' Verifica se possível reduzir a posição horizontal
                If (NewPoint.X < 0) Then
                    ' For a smaller image, X stays between 0 and Limites.Width - width, so the
                    ' image stays fully visible.
                    NewPoint.X = 0
                End If
                ' Verifica se possível aumentar a posição horizontal
                If (NewPoint.X + sender.Width > Limites.Width) Then
                    NewPoint.X = Limites.Width - sender.Width
                End If
            End If

            ' Verifica se o espaço onde a imagem vai ser mostrada é pequeno, caso seja pequeno...
            ' Verifica se a posição vertical é inválida
            If (PicFoto.Height > Limites.Height) Then
                ' Verifica se possível reduzir a posição vertical
                If (NewPoint.Y > 0) Then
                    NewPoint.Y = 0
                End If
                ' Verifica se possível aumentar a posição vertical
                If (NewPoint.Y + sender.Height < Limites.Height) Then
                    NewPoint.Y = Limites.Height - sender.Height
                End If
            Else ' Caso seja grande....
                ' Verifica se possível reduzir a posição vertical
                If (NewPoint.Y < 0) Then
                    NewPoint.Y = 0
                End If
                ' Verifica se possível aumentar a posição vertical
                If (NewPoint.Y + sender.Height > Limites.Height) Then
                    NewPoint.Y = Limites.Height - sender.Height
                End If
            End If

            ' Move imagem de acordo com o ponto
            sender.Margin = New Thickness(NewPoint.X, NewPoint.Y, 0, 0)
        End If
    End Sub

    Private Sub PicFoto_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles PicFoto.MouseUp
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub PicMinus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnZoomOut.Click
        If (Foto.Taxa > 5) Then ' Deve manter ao máximo o tamanho padrão de redução
            ' Zooms out only while both sides, at the lower rate, stay wider than the square
            ' frame, so the frame remains covered.
            If Math.Min(Foto.Imagem.PixelWidth * ((Foto.Taxa - 1) / 100), Foto.Imagem.PixelHeight * ((Foto.Taxa - 1) / 100)) > Limites.Width Then
                Foto.Taxa = Foto.Taxa - 1
                Ajustar_Tamanho()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A double click also raises Click, so this step adds to the steps taken there.
    ''' </summary>
    Private Sub PicMinus_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnZoomOut.MouseDoubleClick
        If (Foto.Taxa > 5) Then ' Deve manter ao máximo o tamanho padrão de redução
            If Math.Min(Foto.Imagem.PixelWidth * ((Foto.Taxa - 2) / 100), Foto.Imagem.PixelHeight * ((Foto.Taxa - 2) / 100)) > Limites.Width Then
                Foto.Taxa = Foto.Taxa - 2
                Ajustar_Tamanho()
            End If
        End If
    End Sub

    Private Sub PicPlus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnZoomIn.Click
        Foto.Taxa = Foto.Taxa + 1
        Ajustar_Tamanho()
    End Sub

    Private Sub PicPlus_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnZoomIn.MouseDoubleClick
        Foto.Taxa = Foto.Taxa + 2
        Ajustar_Tamanho()
    End Sub

    Private Sub PicRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnRestaurar.Click
        Restaurar_Ajustes()
        Ajustar_Tamanho()
        ' At the cover rate one side equals the frame, so the strict test in Ajustar_Tamanho does
        ' not centre the image and it must be done here.
        Centralizar_Imagem()
    End Sub

#Region "Funções"

    Public Sub Restaurar_Ajustes()
        Dim TaxaLargura As Single = Limites.Width / Foto.Imagem.PixelWidth
        Dim TaxaAltura As Single = Limites.Height / Foto.Imagem.PixelHeight

        ' The larger of the two ratios makes the image cover the whole frame. A 600x400 image
        ' gives 0.5 and 0.75, so Taxa is 75 and the image is 450x300.
        Foto.Taxa = System.Math.Round(Math.Max(TaxaLargura, TaxaAltura) * 100, 2)
    End Sub

    Public Sub Ajustar_Tamanho()
        ' The previous size lets the margin shift by half the growth, keeping the zoom centred.
        ' Going from 450 to 456 wide moves the left edge by -3.
        Dim LarguraAnterior As Single = PicFoto.Width
        Dim AlturaAnterior As Single = PicFoto.Height

        ' Ajusta imagem ao tamanho máximo
        PicFoto.Width = Foto.Imagem.PixelWidth * (Foto.Taxa / 100)
        PicFoto.Height = Foto.Imagem.PixelHeight * (Foto.Taxa / 100)

        ' Recebe as diferenças antes e depois da imagem redimensionada
        Dim DiferencaLargura As Single = PicFoto.Width - LarguraAnterior
        Dim DiferencaAltura As Single = PicFoto.Height - AlturaAnterior

        ' Centraliza imagem se não execeder o limite do espaço visível
        If PicFoto.Height < Limites.Height And Me.PicFoto.Width < Limites.Width Then
            Centralizar_Imagem()
        Else
            ' Refreshes ActualWidth and ActualHeight to the new Width and Height before they are
            ' used for clamping.
            PicFoto.UpdateLayout()

            Dim NewMarginX As Single = PicFoto.Margin.Left - DiferencaLargura / 2
            Dim NewMarginY As Single = PicFoto.Margin.Top - DiferencaAltura / 2

            ' Keeps the frame covered: the right edge may not come inside it and the left edge may
            ' not pass 0.
            If PicFoto.Margin.Left - DiferencaLargura / 2 + PicFoto.ActualWidth < Limites.Width Then
                NewMarginX = Limites.Width - PicFoto.ActualWidth
            ElseIf PicFoto.Margin.Left - DiferencaLargura / 2 > 0 Then
                NewMarginX = 0
            End If

            If PicFoto.Margin.Top - DiferencaAltura / 2 + PicFoto.ActualHeight < Limites.Height Then
                NewMarginY = Limites.Height - PicFoto.ActualHeight
            ElseIf PicFoto.Margin.Top - DiferencaAltura / 2 > 0 Then
                NewMarginY = 0
            End If

            PicFoto.Margin = New Thickness(NewMarginX, NewMarginY, 0, 0)
        End If
    End Sub

    Public Sub Centralizar_Imagem()
        PicFoto.UpdateLayout()
        ' Negative when the image is larger than the frame. A 450-wide image gets left margin -75.
        PicFoto.Margin = New Thickness(Limites.Width / 2 - PicFoto.ActualWidth / 2, Limites.Height / 2 - PicFoto.ActualHeight / 2, 0, 0)
    End Sub

#End Region

    Private Sub BtnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        ' Setting DialogResult requires the window to have been opened with ShowDialog.
        Me.DialogResult = False

        Me.Close()
    End Sub

    Private Sub BtnConfirmar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnConfirmar.Click
        ' Salva os dados
        Foto.X = PicFoto.Margin.Left
        Foto.Y = PicFoto.Margin.Top

        ' Margins and Taxa are in the current system DPI and are converted to the original DPI
        ' before storing.
        Dim SystemDPI As Integer = Infocamp.UI.DPIHelpers.GetSystemDPI

        Foto.X = Sistema.GetMeasureInOriginalDPI(Foto.X, SystemDPI)
        Foto.Y = Sistema.GetMeasureInOriginalDPI(Foto.Y, SystemDPI)

        Foto.Taxa = Sistema.GetMeasureInOriginalDPI(Foto.Taxa, SystemDPI)

        Me.DialogResult = True

        Me.Close()
    End Sub

End Class
