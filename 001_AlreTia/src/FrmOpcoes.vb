' Options dialog where the user picks the database file, the interface language and a view type.
' Form_Load copies the current database info, language and view type into the fields DBInfo,
' Language and ViewType, and mirrors them into the controls. A language choice is applied at once
' through CurrentLanguage, and Fechar undoes it on cancel. BtnConfirmar_Click checks a changed
' database path with Verificar_BD, may run an external updater for an older database, writes the
' encrypted database settings to the DATABASE_XML file and asks for a restart; with Erro set, a
' successful confirm or restore ends the whole application.
Imports SIC.Business
Imports SIC.Objects
Imports SIC.Objects.Database
Imports SIC.Objects.Geral
Imports SIC.Functions

Public Class FrmOpcoes

#Region " Variáveis/Propriedades "
    ''' <summary>
    ''' When True, confirm rewrites the database settings even if the path is unchanged, and a
    ''' successful confirm or restore terminates the application with End.
    ''' </summary>
    Public Property Erro As Boolean = False

    ''' <summary>
    ''' Snapshot of DatabaseInfo taken on load; every exit path of BtnConfirmar_Click puts
    ''' DatabaseInfo back to it. It stays Nothing if reading failed.
    ''' </summary>
    Dim DBInfo As OleDBDatabase
    ''' <summary>
    ''' Language at load time. Fechar restores it so that cancelling undoes the live language
    ''' changes made by LstIdiomas_SelectedIndexChanged.
    ''' </summary>
    Dim Language As eLanguage = Nothing
    ''' <summary>
    ''' View type chosen with the radio buttons; it is written to the settings only when confirm
    ''' reaches the end of its try block.
    ''' </summary>
    Dim ViewType As eViewType = eViewType.NORMAL
#End Region

