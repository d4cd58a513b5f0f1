' Provides a modal dialog for adding or editing one contact phone entry (number, name, email,
' role) and for marking it as the default. ShowAddDialog or ShowEditDialog sets Item and the mode
' before the form opens. Form_Load then fills the fields in edit mode and loads name suggestions.
' On confirm, Verificar_Erros checks for blanks and for duplicates in FrmContatos.LstTelefones,
' and only then are the fields copied into Item and the result set to OK. The caller reads Item
' and TornarPadrao afterwards.
Imports System.ComponentModel
Imports SIC

Public Class FrmTelefones
    ''' <summary>
    ''' Used here only to fetch names for the autocomplete list on TxtNome.
    ''' </summary>
    Dim Telefones As New Business.Contatos.Telefones()

#Region "Membros da classe"

    Private _Item As Objects.Contato.Telefone
    Public ReadOnly Property Item As Objects.Contato.Telefone
        Get
            Return _Item
        End Get
    End Property

    ''' <summary>
    ''' Becomes True only when the checkbox promotes an entry that was not already at position 1, so
    ''' the caller can tell that a promotion happened.
    ''' </summary>
    Private _TornarPadrao As Boolean = False
    Public ReadOnly Property TornarPadrao As Boolean
        Get
            Return _TornarPadrao
        End Get
    End Property

    Private _TipoFormulario As eTipoFormulario = eTipoFormulario.ADD
    Public ReadOnly Property TipoFormulario As eTipoFormulario
        Get
            Return _TipoFormulario
        End Get
    End Property

#End Region

    Public Enum eTipoFormulario
        ADD
        EDIT
    End Enum

    Public Function ShowAddDialog() As DialogResult
        _Item = New Objects.Contato.Telefone
        _TipoFormulario = eTipoFormulario.ADD
        Return MyBase.ShowDialog()
    End Function

    Public Function ShowEditDialog(ByVal Item As Objects.Contato.Telefone) As DialogResult
        ' Edit mode works on the caller's own object, but nothing is written to it until
        ' BtnConfirmar passes validation.
        _Item = Item
        _TipoFormulario = eTipoFormulario.EDIT
        Return MyBase.ShowDialog()
    End Function

    Private Sub Form_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        If TipoFormulario = eTipoFormulario.EDIT Then
            TxtTelefone.Text = Item.Numero
            TxtNome.Text = Item.Nome
            TxtEmail.Text = Item.Email
            TxtCargo.Text = Item.Cargo
            ' An Item.Item value of 1 marks the default entry, so the checkbox starts out matching
            ' it.
            If Item.Item = 1 Then
                ChkPadrao.Checked = True
            End If
        End If

        Try
            ' If the suggestions fail to load, a message is shown and the dialog still works
            ' without autocomplete.
            Dim NomesDataSet As DataSet = Telefones.GetTopNomes()

            TxtNome.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            TxtNome.AutoCompleteSource = AutoCompleteSource.CustomSource
            For Each R As DataRow In NomesDataSet.Tables(0).Rows
                TxtNome.AutoCompleteCustomSource.Add(R("Nome").ToString)
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
        End Try
    End Sub

    Private Sub Form_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown
        TxtNome.Focus()
    End Sub

    Private Sub Form_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter moves focus to the next control, and suppressing the key stops its default
                ' handling.
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
        End Select
    End Sub

#Region "Botões"

    Private Sub BtnConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnConfirmar.Click
        Try
            Verificar_Erros()

            If ChkPadrao.Checked Then
                ' A value of 0 (a new entry) or greater than 1 (a non-default entry) is promoted
                ' to 1. An entry already at 1 is left alone, and TornarPadrao stays False.
                If Item.Item = 0 Or Item.Item > 1 Then
                    _TornarPadrao = True
                    Item.Item = 1
                End If
            Else
                If TipoFormulario = eTipoFormulario.ADD Then
                    ' A new non-default entry takes the next position. For example, 3 listed rows
                    ' gives 4. If the count passes 255, CByte throws and the message is shown by
                    ' the Catch below.
                    Item.Item = CByte(FrmContatos.LstTelefones.Items.Count + 1)
                End If
            End If

            ' This runs only after validation, so a rejected form leaves Item unchanged.
            Item.Numero = TxtTelefone.Text
            Item.Nome = TxtNome.Text
            Item.Email = TxtEmail.Text
            Item.Cargo = TxtCargo.Text

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
            TxtTelefone.Focus()
        End Try
    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

#End Region

    ''' <summary>
    ''' Collects every problem found and throws one exception with all the messages, which
    ''' BtnConfirmar_Click catches and displays.
    ''' </summary>
    Sub Verificar_Erros()
        Dim Erros As String = ""

        If Me.TxtTelefone.Text.Trim = "" Then
            Erros &= My.Resources.Strings.TELEFONE_INVALIDO & vbCrLf
        End If

        If Me.TxtNome.Text.Trim = "" Then
            Erros &= My.Resources.Strings.NOME_INVALIDO & vbCrLf
        End If

        Select Case TipoFormulario
            Case eTipoFormulario.ADD
                With FrmContatos
                    For Each Lin As ListViewItem In .LstTelefones.Items
                        ' Like treats the typed text as a pattern, so characters such as * ? # [
                        ' in it act as wildcards. Column 1 holds the name and column 2 holds the
                        ' number.
                        If Lin.SubItems(1).Text Like Me.TxtNome.Text Then
                            Erros &= My.Resources.Strings.NOME_EXISTENTE & vbCrLf
                        End If
                        If Lin.SubItems(2).Text Like Me.TxtTelefone.Text Then
                            Erros &= My.Resources.Strings.TELEFONE_EXISTENTE & vbCrLf
                        End If
                    Next
                End With
            Case eTipoFormulario.EDIT
                With FrmContatos
                    For Each Lin As ListViewItem In .LstTelefones.Items
                        ' The row focused in LstTelefones is skipped, so an edited entry does not
                        ' clash with its own row. This relies on FocusedItem being set.
                        If Lin.SubItems(1).Text Like Me.TxtNome.Text And Lin.Index <> .LstTelefones.FocusedItem.Index Then
                            Erros &= My.Resources.Strings.NOME_EXISTENTE & vbCrLf
                        End If
                        If Lin.SubItems(2).Text Like Me.TxtTelefone.Text And Lin.Index <> .LstTelefones.FocusedItem.Index Then
                            Erros &= My.Resources.Strings.TELEFONE_EXISTENTE & vbCrLf
                        End If
                    Next
                End With
        End Select

        If Erros.Length > 0 Then
            Throw New Exception(My.Resources.Strings.ERROS & ":" & vbCrLf & Erros)
        End If
    End Sub

    Private Sub BtnEnviarEmail_Click(sender As System.Object, e As System.EventArgs) Handles BtnEnviarEmail.Click
        If Me.TxtEmail.Text.Trim <> String.Empty Then
            Try
                ' A mailto URI opens the system's registered mail handler addressed to this email.
                Process.Start("mailto:" & Me.TxtEmail.Text)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "AlreTia PRO 2014.3.2")
                TxtEmail.Focus()
            End Try
        End If
    End Sub

    Private Sub TxtNome_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtNome.TextChanged

    End Sub
End Class
