Imports System.IO
Imports System

Public Class Sistema

#Region "Variables"
    ' Hash de caracteres para a criaptografia
    Private Const HASH_TABLE As String = "/X9#cZ@2aPq&A!N>?QSx8*0\jLvW{ç;]+hg}"
#End Region

#Region "Constructors"
    ' Construtor
    Public Sub New()
        ' Verifica se o assemblie do sistema é o mesmo que este
        ' assemblie acima. Isto garante que outro sistema terceiro
        ' não invente de utilizar este assemblie. Funciona também como proteção.
        Dim AssemblyKEY_1 As Byte() = _
            System.Reflection.Assembly.GetExecutingAssembly().GetName().GetPublicKeyToken()

        Dim AssemblyKEY_2 As Byte() = _
           System.Reflection.Assembly.GetEntryAssembly().GetName().GetPublicKeyToken()

        If Not AssemblyKEY_1.Length = AssemblyKEY_2.Length Then _
            Throw New ApplicationException("Acesso negado.")

        For K As Integer = 0 To AssemblyKEY_1.Length - 1

            If Not AssemblyKEY_1(K) = AssemblyKEY_2(K) Then _
                Throw New ApplicationException("Acesso negado.")
        Next
    End Sub
#End Region

#Region "Methods"
    ' Obtém o número de série do volume rígido
    Public Function GetHDSerialNumber() As String
        Try
            ' Procura o hard-disk do drive do sistema
            Dim Unit As String = Left(System.IO.Directory.GetDirectoryRoot( _
                My.Application.Info.DirectoryPath), 1)

            ' Conecta ao WMI no computador local
            Dim ComputerName As String = "."
            Dim objWMIService As Object = GetObject( _
                "winmgmts:{impersonationLevel=Impersonate}!//" & ComputerName)

            ' Pega os valores seriais dos discos do computador
            Dim colHDs As Object = objWMIService.ExecQuery( _
                "SELECT DeviceID, SerialNumber " & _
                "FROM Win32_DiskDrive")

            Dim FdID As String, objHD As Object, colPartitions As Object, _
                objPartition As Object, colLogicalDisks As Object, _
                objLogicalDisk As Object

            ' Para cada HD
            For Each objHD In colHDs
                ' Obtém o ID do físico (pode ser visto também por Win32_DiskPartition)
                FdID = Replace(objHD.DeviceID, "\", "\\", 1, -1, CompareMethod.Text)
                colPartitions = objWMIService.ExecQuery("ASSOCIATORS OF " & _
                    "{Win32_DiskDrive.DeviceID=""" & FdID & """} " & _
                    "WHERE AssocClass = Win32_DiskDriveToDiskPartition")

                ' Checa as partições
                For Each objPartition In colPartitions
                    ' Checa os drivers lógicos d adispositivo
                    colLogicalDisks = objWMIService.ExecQuery( _
                        "ASSOCIATORS OF " & _
                        "{Win32_DiskPartition.DeviceID=""" & objPartition.DeviceID & """} " & _
                        "WHERE AssocClass = Win32_LogicalDiskToPartition")

                    '  Checa o drive do S.O.
                    For Each objLogicalDisk In colLogicalDisks
                        ' Obtém o serial do drive lógico
                        If Left(objLogicalDisk.DeviceID, 1).ToUpper = Unit.ToUpper Then Return objHD.SerialNumber
                    Next
                Next
            Next

        Catch ex As Exception
        End Try

        Return "7FEA1C36B91A2C"
    End Function

    ' Encripta o texto
    Public Function Encrypt(ByVal Text As String, Optional ByVal HashTable As String = Nothing) As Integer()
        If HashTable = Nothing Then HashTable = HASH_TABLE

        ' Cria a criptografia
        Dim Rndm As New Random
        Dim Min As Integer = 0
        Dim Max As Integer = HASH_TABLE.Length - 1

        Dim RndCheck As Integer = Rndm.Next(Min, Max)
        Dim EncStr(Text.Length) As Integer
        Dim pos As Integer

        EncStr(0) = RndCheck Xor -1

        For I As Integer = 1 To Text.Length

            pos = (I + RndCheck) Mod HashTable.Length

            EncStr(I) = AscW(Text(I - 1)) +
                AscW(HashTable(pos)) * (pos + 1)

            ' Define o grupo do XOR baseado 
            ' na ordem da letra
            If CBool(I Mod 2) Then
                EncStr(I) = EncStr(I) Xor &HF9B
            Else
                EncStr(I) = EncStr(I) Xor &HA15
            End If
        Next

        Return EncStr
    End Function

    ' Decripta as bytes
    Public Function Decrypt(ByVal Bytes() As Integer, _
        Optional ByVal HashTable As String = Nothing) As String

        If HashTable = Nothing Then HashTable = HASH_TABLE

        Dim RndCheck As Integer = Bytes(0) Xor -1
        Dim DecStr As String = String.Empty

        Dim pos As Integer, val As Integer

        For I As Integer = 1 To Bytes.Length - 1

            pos = (I + RndCheck) Mod HashTable.Length
            val = Bytes(I)

            ' Define o grupo do XOR baseado
            ' na ordem da letra
            If CBool(I Mod 2) Then
                val = val Xor &HF9B
            Else
                val = val Xor &HA15
            End If

            DecStr += ChrW(val - AscW(HashTable(pos)) * (pos + 1))
        Next

        Return DecStr
    End Function

    ' Decripta as bytes do arquivo
    Public Function Decrypt(ByVal Filename As String,
        Optional ByVal Header As String = Nothing,
        Optional ByVal HashTable As String = Nothing) As String

        If HashTable = Nothing Then HashTable = HASH_TABLE

        Dim Sz As Integer = 0
        Dim Bytes() As Integer = Nothing
        Dim DecStr As String

        With New BinaryReader(New FileStream(Filename, FileMode.Open))
            Try
                ' Pula o cabeçalho
                If Not Header = String.Empty AndAlso Not .ReadString = Header Then _
                Throw New Exception("Arquivo não reconhecido.")

                While Not .BaseStream.Position >= .BaseStream.Length
                    ReDim Preserve Bytes(Sz)

                    Bytes(Sz) = .ReadInt32
                    Sz += 1
                End While

                .Close()
                DecStr = Decrypt(Bytes, HashTable)
            Catch ex As Exception
                .Close()
                Throw
            End Try
        End With

        Return DecStr
    End Function
#End Region

End Class
