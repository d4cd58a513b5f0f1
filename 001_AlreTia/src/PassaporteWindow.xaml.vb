Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Partial Public Class PassaporteWindow

    ''' <summary>
    ''' Must be assigned before the window loads, since its hint is read on load and its stored
    ''' passport value is used to check the typed one.
    ''' </summary>
    Private _Passaporte As SIC.Objects.Passaporte
    Private _Titulo As String = String.Empty

    ''' <summary>
    ''' Optional caption; when left empty the label keeps its own text.
    ''' </summary>
    Public Property Titulo As String
        Get
            Return _Titulo
        End Get
        Set(ByVal value As String)
            _Titulo = value
        End Set
    End Property

    Public Property Passaporte As SIC.Objects.Passaporte
        Get
            Return _Passaporte
        End Get
        Set(ByVal value As SIC.Objects.Passaporte)
            _Passaporte = value
        End Set
    End Property

    Private Sub Window_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Me.Title = "AlreTia PRO 2015.0.8"

        If Me.Titulo <> String.Empty Then Me.LblTitle.Text = Me.Titulo

        ' The hint is shown in upper case.
        Me.LblLembrete.Text = Me.Passaporte.Lembrete.ToUpper()

        Me.TxtPassaporte.Focus()
    End Sub

    ''' <summary>
    ''' Enter works like Tab except on a button, which is left to handle it; Escape cancels.
    ''' </summary>
    Private Sub Window_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        Dim control As UIElement
        control = Keyboard.FocusedElement

        Select Case e.Key

            Case Key.Enter
                If TypeOf control Is Button Then
                    ' do nothing
                Else
                    If control IsNot Nothing Then control.MoveFocus(New TraversalRequest(FocusNavigationDirection.Next))
                    e.Handled = True
                End If
            Case Key.Escape
                Fechar()
        End Select
    End Sub

    Private Sub Texto_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtPassaporte.GotFocus
        sender.SelectAll()
    End Sub

    Private Sub BtnSair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSair.Click
        Fechar()
    End Sub

    Private Sub BtnConfirmar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnConfirmar.Click

        Try
            ' The typed text is hashed with Sistema.Functions.MD5 and compared to the stored
            ' value, so the record must hold the digest, not the plain text; a match closes the
            ' dialog with result True.
            If Sistema.Functions.MD5(Me.TxtPassaporte.Password) = Me.Passaporte.Passaporte Then
                Me.DialogResult = True
                Me.Close()
            Else
                Throw New Exception(My.Resources.Language.PASSAPORTE_INVALIDO)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
            Me.TxtPassaporte.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' Cancel path used by Escape and the exit button: the dialog closes with result False.
    ''' </summary>
    Private Sub Fechar()
        Me.DialogResult = False
        Me.Close()
    End Sub

End Class