#Region " Método Form_Load "
    Private Sub Form_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        With New SIC.Functions.Sistema

            Text = "AlreTia PRO 2014.3.2"


            Try
                ' Any failure here, including one in the fallback inside the inner catch, shows
                ' the configuration error message, and the form still loads.
                DBInfo = DatabaseInfo

                Try
                    ' GetFullPath resolves a relative name against the current directory. It is
                    ' stored back so the comparison in BtnConfirmar_Click matches what the text
                    ' box shows. On an invalid path the raw name is kept.
                    Dim Str As String = IO.Path.GetFullPath(DBInfo.Filename)
                    TxtCaminho.Text = Str
                    DBInfo.Filename = Str
                Catch ex As Exception
                    TxtCaminho.Text = DBInfo.Filename
                End Try
            Catch ex As Exception
                MsgBox(My.Resources.Strings.DB_XML_ERROR, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
            End Try


            ' Language is captured before the list is filled and selected, because setting
            ' SelectedIndex raises SelectedIndexChanged, which assigns CurrentLanguage and saves
            ' settings.
            Language = CurrentLanguage
            Carregar_Idiomas()

            ' Selects the entry whose Codigo equals the current language. Selecting it raises
            ' LstIdiomas_SelectedIndexChanged, which saves the CNPJCPF and IERG settings for that
            ' language again. If no entry matches, nothing is selected.
            For i As Integer = 0 To LstIdiomas.Items.Count - 1
                If LstIdiomas.Items(i).Codigo = CurrentLanguage Then
                    LstIdiomas.SelectedIndex = i
                    If i > 3 Then
                        LstIdiomas.TopIndex = i
                    End If
                    Exit For
                End If
            Next

            ' For a stored value outside the three cases, no radio button is checked, but ViewType
            ' keeps that value and confirm saves it back unchanged.
            ViewType = My.Settings.ViewType

            Select Case ViewType
                Case eViewType.NORMAL
                    RadPadrao.Checked = True
                Case eViewType.DINAMICA
                    RadDinamica.Checked = True
                Case eViewType.SIMPLES
                    RadSimples.Checked = True
            End Select

        End With

    End Sub
#End Region

#Region " Método Form_Paint "
    Private Sub Form_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Dark gray separator one pixel above PanelControls, across the full width. For example,
        ' with a display height of 400 and a panel height of 50, the line is at y = 349.
        e.Graphics.DrawLine(Pens.DarkGray, 0, (DisplayRectangle.Height - PanelControls.Height) - 1, _
                            Width, (DisplayRectangle.Height - PanelControls.Height) - 1)
        ' Two adjacent vertical lines on the right edge of PanelBanner, ending one pixel above the
        ' horizontal separator.
        e.Graphics.DrawLine(Pens.SlateBlue, PanelBanner.Width + 1, 0, _
                            PanelBanner.Width + 1, (DisplayRectangle.Height - PanelControls.Height) - 2)
        e.Graphics.DrawLine(Pens.LightSteelBlue, PanelBanner.Width, 0, _
                            PanelBanner.Width, (DisplayRectangle.Height - PanelControls.Height) - 2)
    End Sub
#End Region

#Region " Método Form_Show "
    Private Sub Form_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        TxtCaminho.Focus()
    End Sub
#End Region

#Region " Método Form_KeyDown "
    Private Sub Form_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter moves focus to the next control as Tab would, and SuppressKeyPress keeps
                ' the Enter from reaching the focused control. Escape cancels the same way
                ' BtnCancelar does.
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            Case Keys.Escape
                Fechar()
        End Select
    End Sub
#End Region

#Region " Método Texto_GotFocus "
    ''' <summary>
    ''' Selects all text of the control that got focus. sender is late-bound, so it must be a
    ''' control that has SelectAll. With no Handles clause, it runs only for controls attached to it
    ''' with AddHandler.
    ''' </summary>
    Private Sub Texto_GotFocus(sender As Object, e As System.EventArgs)
        sender.SelectAll()
    End Sub
#End Region

#Region " Método BtnProcurar_Click "
    Private Sub BtnProcurar_Click(sender As System.Object, e As System.EventArgs) Handles BtnProcurar.Click
        ' Only copies the chosen file into the path box; nothing is checked or saved until
        ' confirm.
        If OpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TxtCaminho.Text = OpenFileDialog.FileName
        End If
    End Sub
#End Region

#Region " Método BtnConfirmar_Click "
    Private Sub BtnConfirmar_Click(sender As Object, e As System.EventArgs) Handles BtnConfirmar.Click
        UseWaitCursor = True

        Try

            ' The rewrite runs when there was no database info at load, when the path text differs
            ' from the full path loaded, or when Erro is set. Otherwise the dialog just closes
            ' with OK.
            If DBInfo Is Nothing OrElse Not TxtCaminho.Text = DBInfo.Filename Or Erro Then
                Dim NewDBInfo As New OleDBDatabase

                ' The new settings always use the JET 4.0 OLE DB provider and keep the old
                ' password, or Nothing when there was no previous info.
                NewDBInfo.Provider = "Microsoft.JET.OLEDB.4.0"
                NewDBInfo.Filename = TxtCaminho.Text
                NewDBInfo.Password = If(DBInfo Is Nothing, Nothing, DBInfo.Password)

                ' DatabaseInfo is switched to the chosen file before Verificar_BD so the check
                ' runs against it. Every path out of this block puts DBInfo back.
                DatabaseInfo = NewDBInfo

                Try
                    ' Verificar_BD checks the newly set DatabaseInfo. A newer database goes on to
                    ' the outer handler; an older one offers to run the updater.
                    Verificar_BD()
                Catch ex As DatabaseNewerException
                    Throw
                Catch ex As DatabaseOlderException
                    If MsgBox(My.Resources.Strings.DB_OLDER, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "AlreTia PRO 2014.3.2") = MsgBoxResult.Yes Then
                        Dim UPDATER As String = IO.Path.Combine(My.Application.Info.DirectoryPath, "SIC.Updater.exe")

                        ' The updater gets the numeric language code and the database path in
                        ' quotes, so a path with spaces stays one argument; a code of 2 with
                        ' C:\Dados\base.mdb gives: 2 "C:\Dados\base.mdb". The form waits for it to
                        ' finish, and any nonzero exit code counts as an invalid database.
                        Dim Prc As Process = Process.Start(UPDATER, CByte(CurrentLanguage) & Space(1) & """" & DatabaseInfo.Filename & """")
                        Prc.WaitForExit()

                        If Not Prc.ExitCode = 0 Then
                            Throw New DatabaseException(My.Resources.Strings.DB_INVALID)
                        End If

                    Else
                        ' Declining the update aborts the change as an invalid database; the outer
                        ' catch shows the message and restores DatabaseInfo.
                        Throw New DatabaseException(My.Resources.Strings.DB_INVALID)
                    End If
                Catch ex As Exception
                    ' Any other failure from the check reaches the outer handler unchanged.
                    Throw
                End Try

                Try
                    With New SIC.Functions.Sistema
                        ' FileMode.Create replaces any existing settings file.
                        ' BinaryWriter.Write(String) stores the fixed header with a length prefix,
                        ' and each encrypted Integer follows as four little-endian bytes. A reader
                        ' must skip the prefixed string before reading integers.
                        Using BW_Binary As New IO.BinaryWriter(New IO.FileStream(Sistema.DATABASE_XML, IO.FileMode.Create))
                            ' Encrypt receives the XML text of the new settings, with Nothing as
                            ' its second argument, and returns an Integer array.
                            Dim Result() As Integer = .Encrypt(CStr(NewDBInfo.ToXML()), Nothing)

                            BW_Binary.Write("ALRETIA     2014    DATABASE     XML     FILE")

                            For Each Val As Integer In Result
                                BW_Binary.Write(Val)
                            Next
                        End Using
                    End With

                    MsgBox(My.Resources.Strings.REINICIAR_SISTEMA, MsgBoxStyle.Information, "AlreTia PRO 2014.3.2")

                    ' DatabaseInfo is restored even after a successful write, so the running
                    ' program keeps the settings it loaded.
                    DatabaseInfo = DBInfo
                    ' With Erro set, End stops the whole application at once, skipping Close and
                    ' the view type save below.
                    If Erro Then
                        End
                    End If

                    DialogResult = Windows.Forms.DialogResult.OK
                    Close()
                Catch ex As Exception
                    ' A write failure is shown here and not rethrown, so the form stays open.
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
                    DatabaseInfo = DBInfo
                End Try

            Else
                ' Unchanged path: nothing is written and no restart is requested.
                DialogResult = Windows.Forms.DialogResult.OK
                Close()
            End If

            ' Also reached after the inner catch of the file write, so the view type is saved even
            ' when writing the file failed. It is skipped when an exception reaches the outer
            ' catches.
            My.Settings.ViewType = ViewType
            My.Settings.Save()
        Catch ex As DatabaseNewerException
            ' Reached by the DatabaseNewerException rethrown from the check; answering Yes opens a
            ' web page in the default browser.
            If MsgBox(My.Resources.Strings.DB_NEWER, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "AlreTia PRO 2014.3.2") = MsgBoxResult.Yes Then
                Process.Start("http://www.vendor.example/alretia/")
            End If
            DatabaseInfo = DBInfo
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
            DatabaseInfo = DBInfo
        End Try

        ' Runs after every path that neither closes the form nor ends the application; focus goes
        ' back to the path box so the user can correct it.
        UseWaitCursor = False
        TxtCaminho.Focus()
    End Sub
#End Region

#Region " Método LstIdiomas_DrawItem "
    Private Sub LstIdiomas_DrawItem(sender As System.Object, e As System.Windows.Forms.DrawItemEventArgs) Handles LstIdiomas.DrawItem
        Dim BackColor As New Color
        Dim ForeColor As New Color

        ' e.Index is -1 when there is no item to draw, for example on an empty list; then nothing
        ' is drawn.
        If Not e.Index < 0 Then

            Dim Idioma As Idioma = LstIdiomas.Items(e.Index)

            ' Selected rows get a solid blue background with white text. Other rows alternate,
            ' tinted on even indexes and white on odd ones: indexes 0 and 2 tinted, 1 and 3 white.
            If (e.State And DrawItemState.Selected) <> 0 Then
                BackColor = Color.FromArgb(255, 51, 153, 255)
                ForeColor = Color.White

                Using FundoBrush As New SolidBrush(BackColor)
                    e.Graphics.FillRectangle(FundoBrush, e.Bounds.Left, e.Bounds.Top, _
                                             e.Bounds.Width, e.Bounds.Height)
                End Using
            Else

                If e.Index Mod 2 = 0 Then
                    BackColor = Color.FromArgb(255, 225, 240, 250)
                Else
                    BackColor = Color.White
                End If

                Using FundoBrush As New SolidBrush(BackColor)
                    e.Graphics.FillRectangle(FundoBrush, e.Bounds.Left, e.Bounds.Top, _
                                             e.Bounds.Width, e.Bounds.Height)
                End Using
                ForeColor = Color.FromArgb(255, 40, 40, 50)

            End If

            ' The flag sits 7 pixels in from the row corner. The name is drawn in bold 11 point at
            ' x + 50 and the full name in 8 point at x + 51, 20 pixels lower. The brush and fonts
            ' are disposed after each item.
            e.Graphics.DrawImage(Idioma.Image, e.Bounds.Left + 7, e.Bounds.Top + 7, Idioma.Image.Width, Idioma.Image.Height)
            Using TextoBrush As New SolidBrush(ForeColor), NomeFont As New Font("Arial", 11, FontStyle.Bold), CompletoFont As New Font("Arial", 8, FontStyle.Regular)
                e.Graphics.DrawString(Idioma.Nome, NomeFont, TextoBrush, e.Bounds.Left + 50, e.Bounds.Y + 7)
                e.Graphics.DrawString(Idioma.Completo, CompletoFont, TextoBrush, e.Bounds.Left + 51, e.Bounds.Y + 27)
            End Using

        End If

    End Sub
#End Region

#Region " Método BtnCancelar_Click "
    Private Sub BtnCancelar_Click(sender As Object, e As System.EventArgs) Handles BtnCancelar.Click
        Fechar()
    End Sub
#End Region

#Region " Carregar Idiomas "
    Private Sub Carregar_Idiomas()
        ' The order matters: LstIdiomas_SelectedIndexChanged relabels items by index 0 to 3 and
        ' takes them as Portuguese, Talian, English and Spanish in that order.
        LstIdiomas.Items.Add(New Idioma(eLanguage.Portugues, My.Resources.Strings.PORTUGUES, My.Resources.Strings.PORTUGUES_COMPLETO, My.Resources.flag_brazil))
        LstIdiomas.Items.Add(New Idioma(eLanguage.TALIAN, My.Resources.Strings.TALIAN, My.Resources.Strings.TALIAN_COMPLETO, My.Resources.flag_talian))
        LstIdiomas.Items.Add(New Idioma(eLanguage.Ingles, My.Resources.Strings.INGLES, My.Resources.Strings.INGLES_COMPLETO, My.Resources.flag_usa))
        LstIdiomas.Items.Add(New Idioma(eLanguage.Espanhol, My.Resources.Strings.ESPANHOL, My.Resources.Strings.ESPANHOL_COMPLETO, My.Resources.flag_spain))
    End Sub
#End Region

#Region " Método Fechar "
    ''' <summary>
    ''' Restores the language from load time, undoing any live change made by picking another entry,
    ''' then closes with Cancel.
    ''' </summary>
    Private Sub Fechar()
        CurrentLanguage = Language
        DialogResult = Windows.Forms.DialogResult.Cancel

        Close()
    End Sub
#End Region

#Region " Método LstIdiomas_SelectedIndexChanged "
    Private Sub LstIdiomas_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles LstIdiomas.SelectedIndexChanged
        ' Applies the chosen language at once. Portuguese and Talian switch the CNPJCPF and IERG
        ' settings on, English and Spanish switch them off, and the settings are saved
        ' immediately. Fechar restores the language but not these two settings.
        CurrentLanguage = CByte(LstIdiomas.SelectedItem.Codigo)

        Select Case CurrentLanguage
            Case eLanguage.Portugues, eLanguage.TALIAN
                My.Settings.CNPJCPF = True
                My.Settings.IERG = True
                My.Settings.Save()
            Case eLanguage.Ingles, eLanguage.Espanhol
                My.Settings.CNPJCPF = False
                My.Settings.IERG = False
                My.Settings.Save()
        End Select

        ' Item texts are read from the resources again after the language change, and Invalidate
        ' makes DrawItem repaint every row.
        LstIdiomas.Items(0).Nome = My.Resources.Strings.PORTUGUES
        LstIdiomas.Items(0).Completo = My.Resources.Strings.PORTUGUES_COMPLETO
        LstIdiomas.Items(1).Nome = My.Resources.Strings.TALIAN
        LstIdiomas.Items(1).Completo = My.Resources.Strings.TALIAN_COMPLETO
        LstIdiomas.Items(2).Nome = My.Resources.Strings.INGLES
        LstIdiomas.Items(2).Completo = My.Resources.Strings.INGLES_COMPLETO
        LstIdiomas.Items(3).Nome = My.Resources.Strings.ESPANHOL
        LstIdiomas.Items(3).Completo = My.Resources.Strings.ESPANHOL_COMPLETO

        LstIdiomas.Invalidate()

        ' The form's localized resources are read again and applied to each label, button and
        ' tooltip. The window title takes the same Label1.Text entry as Label1.
        With New ComponentModel.ComponentResourceManager(Me.GetType())
            Text = .GetString("Label1.Text")
            ToolTip1.SetToolTip(BtnAbrirPasta, .GetString("BtnAbrirPasta.ToolTip"))
            ToolTip1.SetToolTip(BtnProcurar, .GetString("BtnProcurar.ToolTip"))
            
            Label1.Text = .GetString("Label1.Text")
            Label2.Text = .GetString("Label2.Text")
            Label5.Text = .GetString("Label5.Text")

            RadPadrao.Text = .GetString("RadPadrao.Text")
            RadDinamica.Text = .GetString("RadDinamica.Text")
            RadSimples.Text = .GetString("RadSimples.Text")

            Label6.Text = .GetString("Label6.Text")
            Label7.Text = .GetString("Label7.Text")
            Label8.Text = .GetString("Label8.Text")
            Label4.Text = .GetString("Label4.Text")

            BtnProcurar.Text = .GetString("BtnProcurar.Text")

            BtnRestaurar.Text = .GetString("BtnRestaurar.Text")
            BtnConfirmar.Text = .GetString("BtnConfirmar.Text")
            BtnCancelar.Text = .GetString("BtnCancelar.Text")
        End With

    End Sub
#End Region

#Region " Método BtnRestaurar_Click "
    Private Sub BtnRestaurar_Click(sender As Object, e As System.EventArgs) Handles BtnRestaurar.Click
        Try
            ' Errors from the delete are ignored. Criar_Database_XML then writes a fresh settings
            ' file, and after the restart message the form closes with OK, or the application ends
            ' when Erro is set. A creation failure is shown and the form stays open.
            IO.File.Delete(Sistema.DATABASE_XML)
        Catch ex As Exception

        End Try

        Try
            Criar_Database_XML()

            MsgBox(My.Resources.Strings.REINICIAR_SISTEMA, MsgBoxStyle.Information, "AlreTia PRO 2014.3.2")
            If Erro Then
                End
            End If

            DialogResult = Windows.Forms.DialogResult.OK
            Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
        End Try
    End Sub
#End Region

#Region " Método BtnAbrirPasta_Click "
    Private Sub BtnAbrirPasta_Click(sender As Object, e As System.EventArgs) Handles BtnAbrirPasta.Click
        Try
            ' Opens the folder of the database file loaded at startup, not of the path currently
            ' typed. A missing file or a Nothing DBInfo ends in the error message.
            Dim Str As String = IO.Path.GetFullPath(DBInfo.Filename)

            If IO.File.Exists(Str) Then
                Process.Start(IO.Path.GetDirectoryName(Str))
            Else
                Throw New Exception(My.Resources.Strings.DB_NOT_FOUND)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
        End Try
    End Sub
#End Region

#Region " Método ToolTip1_Popup "
    Private Sub ToolTip1_Popup(sender As Object, e As System.Windows.Forms.PopupEventArgs) Handles ToolTip1.Popup
        ' Every tooltip shown by ToolTip1 gets the same title from the resources.
        ToolTip1.ToolTipTitle = My.Resources.Strings.INFORMACOES
    End Sub
#End Region

#Region " Método RadPadrao_CheckedChanged "
    Private Sub RadPadrao_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadPadrao.CheckedChanged
        ' The three radio handlers keep the buttons mutually exclusive and record the view. The
        ' Checked test makes the events raised by unchecking do nothing.
        If RadPadrao.Checked Then
            ViewType = eViewType.NORMAL
            RadDinamica.Checked = False
            RadSimples.Checked = False
        End If
    End Sub
#End Region

#Region " Método RadDinamica_CheckedChanged "
    Private Sub RadDinamica_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadDinamica.CheckedChanged
        If RadDinamica.Checked Then
            ViewType = eViewType.DINAMICA
            RadPadrao.Checked = False
            RadSimples.Checked = False
        End If
    End Sub
#End Region

#Region " Método RadSimples_CheckedChanged "
    Private Sub RadSimples_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadSimples.CheckedChanged
        If RadSimples.Checked Then
            ViewType = eViewType.SIMPLES
            RadPadrao.Checked = False
            RadDinamica.Checked = False
        End If
    End Sub
#End Region

#Region " Classe Idioma "
    ''' <summary>
    ''' Item type for LstIdiomas: language code, short name, full name and flag image, drawn by
    ''' LstIdiomas_DrawItem. Nome and Completo are rewritten on each language change.
    ''' </summary>
    Public Class Idioma

#Region " Propriedades e Contrutores "
        Public Property Codigo As eLanguage = Nothing
        Public Property Nome As String = String.Empty
        Public Property Completo As String = String.Empty
        Public Property Image As Image = Nothing

        Public Sub New(ByVal Codigo As SIC.Objects.Geral.eLanguage, ByVal Nome As String, ByVal Completo As String, ByVal Image As Image)

            Me.Codigo = Codigo
            Me.Nome = Nome
            Me.Completo = Completo
            Me.Image = Image

        End Sub
#End Region
    End Class
#End Region

End Class
