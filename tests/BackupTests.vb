Imports NUnit.Framework
Imports System.Windows.Forms
Imports SIC.Objects

''' <summary>
''' Backups (FrmBackup, FrmPassaporte): the copy and its history, the restore of a backup's contacts
''' and categories, its checks and its password, and the backup's folder. The workers run on the
''' test's thread; the restore's ending (End) is left out.
''' </summary>
<TestFixture>
Public Class BackupTests
    Inherits TestDatabase

    ''' <summary>
    ''' Inserts a contact with a single home phone, so the restore test can check both the name and
    ''' that one number coming back.
    ''' </summary>
    Private Shared Sub Contato(ByVal Nome As String, ByVal Numero As String)
        Dim Item As New Contato With {.Nome = Nome}
        Item.Telefones.Add(New Contato.Telefone With {.Item = 1, .Nome = "Casa", .Numero = Numero})
        Call New SIC.Business.Contatos().Insert(Item)
    End Sub

    ''' <summary>
    ''' Names of all contacts in the order GetAll returns them; the asserts compare whole arrays, so
    ''' a restore that adds, drops or reorders a contact fails them.
    ''' </summary>
    Private Shared Function Nomes() As String()
        Return New SIC.Business.Contatos().GetAll().Tables(0).Rows.Cast(Of DataRow).Select(Function(Row) CStr(Row("Nome"))).ToArray
    End Function

    ''' <summary>
    ''' A backup made by FrmBackup's create worker into the test's folder.
    ''' </summary>
    Private Function Criar(ByVal Janela As Form, ByVal Nome As String) As String
        ' The create worker is invoked directly rather than through the form, so the form's
        ' private Data field is first given the current time by reflection.
        Janela.GetType.GetField("Data", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(Janela, Now)
        ' Trabalhar gives the worker's result: Nothing for success, otherwise the refusal text,
        ' which the tests compare against Texto keys.
        Assert.IsNull(Trabalhar(Janela, "CriarBackup_DoWork", IO.Path.Combine(Folder, Nome)))
        Return IO.Path.Combine(Folder, Nome)
    End Function

    Private Shared Sub Historico(ByVal Tipo As Backup.eTipo, ByVal Arquivo As String)
        Call New SIC.Business.Backups().Insert(New Backup With {.Data = Now, .Tipo = Tipo, .Arquivo = Arquivo, .Computador = "PC"})
    End Sub

    ''' <summary>
    ''' The worker makes the backup, then the completed handler is run by hand to show the message
    ''' and fill the list, as the end of a background run would.
    ''' </summary>
    <Test>
    Public Sub Created_backup_is_listed_with_date_type_file_and_computer()
        Using Janela As New AlreTia.FrmBackup, Caixas As New Mensagens
            Janela.Show()
            Dim Arquivo As String = Criar(Janela, "Backup_1.mdb")
            ' Event arguments with no result, no error and not cancelled make a successful
            ' completion.
            Janela.GetType.GetMethod("CriarBackup_RunWorkerCompleted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Janela, {Janela, New System.ComponentModel.RunWorkerCompletedEventArgs(Nothing, Nothing, False)})
            Assert.AreEqual({Texto("BACKUP_CRIADO")}, Caixas.Textos)
            ' Single requires exactly one row, the creation just made.
            Dim Linha As ListViewItem = Controle(Of ListView)(Janela, "LstBackups").Items.Cast(Of ListViewItem).Single
            ' Sub-items 2 to 4 hold type, file and computer; the row's own text is the date,
            ' formatted with the program's DATE_FORMAT text.
            Assert.AreEqual({Texto("CRIACAO"), Arquivo, Environment.MachineName}, {Linha.SubItems(2).Text, Linha.SubItems(3).Text, Linha.SubItems(4).Text})
            Assert.AreEqual(Format(Today, Texto("DATE_FORMAT")), Linha.Text)
            FileAssert.Exists(Arquivo)
            ' Aiming the backup at the open database's own file is refused with LOCAL_INVALIDO.
            Assert.AreEqual(Texto("LOCAL_INVALIDO"), Trabalhar(Janela, "CriarBackup_DoWork", SIC.Business.Geral.DatabaseInfo.Filename))
        End Using
    End Sub

    ''' <summary>
    ''' The backup holds Ana, Bruno and category 1; afterwards contact 1 and category 1 are deleted
    ''' and Carla is added, so a correct restore must undo all three changes.
    ''' </summary>
    <Test>
    Public Sub Restore_brings_back_the_contacts_of_the_backup_and_records_it()
        Contato("Ana Souza", "3222-1111")
        Contato("Bruno Lima", "3333-2222")
        NewCategoria(1, "Amigos", True)
        Using Janela As New AlreTia.FrmBackup
            Janela.Show()
            Dim Arquivo As String = Criar(Janela, "Backup_1.mdb")
            Call New SIC.Business.Contatos().Delete(1)
            Contato("Carla Dias", "4444-3333")
            Call New SIC.Business.Categorias().Delete(1)

            Assert.IsNull(Trabalhar(Janela, "RestaurarBackup_DoWork", Arquivo))
            ' The restore replaces the contacts rather than merging them: Carla, added after the
            ' backup, is gone.
            Assert.AreEqual({"Ana Souza", "Bruno Lima"}, Nomes())
            Assert.AreEqual("3222-1111", New SIC.Business.Contatos().GetContato("Ana Souza").Telefones.Single.Numero)
            Assert.AreEqual("Amigos", New SIC.Business.Categorias().GetByCodigo(1).Tables(0).Rows(0)("Descricao"))
            ' Exactly one RESTAURACAO history row must record the restore, with the backup's path
            ' as its file.
            Dim Restauracao As DataRow = New SIC.Business.Backups().GetAll().Tables(0).Select("Tipo = " & Backup.eTipo.RESTAURACAO).Single
            Assert.AreEqual(Arquivo, Restauracao("Arquivo"))
        End Using
        ' The restore must leave no Temporary_Contatos table behind: a query on it has to throw.
        Dim Temporaria As New SIC.Business.Database With {.CommandText = "SELECT * FROM Temporary_Contatos"}
        Assert.Catch(Sub() Temporaria.Execute())
    End Sub

    ''' <summary>
    ''' The backup's Sistema row must be of this program (Nome) and of its layout (Version_Major
    ''' 2015, as this program writes; the restore above accepts its own backup).
    ''' </summary>
    <Test>
    Public Sub Backup_of_another_program_or_layout_is_refused_and_nothing_changes()
        ' Ana is in the backup and is then deleted, so any restore that went through would bring
        ' her back; the final empty list shows that none did.
        Contato("Ana Souza", "3222-1111")
        Using Janela As New AlreTia.FrmBackup
            Janela.Show()
            Dim Arquivo As String = Criar(Janela, "Backup_1.mdb")
            Call New SIC.Business.Contatos().Delete(1)
            ' Each pass starts from a fresh copy of the good backup, so exactly one Sistema field
            ' differs at a time; the third Assert argument names the failing case.
            For Each Sistema As String In {"Nome='MyCardFile'", "Version_Major='2014'", "Version_Major='2016'"}
                IO.File.Copy(Arquivo, IO.Path.Combine(Folder, "outro.mdb"), True)
                Assert.AreEqual(Texto("DATABASE_NOT_COMPATIBLE"), Trabalhar(Janela, "RestaurarBackup_DoWork", NewFile("outro.mdb", "UPDATE Sistema SET " & Sistema)), Sistema)
            Next
            ' Restoring from the open database's own file is refused with a message of its own.
            Assert.AreEqual(Texto("LOCAL_INVALIDO_RESTAURAR"), Trabalhar(Janela, "RestaurarBackup_DoWork", SIC.Business.Geral.DatabaseInfo.Filename))
        End Using
        Assert.IsEmpty(Nomes())
    End Sub

    ''' <summary>
    ''' The password row is inserted before the backup is made, so the backup carries it and
    ''' restoring that backup asks for it through FrmPassaporte.
    ''' </summary>
    <Test>
    Public Sub Backup_password_wrong_is_refused_none_aborts_the_right_one_restores()
        Contato("Ana Souza", "3222-1111")
        Call New SIC.Business.Passaporte().Insert(New Passaporte With {.Codigo = 1, .Senha = "segredo", .Lembrete = "gato", .Email = "ana@example.com"})
        Using Janela As New AlreTia.FrmBackup, Caixas As New Mensagens
            Janela.Show()
            Dim Arquivo As String = Criar(Janela, "Backup_1.mdb")
            Call New SIC.Business.Contatos().Delete(1)
            ' Quando answers the FrmPassaporte that the restore shows: the reminder stored as gato
            ' appears in capitals, Segredo is refused because the check minds case, and BtnSair
            ' then gives up the entry.
            Quando(Of AlreTia.FrmPassaporte)(Sub(Passaporte)
                                                 Assert.AreEqual("GATO", Controle(Of Label)(Passaporte, "LblLembrete").Text)
                                                 Escrever(Passaporte, "TxtPassaporte", "Segredo")
                                                 Clicar(Passaporte, "BtnConfirmar")
                                                 Clicar(Passaporte, "BtnSair")
                                             End Sub)
            ' Leaving without a valid password ends the restore with PASSAPORTE_NAO_FORNECIDO; the
            ' only message box was for the wrong password, and no contact came back.
            Assert.AreEqual(Texto("PASSAPORTE_NAO_FORNECIDO"), Trabalhar(Janela, "RestaurarBackup_DoWork", Arquivo))
            Assert.AreEqual({Texto("PASSAPORTE_INVALIDO")}, Caixas.Textos)
            Assert.IsEmpty(Nomes())

            Quando(Of AlreTia.FrmPassaporte)(Sub(Passaporte)
                                                 Escrever(Passaporte, "TxtPassaporte", "segredo")
                                                 Clicar(Passaporte, "BtnConfirmar")
                                             End Sub)
            ' With the exact password the same backup restores and Ana returns.
            Assert.IsNull(Trabalhar(Janela, "RestaurarBackup_DoWork", Arquivo))
            Assert.AreEqual({"Ana Souza"}, Nomes())
        End Using
        ' FrmCarregando windows still open after the restores are disposed, so none outlives the
        ' test.
        Application.OpenForms.OfType(Of AlreTia.FrmCarregando).ToList.ForEach(Sub(Carregando) Carregando.Dispose())
    End Sub

    ''' <summary>
    ''' In trial mode both ways into a restore, the button and a double-click on a history row, give
    ''' one FUNCAO_NAO_DISPONIVEL message each.
    ''' </summary>
    <Test>
    Public Sub Trial_refuses_the_restore_from_the_button_and_the_double_click()
        ' A history row with no file behind it is enough to give the list an item to double-click.
        Historico(Backup.eTipo.CRIACAO, IO.Path.Combine(Folder, "Backup_1.mdb"))
        Using Janela As New AlreTia.FrmBackup, Caixas As New Mensagens
            Janela.Show()
            Clicar(Janela, "BtnRestaurarBackup")
            Controle(Of ListView)(Janela, "LstBackups").Items(0).Selected = True
            Chamar(Janela, "LstBackups_DoubleClick", Janela, EventArgs.Empty)
            Assert.AreEqual({Texto("FUNCAO_NAO_DISPONIVEL"), Texto("FUNCAO_NAO_DISPONIVEL")}, Caixas.Textos)
        End Using
    End Sub

    ''' <summary>
    ''' Only a creation's file has a folder to open; here neither folder exists.
    ''' </summary>
    <Test>
    Public Sub Open_folder_is_offered_for_a_creation_only()
        ' History rows are written without files, so neither folder exists; the single
        ' PASTA_NAO_ENCONTRADA message comes from the creation row, and the restoration row gives
        ' none.
        Historico(Backup.eTipo.CRIACAO, IO.Path.Combine(Folder, "criado", "Backup_1.mdb"))
        Historico(Backup.eTipo.RESTAURACAO, IO.Path.Combine(Folder, "restaurado", "Backup_1.mdb"))
        Using Janela As New AlreTia.FrmBackup, Caixas As New Mensagens
            Janela.Show()
            For Each Linha As ListViewItem In Controle(Of ListView)(Janela, "LstBackups").Items
                Linha.Selected = True
                Chamar(Janela, "AbrirPastaToolStripMenuItem_Click", Janela, EventArgs.Empty)
                ' Deselecting keeps one row selected at a time, so each click acts on one entry.
                Linha.Selected = False
            Next
            Assert.AreEqual({Texto("PASTA_NAO_ENCONTRADA")}, Caixas.Textos)
        End Using
    End Sub

End Class
