Imports SIC
Imports System.Data

''' <summary>
''' Business rules for categories: validation before writes, and keeping each contact's Categoria in
''' step when a category is renumbered or deleted.
''' </summary>
Public Class Categorias

    Private _Data As New Data.Categorias
    ''' <summary>
    ''' Used only to move contacts to another category code inside Update and Delete.
    ''' </summary>
    Private _Contatos As New Data.Contatos

    ''' <summary>
    ''' When True, Insert skips Verificar_Erros, as the import does.
    ''' </summary>
    Public Property ByPassVerification() As Boolean = False

    Public Sub New()
        Dim tokenAtual() As Byte = System.Reflection.Assembly.GetExecutingAssembly.GetName.GetPublicKeyToken
        Dim tokenEntrada() As Byte = System.Reflection.Assembly.GetEntryAssembly.GetName.GetPublicKeyToken
        If tokenAtual.Length <> tokenEntrada.Length Then Throw New ApplicationException("Acesso negado.")
        For i As Integer = 0 To tokenAtual.Length - 1
            If tokenAtual(i) <> tokenEntrada(i) Then Throw New ApplicationException("Acesso negado.")
        Next
    End Sub

#Region "Functions"
    ''' <summary>
    ''' Highest stored code plus one, or 1 for an empty table. For example, codes 1, 2 and 5 give 6,
    ''' so gaps are not reused.
    ''' </summary>
    Public ReadOnly Property Proximo_Codigo() As Integer
        Get
            Try
                Dim DataSet As DataSet = _Data.GetLastByCodigo
                If DataSet.Tables(0).Rows.Count > 0 Then Return DataSet.Tables(0).Rows(0).Item("Codigo") + 1
                Return 1
            Catch
                Throw
            End Try
        End Get
    End Property

    Public Function GetTotalCategorias() As Integer
        Try
            ' Reads the single row that the COUNT query always returns.
            Return _Data.GetTotalCategorias().Tables(0).Rows(0).Item("Total")
        Catch
            Throw
        End Try
    End Function

    Public Function GetByCodigo(ByVal Codigo As Integer) As DataSet
        Try
            Return _Data.GetByCodigo(Codigo)
        Catch
            Throw
        End Try
    End Function

    Public Function GetAll() As DataSet
        Try
            Return _Data.GetAll()
        Catch
            Throw
        End Try
    End Function

    Public Function GetByStatus(ByVal Status As Boolean) As DataSet
        Try
            Return _Data.GetByStatus(Status)
        Catch
            Throw
        End Try
    End Function

    Public Function Search(ByVal Value As String) As DataSet
        Try
            Return _Data.Search(Value)
        Catch
            Throw
        End Try
    End Function

    Public Function Relatorio() As DataSet
        Try
            Return _Data.Relatorio()
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Procedures"
    Public Sub Insert(ByRef Item As Objects.Categoria)
        Try
            ' Novo is True, so any existing row with Item.Codigo is reported as a duplicate.
            If Not ByPassVerification Then Verificar_Erros(Item, True)
            _Data.Insert(Item)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Codigo is the stored key; when Item.Codigo differs, the contacts of the category follow
    ''' the new code in the same transaction.
    ''' </summary>
    Public Sub Update(ByVal Codigo As Integer, ByRef Item As Objects.Categoria)
        Try
            ' Validation runs before the transaction opens, so invalid input throws without
            ' starting one.
            Verificar_Erros(Item, False, Codigo)
            SIC.Data.Geral.BeginTransaction()
            _Data.Update(Codigo, Item)
            ' Contacts are moved only when the code really changes, in the same transaction as the
            ' category row.
            If Item.Codigo <> Codigo Then _Contatos.UpdateByCategoria(Codigo, Item.Codigo)
            SIC.Data.Geral.Commit()
        Catch
            ' The rollback is skipped when Geral.AutoCommit is set. The exception is rethrown
            ' either way.
            If Not Geral.AutoCommit Then SIC.Data.Geral.RollBack()
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The contacts of a deleted category are left without a category.
    ''' </summary>
    Public Sub Delete(ByVal Codigo As Integer)
        ' No validation is done; deleting a code that does not exist still runs the contact
        ' update, which then changes nothing.
        Try
            SIC.Data.Geral.BeginTransaction()
            _Data.Delete(Codigo)
            ' Contacts become Categoria 0, which Relatorio counts as the row without a category.
            _Contatos.UpdateByCategoria(Codigo, 0)
            SIC.Data.Geral.Commit()
        Catch
            If Not Geral.AutoCommit Then SIC.Data.Geral.RollBack()
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Not wrapped in a transaction, and contacts keep their old Categoria values.
    ''' </summary>
    Public Sub DeleteAll()
        Try
            _Data.DeleteAll()
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Internals"
    ''' <summary>
    ''' Collects every problem into one message, so the user sees all errors at once in a single
    ''' Exception headed by ERROS. Codigo is the stored key when updating.
    ''' </summary>
    Private Sub Verificar_Erros(ByRef Item As Objects.Categoria, ByVal Novo As Boolean, Optional ByVal Codigo As Integer = 0)
        Dim Erros As String = ""
        Try
            If Item.Codigo > 0 Then
                ' The duplicate lookup runs for a new category, or for an update that changes the
                ' code. Updating category 3 while keeping 3 skips it. Changing 3 to 5 when 5
                ' exists adds CODIGO_EXISTENTE.
                If (Novo Or Item.Codigo <> Codigo) AndAlso _Data.GetByCodigo(Item.Codigo).Tables(0).Rows.Count > 0 Then
                    Erros &= My.Resources.Strings.CODIGO_EXISTENTE & vbNewLine
                End If
            Else
                Erros &= My.Resources.Strings.CODIGO_INVALIDO & vbNewLine
            End If

            ' Descricao is a 30-character column.
            If Item.Descricao = String.Empty Or Item.Descricao.Length > 30 Then
                Erros &= My.Resources.Strings.NOME_INVALIDO & vbNewLine
            End If

            If Erros.Length > 0 Then Throw New Exception(My.Resources.Strings.ERROS & ":" & vbNewLine & Erros)
        Catch
            Throw
        End Try
    End Sub
#End Region

End Class
