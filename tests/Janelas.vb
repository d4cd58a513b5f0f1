Imports System.Windows.Forms

''' <summary>
''' Reaches a shown form's controls (the designers declare them Friend) and its Private handlers, and
''' acts on the dialogs the program opens with ShowDialog.
''' </summary>
Module Janelas

    Function Controle(Of T As Control)(ByVal Janela As Form, ByVal Nome As String) As T
        Return DirectCast(Janela.Controls.Find(Nome, True).Single, T)
    End Function

    Sub Escrever(ByVal Janela As Form, ByVal Nome As String, ByVal Texto As String)
        Controle(Of Control)(Janela, Nome).Text = Texto
    End Sub

    Sub Clicar(ByVal Janela As Form, ByVal Nome As String)
        Controle(Of Button)(Janela, Nome).PerformClick()
    End Sub

    ''' <summary>
    ''' Runs a Private event handler of the form, as its control would.
    ''' </summary>
    Sub Chamar(ByVal Janela As Form, ByVal Handler As String)
        Janela.GetType.GetMethod(Handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Janela, {Janela, EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Runs Acao once on the next form of type T that shows: a dialog that the code under test opens
    ''' and waits on.
    ''' </summary>
    Sub Quando(Of T As Form)(ByVal Acao As Action(Of T))
        Dim Relogio As New Timer With {.Interval = 100}
        AddHandler Relogio.Tick, Sub()
                                     Dim Janela As T = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(F) F.Visible)
                                     If Janela Is Nothing Then Return
                                     Relogio.Dispose()
                                     Acao(Janela)
                                 End Sub
        Relogio.Start()
    End Sub

    ''' <summary>
    ''' Runs a form's BackgroundWorker DoWork handler on this thread with its Filename field set, as the
    ''' worker does once the file is chosen; returns the message it fails with, or Nothing.
    ''' </summary>
    Function Trabalhar(ByVal Janela As Form, ByVal Handler As String, ByVal Filename As String) As String
        Dim Privado As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Janela.GetType.GetField("Filename", Privado).SetValue(Janela, Filename)
        Try
            Janela.GetType.GetMethod(Handler, Privado).Invoke(Janela, {Janela, New System.ComponentModel.DoWorkEventArgs(Nothing)})
            Return Nothing
        Catch ex As Reflection.TargetInvocationException
            Return ex.InnerException.Message
        End Try
    End Function

End Module
