Imports NUnit.Framework
Imports System.Windows.Forms
Imports SIC.Objects.Geral

''' <summary>
''' The language chosen in Options, read back through the program's own resources.
''' </summary>
<TestFixture>
Public Class IdiomaTests
    Inherits TestDatabase

    ''' <summary>
    ''' Find searches nested containers because of its True argument, and the first match is taken;
    ''' a missing name ends in an index error.
    ''' </summary>
    Private Shared Function Controle(ByVal Form As Form, ByVal Nome As String) As Control
        Return Form.Controls.Find(Nome, True)(0)
    End Function

    <Test>
    Public Sub Options_switches_forms_and_messages_to_each_language_and_Cancel_restores()
        ' The test starts in English so that Cancel has a language to restore that differs from
        ' the last one picked, Portuguese.
        AlreTia.Sistema.CurrentLanguage = eLanguage.INGLES
        Dim Opcoes As New AlreTia.FrmOpcoes
        Try
            Opcoes.Show()
            ' In the order of LstIdiomas: Talian, English, Spanish, Portuguese.
            For Each Caso As String() In {
                    New String() {"1", "it-IT", "Opsion", "Nome:", "La version de prova la tol al màssimo 10 contati.", "Meti almanco un telèfono o na e-mail.", "15/03/1980"},
                    New String() {"2", "en-US", "Options", "Name:", "The trial version allows at most 10 contacts.", "Give at least one phone or e-mail.", "03/15/1980"},
                    New String() {"3", "es-ES", "Opciones", "Nombre:", "La versión de prueba permite como máximo 10 contactos.", "Indique al menos un teléfono o correo.", "15/03/1980"},
                    New String() {"0", "pt-BR", "Opções", "Nome:", "A versão de testes permite no máximo 10 contatos.", "Informe ao menos um telefone ou e-mail.", "15/03/1980"}}
                ' Changing the selection alone switches the UI culture and the form's own title,
                ' before any OK; the index is the first field of each case.
                CType(Controle(Opcoes, "LstIdiomas"), ListBox).SelectedIndex = CInt(Caso(0))
                Assert.AreEqual(Caso(1), Threading.Thread.CurrentThread.CurrentUICulture.Name)
                Assert.AreEqual(Caso(2), Opcoes.Text)
                ' A new FrmContatos is built on every pass, so its label shows the text of the
                ' language in force when it is constructed.
                Using Contatos As New AlreTia.FrmContatos
                    Assert.AreEqual(Caso(3), Controle(Contatos, "Label2").Text)
                End Using
                ' Texto and Message are read through the same resources, so they follow the
                ' culture that was just switched.
                Assert.AreEqual(Caso(4), Texto("NUMERO_MAX_CONTATOS"))
                Assert.AreEqual(Caso(5), Message("SEM_TELEFONES"))
                ' DATE_FORMAT differs per language: English puts the month first (03/15/1980), and
                ' the other three put the day first.
                Assert.AreEqual(Caso(6), Format(#3/15/1980#, Texto("DATE_FORMAT")))
            Next
            ' Cancel undoes every switch made while the form was open and returns both the setting
            ' and the thread culture to English.
            CType(Controle(Opcoes, "BtnCancelar"), Button).PerformClick()
            Assert.AreEqual(eLanguage.INGLES, AlreTia.Sistema.CurrentLanguage)
            Assert.AreEqual("en-US", Threading.Thread.CurrentThread.CurrentUICulture.Name)
        Finally
            Opcoes.Dispose()
            ' Portuguese is set back whatever the outcome, so the tests that follow read their
            ' expected texts in the same language.
            AlreTia.Sistema.CurrentLanguage = eLanguage.PORTUGUES
        End Try
    End Sub

End Class
