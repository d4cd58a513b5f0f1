' Imports contacts and categories from a chosen .mdb database into the application's database,
' replacing all existing ones, and exports contacts with their phones to TXT, CSV or XLS. Each
' operation starts in a button handler on the UI thread, which stores the chosen path in the
' shared Filename field and starts a BackgroundWorker. That worker's completion handler stops the
' loading storyboard and reports the outcome. For import, the exit code from SIC.Importer.Geral
' selects which column layout is mapped. For export, a SELECT INTO writes a fixed temporary file,
' which is then copied to the chosen path.
Imports SIC
Imports SIC.Business
Imports SIC.Objects
Imports System.Windows.Controls
Imports Microsoft.Win32
Imports System.Windows
Imports System.IO
Imports System.ComponentModel
Imports SIC.Importer.Geral

Public Class ImportarWindow
    ''' <summary>
    ''' Export format chosen by the radio buttons; its values serve only to pick a branch in
    ''' Exportar_DoWork.
    ''' </summary>
    Private Enum eFormato As Byte
        TXT = 0
        CSV = 1
        XLS = 2
    End Enum

    ''' <summary>
    ''' Business objects used only by Importar_DoWork on the worker thread; created once per window
    ''' and reused by every import.
    ''' </summary>
    Private Categorias As New Business.Categorias, Contatos As New Business.Contatos
    ''' <summary>
    ''' Shared between both flows: the source .mdb for an import or the destination file for an
    ''' export, set before the worker starts and read inside it.
    ''' </summary>
    Private Filename As String
    ''' <summary>
    ''' Starts as CSV and is reassigned on each export click for whichever radio button is checked;
    ''' if none is checked the previous value is kept.
    ''' </summary>
    Private Formato As eFormato = eFormato.CSV

    Private Sub BtnImportar_Click(sender As Object, e As System.EventArgs) Handles BtnImportar.Click
        ' Import is only offered when the license check passes; otherwise only an error message is
        ' shown.
        If Sistema.Verificar_Licenca() Then
            ' confirmar operação
            Dim ImportForm As New OpenFileDialog
            ImportForm.Filter = My.Resources.Language.DATABASE & " (*.mdb) | *.mdb"
            ImportForm.DefaultExt = ".mdb"
            If ImportForm.ShowDialog() Then
                ' DefaultButton2 makes No the default answer, because confirming deletes all
                ' current contacts and categories.
                If MsgBox(My.Resources.Language.CONFIRMAR_IMPORTACAO, MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "AlreTia PRO 2015.0.8") = MsgBoxResult.Yes Then

                    ' Stays disabled while the worker runs; the completion handler re-enables it
                    ' only on error, since success closes the window.
                    BtnImportar.IsEnabled = False
                    Me.Resources("OnBeginLoadingStoryboard").Begin()

                    ' This Try only covers creating and starting the worker; exceptions thrown
                    ' inside Importar_DoWork arrive as e.Error in Importar_RunWorkerCompleted.
                    Try
                        Filename = ImportForm.FileName
                        Dim BW As New BackgroundWorker
                        AddHandler BW.DoWork, AddressOf Importar_DoWork
                        AddHandler BW.RunWorkerCompleted, AddressOf Importar_RunWorkerCompleted
                        BW.RunWorkerAsync()
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
                        Me.Resources("OnFinishLoadingStoryboard").Begin()
                    End Try
                End If
            End If
        Else
            MsgBox(My.Resources.Language.FUNCAO_NAO_DISPONIVEL, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
        End If
    End Sub

    Private Sub Importar_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        Dim ExitCode As eExitCode = eExitCode.SQLError
        Sistema.Carregar_Idioma()
        ' Checks the application's own database file, not the chosen source; if it is missing
        ' nothing is read and DB_NOT_FOUND is raised.
        If IO.File.Exists(Business.Geral.DatabaseInfo.Filename) Then
            Dim Importer As New SIC.Importer.Geral
            ' Fills Importer.Categorias and Importer.Contatos and returns a code; only the three
            ' success codes continue, and each one selects a different column layout below.
            ExitCode = Importer.ReadDatabase(Filename)
            If ExitCode = eExitCode.Sucesso_AlreTia10 Or ExitCode = eExitCode.Sucesso_AlreTia15 Or ExitCode = eExitCode.Sucesso_MyCardFile Then
                ' importar banco de dados
                Try
                    ' One transaction covers the deletes and every insert, so a failure on any row
                    ' rolls back to the data that existed before.
                    Business.Geral.BeginTransaction()

                    ' Everything is deleted regardless of source, but categories are re-inserted
                    ' only for AlreTia10 sources, so other imports leave no categories.
                    Contatos.DeleteAll()
                    Categorias.DeleteAll()

                    Contatos.ByPassVerification = True
                    Categorias.ByPassVerification = True

                    ' importar categorias
                    If ExitCode = eExitCode.Sucesso_AlreTia10 AndAlso Importer.Categorias.Tables.Count > 0 Then
                        ' Category codes are kept from the source, descriptions are cut to 30
                        ' characters, and each category gets no color and an active status.
                        For Each dr As DataRow In Importer.Categorias.Tables(0).Rows ' iniciar com a primeira linha
                            Dim Categoria As New Objects.Categoria
                            Categoria.Codigo = dr("Codigo")
                            Categoria.Descricao = Strings.Left(dr("Descricao"), 30)
                            Categoria.Cor = Objects.Categoria.eCor.Nenhuma
                            Categoria.Status = True
                            Categorias.Insert(Categoria)
                        Next
                    End If

                    ' importar contatos
                    Dim I As UInteger = 1
                    If Importer.Contatos.Tables.Count > 0 Then
                        For Each dr As DataRow In Importer.Contatos.Tables(0).Rows ' iniciar com a primeira linha
                            Dim Contato As New Contato
                            ' Contact codes are renumbered 1, 2, 3 in row order instead of being
                            ' copied, while category references are copied unchanged.
                            Contato.Codigo = I
                            ' Nome has no DBNull check; DBNull.ToString yields an empty string, so
                            ' a null name becomes empty rather than failing.
                            Contato.Nome = Strings.Left(dr.Item("Nome").ToString.Trim, 100)
                            If dr.Item("Endereco") IsNot DBNull.Value Then
                                Contato.Endereco = Strings.Left(dr.Item("Endereco").ToString.Trim, 100)
                            End If
                            If dr.Item("Cidade") IsNot DBNull.Value Then
                                Contato.Cidade = Strings.Left(dr.Item("Cidade").ToString.Trim, 50)
                            End If
                            If dr.Item("UF") IsNot DBNull.Value Then
                                ' Cut before uppercasing, so " sp " becomes "SP" and longer values
                                ' keep only two letters.
                                Contato.UF = Strings.Left(dr.Item("UF").ToString.Trim, 2).ToUpper
                            End If
                            If dr.Item("CEP") IsNot DBNull.Value Then
                                ' Cut to nine characters before formatting, without trimming
                                ' first.
                                Contato.CEP = Sistema.Functions.CEP_Editado(Strings.Left(dr.Item("CEP"), 9))
                            End If
                            ' Neither column is null-checked, but ToString turns DBNull into an
                            ' empty string, so Gerar_Telefones always receives strings.
                            Contato.Telefones = Gerar_Telefones(dr.Item("Telefone").ToString.Trim, dr.Item("Email").ToString.Trim)
                            If ExitCode = eExitCode.Sucesso_AlreTia10 Then
                                If dr.Item("IE") IsNot DBNull.Value Then
                                    Contato.IERG = Strings.Left(dr.Item("IE"), 20)
                                End If
                                If dr.Item("Categoria") IsNot DBNull.Value Then
                                    Contato.Categoria = dr.Item("Categoria")
                                End If
                                If dr.Item("Site") IsNot DBNull.Value Then
                                    Contato.Site = Strings.Left(dr.Item("Site").ToString.Trim, 100)
                                End If
                                If dr.Item("Observacao") IsNot DBNull.Value Then
                                    Contato.Observacoes = dr.Item("Observacao")
                                End If
                                If dr.Item("CNPJ") IsNot DBNull.Value Then
                                    ' The CNPJ column may hold either document; it is tested as a
                                    ' CNPJ first and then as a CPF, and a value valid as neither
                                    ' leaves Tipo and CNPJCPF at their defaults.
                                    If dr.Item("CNPJ").ToString.Trim <> String.Empty Then
                                        ' tipo
                                        If Sistema.Functions.CNPJ_Correto(dr.Item("CNPJ").ToString.Trim) Then
                                            Contato.Tipo = Contato.eTipo.PessoaJuridica
                                            Contato.CNPJCPF = dr.Item("CNPJ").ToString.Trim
                                        ElseIf Sistema.Functions.CPF_Correto(dr.Item("CNPJ").ToString.Trim) Then
                                            Contato.Tipo = Contato.eTipo.PessoaFisica
                                            Contato.CNPJCPF = dr.Item("CNPJ").ToString.Trim
                                        End If
                                    End If
                                End If
                            ElseIf ExitCode = eExitCode.Sucesso_AlreTia15 Then
                                ' AlreTia15 columns are copied as they are, with no trimming or
                                ' truncation; only DataNascimento is checked for DBNull.
                                Contato.Tipo = dr.Item("Tipo")
                                Contato.CNPJCPF = dr.Item("CNPJCPF")
                                Contato.IERG = dr.Item("IERG")
                                If dr.Item("DataNascimento") IsNot DBNull.Value Then
                                    Contato.DataNascimento = dr.Item("DataNascimento")
                                End If
                                Contato.Numero = dr.Item("Numero")
                                Contato.Bairro = dr.Item("Bairro")
                                Contato.Site = dr.Item("Site")
                                Contato.Observacoes = dr.Item("Observacoes")
                            Else
                                ' padrao para MyCardFile
                                Contato.Tipo = Contato.eTipo.PessoaFisica
                                Contato.CNPJCPF = String.Empty
                                ' MyCardFile rows map only the name, address, phone, email and Obs
                                ' fields; every contact becomes a person with an empty document
                                ' number.
                                If dr.Item("Obs") IsNot DBNull.Value Then
                                    Contato.Observacoes = dr.Item("Obs")
                                End If
                            End If
                            Contatos.Insert(Contato)
                            I += 1
                        Next
                    End If

                    ' Reached only after every row has been inserted.
                    Business.Geral.Commit()
                Catch ex As SIC.Objects.Geral.BusinessException
                    ' Business errors keep the failing row's ID and message in the new exception;
                    ' any other error is replaced by a generic message and its detail is dropped.
                    Business.Geral.RollBack()
                    Throw New Exception(My.Resources.Language.ERRO_IMPORTACAO & vbCrLf & ex.RowID & vbCrLf & ex.Message)
                Catch ex As Exception
                    Business.Geral.RollBack()
                    Throw New Exception(My.Resources.Language.IMPOSSIVEL_IMPORTAR)
                End Try
            Else
                ' SQLError and any unlisted code share the same generic message.
                Select Case ExitCode
                    Case eExitCode.DBNotFound
                        Throw New Exception(My.Resources.Language.DB_NOT_FOUND)
                    Case eExitCode.DBFile
                        Throw New Exception(My.Resources.Language.VERSAO_NAO_RECONHECIDA)
                    Case eExitCode.SQLError
                        Throw New Exception(My.Resources.Language.IMPOSSIVEL_IMPORTAR)
                    Case Else
                        Throw New Exception(My.Resources.Language.IMPOSSIVEL_IMPORTAR)
                End Select
            End If
        Else
            Throw New Exception(My.Resources.Language.DB_NOT_FOUND)
        End If
    End Sub

    ''' <summary>
    ''' Turns one phone text into numbered entries named "TELEFONE #n". Text of up to 20 characters
    ''' becomes one entry unchanged. Longer text is scanned character by character and split at ";",
    ''' "|" or "/" or at 20-character chunks. For example, "1111-1111 / 2222-2222 / 3333" (28
    ''' characters) yields three entries: "1111-1111", "2222-2222" and "3333".
    ''' </summary>
    Private Function Gerar_Telefones(ByVal Telefone As String, ByVal Email As String) As List(Of Contato.Telefone)
        Dim Telefones As New List(Of Contato.Telefone)
        Dim Telefone_FormatoAlreTia As Contato.Telefone = Nothing
        Dim Aux As String = String.Empty
        If Telefone.Length > 20 Then
            ' criar multiplos telefones devido ao tamanho maior
            Aux = String.Empty
            For X As Integer = 0 To Telefone.Length - 1
                Aux &= Telefone(X)
                ' The last character always closes the current entry, so the list never ends up
                ' empty for long input.
                If Aux.Length = 20 Or X = Telefone.Length - 1 Then
                    ' verificar se concatenou todos
                    If Aux.Length = 20 Then
                        ' verificar ate onde pode existir um numero
                        Aux = Aux.Trim
                        ' A full 20-character chunk is cut at its first space after index 10. X is
                        ' rewound by the dropped length so those characters are read again as the
                        ' start of the next entry. For "11 1111-1111 22 2222-2222", the cut falls
                        ' at index 12, giving "11 1111-1111" and then "22 2222-2222".
                        For Y As Integer = 0 To Aux.Length - 1
                            If Aux(Y) = Space(1) And Y > 10 Then
                                ' indica um caminho para um telefone 'pequeno'
                                X -= Aux.Length - Y
                                Aux = Strings.Left(Aux, Y)
                                Exit For
                            End If
                        Next
                    End If
                    Telefone_FormatoAlreTia = New Contato.Telefone
                    Telefone_FormatoAlreTia.Item = Telefones.Count + 1
                    Telefone_FormatoAlreTia.Nome = String.Concat(My.Resources.Language.TELEFONE, " #", Telefone_FormatoAlreTia.Item)
                    Telefone_FormatoAlreTia.Telefone = Aux.Trim
                    Telefones.Add(Telefone_FormatoAlreTia)
                    Aux = String.Empty
                ElseIf Telefone(X) = ";" Or Telefone(X) = "|" Or Telefone(X) = "/" Then
                    ' Drops the separator itself and skips blank segments such as " ;", in which
                    ' case Aux is not reset.
                    If Strings.Left(Aux, Aux.Length - 1).Trim <> String.Empty Then
                        Telefone_FormatoAlreTia = New Contato.Telefone
                        Telefone_FormatoAlreTia.Item = Telefones.Count + 1
                        Telefone_FormatoAlreTia.Nome = String.Concat(My.Resources.Language.TELEFONE, " #", Telefone_FormatoAlreTia.Item)
                        Telefone_FormatoAlreTia.Telefone = Strings.Left(Aux, Aux.Length - 1).Trim
                        Telefones.Add(Telefone_FormatoAlreTia)
                        Aux = String.Empty
                    End If
                End If
            Next
        Else
            ' apenas um telefone
            Telefone_FormatoAlreTia = New Contato.Telefone
            Telefone_FormatoAlreTia.Item = Telefones.Count + 1
            Telefone_FormatoAlreTia.Nome = String.Concat(My.Resources.Language.TELEFONE, " #", Telefone_FormatoAlreTia.Item)
            ' Short text, including an empty string, is stored as a single entry without
            ' splitting.
            Telefone_FormatoAlreTia.Telefone = Telefone
            Telefones.Add(Telefone_FormatoAlreTia)
        End If
        ' levar o email para o 1TEL
        Telefones(0).Email = Strings.Left(Email, 100)
        Return Telefones
    End Function


    ''' <summary>
    ''' BackgroundWorker raises this on the UI thread. On success the window closes with
    ''' DialogResult True; on error the button is re-enabled so the user can retry.
    ''' </summary>
    Private Sub Importar_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Me.Resources("OnFinishLoadingStoryboard").Begin()
        If e.Error Is Nothing Then
            MsgBox(My.Resources.Language.DADOS_IMPORTADOS, MsgBoxStyle.Information, "AlreTia PRO 2015.0.8")
            Me.DialogResult = True
            Me.Close()
        Else
            BtnImportar.IsEnabled = True
            MsgBox(e.Error.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
        End If
    End Sub

    ''' <summary>
    ''' Closes with DialogResult False, so the caller can tell no import was completed.
    ''' </summary>
    Private Sub BtnFechar_Click(sender As Object, e As System.EventArgs) Handles BtnFechar.Click
        Me.DialogResult = False
        Me.Close()
    End Sub

    Private Sub BtnExportar_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles BtnExportar.Click
        If Sistema.Verificar_Licenca() Then
            Dim ExportForm As New SaveFileDialog
            ' If no radio button is checked, no filter is set and the export uses the format kept
            ' in Formato.
            If RadTXT.IsChecked Then
                ExportForm.Filter = "Arquivo de texto (*.txt) | *.txt"
                ExportForm.DefaultExt = ".txt"
                Formato = eFormato.TXT
            ElseIf RadCSV.IsChecked Then
                ExportForm.Filter = "Texto separado por vírgulas (*.csv) | *.csv"
                ExportForm.DefaultExt = ".csv"
                Formato = eFormato.CSV
            ElseIf RadXLS.IsChecked Then
                ExportForm.Filter = "Planilha do Excel (*.xls) | *.xls"
                ExportForm.DefaultExt = ".xls"
                Formato = eFormato.XLS
            End If
            If ExportForm.ShowDialog() Then
                BtnExportar.IsEnabled = False
                Me.Resources("OnBeginLoadingStoryboard").Begin()
                ' Same pattern as the import: the Try only covers starting the worker, and errors
                ' from Exportar_DoWork come back through e.Error.
                Try
                    Filename = ExportForm.FileName
                    Dim BW As New BackgroundWorker
                    AddHandler BW.DoWork, AddressOf Exportar_DoWork
                    AddHandler BW.RunWorkerCompleted, AddressOf Exportar_RunWorkerCompleted
                    BW.RunWorkerAsync()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
                    Me.Resources("OnFinishLoadingStoryboard").Begin()
                End Try
            End If
        Else
            MsgBox(My.Resources.Language.FUNCAO_NAO_DISPONIVEL, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
        End If
    End Sub

    ''' <summary>
    ''' Each branch builds an Access SQL SELECT INTO whose target is an external Excel or Text
    ''' database specifier, so the engine writes the file itself. The INNER JOIN emits one row per
    ''' phone, ordered by name and item, and omits contacts without phones. The result is first
    ''' written to a fixed temporary path and then copied over the user's file.
    ''' </summary>
    Private Sub Exportar_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        Dim DB As New Database
        Dim SQL As String = String.Empty
        If Formato = eFormato.XLS Then
            ' XLS
            If IO.File.Exists(Sistema.EXPORT_XLS) Then IO.File.Delete(Sistema.EXPORT_XLS)
            SQL = String.Format("SELECT Contatos.Nome, Contatos.CNPJCPF, Contatos.IERG, Contatos.DataNascimento, ContatosTelefones.Item, ContatosTelefones.Nome, ContatosTelefones.Telefone, ContatosTelefones.Email, ContatosTelefones.Cargo INTO [Excel 8.0;Database={0}].[Sheet1] FROM Contatos INNER JOIN ContatosTelefones ON ContatosTelefones.Contato=Contatos.Codigo ORDER BY Contatos.Nome, ContatosTelefones.Item", Sistema.EXPORT_XLS)
            DB.CommandText = SQL
            DB.ExecuteNonQuery()
            IO.File.Copy(Sistema.EXPORT_XLS, Filename, True)
        ElseIf Formato = eFormato.TXT Then
            ' TXT
            If IO.File.Exists(Sistema.EXPORT_TXT) Then IO.File.Delete(Sistema.EXPORT_TXT)
            ' The Text specifier takes the folder as DATABASE and the file name as the table. TXT
            ' and CSV run the same query and differ only in their temporary path.
            SQL = String.Format("SELECT Contatos.Nome, Contatos.CNPJCPF, Contatos.IERG, Contatos.DataNascimento, ContatosTelefones.Item, ContatosTelefones.Nome, ContatosTelefones.Telefone, ContatosTelefones.Email, ContatosTelefones.Cargo INTO [Text;DATABASE={0}].[{1}] FROM Contatos INNER JOIN ContatosTelefones ON ContatosTelefones.Contato=Contatos.Codigo ORDER BY Contatos.Nome, ContatosTelefones.Item", IO.Path.GetDirectoryName(Sistema.EXPORT_TXT), IO.Path.GetFileName(Sistema.EXPORT_TXT))
            DB.CommandText = SQL
            DB.ExecuteNonQuery()
            IO.File.Copy(Sistema.EXPORT_TXT, Filename, True)
        ElseIf Formato = eFormato.CSV Then
            ' CSV
            If IO.File.Exists(Sistema.EXPORT_CSV) Then IO.File.Delete(Sistema.EXPORT_CSV)
            SQL = String.Format("SELECT Contatos.Nome, Contatos.CNPJCPF, Contatos.IERG, Contatos.DataNascimento, ContatosTelefones.Item, ContatosTelefones.Nome, ContatosTelefones.Telefone, ContatosTelefones.Email, ContatosTelefones.Cargo INTO [Text;DATABASE={0}].[{1}] FROM Contatos INNER JOIN ContatosTelefones ON ContatosTelefones.Contato=Contatos.Codigo ORDER BY Contatos.Nome, ContatosTelefones.Item", IO.Path.GetDirectoryName(Sistema.EXPORT_CSV), IO.Path.GetFileName(Sistema.EXPORT_CSV))
            DB.CommandText = SQL
            DB.ExecuteNonQuery()
            IO.File.Copy(Sistema.EXPORT_CSV, Filename, True)
        End If
    End Sub

    ''' <summary>
    ''' The button is re-enabled in both branches, so another export can follow.
    ''' </summary>
    Private Sub Exportar_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Me.Resources("OnFinishLoadingStoryboard").Begin()
        If e.Error Is Nothing Then
            MsgBox(My.Resources.Language.DADOS_EXPORTADOS, MsgBoxStyle.Information, "AlreTia PRO 2015.0.8")
            BtnExportar.IsEnabled = True
        Else
            MsgBox(e.Error.Message, MsgBoxStyle.Critical, "AlreTia PRO 2015.0.8")
            BtnExportar.IsEnabled = True
        End If
    End Sub

End Class
