Imports System.Windows.Forms

''' <summary>
''' Answers the message boxes the program opens while a test runs, in the order given (OK when
''' none is left), and keeps their texts.
''' </summary>
Public Class Mensagens
    Implements IDisposable

    Public ReadOnly Textos As New List(Of String)
    Private ReadOnly Respostas As New Queue(Of DialogResult)
    Private WithEvents Relogio As New Timer With {.Interval = 100}

    Public Sub New(ByVal ParamArray Respostas() As DialogResult)
        For Each Resposta As DialogResult In Respostas
            Me.Respostas.Enqueue(Resposta)
        Next
        Relogio.Start()
    End Sub

    Private Sub Relogio_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Relogio.Tick
        For Each Janela As Form In Application.OpenForms.Cast(Of Form).ToList
            If Janela.GetType.Name = "MessageBoxForm" AndAlso Janela.Visible Then
                Textos.Add(CStr(Janela.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Janela)))
                Janela.DialogResult = If(Respostas.Count > 0, Respostas.Dequeue, DialogResult.OK)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Relogio.Dispose()
    End Sub

End Class
