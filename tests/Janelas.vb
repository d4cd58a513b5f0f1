Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' What the tests use to drive the program's forms: its default instances (My.Forms), the
''' controls by name, its private handlers, its settings and the dialogs its code opens.
''' </summary>
Module Janelas

    Private Const TODOS As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static

    ''' <summary>
    ''' The form the program's own code reaches by its class name (My.Forms.Nome).
    ''' </summary>
    Function Padrao(ByVal Nome As String) As Form
        Dim Forms As Object = GetType(AlreTia.Sistema).Assembly.GetType("AlreTia.My.MyProject").GetProperty("Forms", TODOS).GetValue(Nothing)
        Return Forms.GetType.GetProperty(Nome).GetValue(Forms)
    End Function

    Function Controle(ByVal Janela As Form, ByVal Nome As String) As Object
        Return Janela.Controls.Find(Nome, True)(0)
    End Function

    ''' <summary>
    ''' Calls a method (a private handler too) or a property getter ("get_X") of Alvo.
    ''' </summary>
    Function Chamar(ByVal Alvo As Object, ByVal Metodo As String, ByVal ParamArray Argumentos() As Object) As Object
        Return Alvo.GetType.GetMethod(Metodo, TODOS).Invoke(Alvo, Argumentos)
    End Function

    ''' <summary>
    ''' Sets one of the program's My.Settings (not saved).
    ''' </summary>
    Sub Configurar(ByVal Nome As String, ByVal Valor As Object)
        Dim Settings As Object = GetType(AlreTia.Sistema).Assembly.GetType("AlreTia.My.MySettings").GetProperty("Default", TODOS).GetValue(Nothing)
        Settings.GetType.GetProperty(Nome).SetValue(Settings, Valor)
    End Sub

    ''' <summary>
    ''' Lets the forms' messages, timers and threads run until Pronto holds or Segundos have passed.
    ''' </summary>
    Sub Esperar(ByVal Pronto As Func(Of Boolean), Optional ByVal Segundos As Double = 5)
        Dim Fim As Date = Now.AddSeconds(Segundos)
        Do Until Pronto() OrElse Now > Fim
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>
    ''' Runs Acao once on the first visible form whose Name or class name is Nome, such as a modal
    ''' dialog the program's code opens; dispose it when done.
    ''' </summary>
    Function Quando(ByVal Nome As String, ByVal Acao As Action(Of Form)) As IDisposable
        Dim Relogio As New Timer With {.Interval = 100}
        AddHandler Relogio.Tick, Sub()
                                     Dim Janela As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(F) F.Visible AndAlso (F.Name = Nome OrElse F.GetType.Name = Nome))
                                     If Janela Is Nothing Then Return
                                     Relogio.Stop()
                                     Acao(Janela)
                                 End Sub
        Relogio.Start()
        Return Relogio
    End Function

    ''' <summary>
    ''' Closes every form a test left open, so the next one gets new default instances.
    ''' </summary>
    Sub Fechar_Janelas()
        For Each Janela As Form In Application.OpenForms.Cast(Of Form).ToList
            Janela.Dispose()
        Next
    End Sub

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
