' Collects helper routines that share no state: an MD5 text hash, keystroke and string filters
' that keep digits, check-digit generation and validation for 11-, 14- and 8-digit codes,
' fixed-mask formatting of those codes and of postal codes, dates, times and registration numbers,
' and text alignment on a late-bound graphics object. The only guarded step is construction,
' because the constructor compares the public key tokens of this assembly and of the entry
' assembly and throws on any difference, so every instance method sits behind that check. The 11-
' and 14-digit formatters and checkers first reduce input with Somente_Numeros and zero-pad it to
' a fixed width. Each *_Correto method recomputes the check digits with its matching *_Digito
' method and compares them with the trailing digits.
Imports System.Security.Cryptography
Imports System.Text

Public Class Geral

    Public Const LETRAS As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
    Public Const NUMEROS As String = "0123456789"
    ''' <summary>
    ''' Holds 36 characters, the 26 uppercase ASCII letters followed by the ten digits.
    ''' </summary>
    Public Const CARACTERES As String = LETRAS + NUMEROS

    ''' <summary>
    ''' Throws ApplicationException unless the entry assembly carries exactly the same public key
    ''' token as this one; two unsigned assemblies both yield empty tokens and pass.
    ''' </summary>
    Public Sub New()
        'Comparando as chaves publicas dos dois assemblys

        Dim assemblyBase() As Byte = System.Reflection.Assembly.GetExecutingAssembly.GetName.GetPublicKeyToken
        Dim assemblyProgram() As Byte = System.Reflection.Assembly.GetEntryAssembly.GetName.GetPublicKeyToken

        'Se o array de bytes chave publica, não tiver o mesmo tamanho, esta invalido.
        If assemblyBase.Length <> assemblyProgram.Length Then
            Throw New ApplicationException("Acesso negado.")
        End If

        'Se tiver o mesmo tamanho, comparo, byte a byte, se a chave é a mesma. 
        For counter As Integer = 0 To assemblyBase.Length - 1
            If assemblyBase(counter) <> assemblyProgram(counter) Then
                Throw New ApplicationException("Acesso negado.")
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns the hash as 32 lowercase hex characters; the Catch only rethrows, so failures reach
    ''' the caller unchanged.
    ''' </summary>
    Public Function MD5(ByVal [Value] As String) As String
        Try

            Dim emd5 As System.Security.Cryptography.MD5 = New MD5CryptoServiceProvider()
            ' Encoding.Default depends on the runtime and machine, so the same text can hash
            ' differently where the default encoding differs.
            Dim rawdata() As Byte = System.Text.Encoding.Default.GetBytes([Value])
            Dim hash() As Byte = emd5.ComputeHash(rawdata)
            ' BitConverter yields pairs such as "9E-10-7D"; stripping the dashes and lowercasing
            ' gives "9e107d...".
            MD5 = Replace(BitConverter.ToString(hash), "-", "").ToLower

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the character unchanged for Unicode numbers and control characters such as
    ''' backspace, and Chr(0) for anything else.
    ''' </summary>
    Public Function Numero_Correto(ByVal e As Char) As Char
        If Char.IsNumber(e) Or Char.IsControl(e) Then
            Numero_Correto = e
        Else
            Numero_Correto = Nothing
        End If
    End Function

    ''' <summary>
    ''' Like Numero_Correto, but also lets '.' and ',' through, with no limit on how many separators
    ''' appear.
    ''' </summary>
    Public Function Valor_Correto(ByVal e As Char) As Char
        If Char.IsNumber(e) Or e = "." Or e = "," Or Char.IsControl(e) Then
            Valor_Correto = e
        Else
            Valor_Correto = Nothing
        End If
    End Function

    Public Function Verificar_Valor(ByVal Valor As String) As Decimal

        Verificar_Valor = 0
        ' Comparing a String with Nothing treats Nothing as empty, so blank or whitespace input
        ' returns 0; a Nothing argument fails on Trim.
        If Valor.Trim() <> Nothing Then
            Try
                ' CDec parses with the current culture, and any parse failure is replaced by a
                ' plain Exception carrying "Valor inválido.".
                Verificar_Valor = CDec(Valor)
            Catch
                Throw New Exception("Valor inválido.")
            End Try
        End If

    End Function

    ''' <summary>
    ''' Char.IsNumber also accepts non-ASCII numeric characters, unlike the explicit "0" to "9" test
    ''' used by the date and time routines.
    ''' </summary>
    Public Function Somente_Numeros(ByVal Valor As String) As String
        Dim VlrChr As Char
        Dim VlrNovo As String = ""
        Dim count As Integer
        For count = 0 To Valor.Length - 1
            VlrChr = Valor.Chars(count)
            If Char.IsNumber(VlrChr) Then
                VlrNovo = VlrNovo & VlrChr.ToString
            End If
        Next
        Return VlrNovo
    End Function

    Public Function IsLetter(ByVal c As String) As Boolean
        ' And binds tighter than Or, so this reads as A-Z or a-z on the first character only; Asc
        ' raises an error on an empty string.
        If Asc(c) >= Asc("A"c) And Asc(c) <= Asc("Z"c) Or Asc(c) >= Asc("a"c) And Asc(c) <= Asc("z"c) Then
            IsLetter = True
        Else
            IsLetter = False
        End If
    End Function

    Public Function CNPJCPF_Editado(ByVal Valor As String) As String
        Valor = Somente_Numeros(Valor)

        ' More than 11 digits selects the 14-digit path; 11 or fewer, including short inputs that
        ' are later zero-padded, select the 11-digit path.
        If Valor.Length > 11 Then
            Return CNPJ_Editado(Valor)
        Else
            Return CPF_Editado(Valor)
        End If
    End Function

    Public Function CNPJCPF_Correto(ByVal Valor As String) As Boolean
        Valor = Somente_Numeros(Valor)

        If Valor.Length > 11 Then
            Return CNPJ_Correto(Valor)
        Else
            Return CPF_Correto(Valor)
        End If
    End Function

    Public Function CNPJ_Editado(ByVal Valor As String) As String
        ''00.000.000/0000-00
        Valor = Somente_Numeros(Valor)
        ' Right after prepending 14 zeros both left-pads short input and keeps only the last 14
        ' digits of longer input.
        Valor = Right(StrDup(14, "0") & Valor, 14)
        CNPJ_Editado = Left(Valor, 2) & "." _
               & Mid(Valor, 3, 3) & "." _
               & Mid(Valor, 6, 3) & "/" _
               & Mid(Valor, 9, 4) & "-" _
               & Right(Valor, 2)
    End Function

    Public Function CNPJ_Correto(ByVal Valor As String) As Boolean
        Valor = Somente_Numeros(Valor)
        ' The value is left-padded to 14 digits, then the base is the first 12 digits and the
        ' check pair the last 2.
        Valor = Right(StrDup(14, "0") & Valor, 14)
        ' Left 12 digits are the base and Right 2 the check pair, e.g. "11222333000181" passes
        ' because CNPJ_Digito("112223330001") returns "81".
        If Right(Valor, 2) = CNPJ_Digito(Left(Valor, 12)) Then
            CNPJ_Correto = True
        Else
            CNPJ_Correto = False
        End If
    End Function

    Public Function CPF_Editado(ByVal Valor As String)
        Valor = Somente_Numeros(Valor)
        ' Pads or truncates to 11 digits before slicing into the 3.3.3-2 mask.
        Valor = Right(StrDup(11, "0") & Valor, 11)
        CPF_Editado = Left(Valor, 3) & "." _
               & Mid(Valor, 4, 3) & "." _
               & Mid(Valor, 7, 3) & "-" _
               & Right(Valor, 2)
    End Function

    Public Function CPF_Correto(ByVal Valor As String) As Boolean
        Valor = Somente_Numeros(Valor)
        Valor = Right(StrDup(11, "0") & Valor, 11)
        ' E.g. "11144477735" passes because CPF_Digito("111444777") returns "35".
        If Right(Valor, 2) = CPF_Digito(Left(Valor, 9)) Then
            CPF_Correto = True
        Else
            CPF_Correto = False
        End If
    End Function

    ''' <summary>
    ''' Returns two check digits as a string; each is 0 when the mod-11 remainder is below 2,
    ''' otherwise 11 minus the remainder, so each is always a single character.
    ''' </summary>
    Public Function CNPJ_Digito(ByVal Codigo As String) As String
        Dim soma As Integer = 0, resto As Integer
        Dim digito As String = ""
        Codigo = Right(StrDup(12, "0") & Codigo, 12)

        'Calcular 1o DV
        soma = Val(Codigo(0)) * 5 + Val(Codigo(1)) * 4 + Val(Codigo(2)) * 3 + Val(Codigo(3)) * _
               2 + Val(Codigo(4)) * 9 + Val(Codigo(5)) * 8 + Val(Codigo(6)) * 7 + Val(Codigo(7)) _
               * 6 + Val(Codigo(8)) * 5 + Val(Codigo(9)) * 4 + Val(Codigo(10)) * 3 + _
               Val(Codigo(11)) * 2

        ' For base "112223330001" the weighted sum is 102, the remainder is 3 and the first digit
        ' is 8.
        resto = soma Mod 11

        If resto < 2 Then
            digito = "0"
        Else
            digito = (11 - resto).ToString
        End If

        ' The second sum weights all 13 characters, so the first digit must be appended before it
        ' is computed.
        Codigo = Codigo & digito ' 1o DV

        'Como 2o. digito é baseado no primeiro, vamos inclui-lo no CNPJ

        'Calcular 2o DV
        soma = Val(Codigo(0)) * 6 + Val(Codigo(1)) * 5 + Val(Codigo(2)) * 4 + Val(Codigo(3)) * _
               3 + Val(Codigo(4)) * 2 + Val(Codigo(5)) * 9 + Val(Codigo(6)) * 8 + Val(Codigo(7)) * _
               7 + Val(Codigo(8)) * 6 + Val(Codigo(9)) * 5 + Val(Codigo(10)) * 4 + Val(Codigo(11)) * _
               3 + Val(Codigo(12)) * 2

        ' Continuing the example, the 13-digit sum is 120, the remainder is 10 and the second
        ' digit is 1, giving "81".
        resto = soma Mod 11
        resto = soma Mod 11
        If resto < 2 Then
            digito = digito & "0"
        Else
            digito = digito & (11 - resto).ToString
        End If

        CNPJ_Digito = digito
    End Function

    ''' <summary>
    ''' Uses the same mod-11 rule as CNPJ_Digito, with descending weights 10..2 for the first digit
    ''' and 11..2 for the second.
    ''' </summary>
    Public Function CPF_Digito(ByVal Codigo As String) As String

        Dim soma As Integer = 0, resto As Integer
        Dim digito As String = ""
        Codigo = Right(StrDup(9, "0") & Codigo, 9)

        'Calcular 1o DV
        soma = Val(Codigo(0)) * 10 + Val(Codigo(1)) * 9 + Val(Codigo(2)) * 8 + Val(Codigo(3)) *
               7 + Val(Codigo(4)) * 6 + Val(Codigo(5)) * 5 + Val(Codigo(6)) * 4 + Val(Codigo(7)) *
               3 + Val(Codigo(8)) * 2

        ' For "111444777" the sum is 162 and the remainder 8, so the first digit is 3.
        resto = soma Mod 11

        If resto < 2 Then
            digito = "0"
        Else
            digito = (11 - resto).ToString
        End If

        Codigo = Codigo & digito '1o DV

        'Como 2o. digito é baseado no primeiro, vamos inclui-lo no CPF

        'Calcular 2o DV
        soma = Val(Codigo(0)) * 11 + Val(Codigo(1)) * 10 + Val(Codigo(2)) * 9 + Val(Codigo(3)) *
               8 + Val(Codigo(4)) * 7 + Val(Codigo(5)) * 6 + Val(Codigo(6)) * 5 + Val(Codigo(7)) *
               4 + Val(Codigo(8)) * 3 + Val(Codigo(9)) * 2

        ' Including that 3, the sum is 204 and the remainder 6, so the second digit is 5 and the
        ' result is "35".
        resto = soma Mod 11
        If resto < 2 Then
            digito = digito & "0"
        Else
            digito = digito & (11 - resto).ToString
        End If

        CPF_Digito = digito
    End Function

    Public Function CEP_Editado(ByVal Valor As String) As String
        ' Unlike the other formatters this pads zeros on the right, so "01310" becomes
        ' "01310-000".
        Valor = Left(Somente_Numeros(Valor) & StrDup(8, "0"), 8)
        'xxxxx-xxx
        CEP_Editado = Left(Valor, 5) & "-" & Right(Valor, 3)
    End Function

    Public Function EAN8_Editado(ByVal Valor As String) As String
        ' An 8-character input is returned untouched, even if it holds non-digits; otherwise it is
        ' padded or truncated to 7 digits and its check digit appended.
        If Valor.Length = 8 Then Return Valor
        Valor = Right(StrDup(7, "0") & Valor, 7)
        Return Valor & EAN8_Digito(Valor)
    End Function

    Public Function EAN8_Correto(ByVal Valor As String) As String
        ' Left-pads to 8, then compares the last character with the digit computed from the first
        ' 7.
        Valor = Right(StrDup(8, "0") & Valor, 8)
        If Right(Valor, 1) = EAN8_Digito(Left(Valor, 7)) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function EAN8_Digito(ByVal Codigo As String) As String
        Dim S_Par As Integer
        Dim S_Impar As Integer
        Dim soma As Long
        Dim digito As String
        Dim i As Integer

        ' Iniciando variáveis e deixar apenas 7 dígitos
        S_Par = 0
        S_Impar = 0
        Codigo = Right(StrDup(7, "0") & Codigo, 7)

        ' Laço para calcular
        For i = 0 To Codigo.Length - 1
            ' Zero-based even positions 0, 2, 4 and 6 get weight 3 after the loop; odd positions
            ' get weight 1.
            If i Mod 2 = 0 Then
                ' Em Visual Basic os índices começam em 0 !!!
                S_Par = S_Par + Val(Codigo(i))
            Else
                ' Em Visual Basic os índices começam em 0 !!!
                S_Impar = S_Impar + Val(Codigo(i))
            End If
        Next

        S_Par = S_Par * 3
        soma = S_Par + S_Impar
        ' For "7351353": evens 7+5+3+3=18, times 3 is 54, plus odds 3+1+5=9 gives 63, so the digit
        ' is 10-3=7; a sum ending in 0 yields 10, mapped to "0" below.
        digito = 10 - Val(Right(soma.ToString, 1)) 'Atenção ao valor da constante.
        If digito = "10" Then digito = "0"

        EAN8_Digito = digito

    End Function

    ''' <summary>
    ''' Reads digits as day, month, year: 8 digits give a four-digit year, 6 a two-digit year, 7, 5
    ''' or 4 only day and month, and any other count only the day.
    ''' </summary>
    Public Function Data_Editada(ByVal Data As String) As String
        ' Declaracoes
        Dim DataC As String
        Dim CarChr As String
        Dim dia, mesNum, ano As Integer
        Dim tam, count As Integer

        ' Inicialização
        DataC = ""

        ' Separando somente numeros
        For count = 1 To Len(Data)
            CarChr = Mid(Data, count, 1)
            If CarChr >= "0" And CarChr <= "9" Then
                DataC = DataC + CarChr
            End If
        Next

        ' Tamanho do campo
        tam = Len(DataC)

        Select Case tam
            Case 8
                dia = Val(Mid(DataC, 1, 2))
                mesNum = Val(Mid(DataC, 3, 2))
                ano = Val(Mid(DataC, 5, 4))
                ' A literal zero year becomes 2000 here instead of the current year used below.
                If ano = 0 Then ano = 2000
            Case 7
                dia = Val(Mid(DataC, 1, 2))
                mesNum = Val(Mid(DataC, 3, 2))
            Case 6
                dia = Val(Mid(DataC, 1, 2))
                mesNum = Val(Mid(DataC, 3, 2))
                ano = Val(Mid(DataC, 5, 2))
                If ano = 0 Then ano = 2000
            Case 5
                dia = Val(Mid(DataC, 1, 2))
                mesNum = Val(Mid(DataC, 3, 2))
            Case 4
                dia = Val(Mid(DataC, 1, 2))
                mesNum = Val(Mid(DataC, 3, 2))
            Case Else
                dia = Val(Mid(DataC, 1, 2))
        End Select

        ' Missing or zero parts take today's values; no range check is made, so "3425" yields day
        ' 34, month 25.
        If dia = 0 Then dia = Now().Day
        If mesNum = 0 Then mesNum = Now().Month
        If ano = 0 Then ano = Now().Year
        ' Two-digit years below 50 map to 2000s and 50-99 to 1900s, e.g. "150399" becomes
        ' "15/03/1999".
        If ano < 50 Then
            ano = ano + 2000
        ElseIf ano < 100 Then
            ano = ano + 1900
        End If

        Data_Editada = Format(dia, "00") & "/" & Format(mesNum, "00") & "/" & Format(ano, "0000")

    End Function

    ''' <summary>
    ''' Same parsing as Data_Editada but reads month before day and outputs MM/dd/yyyy.
    ''' </summary>
    Public Function Data_Editada_EN(ByVal Data As String) As String
        ' Declaracoes
        Dim DataC As String
        Dim CarChr As String
        Dim dia, mesNum, ano As Integer
        Dim tam, count As Integer

        ' Inicialização
        DataC = ""

        ' Separando somente numeros
        For count = 1 To Len(Data)
            CarChr = Mid(Data, count, 1)
            If CarChr >= "0" And CarChr <= "9" Then
                DataC = DataC + CarChr
            End If
        Next

        ' Tamanho do campo
        tam = Len(DataC)

        Select Case tam
            Case 8
                mesNum = Val(Mid(DataC, 1, 2))
                dia = Val(Mid(DataC, 3, 2))
                ano = Val(Mid(DataC, 5, 4))
                If ano = 0 Then ano = 2000
            Case 7
                mesNum = Val(Mid(DataC, 1, 2))
                dia = Val(Mid(DataC, 3, 2))
            Case 6
                mesNum = Val(Mid(DataC, 1, 2))
                dia = Val(Mid(DataC, 3, 2))
                ano = Val(Mid(DataC, 5, 2))
                If ano = 0 Then ano = 2000
            Case 5
                mesNum = Val(Mid(DataC, 1, 2))
                dia = Val(Mid(DataC, 3, 2))
            Case 4
                mesNum = Val(Mid(DataC, 1, 2))
                dia = Val(Mid(DataC, 3, 2))
            Case Else
                mesNum = Val(Mid(DataC, 1, 2))
        End Select

        If dia = 0 Then dia = Now().Day
        If mesNum = 0 Then mesNum = Now().Month
        If ano = 0 Then ano = Now().Year
        If ano < 50 Then
            ano = ano + 2000
        ElseIf ano < 100 Then
            ano = ano + 1900
        End If

        Data_Editada_EN = Format(mesNum, "00") & "/" & Format(dia, "00") & "/" & Format(ano, "0000")

    End Function

    ''' <summary>
    ''' Four digits are hhmm, three are hmm, one or two are minutes only, and any other count leaves
    ''' both at zero.
    ''' </summary>
    Public Function Hora_Editada(ByVal Hora As String) As String
        ' Declaracoes
        Dim HoraC As String
        Dim CarChr As String
        Dim hor As Integer
        Dim min As Integer
        Dim tam, count As Integer
        ' Inicializacao
        HoraC = ""

        ' Separando somente numeros
        For count = 1 To Len(Hora)
            CarChr = Mid(Hora, count, 1)
            If ((CarChr >= "0") And (CarChr <= "9")) Then
                HoraC = HoraC + CarChr
            End If
        Next

        ' Tamanho do campo
        tam = Len(HoraC)

        hor = 0
        min = 0

        Select Case tam
            Case 4
                hor = Val(Mid(HoraC, 1, 2))
                min = Val(Mid(HoraC, 3, 2))
            Case 3
                hor = Val(Mid(HoraC, 1, 1))
                min = Val(Mid(HoraC, 2, 2))
            Case 2
                min = Val(Mid(HoraC, 1, 2))
            Case 1
                min = Val(Mid(HoraC, 1, 1))
        End Select

        'Inserindo A Hora
        If hor = 0 And min = 0 Then
            ' Both parts zero, including empty input and "00:00", return the current time instead.
            Return Format(Now(), "HH:mm")
        Else
            ' E.g. "9:30" gives digits "930", so hour 9 and minute 30 print as "09:30"; values are
            ' not range-checked.
            Return Format(hor, "00") + ":" + Format(min, "00")
        End If
    End Function

    Public Function OAB_Editado(ByVal Valor As String) As String
        ' Six-character input is returned uppercased as-is; anything else is padded or truncated
        ' to 5 characters and masked as xx.yyy.
        If Valor.Length = 6 Then Return Valor.ToUpper
        Valor = Right(StrDup(5, "0") & Valor, 5)

        'xx.yyy
        OAB_Editado = Left(Valor, 2) & "." & Right(Valor, 3)
    End Function

    Public Function Mes(ByVal Month As Integer) As String
        Dim retorno As String
        ' MonthName uses the current culture; only the first letter is uppercased and the rest
        ' lowercased.
        retorno = MonthName(Month, False)
        Mes = Left(retorno, 1).ToUpper & Right(retorno, retorno.Length - 1).ToLower
    End Function

    ''' <summary>
    ''' Draws the text so it ends at x and returns its left edge, measuring the string twice through
    ''' late binding.
    ''' </summary>
    Public Function DrawStringRightAligned(ByRef Graphics As Object, ByVal s As String, ByVal font As Object, ByVal brush As Object, ByVal x As Single, ByVal y As Single) As Single
        Graphics.DrawString(s, font, brush, x - Graphics.MeasureString(s, font).Width, y)
        Return x - Graphics.MeasureString(s, font).Width
    End Function

    Public Sub DrawStringCenterAligned(ByRef Graphics As Object, ByVal s As String, ByVal font As Object, ByVal brush As Object, ByVal x1 As Single, ByVal x2 As Single, ByVal y As Single)
        Dim X As Single = 0
        ' With x1=0, x2=100 and text 40 wide, X=50-20=30, centering the text between x1 and x2.
        X = x1 + ((x2 - x1) / 2) - (Graphics.MeasureString(s, font).Width / 2)
        Graphics.DrawString(s, font, brush, X, y)
    End Sub

    ''' <summary>
    ''' Blank or whitespace input returns 0; otherwise the string is converted with the current
    ''' culture and an invalid value raises the conversion error.
    ''' </summary>
    Public Function ToDecimal(ByVal [Str] As String) As Decimal
        If (Trim([Str]) <> "") Then
            Return CType([Str], Decimal)
        Else
            Return 0
        End If
    End Function
End Class
