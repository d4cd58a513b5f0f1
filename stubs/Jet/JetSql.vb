' Stand-in for the Jet 4.0 OLE DB provider (System.Data.OleDb) over SQLite, for Mono: the Jet SQL
' that AlreTia writes, rewritten for SQLite, and Jet's LIKE and InStr as SQLite functions. IIF is
' SQLite's own iif().
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend Module JetSql

        ''' <summary>
        ''' How dates are stored: the text NOW() writes, which Mono.Data.Sqlite reads back as
        ''' DateTime from a DATETIME column.
        ''' </summary>
        Friend Const DATE_FORMAT As String = "yyyy-MM-dd HH:mm:ss"

        Friend Sub RequireFile(ByVal File As String)
            If Not IO.File.Exists(File) Then Throw New IO.FileNotFoundException("Could not find file '" & File & "'.", File)
        End Sub

        Friend Function Translate(ByVal Sql As String) As String
            Dim Options As RegexOptions = RegexOptions.IgnoreCase

            ' SELECT * FROM (SELECT ...) ORDER BY: the outer ORDER BY names the inner tables, so
            ' the inner query takes it and the wrapper goes.
            Sql = Regex.Replace(Sql, "^\s*SELECT \* FROM \((SELECT .*)\)\s*(ORDER BY .*)$", "$1 $2", Options Or RegexOptions.Singleline)
            Sql = Regex.Replace(Sql, "\bDELETE \* FROM\b", "DELETE FROM", Options)
            Sql = Regex.Replace(Sql, "\bNOW\(\)", "strftime('%Y-%m-%d %H:%M:%S','now','localtime')", Options)
            Sql = Regex.Replace(Sql, "\bMONTH\(([^()]*)\)", "CAST(strftime('%m',$1) AS INTEGER)", Options)
            Sql = Regex.Replace(Sql, "\bDAY\(([^()]*)\)", "CAST(strftime('%d',$1) AS INTEGER)", Options)
            Sql = Regex.Replace(Sql, "\bLEFT\(([^(),]*),", "substr($1,1,", Options)
            ' Jet's Yes/No holds -1 and 0.
            Sql = Regex.Replace(Sql, "\bTRUE\b", "-1", Options)
            Sql = Regex.Replace(Sql, "\bFALSE\b", "0", Options)

            ' TOP n becomes LIMIT n at the end of its own SELECT, which may be a derived table.
            Dim Top As Match = Regex.Match(Sql, "\bSELECT\s+TOP\s+(\d+)\s+", Options)
            While Top.Success
                Dim Ending As Integer = Top.Index + Top.Length
                Dim Depth As Integer = 0
                Do While Ending < Sql.Length
                    If Sql(Ending) = "("c Then Depth += 1
                    If Sql(Ending) = ")"c Then Depth -= 1
                    If Depth < 0 Then Exit Do
                    Ending += 1
                Loop
                Sql = Sql.Insert(Ending, " LIMIT " & Top.Groups(1).Value & " ").Remove(Top.Index, Top.Length).Insert(Top.Index, "SELECT ")
                Top = Regex.Match(Sql, "\bSELECT\s+TOP\s+(\d+)\s+", Options)
            End While

            Return Sql
        End Function

    End Module

    ''' <summary>
    ''' A Jet function of two texts, Null when either is Null.
    ''' </summary>
    Friend MustInherit Class JetFunction
        Inherits SqliteFunction

        Public Overrides Function Invoke(ByVal Args() As Object) As Object
            If Args(0) Is DBNull.Value OrElse Args(1) Is DBNull.Value Then Return DBNull.Value
            Return Compute(CStr(Args(0)), CStr(Args(1)))
        End Function

        Protected MustOverride Function Compute(ByVal First As String, ByVal Second As String) As Object

    End Class

    ''' <summary>
    ''' Jet's LIKE: % and _, [..] character lists (a comma in them is a member, [!..] excludes),
    ''' without regard to case. SQLite calls like(pattern, value).
    ''' </summary>
    <SqliteFunction(Name:="like", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class JetLike
        Inherits JetFunction

        Protected Overrides Function Compute(ByVal Jet As String, ByVal Text As String) As Object
            Dim Pattern As String = "^"

            For Each Part As Match In Regex.Matches(Jet, "\[!?[^\]]*\]|.", RegexOptions.Singleline)
                If Part.Value = "%" Then
                    Pattern &= ".*"
                ElseIf Part.Value = "_" Then
                    Pattern &= "."
                ElseIf Part.Length > 1 Then
                    Pattern &= Regex.Replace(Part.Value, "^\[(!?)(.*)\]$", Function(List) "[" & List.Groups(1).Value.Replace("!", "^") & Regex.Escape(List.Groups(2).Value) & "]")
                Else
                    Pattern &= Regex.Escape(Part.Value)
                End If
            Next

            Return Regex.IsMatch(Text, Pattern & "$", RegexOptions.IgnoreCase Or RegexOptions.CultureInvariant Or RegexOptions.Singleline)
        End Function

    End Class

    ''' <summary>
    ''' Jet's InStr compares text without regard to case.
    ''' </summary>
    <SqliteFunction(Name:="instr", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class JetInStr
        Inherits JetFunction

        Protected Overrides Function Compute(ByVal Text As String, ByVal Part As String) As Object
            Return Globalization.CultureInfo.InvariantCulture.CompareInfo.IndexOf(Text, Part, Globalization.CompareOptions.IgnoreCase) + 1
        End Function

    End Class

End Namespace
