Imports SIC.Objects
Imports SIC.Functions
Imports SIC.Objects.Database

Public Module Geral

#Region "Propriedades"

    ''' <summary>
    ''' Must be set before any Passaporte or Sistema is created or BeginTransaction is called,
    ''' because all of them build their connection from it.
    ''' </summary>
    Private _DatabaseInfo As OleDBDatabase
    Public Property DatabaseInfo() As OleDBDatabase
        Get
            Return _DatabaseInfo
        End Get
        Set(ByVal Value As OleDBDatabase)
            _DatabaseInfo = Value
        End Set
    End Property

    Private _TransactionDatabase As Database.TransactionDatabase
    Public ReadOnly Property TransactionDatabase() As Database.TransactionDatabase
        Get
            Return _TransactionDatabase
        End Get
    End Property

    ''' <summary>
    ''' True means no transaction is open. Database.ExecuteNonQuery reads it to choose between its
    ''' own connection and TransactionDatabase.
    ''' </summary>
    Private _AutoCommit As Boolean = True
    Public ReadOnly Property AutoCommit() As Boolean
        Get
            Return _AutoCommit
        End Get
    End Property

    Private _Functions As New SIC.Functions.Geral
    Public ReadOnly Property Functions() As SIC.Functions.Geral
        Get
            Return _Functions
        End Get
    End Property

#End Region

#Region "Métodos"

