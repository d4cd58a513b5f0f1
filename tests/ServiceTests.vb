Imports NUnit.Framework

''' <summary>
''' The web service stand-in, started on this machine as AlreTia.exe.config's ServicesUri names
''' it (the tests' own config points it at port 18731), called through the program's SoapClient.
''' </summary>
<TestFixture>
Public Class ServiceTests

    Friend Const URI As String = "http://localhost:18731/AlreTia"
    Private Shared Servico As Process
    Friend Shared MailFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), "AlreTia.Tests.mail")

    ''' <summary>
    ''' Starts the stand-in once for every test that needs it, and waits until it answers.
    ''' </summary>
    Friend Shared Sub Iniciar()
        If Servico IsNot Nothing Then Return
        Servico = Process.Start(New ProcessStartInfo("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AlreTia.Service.exe") & """ " & URI & " """ & MailFolder & """") With {.UseShellExecute = False})
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() Servico.Kill()
        For Tentativa As Integer = 1 To 60
            Try
                Call New AlreTia.Services.SoapClient(URI).VerifyStatus("", "")
                Return
            Catch
                Threading.Thread.Sleep(500)
            End Try
        Next
    End Sub

    <Test>
    Public Sub Activation_is_refused_and_the_access_code_is_mailed()
        Iniciar()
        Dim Client As New AlreTia.Services.SoapClient(URI)
        Dim Erro As Exception = Assert.Throws(Of Exception)(Sub() Client.Activate("auth", "ABCDE-FGHIJ-KLMNO-PQRST-UVWXY"))
        Assert.AreEqual(Texto("CHAVE_EXPIROU"), Erro.Message)

        Client.RetrievePassport("auth", AlreTia.Services.IAlreTia.eLanguage.PT_BR, "K7Q2M9X4", "ana@example.com")
        Dim Mensagem As String = IO.File.ReadAllText(IO.Directory.GetFiles(MailFolder, "*ana@example.com.txt").Last)
        StringAssert.Contains("K7Q2M9X4", Mensagem)
        StringAssert.Contains("To: ana@example.com", Mensagem)
    End Sub

End Class
