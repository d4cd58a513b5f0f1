Imports NUnit.Framework
Imports System.Windows.Forms
Imports System.Text.RegularExpressions
Imports SIC.Business.Geral

''' <summary>
''' Options (FrmOpcoes): the database chosen is checked, written to DATABASE_XML and opened at the
''' next start (Sistema.Inicializar); an older one goes through SIC.Updater first. DATABASE_XML is
''' put aside for each test and back after it.
''' </summary>
<TestFixture>
Public Class OpcoesTests
    Inherits TestDatabase

    Private ReadOnly Guardado As String = AlreTia.Sistema.DATABASE_XML & ".opcoes"

    <SetUp>
    Public Sub Guardar()
        If IO.File.Exists(AlreTia.Sistema.DATABASE_XML) Then IO.File.Move(AlreTia.Sistema.DATABASE_XML, Guardado)
    End Sub

    <TearDown>
    Public Sub Repor()
        IO.File.Delete(AlreTia.Sistema.DATABASE_XML)
        If IO.File.Exists(Guardado) Then IO.File.Move(Guardado, AlreTia.Sistema.DATABASE_XML)
    End Sub

    ''' <summary>
    ''' Types Caminho in Options and confirms; returns the texts of the message boxes, answered in turn.
    ''' </summary>
    Private Shared Function Confirmar(ByVal Caminho As String, ByVal ParamArray Respostas() As DialogResult) As List(Of String)
        Using Opcoes As New AlreTia.FrmOpcoes, Caixas As New Mensagens(Respostas)
            Opcoes.Show()
            Escrever(Opcoes, "TxtCaminho", Caminho)
            Clicar(Opcoes, "BtnConfirmar")
            Return Caixas.Textos
        End Using
    End Function

    <Test>
    Public Sub Chosen_database_opens_after_the_restart()
        Dim Atual As String = DatabaseInfo.Filename
        Dim Copia As String = NewFile("Cópia da agenda.mdb", Schema)
        Assert.AreEqual({Texto("REINICIAR_SISTEMA")}, Confirmar(Copia))
        Assert.AreEqual(Atual, DatabaseInfo.Filename)
        AlreTia.Sistema.Inicializar()
        Assert.AreEqual(Copia, DatabaseInfo.Filename)

        ' After a start that could not read DATABASE_XML there are no settings to compare with.
        Dim Outra As String = NewFile("Outra agenda.mdb", Schema)
        DatabaseInfo = Nothing
        Assert.AreEqual({Texto("DB_XML_ERROR"), Texto("REINICIAR_SISTEMA")}, Confirmar(Outra))
        AlreTia.Sistema.Inicializar()
        Assert.AreEqual(Outra, DatabaseInfo.Filename)
    End Sub

    <Test>
    Public Sub Older_database_is_upgraded_by_SIC_Updater_beside_the_program()
        Dim Antigo As String = NewFile("Agenda 2014.mdb", Regex.Replace(Schema, ",\s*(Favorito|Editar) BIT NOT NULL DEFAULT 0", "").Replace("'2015', '0', '0'", "'2014', '3', '0'"))
        Assert.AreEqual({Texto("DB_OLDER"), Texto("REINICIAR_SISTEMA")}, Confirmar(Antigo, DialogResult.Yes))
        AlreTia.Sistema.Inicializar()
        Assert.AreEqual(Antigo, DatabaseInfo.Filename)
    End Sub

    <Test>
    Public Sub Newer_missing_or_not_upgraded_database_is_refused_and_nothing_written()
        Dim Atual As String = DatabaseInfo.Filename
        Assert.AreEqual({Texto("DB_NEWER")}, Confirmar(NewFile("nova.mdb", Schema.Replace("'2015', '0', '0'", "'2016', '0', '0'")), DialogResult.No))
        Assert.AreEqual({Texto("DB_NOT_FOUND")}, Confirmar(IO.Path.Combine(Folder, "nao-existe.mdb")))
        Assert.AreEqual({Texto("DB_OLDER"), Texto("DB_INVALID")}, Confirmar(NewFile("velha.mdb", Schema.Replace("'2015', '0', '0'", "'2014', '3', '0'")), DialogResult.No))
        Assert.AreEqual(Atual, DatabaseInfo.Filename)
        Assert.IsFalse(IO.File.Exists(AlreTia.Sistema.DATABASE_XML))
    End Sub

    <Test>
    Public Sub Restore_points_at_the_database_beside_the_program()
        Confirmar(NewFile("outra.mdb", Schema))
        Using Opcoes As New AlreTia.FrmOpcoes, Caixas As New Mensagens
            Opcoes.Show()
            Clicar(Opcoes, "BtnRestaurar")
        End Using
        AlreTia.Sistema.Inicializar()
        Assert.AreEqual(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AlreTia.mdb"), DatabaseInfo.Filename)
    End Sub

    ''' <summary>
    ''' OK in Options from the main window replaces it with a new one drawn in the view type chosen,
    ''' and that window is the one FrmImprimir reads the listed contacts from.
    ''' </summary>
    <Test>
    Public Sub View_type_shows_in_the_new_main_window_that_printing_reads()
        DatabaseInfo = New SIC.Objects.Database.OleDBDatabase("", NewFile("agenda.mdb", Schema &
            "INSERT INTO Contatos VALUES (1,'Ana',0,'','',0,NULL,'','','','','','','','',NULL,NULL,0,0);" &
            "INSERT INTO ContatosTelefones VALUES (1,1,'Casa','555-1234','','');"), "")
        Dim Principal As New AlreTia.FrmPrincipal
        Principal.Show()
        Try
            Quando(Of AlreTia.FrmOpcoes)(Sub(Opcoes)
                                             Controle(Of RadioButton)(Opcoes, "RadSimples").Checked = True
                                             Clicar(Opcoes, "BtnConfirmar")
                                         End Sub)
            Chamar(Principal, "BtnOpcoes_Click", Principal, EventArgs.Empty)
            Dim Nova As Form = Application.OpenForms.OfType(Of AlreTia.FrmPrincipal).Single
            Assert.AreEqual(20, Controle(Of ListBox)(Nova, "LstContatos").ItemHeight)
            Using Imprimir As New AlreTia.FrmImprimir
                Imprimir.Show()
                Assert.IsTrue(Controle(Of RadioButton)(Imprimir, "RadSelecionados").Enabled)
            End Using
            Nova.Close()
        Finally
            Using Opcoes As New AlreTia.FrmOpcoes
                Opcoes.Show()
                Controle(Of RadioButton)(Opcoes, "RadPadrao").Checked = True
                Clicar(Opcoes, "BtnConfirmar")
            End Using
        End Try
    End Sub

End Class