#Region "Transaction"

    ''' <summary>
    ''' Only one transaction can be open at a time, and a second call while one is open throws. The
    ''' TransactionDatabase constructor opens the connection and begins the transaction, so
    ''' AutoCommit is cleared only after that succeeds.
    ''' </summary>
    Public Sub BeginTransaction()
        If AutoCommit Then
            _TransactionDatabase = New Database.TransactionDatabase(DatabaseInfo)
            _AutoCommit = False
        Else
            Throw New Exception("Operação não permitida no estado atual.")
        End If
    End Sub

    ''' <summary>
    ''' Commits, closes the transaction's connection and returns to auto-commit. Calling it with no
    ''' open transaction throws. If Commit itself throws, AutoCommit stays False.
    ''' </summary>
    Public Sub Commit()
        If Not _AutoCommit Then
            _TransactionDatabase.Transaction.Commit()
            _TransactionDatabase.Connection.Close()
            _AutoCommit = True
        Else
            Throw New Exception("Operação não permitida no estado atual.")
        End If
    End Sub

    Public Sub RollBack()
        If Not _AutoCommit Then
            ' If the rollback fails, CancelTransaction still restores auto-commit and closes the
            ' connection before the error is rethrown.
            Try
                _TransactionDatabase.Transaction.Rollback()
                _TransactionDatabase.Connection.Close()
                _AutoCommit = True
            Catch
                CancelTransaction()
                Throw
            End Try
        Else
            Throw New Exception("Operação não permitida no estado atual.")
        End If
    End Sub

    Public Sub CancelTransaction()
        ' Errors are ignored so the state is reset even when closing fails or no
        ' TransactionDatabase exists. AutoCommit is set first for the same reason.
        On Error Resume Next

        _AutoCommit = True
        _TransactionDatabase.Connection.Close()
    End Sub

#End Region

    Public Function DataHora() As Date
        Return Date.Now()
    End Function

    ''' <summary>
    ''' Builds a LIKE pattern that matches a word regardless of accents. Each vowel, C or N becomes
    ''' a bracket class of its accented forms in the letter's own case, and the result is wrapped in
    ''' %. For example, "São" gives "%S[aáàâã][oóòôõ]%", and an empty input gives "%%".
    ''' </summary>
    Public Function Texto_Pesquisa(ByVal Texto As String) As String
        Dim Caracter As String = Nothing
        Dim PalavraFinal As String = Nothing

        For Each Letra As Char In Texto
            Caracter = Nothing

            If InStr("AÁÀÂÃ", Letra.ToString.ToUpper) > 0 Then
                Caracter = "[AÁÀÂÃ]"
            ElseIf InStr("EÉÈÊ", Letra.ToString.ToUpper) > 0 Then
                Caracter = "[EÉÈÊ]"
            ElseIf InStr("IÍÌÎ", Letra.ToString.ToUpper) > 0 Then
                Caracter = "[IÍÌÎ]"
            ElseIf InStr("OÓÒÔÕ", Letra.ToString.ToUpper) > 0 Then
                Caracter = "[OÓÒÔÕ]"
            ElseIf InStr("UÚÙÛÜ", Letra.ToString.ToUpper) > 0 Then
                Caracter = "[UÚÙÛÜ]"
            ElseIf InStr("CÇ", Letra.ToString.ToUpper) > 0 Then
                Caracter = "[CÇ]"
            ElseIf InStr("NÑ", Letra.ToString.ToUpper) > 0 Then
                Caracter = "[NÑ]"
            End If

            '-- Cada caracter retornado do select pode ser maiusculo ou minusculo...
            If Caracter = Nothing Then
                ' An unmatched letter leaves Caracter as Nothing, which VB string comparison
                ' treats as empty, so the letter is copied unchanged.
                Caracter = Letra.ToString
            ElseIf Char.IsLower(Letra) Then
                Caracter = Caracter.ToLower
            End If

            PalavraFinal &= Caracter
        Next

        Return "%" & PalavraFinal & "%"
    End Function
    ''' <summary>
    ''' Strips accents using the same letter groups, mapping each letter to its plain form and
    ''' keeping its case. For example, "Ação" gives "Acao". An empty input returns Nothing.
    ''' </summary>
    Public Function Texto_Puro(ByVal Texto As String) As String
        Dim Caracter As String = Nothing
        Dim PalavraFinal As String = Nothing

        For Each Letra As Char In Texto
            Caracter = Nothing

            If InStr("AÁÀÂÃ", Letra.ToString.ToUpper) > 0 Then
                Caracter = "A"
            ElseIf InStr("EÉÈÊ", Letra.ToString.ToUpper) > 0 Then
                Caracter = "E"
            ElseIf InStr("IÍÌÎ", Letra.ToString.ToUpper) > 0 Then
                Caracter = "I"
            ElseIf InStr("OÓÒÔÕ", Letra.ToString.ToUpper) > 0 Then
                Caracter = "O"
            ElseIf InStr("UÚÙÛÜ", Letra.ToString.ToUpper) > 0 Then
                Caracter = "U"
            ElseIf InStr("CÇ", Letra.ToString.ToUpper) > 0 Then
                Caracter = "C"
            ElseIf InStr("NÑ", Letra.ToString.ToUpper) > 0 Then
                Caracter = "N"
            End If

            If Caracter = Nothing Then
                Caracter = Letra.ToString
            ElseIf Char.IsLower(Letra) Then
                Caracter = Caracter.ToLower
            End If

            PalavraFinal &= Caracter
        Next

        Return PalavraFinal
    End Function

    ''' <summary>
    ''' Encodes the text with the system default ANSI code page and hashes it with MD5. The 16 bytes
    ''' become 32 lowercase hex digits by removing the dashes BitConverter puts between bytes: bytes
    ''' AB 01 become "AB-01", then "ab01".
    ''' </summary>
    Public Function MD5(ByVal Value As String) As String
        Dim provider As System.Security.Cryptography.MD5CryptoServiceProvider
        Dim data As Byte()

        Try
            provider = New System.Security.Cryptography.MD5CryptoServiceProvider
            data = System.Text.Encoding.Default.GetBytes(Value)

            MD5 = (Replace(BitConverter.ToString(provider.ComputeHash(data)), "-", "", 1, -1, CompareMethod.Binary)).ToLower
        Catch
            Throw
        End Try
    End Function

#End Region

End Module
