Imports NUnit.Framework
Imports System.Windows.Forms

''' <summary>
''' The password lock: FrmBloquear sets or changes the password, FrmBloqueado asks for it at the
''' start and mails an access code for a forgotten one through the web service stand-in.
''' </summary>
<TestFixture>
Public Class BloqueioTests
    Inherits TestDatabase

    ''' <summary>
    ''' Sets the lock straight in the database: code 1, a reminder already in capitals, and the
    ''' e-mail that a forgotten-password mail goes to.
    ''' </summary>
    Private Shared Sub Travar(ByVal Senha As String, ByVal Email As String)
        Call New SIC.Business.Passaporte().Insert(New SIC.Objects.Passaporte With {.Codigo = 1, .Senha = Senha, .Lembrete = "GATO", .Email = Email})
    End Sub

    ''' <summary>
    ''' True when exactly one Passaporte row matches the given password.
    ''' </summary>
    Private Shared Function Aceita(ByVal Senha As String) As Boolean
        Return New SIC.Business.Passaporte().GetByPassaporte(Senha).Tables(0).Rows.Count = 1
    End Function

    ''' <summary>
    ''' FrmBloquear's new-password page: the password, its confirmation, Next.
    ''' </summary>
    Private Shared Sub Nova_Senha(ByVal Bloquear As Form, ByVal Senha As String, ByVal Confirmacao As String)
        Escrever(Bloquear, "TxtPassaporte", Senha)
        Escrever(Bloquear, "TxtConfirmarPassaporte", Confirmacao)
        Clicar(Bloquear, "BtnProximo")
    End Sub

    ''' <summary>
    ''' The main window that an unlock shows, closed again.
    ''' </summary>
    Private Shared Sub Fechar_Principal()
        ' Single fails if no FrmPrincipal or more than one is open; closing it keeps the window
        ' from carrying into later tests.
        Dim Principal As Form = Application.OpenForms.OfType(Of AlreTia.FrmPrincipal).Single
        Assert.IsTrue(Principal.Visible)
        Principal.Close()
    End Sub

    ''' <summary>
    ''' Walks FrmBloquear's pages: a mismatched confirmation (segrego) stays on the password page
    ''' with PASSAPORTES_NAO_CONFEREM, an e-mail without @ is refused with EMAIL_INVALIDO, and the
    ''' finished wizard closes with OK.
    ''' </summary>
    <Test>
    Public Sub Password_with_reminder_and_email_locks_the_program()
        Using Bloquear As New AlreTia.FrmBloquear, Caixas As New Mensagens
            Bloquear.Show()
            Nova_Senha(Bloquear, "segredo", "segrego")
            Nova_Senha(Bloquear, "segredo", "segredo")
            Escrever(Bloquear, "TxtLembrete", "gato")
            Escrever(Bloquear, "TxtEmail", "ana.example.com")
            Clicar(Bloquear, "BtnProximo")
            Escrever(Bloquear, "TxtEmail", "ana@example.com")
            Escrever(Bloquear, "TxtConfirmarEmail", "ana@example.com")
            Clicar(Bloquear, "BtnProximo")
            Assert.AreEqual({Texto("PASSAPORTES_NAO_CONFEREM"), Texto("EMAIL_INVALIDO")}, Caixas.Textos)
            Assert.AreEqual(DialogResult.OK, Bloquear.DialogResult)
        End Using
        ' The lock is now active, and the new password matches its row.
        Assert.IsTrue(AlreTia.Sistema.Verificar_Passaporte())
        Assert.IsTrue(Aceita("segredo"))
    End Sub

    ''' <summary>
    ''' Segredo differs from segredo only in case and is refused with the lock screen still up; the
    ''' right password disposes the lock screen and opens the main window, which Fechar_Principal
    ''' checks and closes.
    ''' </summary>
    <Test>
    Public Sub Wrong_password_is_refused_and_the_right_one_unlocks()
        Travar("segredo", "ana@example.com")
        Using Bloqueado As New AlreTia.FrmBloqueado, Caixas As New Mensagens
            Bloqueado.Show()
            Assert.AreEqual("GATO", Controle(Of Label)(Bloqueado, "LblLembrete").Text)
            Escrever(Bloqueado, "TxtPassaporte", "Segredo")
            Clicar(Bloqueado, "BtnConfirmar")
            Assert.IsTrue(Bloqueado.Visible)
            Escrever(Bloqueado, "TxtPassaporte", "segredo")
            Clicar(Bloqueado, "BtnConfirmar")
            Assert.AreEqual({Texto("PASSAPORTE_INVALIDO")}, Caixas.Textos)
            Assert.IsTrue(Bloqueado.IsDisposed)
        End Using
        Fechar_Principal()
    End Sub

    ''' <summary>
    ''' A change begun from the lock screen and cancelled comes first: the code must then open a
    ''' fresh FrmBloquear, not show again the dialog used for the change (Mono's VB application
    ''' then ends the program).
    ''' </summary>
    <Test>
    Public Sub Forgotten_password_code_comes_by_mail_and_sets_a_new_one()
        ' The forgotten-password mail goes through the web service, so the service must be
        ' running; its mail lands in ServiceTests.MailFolder.
        ServiceTests.Iniciar()
        Travar("segredo", "esqueceu@example.com")
        Dim Cancelado As Form = Nothing
        Using Bloqueado As New AlreTia.FrmBloqueado, Caixas As New Mensagens
            Bloqueado.Show()
            ' The first FrmBloquear, opened by LblRedefinir_Click, is kept and cancelled, so the
            ' later check can prove that a new one was opened after the code.
            Quando(Of AlreTia.FrmBloquear)(Sub(Bloquear)
                                               Cancelado = Bloquear
                                               Clicar(Bloquear, "BtnCancelar")
                                           End Sub)
            Chamar(Bloqueado, "LblRedefinir_Click", Bloqueado, EventArgs.Empty)
            Chamar(Bloqueado, "LblEsqueceu_Click", Bloqueado, EventArgs.Empty)
            ' Two sends in a row: the first mails the code, the second is refused with
            ' EMAIL_10_MINUTOS.
            Clicar(Bloqueado, "BtnEnviarEmail")
            Clicar(Bloqueado, "BtnEnviarEmail")
            Assert.AreEqual({Texto("EMAIL_ENVIADO"), Texto("EMAIL_10_MINUTOS")}, Caixas.Textos)

            ' Mail file names start with a yyyyMMdd-HHmmss stamp, so the greatest name for this
            ' address belongs to the newest mail.
            Dim Mensagem As String = IO.File.ReadAllText(IO.Directory.GetFiles(ServiceTests.MailFolder, "*esqueceu@example.com.txt").Max)
            ' The mail ends with the access code and a line feed: Trim drops the line feed and the
            ' last space-separated word is the code, so "Your access code is: ABC" gives ABC.
            Escrever(Bloqueado, "TxtCodigo", Mensagem.Trim.Split(" "c).Last)
            Clicar(Bloqueado, "BtnConfirmar")
        End Using
        ' The correct code opens a new FrmBloquear on its first page, not the cancelled one.
        Using Bloquear As Form = Application.OpenForms.OfType(Of AlreTia.FrmBloquear).Single
            Assert.AreNotSame(Cancelado, Bloquear)
            Assert.IsTrue(Controle(Of Panel)(Bloquear, "Page1").Visible)
            Nova_Senha(Bloquear, "novo123", "novo123")
            ' The second Next leaves the reminder and e-mail page as it stands.
            Clicar(Bloquear, "BtnProximo")
        End Using
        Assert.IsTrue(Aceita("novo123"))
        ' Besides the new password being accepted, the mailed code is cleared from the Code
        ' column.
        Assert.AreEqual("", New SIC.Business.Passaporte().GetByCodigo(1).Tables(0).Rows(0)("Code"))
        Fechar_Principal()
    End Sub

    <Test>
    Public Sub Password_is_changed_then_removed_from_the_lock_screen()
        ' Both runs go through LblRedefinir_Click on the lock screen: first a wrong current
        ' password gives one PASSAPORTE_INVALIDO, then a change to trocada with reminder CAO,
        ' which the lock screen's label shows at once.
        Travar("segredo", "ana@example.com")
        Using Bloqueado As New AlreTia.FrmBloqueado, Caixas As New Mensagens
            Bloqueado.Show()
            Quando(Of AlreTia.FrmBloquear)(Sub(Bloquear)
                                               Escrever(Bloquear, "TxtPassaporteAtual", "errada")
                                               Clicar(Bloquear, "BtnProximo")
                                               Escrever(Bloquear, "TxtPassaporteAtual", "segredo")
                                               Clicar(Bloquear, "BtnProximo")
                                               Nova_Senha(Bloquear, "trocada", "trocada")
                                               Escrever(Bloquear, "TxtLembrete", "CAO")
                                               Clicar(Bloquear, "BtnProximo")
                                           End Sub)
            Chamar(Bloqueado, "LblRedefinir_Click", Bloqueado, EventArgs.Empty)
            Assert.AreEqual({Texto("PASSAPORTE_INVALIDO")}, Caixas.Textos)
            Assert.AreEqual("CAO", Controle(Of Label)(Bloqueado, "LblLembrete").Text)
            Assert.IsTrue(Aceita("trocada"))

            ' With RadExcluir the same wizard removes the lock, and two Next clicks finish it.
            Quando(Of AlreTia.FrmBloquear)(Sub(Bloquear)
                                               Escrever(Bloquear, "TxtPassaporteAtual", "trocada")
                                               Controle(Of RadioButton)(Bloquear, "RadExcluir").Checked = True
                                               Clicar(Bloquear, "BtnProximo")
                                               Clicar(Bloquear, "BtnProximo")
                                           End Sub)
            Chamar(Bloqueado, "LblRedefinir_Click", Bloqueado, EventArgs.Empty)
            ' Removing the lock disposes the lock screen and opens the main window, and
            ' Verificar_Passaporte then reports no password.
            Assert.IsTrue(Bloqueado.IsDisposed)
        End Using
        Assert.IsFalse(AlreTia.Sistema.Verificar_Passaporte())
        Fechar_Principal()
    End Sub

End Class
