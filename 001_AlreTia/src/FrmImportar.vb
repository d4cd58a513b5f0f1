' Replaces the program's contacts and categories with data read from an Access (.mdb) file that
' the user picks, after a license check and a confirmation prompt. The click handler stores the
' chosen path in Filename and starts a BackgroundWorker; Importar_DoWork reads the file through
' SIC.Importer.Geral and, inside one transaction, deletes all existing rows and inserts the
' imported ones. Contacts are mapped differently depending on which source version the importer
' reports, and Gerar_Telefones splits each free-text phone field into numbered entries. Any
' failure leaves DoWork as an exception, which Importar_RunWorkerCompleted shows to the user and
' which also re-enables the import button.
Imports SIC.Objects
Imports SIC.Settings
Imports SIC.Business
Imports SIC.Business.Geral
Imports SIC.Functions
Imports SIC.Administration
Imports SIC.Importer

Public Class FrmImportar

    ''' <summary>
    ''' Shared by the button handler and the worker: Filename is set just before the worker starts,
    ''' and the two business objects receive the deletes and inserts inside the transaction.
    ''' </summary>
    Private Categorias As New Categorias
    Private Contatos As New Contatos
    Private Filename As String

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Form_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        ' The blue line sits just under Banner; the white and dark gray lines drawn next sit
        ' directly above PanelControls, giving an etched divider.
        Dim BlueThinLine As Pen = New Pen(System.Drawing.Color.FromArgb(255, 66, 115, 220))
        e.Graphics.DrawLine(BlueThinLine, 0, Banner.Height + 1, Banner.Width, Banner.Height + 1)
        BlueThinLine.Dispose()
        e.Graphics.DrawLine(Pens.White, 0, Me.Height - Me.PanelControls.Height - 29, Me.Width, Me.Height - Me.PanelControls.Height - 29)
        e.Graphics.DrawLine(Pens.DarkGray, 0, Me.Height - Me.PanelControls.Height - 30, Me.Width, Me.Height - Me.PanelControls.Height - 30)

    End Sub

    Private Sub BtnImportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnImportar.Click

        ' When the license check fails, the whole import is blocked and only an error message is
        ' shown.
        If Sistema.Verificar_Licenca() Then

            Dim OpenFileDialog As New OpenFileDialog()
            OpenFileDialog.Filter = My.Resources.Strings.DATABASE + " (*.mdb) | *.mdb"
            OpenFileDialog.DefaultExt = ".mdb"

            If OpenFileDialog.ShowDialog = DialogResult.OK Then
                ' DefaultButton2 makes "No" the default answer, since confirming wipes the
                ' existing data.
                If MsgBox(My.Resources.Strings.CONFIRMAR_IMPORTACAO, vbYesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, "AlreTia PRO 2014.3.2") = vbYes Then

                    ' Disabled while the worker runs so a second import cannot start; it is
                    ' enabled again only if the import fails.
                    BtnImportar.Enabled = False

                    FrmCarregando.Style = ProgressBarStyle.Marquee
                    FrmCarregando.Status = My.Resources.Strings.IMPORTANDO
                    FrmCarregando.Show()
                    ' Centres the loading form over this form.
                    FrmCarregando.Location = New Point(Me.Left + ((Me.Width / 2) - (FrmCarregando.Width / 2)), Me.Top + ((Me.Height / 2) - (FrmCarregando.Height / 2)))

                    Try

                        ' Stored in a field because the DoWork handler takes no arguments and
                        ' reads the path from here.
                        Filename = OpenFileDialog.FileName
                        Dim bgw As New System.ComponentModel.BackgroundWorker
                        AddHandler bgw.DoWork, AddressOf Importar_DoWork
                        AddHandler bgw.RunWorkerCompleted, AddressOf Importar_RunWorkerCompleted
                        bgw.RunWorkerAsync()

                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
                    End Try

                End If
            End If

        Else
            MsgBox(My.Resources.Strings.FUNCAO_NAO_DISPONIVEL, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
        End If

    End Sub

    Private Sub Importar_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        ' Starts as FailImporting, so a value that is never set still falls into a failure branch.
        Dim ExitCode As SIC.Importer.Geral.eExitCode = SIC.Importer.Geral.eExitCode.FailImporting

        Sistema.Carregar_Idioma()

        ' This checks the program's own database file, not the selected one; if it is missing, the
        ' import stops with DB_NOT_FOUND before the source file is read.
        If System.IO.File.Exists(DatabaseInfo.Filename) Then

            Dim Importer As New SIC.Importer.Geral
            ExitCode = Importer.ReadDatabase(Filename)

            ' All three Ok codes go on to the import; each other code throws its own message, and
            ' those exceptions reach RunWorkerCompleted as e.Error.
            If (ExitCode = SIC.Importer.Geral.eExitCode.Ok) Or (ExitCode = SIC.Importer.Geral.eExitCode.Ok_VersionOlder) Or (ExitCode = SIC.Importer.Geral.eExitCode.Ok_VersionNewer) Then
                Try
                    ' The deletes and every insert belong to one transaction, so a failure on any
                    ' row rolls back everything and the existing data stays as it was.
                    SIC.Business.Geral.BeginTransaction()

                    ' Zerar data
                    Contatos.DeleteAll()
                    Categorias.DeleteAll()

                    ' Set only after DeleteAll, so the inserts below run with verification
                    ' bypassed.
                    Contatos.ByPassVerification = True
                    Categorias.ByPassVerification = True

                    ' Importação das categorias
                    If ExitCode = SIC.Importer.Geral.eExitCode.Ok_VersionOlder AndAlso Importer.Categorias.Tables.Count > 0 Then

                        For Each xRowC As DataRow In Importer.Categorias.Tables(0).Rows
                            Dim C As New Categoria()
                            C.Codigo = CInt(xRowC("Codigo"))
                            C.Descricao = Microsoft.VisualBasic.Left(CStr(xRowC("Descricao")), 30)

                            C.Cor = Categoria.eCor.Nenhuma
                            C.Status = True

                            Categorias.Insert(C)

                        Next

                    End If

                    ' Importação dos contatos
                    Dim Seq As UInteger = 1
                    ' Contacts are renumbered 1, 2, 3… in the order they are read, and their
                    ' source codes are discarded.
                    If Importer.Contatos.Tables.Count > 0 Then

                        For Each xRowC As DataRow In Importer.Contatos.Tables(0).Rows
                            Dim C As New Contato()
                            C.Codigo = Seq

                            ' ToString turns DBNull into an empty string, so Nome always gets a
                            ' value and is cut to 100 characters.
                            C.Nome = xRowC("Nome").ToString.Trim
                            C.Nome = Microsoft.VisualBasic.Left(C.Nome, 100)

                            ' Endereço
                            If xRowC("Endereco") IsNot DBNull.Value Then C.Endereco = xRowC("Endereco").ToString.Trim
                            If C.Endereco IsNot Nothing Then C.Endereco = Microsoft.VisualBasic.Left(C.Endereco, 100)

                            If xRowC("Cidade") IsNot DBNull.Value Then C.Cidade = xRowC("Cidade").ToString.Trim
                            If C.Cidade IsNot Nothing Then C.Cidade = Microsoft.VisualBasic.Left(C.Cidade, 50)

                            If xRowC("UF") IsNot DBNull.Value Then C.UF = xRowC("UF").ToString.Trim
                            ' UF is cut to two characters and upper-cased.
                            If C.UF IsNot Nothing Then C.UF = Microsoft.VisualBasic.Left(C.UF, 2).ToUpper

                            ' Only the first 9 characters of the CEP are passed to CEP_Editado.
                            If xRowC("CEP") IsNot DBNull.Value Then C.CEP = Sistema.Functions.CEP_Editado(Microsoft.VisualBasic.Left(CStr(xRowC("CEP")), 9))

                            ' Telefones
                            C.Telefones = Gerar_Telefones(xRowC("Telefone").ToString.Trim, xRowC("Email").ToString.Trim)

                            ' Leitura da data
                            If ExitCode = SIC.Importer.Geral.eExitCode.Ok_VersionOlder Then

                                If xRowC("IE") IsNot DBNull.Value Then C.IERG = Microsoft.VisualBasic.Left(CStr(xRowC("IE")), 20)

                                If xRowC("Categoria") IsNot DBNull.Value Then C.Categoria = CUInt(xRowC("Categoria"))

                                If xRowC("Site") IsNot DBNull.Value Then C.Site = xRowC("Site").ToString.Trim
                                If C.Site IsNot Nothing Then C.Site = Microsoft.VisualBasic.Left(C.Site, 100)

                                If xRowC("Observacao") IsNot DBNull.Value Then C.Observacoes = CStr(xRowC("Observacao"))

                                ' The old CNPJ column may hold either document. It is tested as a
                                ' CNPJ first, then as a CPF; if it is neither, Tipo and CNPJCPF
                                ' keep their defaults and the number is dropped.
                                If xRowC("CNPJ") IsNot DBNull.Value Then

                                    If Not (xRowC("CNPJ").ToString.Trim = String.Empty) Then

                                        If Sistema.Functions.CNPJ_Correto(xRowC("CNPJ").ToString.Trim) Then
                                            C.Tipo = Contato.eTipo.JURIDICA
                                            C.CNPJCPF = xRowC("CNPJ").ToString.Trim
                                        ElseIf Sistema.Functions.CPF_Correto(xRowC("CNPJ").ToString.Trim) Then
                                            C.Tipo = Contato.eTipo.FISICA
                                            C.CNPJCPF = xRowC("CNPJ").ToString.Trim
                                        End If

                                    End If

                                End If

                            ElseIf ExitCode = SIC.Importer.Geral.eExitCode.Ok_VersionNewer Then

                                ' In the newer layout, values are copied as stored, with no
                                ' trimming or truncation.
                                C.Tipo = CByte(xRowC("Tipo"))
                                If xRowC("CNPJCPF") IsNot DBNull.Value Then C.CNPJCPF = xRowC("CNPJCPF")
                                If xRowC("IERG") IsNot DBNull.Value Then C.IERG = xRowC("IERG")
                                If xRowC("DataNascimento") IsNot DBNull.Value Then C.DataNascimento = CDate(xRowC("DataNascimento"))
                                If xRowC("Numero") IsNot DBNull.Value Then C.Numero = xRowC("Numero")
                                If xRowC("Bairro") IsNot DBNull.Value Then C.Bairro = xRowC("Bairro")
                                If xRowC("Site") IsNot DBNull.Value Then C.Site = xRowC("Site")
                                If xRowC("Observacoes") IsNot DBNull.Value Then C.Observacoes = xRowC("Observacoes")

                            Else
                                ' The plain Ok layout has no document fields, so every contact
                                ' becomes FISICA with an empty CNPJCPF.
                                C.Tipo = Contato.eTipo.FISICA
                                C.CNPJCPF = String.Empty
                                ' Esta versão não tem muitos dados
                                If xRowC("Obs") IsNot DBNull.Value Then C.Observacoes = xRowC("Obs")

                            End If

                            Contatos.Insert(C)

                            Seq = Seq + 1
                        Next
                    End If

                    SIC.Business.Geral.Commit()
                Catch be As SIC.Objects.Geral.BusinessException
                    SIC.Business.Geral.RollBack()
                    ' A BusinessException message includes the RowID of the failing row. Any other
                    ' exception is replaced by the generic message at the next Catch, losing its
                    ' original text.
                    Throw New Exception(My.Resources.Strings.ERRO_IMPORTACAO & vbCrLf & be.RowID & vbCrLf & be.Message)
                Catch ex As Exception
                    SIC.Business.Geral.RollBack()
                    Throw New Exception(My.Resources.Strings.IMPOSSIVEL_IMPORTAR)
                End Try

            ElseIf ExitCode = SIC.Importer.Geral.eExitCode.FailOpeningDatabase Then
                Throw New Exception(My.Resources.Strings.DB_NOT_FOUND)

            ElseIf ExitCode = SIC.Importer.Geral.eExitCode.VersionNotRecognized Then
                Throw New Exception(My.Resources.Strings.VERSAO_NAO_RECONHECIDA)

            ElseIf ExitCode = SIC.Importer.Geral.eExitCode.FailImporting Then
                Throw New Exception(My.Resources.Strings.IMPOSSIVEL_IMPORTAR)

            Else

                Throw New Exception(My.Resources.Strings.IMPOSSIVEL_IMPORTAR)

            End If

        Else
            Throw New Exception(My.Resources.Strings.DB_NOT_FOUND)
        End If

    End Sub

    ''' <summary>
    ''' Builds a list of phone entries numbered from 1, each named TELEFONE plus " #" and its
    ''' number. The email is cut to 100 characters and is placed only on the first entry.
    ''' </summary>
    Private Function Gerar_Telefones(ByVal Telefone As String, ByVal Email As String) As List(Of Contato.Telefone)

        Dim New_TelefonesCol As New List(Of Contato.Telefone)
        Dim ICT As Contato.Telefone = Nothing
        Dim T As String = String.Empty

        ' Text of up to 20 characters becomes a single entry unchanged (see the Else branch), even
        ' when it is empty.
        If Telefone.Length > 20 Then
            'Exemplo: 123412-8888 123412-8888 123412-8888 Falou

            'Agora teste o impossível. Um número mais longo ainda.
            'Exemplo: Casa: 2, Cel: 3, Int: 4

            'Vamos lá. Precisamos detectar onde é o final do texto e começar uma nova linha.
            'Identificar espaços
            'Identificar "/"
            'Identificar "|"
            'Identificar ";"

            T = String.Empty

            ' Characters accumulate in T. A chunk is cut when T reaches 20 characters or the text
            ' ends, or when a ";", "|" or "/" follows non-blank text. The length check comes
            ' first, so a separator landing at the 20th character or at the end stays in the
            ' chunk.
            For I As Integer = 0 To Telefone.Length - 1

                'Trecho da implementação do problema 00000122
                T = T + Telefone.Chars(I)
                'Trecho da implementação do problema 00000122

                If T.Length = 20 Or I = Telefone.Length - 1 Then

                    If T.Length = 20 Then

                        T = T.Trim()

                        For II As Integer = 0 To T.Length - 1
                            ' Only a space after index 10 counts as a break point, so very short
                            ' fragments are not split off.
                            If T.Chars(II) = Microsoft.VisualBasic.Space(1) And II > 10 Then
                                I = I - (T.Length - II)
                                T = Microsoft.VisualBasic.Left(T, II)
                                Exit For
                            End If
                        Next
                    End If

                    ICT = New Contato.Telefone
                    ICT.Item = CByte(New_TelefonesCol.Count + 1)
                    ICT.Nome = My.Resources.Strings.TELEFONE + " #" + CStr(ICT.Item)
                    ICT.Numero = T.Trim

                    New_TelefonesCol.Add(ICT)

                    T = String.Empty
                ElseIf Telefone.Chars(I) = ";" Or Telefone.Chars(I) = "|" Or Telefone.Chars(I) = "/" Then
                    ' Left(T, T.Length - 1) drops the separator just appended. If nothing but
                    ' blanks came before it, T is kept, and the separator stays in the next chunk.
                    If Not Microsoft.VisualBasic.Left(T, T.Length - 1).Trim = String.Empty Then
                        ICT = New Contato.Telefone
                        ICT.Item = CByte(New_TelefonesCol.Count + 1)
                        ICT.Nome = My.Resources.Strings.TELEFONE + " #" + CStr(ICT.Item)
                        ICT.Numero = Microsoft.VisualBasic.Left(T, T.Length - 1).Trim

                        New_TelefonesCol.Add(ICT)

                        T = String.Empty
                    End If
                End If
            Next
        Else
            ICT = New Contato.Telefone
            ICT.Item = CByte(New_TelefonesCol.Count + 1)
            ICT.Nome = My.Resources.Strings.TELEFONE + " #" + CStr(ICT.Item)
            ICT.Numero = Telefone
            New_TelefonesCol.Add(ICT)
        End If

        New_TelefonesCol(0).Email = Microsoft.VisualBasic.Left(CStr(Email), 100)

        Return New_TelefonesCol
    End Function

    Private Sub Importar_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)

        ' The loading form is closed whether the import succeeded or failed.
        FrmCarregando.Dispose()

        If e.Error Is Nothing Then
            MsgBox(My.Resources.Strings.DADOS_IMPORTADOS, MsgBoxStyle.Information, "AlreTia PRO 2014.3.2")
            ' Returning OK tells the caller that the data was replaced.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            BtnImportar.Enabled = True
            MsgBox(e.Error.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
        End If

    End Sub

    Private Sub BtnFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFechar.Click
        ' Cancel tells the caller that nothing was imported.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
