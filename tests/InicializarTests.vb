Imports NUnit.Framework
Imports SIC.Objects.Geral

''' <summary>
''' The program's start: the database check and the settings file DATABASE_XML.
''' </summary>
<TestFixture>
Public Class InicializarTests
    Inherits TestDatabase

    ''' <summary>
    ''' Rewrites the name and version of the Sistema row with Codigo 1 through parameters, so that
    ''' Verificar_BD meets the version the test wants.
    ''' </summary>
    Private Sub Versao(ByVal Nome As String, ByVal Major As String, ByVal Minor As String)
        Dim Database As New SIC.Business.Database
        Database.CommandText = "UPDATE Sistema SET Nome=@PRM1, Version_Major=@PRM2, Version_Minor=@PRM3 WHERE Codigo=1"
        Database.Create_Parameter("@PRM1", Nome, DbType.String)
        Database.Create_Parameter("@PRM2", Major, DbType.String)
        Database.Create_Parameter("@PRM3", Minor, DbType.String)
        Database.ExecuteNonQuery()
    End Sub

    <Test>
    Public Sub Verificar_BD_tells_current_older_newer_and_foreign_databases()
        ' The unchanged test database must pass without an exception before the versions are
        ' altered.
        AlreTia.Sistema.Verificar_BD()
        Versao("AlreTia PRO", "2014", "3")
        ' Each version is compared with the one the program expects: 2014.3 is reported as older
        ' and 2015.1 as newer.
        Assert.Throws(Of DatabaseOlderException)(Sub() AlreTia.Sistema.Verificar_BD())
        Versao("AlreTia PRO", "2015", "1")
        Assert.Throws(Of DatabaseNewerException)(Sub() AlreTia.Sistema.Verificar_BD())
        Versao("MyCardFile", "2015", "0")
        ' Another program's name is refused with the base DatabaseException, whatever the version.
        Assert.Throws(Of DatabaseException)(Sub() AlreTia.Sistema.Verificar_BD())

        SIC.Business.Geral.DatabaseInfo = New SIC.Objects.Database.OleDBDatabase("", NewFile("outro.mdb", "CREATE TABLE Fichas (Nome TEXT);"), "")
        Assert.Throws(Of DatabaseException)(Sub() AlreTia.Sistema.Verificar_BD())
        SIC.Business.Geral.DatabaseInfo = New SIC.Objects.Database.OleDBDatabase("", IO.Path.Combine(Folder, "nao-existe.mdb"), "")
        Assert.Throws(Of DatabaseException)(Sub() AlreTia.Sistema.Verificar_BD())
    End Sub

    <Test>
    Public Sub First_start_writes_DATABASE_XML_that_Inicializar_reads_back()
        Dim Guardado As String = AlreTia.Sistema.DATABASE_XML & ".test"
        ' An existing DATABASE_XML is moved aside so that Inicializar meets a first start; Finally
        ' moves it back.
        If IO.File.Exists(AlreTia.Sistema.DATABASE_XML) Then IO.File.Move(AlreTia.Sistema.DATABASE_XML, Guardado)
        Try
            ' DatabaseInfo is cleared, so the value checked below must come from what Inicializar
            ' writes and reads.
            SIC.Business.Geral.DatabaseInfo = Nothing
            AlreTia.Sistema.Inicializar()
            Assert.IsTrue(IO.File.Exists(AlreTia.Sistema.DATABASE_XML))
            ' On a first start, the database is AlreTia.mdb next to the running program.
            Assert.AreEqual(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AlreTia.mdb"), SIC.Business.Geral.DatabaseInfo.Filename)
            Assert.IsFalse(AlreTia.Sistema.Verificar_Licenca())
        Finally
            ' The file written by the test is deleted first, because File.Move fails when the
            ' target already exists.
            IO.File.Delete(AlreTia.Sistema.DATABASE_XML)
            If IO.File.Exists(Guardado) Then IO.File.Move(Guardado, AlreTia.Sistema.DATABASE_XML)
        End Try
    End Sub

End Class
