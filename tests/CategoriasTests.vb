Imports NUnit.Framework
Imports SIC.Objects

''' <summary>
''' Categories, the contacts that follow them, and the backup history.
''' </summary>
<TestFixture>
Public Class CategoriasTests
    Inherits TestDatabase

    Private Function InsertContato(ByVal Categoria As UInteger) As UInteger
        Dim Item As New Contato With {.Nome = "Ana", .Categoria = Categoria}

        Item.Telefones.Add(New Contato.Telefone With {.Item = 1, .Numero = "1"})
        Call New SIC.Business.Contatos().Insert(Item)
        Return Item.Codigo
    End Function

    Private Shared Function CategoriaDe(ByVal Contato As UInteger) As Object
        Return New SIC.Business.Contatos().GetByCodigo(Contato).Tables(0).Rows(0)("Categoria")
    End Function

    <Test>
    Public Sub By_status()
        NewCategoria(1, "Amigos", True)
        NewCategoria(2, "Antigos", False)
        Dim Categorias As New SIC.Business.Categorias

        Dim Ativas As DataTable = Categorias.GetByStatus(True).Tables(0)
        Assert.AreEqual(1, Ativas.Rows.Count)
        Assert.AreEqual("Amigos", Ativas.Rows(0)("Descricao"))
        Assert.AreEqual(True, Ativas.Rows(0)("Status"))
        Assert.AreEqual("Antigos", Categorias.GetByStatus(False).Tables(0).Rows(0)("Descricao"))
    End Sub

    <Test>
    Public Sub Change_of_code_moves_its_contacts()
        NewCategoria(1, "Amigos", True)
        Dim Contato As UInteger = InsertContato(1)

        Call New SIC.Business.Categorias().Update(1, New Categoria With {.Codigo = 5, .Descricao = "Amigos", .Status = True})
        Assert.AreEqual(5, CategoriaDe(Contato))
    End Sub

    <Test>
    Public Sub Delete_leaves_its_contacts_without_category()
        NewCategoria(1, "Amigos", True)
        Dim Contato As UInteger = InsertContato(1)
        Dim Categorias As New SIC.Business.Categorias

        Categorias.Delete(1)
        Assert.AreEqual(0, Categorias.GetByCodigo(1).Tables(0).Rows.Count)
        Assert.AreEqual(0, CategoriaDe(Contato))
    End Sub

    <Test>
    Public Sub Rule_error_empty_description()
        Dim Erro As Exception = Assert.Catch(Sub() NewCategoria(1, "", True))
        StringAssert.Contains(Message("NOME_INVALIDO"), Erro.Message)
    End Sub

    <Test>
    Public Sub Backup_history_newest_first()
        Dim Backups As New SIC.Business.Backups
        Backups.Insert(New Backup With {.Data = #1/2/2015 10:30:15 AM#, .Tipo = Backup.eTipo.CRIACAO, .Arquivo = "/tmp/a.bkp", .Computador = "pc"})
        Backups.Insert(New Backup With {.Data = #3/4/2015 8:00:00 PM#, .Tipo = Backup.eTipo.RESTAURACAO, .Arquivo = "/tmp/b.bkp", .Computador = "pc"})

        Dim Rows As DataRowCollection = Backups.GetAll().Tables(0).Rows
        Assert.AreEqual(#3/4/2015 8:00:00 PM#, Rows(0)("Data"))
        Assert.AreEqual(CByte(Backup.eTipo.RESTAURACAO), Rows(0)("Tipo"))
        Assert.AreEqual("/tmp/a.bkp", Rows(1)("Arquivo"))
    End Sub

End Class
