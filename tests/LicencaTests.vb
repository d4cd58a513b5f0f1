Imports NUnit.Framework
Imports System.Windows.Forms

''' <summary>
''' The licence stays refused: FrmKey at the start, the activation call to the web service stand-in,
''' and About, which then names the trial version.
''' </summary>
<TestFixture>
Public Class LicencaTests
    Inherits TestDatabase

    <Test>
    Public Sub Key_is_refused_and_trial_goes_on()
        Using Chave As New AlreTia.FrmKey, Caixas As New Mensagens
            Chave.Show()
            Escrever(Chave, "TxtChave", "abcde12345fghij67890klmnpq")
            Assert.AreEqual("ABCDE-12345-FGHIJ-67890-KLMNP", Controle(Of TextBox)(Chave, "TxtChave").Text)
            Clicar(Chave, "BtnAtivar")
            Assert.AreEqual({Texto("CHAVE_INVALIDA")}, Caixas.Textos)
            Clicar(Chave, "BtnTrial")
            Assert.AreEqual(DialogResult.Cancel, Chave.DialogResult)
        End Using
        Assert.IsFalse(AlreTia.Sistema.Verificar_Licenca())
    End Sub

    ''' <summary>
    ''' Ativar_DoWork past the key check (which FrmKey never passes): the service refuses and no
    ''' licence is recorded.
    ''' </summary>
    <Test>
    Public Sub Activation_reaches_the_service_and_is_refused()
        ServiceTests.Iniciar()
        AlreTia.Sistema.Key = New SIC.Administration.AlreTia2014.Key
        AlreTia.Sistema.Key.Import("ABCDE-12345-FGHIJ-67890-KLMNP")
        Dim Erro As Exception = Assert.Throws(Of Exception)(Sub() AlreTia.Sistema.Ativar_DoWork(Nothing, Nothing))
        Assert.AreEqual(Texto("CHAVE_EXPIROU"), Erro.Message)
        AlreTia.Sistema.Carregar_Licenca()
        Assert.IsFalse(AlreTia.Sistema.Verificar_Licenca())
    End Sub

    <Test>
    Public Sub About_shows_the_version_and_the_trial()
        AlreTia.Sistema.Carregar_Licenca()
        Using Sobre As New AlreTia.FrmSobre
            Sobre.Show()
            StringAssert.EndsWith(" 2014.3.2", Controle(Of Label)(Sobre, "LblVersao").Text)
            Assert.AreEqual(Texto("VERSAO_TESTES"), Controle(Of Label)(Sobre, "LblRegistrado").Text)
        End Using
    End Sub

End Class
