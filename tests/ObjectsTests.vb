Imports NUnit.Framework
Imports SIC.Objects.Database

<TestFixture>
Public Class ObjectsTests

    <Test>
    Public Sub OleDBDatabase_XML_round_trip()
        Dim Info As New OleDBDatabase("Microsoft.JET.OLEDB.4.0", "/tmp/a & b/<agenda>.mdb", "p'w""d")
        Dim Back As OleDBDatabase = OleDBDatabase.FromXML(CStr(Info.ToXML()), eInputType.XML_STRING)
        Assert.AreEqual(Info.Provider, Back.Provider)
        Assert.AreEqual(Info.Filename, Back.Filename)
        Assert.AreEqual(Info.Password, Back.Password)

        Dim File As String = IO.Path.GetTempFileName()
        Info.ToXMLFile(File)
        Assert.AreEqual(Info.Filename, OleDBDatabase.FromXML(File, eInputType.XML_FILE).Filename)
        IO.File.Delete(File)
    End Sub

End Class
