' Business-side wrapper over the data layer's Database command object. Callers set CommandText,
' add parameters with Create_Parameter, then run Execute or ExecuteNonQuery, and each call is
' forwarded unchanged. Both constructors run the public key token comparison before any data
' object is created.
Imports SIC.Objects.Geral
Imports System.Reflection
Imports SIC.Objects
Public Class Database
    Private Data As Data.Database
    Public Sub New()
        Dim ExecutingAssemblyPublicKey As Byte() = Assembly.GetExecutingAssembly().GetName().GetPublicKeyToken()
        Dim EntryAssemblyPublicKey As Byte() = Assembly.GetEntryAssembly().GetName().GetPublicKeyToken()
        If ExecutingAssemblyPublicKey.Length <> EntryAssemblyPublicKey.Length Then Throw New ApplicationException("Acesso negado.")
        For i As Integer = 0 To ExecutingAssemblyPublicKey.Length - 1
            If ExecutingAssemblyPublicKey(i) <> EntryAssemblyPublicKey(i) Then Throw New ApplicationException("Acesso negado.")
        Next
        Data = New Data.Database(DatabaseInfo)
    End Sub
    ''' <summary>
    ''' Me.New() first runs the token check and builds a data object from the shared
    ''' Geral.DatabaseInfo. That object is then replaced by one built from the given connection
    ''' info.
    ''' </summary>
    Public Sub New(ByVal DatabaseInfo As SIC.Objects.Database.OleDBDatabase)
        Me.New()
        Data = New Data.Database(DatabaseInfo)
    End Sub
    Public Property CommandText() As String
        Get
            Return Data.CommandText
        End Get
        Set(ByVal Value As String)
            Data.CommandText = Value
        End Set
    End Property
    Public Sub Create_Parameter(ByVal Name As String, ByVal Value As Object, ByVal Type As DbType)
        Data.Create_Parameter(Name, Value, Type)
    End Sub
    Public Function Execute() As DataSet
        Return Data.Execute
    End Function
    Public Function ExecuteNonQuery() As Integer
        Return Data.ExecuteNonQuery
    End Function
    Public Sub Execute(ByRef DataSet As DataSet)
        Data.Execute(DataSet)
    End Sub
End Class
