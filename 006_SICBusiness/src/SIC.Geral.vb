' Module-level access to settings and transactions shared across the business layer. DatabaseInfo,
' AutoCommit and the transaction calls all read or write the data layer's Geral state, so a value
' set by one caller is seen by every other. CurrentLanguage is the only value stored in this
' module, and Functions hands out one shared helper instance. Verificar_BD confirms that the
' database holds the expected system record.
Imports SIC.Objects.Geral
Imports SIC.Objects
Imports SIC.Functions
Public Module Geral
    Private _CurrentLanguage As eLanguage
    Private _Functions As New SIC.Functions.Geral
    Public Property [DatabaseInfo]() As Objects.Database.OleDBDatabase
        Get
            ' Reads and writes go straight to Data.Geral, which is also what the parameterless
            ' Database constructor uses.
            Return Data.Geral.DatabaseInfo
        End Get
        Set(ByVal Value As Objects.Database.OleDBDatabase)
            Data.Geral.DatabaseInfo = Value
        End Set
    End Property
    Public Property CurrentLanguage() As eLanguage
        Get
            Return _CurrentLanguage
        End Get
        Set(ByVal Value As eLanguage)
            _CurrentLanguage = Value
        End Set
    End Property
    Public ReadOnly Property AutoCommit() As Boolean
        Get
            Return Data.Geral.AutoCommit
        End Get
    End Property
    Public Sub BeginTransaction()
        Data.Geral.BeginTransaction()
    End Sub
    Public Sub Commit()
        Data.Geral.Commit()
    End Sub
    Public Sub RollBack()
        Data.Geral.RollBack()
    End Sub
    Public Sub CancelTransaction()
        Data.Geral.CancelTransaction()
    End Sub
    Public Function DataHora() As DateTime
        Try
            Return Data.Geral.DataHora()
        Catch
            Throw
        End Try
    End Function

    Public ReadOnly Property Functions() As Functions.Geral
        Get
            Return _Functions
        End Get
    End Property
    Public Function Texto_Pesquisa(ByVal Texto As String) As String
        Return Data.Geral.Texto_Pesquisa(Texto)
    End Function
    Public Function Texto_Puro(ByVal Texto As String) As String
        Return Data.Geral.Texto_Puro(Texto)
    End Function
    Public Function Verificar_BD() As Objects.Sistema

        Try
            ' System record code 1 supplies the name and the three version parts, each converted
            ' to an upper-case string. If that row is missing, DB_INVALID is raised.
            Dim Sistema As DataTable = New Data.Sistema().GetByCodigo(1).Tables(0)
            If Sistema.Rows.Count > 0 Then
                Return New Objects.Sistema With {.Nome = Sistema.Rows(0).Item("Nome").ToString.ToUpper, _
                                         .Version_Major = Sistema.Rows(0).Item("Version_Major").ToString.ToUpper, _
                                         .Version_Minor = Sistema.Rows(0).Item("Version_Minor").ToString.ToUpper, _
                                         .Version_Revision = Sistema.Rows(0).Item("Version_Revision").ToString.ToUpper}
            Else
                Throw New SIC.Objects.Geral.DatabaseException(My.Resources.Strings.DB_INVALID)
            End If
        Catch ex As Exception
            ' Any failure, including the DB_INVALID one, is rethrown as a new DatabaseException
            ' that carries only the original message.
            Throw New Objects.Geral.DatabaseException(ex.Message)
        End Try
    End Function
End Module
