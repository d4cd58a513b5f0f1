<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmContatos
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmContatos))
        Me.Telas = New System.Windows.Forms.TabControl()
        Me.TabPagePrincipal = New System.Windows.Forms.TabPage()
        Me.ChkIERG = New System.Windows.Forms.CheckBox()
        Me.ChkCNPJCPF = New System.Windows.Forms.CheckBox()
        Me.LblPressione = New System.Windows.Forms.Label()
        Me.PanelLimites = New System.Windows.Forms.Panel()
        Me.PicFoto = New System.Windows.Forms.PictureBox()
        Me.LblLimparFoto = New System.Windows.Forms.Label()
        Me.LblProcurarFoto = New System.Windows.Forms.Label()
        Me.CmbCategoria = New System.Windows.Forms.ComboBox()
        Me.BtnTelefoneDown = New System.Windows.Forms.Button()
        Me.BtnTelefoneUp = New System.Windows.Forms.Button()
        Me.TxtDataNascimento = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtCNPJCPF = New System.Windows.Forms.TextBox()
        Me.LblCNPJCPF = New System.Windows.Forms.Label()
        Me.TxtIERG = New System.Windows.Forms.TextBox()
        Me.LblIERG = New System.Windows.Forms.Label()
        Me.CmbTipo = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.BtnAdicionar = New System.Windows.Forms.Button()
        Me.BtnRemover = New System.Windows.Forms.Button()
        Me.LstTelefones = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.BtnTrocarNome = New System.Windows.Forms.Button()
        Me.BtnLocalizar = New System.Windows.Forms.Button()
        Me.TxtNome = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TxtUF = New System.Windows.Forms.TextBox()
        Me.TxtObservacoes = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TxtSite = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtBairro = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtCEP = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtCidade = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtNumero = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtEndereco = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.BtnAbrirSite = New System.Windows.Forms.Button()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.LblVoltar = New System.Windows.Forms.Label()
        Me.LblEscolherItem = New System.Windows.Forms.Label()
        Me.CmbLocalizar = New System.Windows.Forms.ComboBox()
        Me.LstResultados = New System.Windows.Forms.ListView()
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.BtnPesquisar = New System.Windows.Forms.Button()
        Me.TxtLocalizar = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.LblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.BtnExcluir = New System.Windows.Forms.Button()
        Me.BtnConfirmar = New System.Windows.Forms.Button()
        Me.BtnCancelar = New System.Windows.Forms.Button()
        Me.BtnFechar = New System.Windows.Forms.Button()
        Me.ToolTipBaloon = New System.Windows.Forms.ToolTip(Me.components)
        Me.Telas.SuspendLayout()
        Me.TabPagePrincipal.SuspendLayout()
        Me.PanelLimites.SuspendLayout()
        CType(Me.PicFoto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'Telas
        '
        Me.Telas.Controls.Add(Me.TabPagePrincipal)
        Me.Telas.Controls.Add(Me.TabPage2)
        Me.Telas.Controls.Add(Me.TabPage3)
        resources.ApplyResources(Me.Telas, "Telas")
        Me.Telas.Name = "Telas"
        Me.Telas.SelectedIndex = 0
        '
        'TabPagePrincipal
        '
        Me.TabPagePrincipal.Controls.Add(Me.ChkIERG)
        Me.TabPagePrincipal.Controls.Add(Me.ChkCNPJCPF)
        Me.TabPagePrincipal.Controls.Add(Me.LblPressione)
        Me.TabPagePrincipal.Controls.Add(Me.PanelLimites)
        Me.TabPagePrincipal.Controls.Add(Me.LblLimparFoto)
        Me.TabPagePrincipal.Controls.Add(Me.LblProcurarFoto)
        Me.TabPagePrincipal.Controls.Add(Me.CmbCategoria)
        Me.TabPagePrincipal.Controls.Add(Me.BtnTelefoneDown)
        Me.TabPagePrincipal.Controls.Add(Me.BtnTelefoneUp)
        Me.TabPagePrincipal.Controls.Add(Me.TxtDataNascimento)
        Me.TabPagePrincipal.Controls.Add(Me.Label3)
        Me.TabPagePrincipal.Controls.Add(Me.TxtCNPJCPF)
        Me.TabPagePrincipal.Controls.Add(Me.LblCNPJCPF)
        Me.TabPagePrincipal.Controls.Add(Me.TxtIERG)
        Me.TabPagePrincipal.Controls.Add(Me.LblIERG)
        Me.TabPagePrincipal.Controls.Add(Me.CmbTipo)
        Me.TabPagePrincipal.Controls.Add(Me.Label1)
        Me.TabPagePrincipal.Controls.Add(Me.Label4)
        Me.TabPagePrincipal.Controls.Add(Me.BtnAdicionar)
        Me.TabPagePrincipal.Controls.Add(Me.BtnRemover)
        Me.TabPagePrincipal.Controls.Add(Me.LstTelefones)
        Me.TabPagePrincipal.Controls.Add(Me.BtnTrocarNome)
        Me.TabPagePrincipal.Controls.Add(Me.BtnLocalizar)
        Me.TabPagePrincipal.Controls.Add(Me.TxtNome)
        Me.TabPagePrincipal.Controls.Add(Me.Label2)
        resources.ApplyResources(Me.TabPagePrincipal, "TabPagePrincipal")
        Me.TabPagePrincipal.Name = "TabPagePrincipal"
        Me.TabPagePrincipal.UseVisualStyleBackColor = True
        '
        'ChkIERG
        '
        resources.ApplyResources(Me.ChkIERG, "ChkIERG")
        Me.ChkIERG.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.ChkIERG.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ChkIERG.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ChkIERG.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ChkIERG.Name = "ChkIERG"
        Me.ChkIERG.TabStop = False
        Me.ToolTipBaloon.SetToolTip(Me.ChkIERG, resources.GetString("ChkIERG.ToolTip"))
        Me.ChkIERG.UseVisualStyleBackColor = True
        '
        'ChkCNPJCPF
        '
        resources.ApplyResources(Me.ChkCNPJCPF, "ChkCNPJCPF")
        Me.ChkCNPJCPF.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.ChkCNPJCPF.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ChkCNPJCPF.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ChkCNPJCPF.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ChkCNPJCPF.Name = "ChkCNPJCPF"
        Me.ChkCNPJCPF.TabStop = False
        Me.ToolTipBaloon.SetToolTip(Me.ChkCNPJCPF, resources.GetString("ChkCNPJCPF.ToolTip"))
        Me.ChkCNPJCPF.UseVisualStyleBackColor = True
        '
        'LblPressione
        '
        resources.ApplyResources(Me.LblPressione, "LblPressione")
        Me.LblPressione.Name = "LblPressione"
        '
        'PanelLimites
        '
        Me.PanelLimites.BackColor = System.Drawing.Color.White
        Me.PanelLimites.Controls.Add(Me.PicFoto)
        Me.PanelLimites.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.PanelLimites, "PanelLimites")
        Me.PanelLimites.Name = "PanelLimites"
        '
        'PicFoto
        '
        Me.PicFoto.Cursor = System.Windows.Forms.Cursors.Arrow
        resources.ApplyResources(Me.PicFoto, "PicFoto")
        Me.PicFoto.Name = "PicFoto"
        Me.PicFoto.TabStop = False
        '
        'LblLimparFoto
        '
        resources.ApplyResources(Me.LblLimparFoto, "LblLimparFoto")
        Me.LblLimparFoto.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblLimparFoto.ForeColor = System.Drawing.Color.Blue
        Me.LblLimparFoto.Name = "LblLimparFoto"
        Me.LblLimparFoto.TabStop = True
        '
        'LblProcurarFoto
        '
        resources.ApplyResources(Me.LblProcurarFoto, "LblProcurarFoto")
        Me.LblProcurarFoto.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblProcurarFoto.ForeColor = System.Drawing.Color.Blue
        Me.LblProcurarFoto.Name = "LblProcurarFoto"
        Me.LblProcurarFoto.TabStop = True
        '
        'CmbCategoria
        '
        Me.CmbCategoria.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbCategoria.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.CmbCategoria, "CmbCategoria")
        Me.CmbCategoria.FormattingEnabled = True
        Me.CmbCategoria.Name = "CmbCategoria"
        '
        'BtnTelefoneDown
        '
        Me.BtnTelefoneDown.Image = My.Resources.Resources.arrow_down_green
        resources.ApplyResources(Me.BtnTelefoneDown, "BtnTelefoneDown")
        Me.BtnTelefoneDown.Name = "BtnTelefoneDown"
        Me.ToolTipBaloon.SetToolTip(Me.BtnTelefoneDown, resources.GetString("BtnTelefoneDown.ToolTip"))
        Me.BtnTelefoneDown.UseVisualStyleBackColor = True
        '
        'BtnTelefoneUp
        '
        Me.BtnTelefoneUp.Image = My.Resources.Resources.arrow_up_green
        resources.ApplyResources(Me.BtnTelefoneUp, "BtnTelefoneUp")
        Me.BtnTelefoneUp.Name = "BtnTelefoneUp"
        Me.ToolTipBaloon.SetToolTip(Me.BtnTelefoneUp, resources.GetString("BtnTelefoneUp.ToolTip"))
        Me.BtnTelefoneUp.UseVisualStyleBackColor = True
        '
        'TxtDataNascimento
        '
        resources.ApplyResources(Me.TxtDataNascimento, "TxtDataNascimento")
        Me.TxtDataNascimento.Name = "TxtDataNascimento"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'TxtCNPJCPF
        '
        resources.ApplyResources(Me.TxtCNPJCPF, "TxtCNPJCPF")
        Me.TxtCNPJCPF.Name = "TxtCNPJCPF"
        '
        'LblCNPJCPF
        '
        resources.ApplyResources(Me.LblCNPJCPF, "LblCNPJCPF")
        Me.LblCNPJCPF.Name = "LblCNPJCPF"
        '
        'TxtIERG
        '
        resources.ApplyResources(Me.TxtIERG, "TxtIERG")
        Me.TxtIERG.Name = "TxtIERG"
        '
        'LblIERG
        '
        resources.ApplyResources(Me.LblIERG, "LblIERG")
        Me.LblIERG.Name = "LblIERG"
        '
        'CmbTipo
        '
        Me.CmbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.CmbTipo, "CmbTipo")
        Me.CmbTipo.FormattingEnabled = True
        Me.CmbTipo.Name = "CmbTipo"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'BtnAdicionar
        '
        resources.ApplyResources(Me.BtnAdicionar, "BtnAdicionar")
        Me.BtnAdicionar.Name = "BtnAdicionar"
        Me.ToolTipBaloon.SetToolTip(Me.BtnAdicionar, resources.GetString("BtnAdicionar.ToolTip"))
        Me.BtnAdicionar.UseVisualStyleBackColor = True
        '
        'BtnRemover
        '
        resources.ApplyResources(Me.BtnRemover, "BtnRemover")
        Me.BtnRemover.Name = "BtnRemover"
        Me.BtnRemover.TabStop = False
        Me.ToolTipBaloon.SetToolTip(Me.BtnRemover, resources.GetString("BtnRemover.ToolTip"))
        Me.BtnRemover.UseVisualStyleBackColor = True
        '
        'LstTelefones
        '
        Me.LstTelefones.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader5, Me.ColumnHeader7, Me.ColumnHeader8})
        Me.LstTelefones.FullRowSelect = True
        Me.LstTelefones.GridLines = True
        resources.ApplyResources(Me.LstTelefones, "LstTelefones")
        Me.LstTelefones.MultiSelect = False
        Me.LstTelefones.Name = "LstTelefones"
        Me.LstTelefones.TabStop = False
        Me.LstTelefones.UseCompatibleStateImageBehavior = False
        Me.LstTelefones.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        resources.ApplyResources(Me.ColumnHeader1, "ColumnHeader1")
        '
        'ColumnHeader2
        '
        resources.ApplyResources(Me.ColumnHeader2, "ColumnHeader2")
        '
        'ColumnHeader5
        '
        resources.ApplyResources(Me.ColumnHeader5, "ColumnHeader5")
        '
        'ColumnHeader7
        '
        resources.ApplyResources(Me.ColumnHeader7, "ColumnHeader7")
        '
        'ColumnHeader8
        '
        resources.ApplyResources(Me.ColumnHeader8, "ColumnHeader8")
        '
        'BtnTrocarNome
        '
        Me.BtnTrocarNome.Image = My.Resources.Resources.replace2
        resources.ApplyResources(Me.BtnTrocarNome, "BtnTrocarNome")
        Me.BtnTrocarNome.Name = "BtnTrocarNome"
        Me.BtnTrocarNome.TabStop = False
        Me.ToolTipBaloon.SetToolTip(Me.BtnTrocarNome, resources.GetString("BtnTrocarNome.ToolTip"))
        Me.BtnTrocarNome.UseVisualStyleBackColor = True
        '
        'BtnLocalizar
        '
        Me.BtnLocalizar.Image = My.Resources.Resources.view
        resources.ApplyResources(Me.BtnLocalizar, "BtnLocalizar")
        Me.BtnLocalizar.Name = "BtnLocalizar"
        Me.BtnLocalizar.TabStop = False
        Me.ToolTipBaloon.SetToolTip(Me.BtnLocalizar, resources.GetString("BtnLocalizar.ToolTip"))
        Me.BtnLocalizar.UseVisualStyleBackColor = True
        '
        'TxtNome
        '
        resources.ApplyResources(Me.TxtNome, "TxtNome")
        Me.TxtNome.Name = "TxtNome"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.TxtUF)
        Me.TabPage2.Controls.Add(Me.TxtObservacoes)
        Me.TabPage2.Controls.Add(Me.Label14)
        Me.TabPage2.Controls.Add(Me.TxtSite)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Controls.Add(Me.TxtBairro)
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Controls.Add(Me.TxtCEP)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.TxtCidade)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.TxtNumero)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.TxtEndereco)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.BtnAbrirSite)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TxtUF
        '
        Me.TxtUF.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        resources.ApplyResources(Me.TxtUF, "TxtUF")
        Me.TxtUF.Name = "TxtUF"
        '
        'TxtObservacoes
        '
        Me.TxtObservacoes.AcceptsReturn = True
        Me.TxtObservacoes.AcceptsTab = True
        resources.ApplyResources(Me.TxtObservacoes, "TxtObservacoes")
        Me.TxtObservacoes.Name = "TxtObservacoes"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'TxtSite
        '
        resources.ApplyResources(Me.TxtSite, "TxtSite")
        Me.TxtSite.Name = "TxtSite"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'TxtBairro
        '
        resources.ApplyResources(Me.TxtBairro, "TxtBairro")
        Me.TxtBairro.Name = "TxtBairro"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'TxtCEP
        '
        resources.ApplyResources(Me.TxtCEP, "TxtCEP")
        Me.TxtCEP.Name = "TxtCEP"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'TxtCidade
        '
        resources.ApplyResources(Me.TxtCidade, "TxtCidade")
        Me.TxtCidade.Name = "TxtCidade"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'TxtNumero
        '
        resources.ApplyResources(Me.TxtNumero, "TxtNumero")
        Me.TxtNumero.Name = "TxtNumero"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'TxtEndereco
        '
        resources.ApplyResources(Me.TxtEndereco, "TxtEndereco")
        Me.TxtEndereco.Name = "TxtEndereco"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'BtnAbrirSite
        '
        Me.BtnAbrirSite.Image = My.Resources.Resources.earth_view
        resources.ApplyResources(Me.BtnAbrirSite, "BtnAbrirSite")
        Me.BtnAbrirSite.Name = "BtnAbrirSite"
        Me.BtnAbrirSite.TabStop = False
        Me.ToolTipBaloon.SetToolTip(Me.BtnAbrirSite, resources.GetString("BtnAbrirSite.ToolTip"))
        Me.BtnAbrirSite.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.LblVoltar)
        Me.TabPage3.Controls.Add(Me.LblEscolherItem)
        Me.TabPage3.Controls.Add(Me.CmbLocalizar)
        Me.TabPage3.Controls.Add(Me.LstResultados)
        Me.TabPage3.Controls.Add(Me.BtnPesquisar)
        Me.TabPage3.Controls.Add(Me.TxtLocalizar)
        Me.TabPage3.Controls.Add(Me.Label15)
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'LblVoltar
        '
        resources.ApplyResources(Me.LblVoltar, "LblVoltar")
        Me.LblVoltar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblVoltar.ForeColor = System.Drawing.Color.Blue
        Me.LblVoltar.Name = "LblVoltar"
        Me.LblVoltar.TabStop = True
        '
        'LblEscolherItem
        '
        resources.ApplyResources(Me.LblEscolherItem, "LblEscolherItem")
        Me.LblEscolherItem.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblEscolherItem.ForeColor = System.Drawing.Color.Blue
        Me.LblEscolherItem.Name = "LblEscolherItem"
        Me.LblEscolherItem.TabStop = True
        '
        'CmbLocalizar
        '
        Me.CmbLocalizar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbLocalizar.FormattingEnabled = True
        resources.ApplyResources(Me.CmbLocalizar, "CmbLocalizar")
        Me.CmbLocalizar.Name = "CmbLocalizar"
        '
        'LstResultados
        '
        Me.LstResultados.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader6})
        Me.LstResultados.FullRowSelect = True
        Me.LstResultados.GridLines = True
        Me.LstResultados.HideSelection = False
        resources.ApplyResources(Me.LstResultados, "LstResultados")
        Me.LstResultados.Name = "LstResultados"
        Me.LstResultados.UseCompatibleStateImageBehavior = False
        Me.LstResultados.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        resources.ApplyResources(Me.ColumnHeader3, "ColumnHeader3")
        '
        'ColumnHeader4
        '
        resources.ApplyResources(Me.ColumnHeader4, "ColumnHeader4")
        '
        'ColumnHeader6
        '
        resources.ApplyResources(Me.ColumnHeader6, "ColumnHeader6")
        '
        'BtnPesquisar
        '
        resources.ApplyResources(Me.BtnPesquisar, "BtnPesquisar")
        Me.BtnPesquisar.Name = "BtnPesquisar"
        Me.BtnPesquisar.UseVisualStyleBackColor = True
        '
        'TxtLocalizar
        '
        resources.ApplyResources(Me.TxtLocalizar, "TxtLocalizar")
        Me.TxtLocalizar.Name = "TxtLocalizar"
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LblStatus})
        resources.ApplyResources(Me.StatusStrip, "StatusStrip")
        Me.StatusStrip.Name = "StatusStrip"
        '
        'LblStatus
        '
        Me.LblStatus.Name = "LblStatus"
        resources.ApplyResources(Me.LblStatus, "LblStatus")
        '
        'BtnExcluir
        '
        resources.ApplyResources(Me.BtnExcluir, "BtnExcluir")
        Me.BtnExcluir.Name = "BtnExcluir"
        Me.BtnExcluir.UseVisualStyleBackColor = True
        '
        'BtnConfirmar
        '
        resources.ApplyResources(Me.BtnConfirmar, "BtnConfirmar")
        Me.BtnConfirmar.Name = "BtnConfirmar"
        Me.BtnConfirmar.UseVisualStyleBackColor = True
        '
        'BtnCancelar
        '
        resources.ApplyResources(Me.BtnCancelar, "BtnCancelar")
        Me.BtnCancelar.Name = "BtnCancelar"
        Me.BtnCancelar.UseVisualStyleBackColor = True
        '
        'BtnFechar
        '
        resources.ApplyResources(Me.BtnFechar, "BtnFechar")
        Me.BtnFechar.Name = "BtnFechar"
        Me.BtnFechar.UseVisualStyleBackColor = True
        '
        'ToolTipBaloon
        '
        Me.ToolTipBaloon.IsBalloon = True
        Me.ToolTipBaloon.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTipBaloon.ToolTipTitle = "Informações"
        '
        'FrmContatos
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.BtnExcluir)
        Me.Controls.Add(Me.BtnConfirmar)
        Me.Controls.Add(Me.BtnCancelar)
        Me.Controls.Add(Me.BtnFechar)
        Me.Controls.Add(Me.Telas)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "FrmContatos"
        Me.Telas.ResumeLayout(False)
        Me.TabPagePrincipal.ResumeLayout(False)
        Me.TabPagePrincipal.PerformLayout()
        Me.PanelLimites.ResumeLayout(False)
        CType(Me.PicFoto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Telas As System.Windows.Forms.TabControl
    Friend WithEvents TabPagePrincipal As System.Windows.Forms.TabPage
    Friend WithEvents BtnAdicionar As System.Windows.Forms.Button
    Friend WithEvents BtnRemover As System.Windows.Forms.Button
    Friend WithEvents LstTelefones As System.Windows.Forms.ListView
    Friend WithEvents BtnTrocarNome As System.Windows.Forms.Button
    Friend WithEvents BtnLocalizar As System.Windows.Forms.Button
    Friend WithEvents TxtNome As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents LblVoltar As System.Windows.Forms.Label
    Friend WithEvents LblEscolherItem As System.Windows.Forms.Label
    Friend WithEvents CmbLocalizar As System.Windows.Forms.ComboBox
    Friend WithEvents LstResultados As System.Windows.Forms.ListView
    Friend WithEvents BtnPesquisar As System.Windows.Forms.Button
    Friend WithEvents TxtLocalizar As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TxtCNPJCPF As System.Windows.Forms.TextBox
    Friend WithEvents LblCNPJCPF As System.Windows.Forms.Label
    Friend WithEvents TxtIERG As System.Windows.Forms.TextBox
    Friend WithEvents LblIERG As System.Windows.Forms.Label
    Friend WithEvents CmbTipo As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtDataNascimento As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BtnTelefoneUp As System.Windows.Forms.Button
    Friend WithEvents BtnTelefoneDown As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents CmbCategoria As System.Windows.Forms.ComboBox
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents LblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents BtnExcluir As System.Windows.Forms.Button
    Friend WithEvents BtnConfirmar As System.Windows.Forms.Button
    Friend WithEvents BtnCancelar As System.Windows.Forms.Button
    Friend WithEvents BtnFechar As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TxtObservacoes As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents BtnAbrirSite As System.Windows.Forms.Button
    Friend WithEvents TxtSite As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtBairro As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtCEP As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtCidade As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtNumero As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtEndereco As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents LblProcurarFoto As System.Windows.Forms.Label
    Friend WithEvents LblLimparFoto As System.Windows.Forms.Label
    Friend WithEvents ToolTipBaloon As System.Windows.Forms.ToolTip
    Friend WithEvents PanelLimites As System.Windows.Forms.Panel
    Friend WithEvents PicFoto As System.Windows.Forms.PictureBox
    Friend WithEvents TxtUF As System.Windows.Forms.TextBox
    Friend WithEvents LblPressione As System.Windows.Forms.Label
    Friend WithEvents ChkCNPJCPF As System.Windows.Forms.CheckBox
    Friend WithEvents ChkIERG As System.Windows.Forms.CheckBox
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader

End Class
