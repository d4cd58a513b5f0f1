<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmImprimir
    Inherits System.Windows.Forms.Form

    'Fichier Form écrasé pour dispose pour nettoyer la liste des composants.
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

    'Nécessaire au Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmImprimir))
        Me.PanelControls = New System.Windows.Forms.Panel()
        Me.BtnImpressora = New System.Windows.Forms.Button()
        Me.BtnSair = New System.Windows.Forms.Button()
        Me.BtnVideo = New System.Windows.Forms.Button()
        Me.LstCategorias = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadRelatorioCategorias = New System.Windows.Forms.RadioButton()
        Me.RadSelecionados = New System.Windows.Forms.RadioButton()
        Me.RadAniversariantes = New System.Windows.Forms.RadioButton()
        Me.RadOrdemAlfabetica = New System.Windows.Forms.RadioButton()
        Me.RadCategorias = New System.Windows.Forms.RadioButton()
        Me.CmbMes = New System.Windows.Forms.ComboBox()
        Me.GrpOptions = New System.Windows.Forms.GroupBox()
        Me.RadDetalhado = New System.Windows.Forms.RadioButton()
        Me.RadBasico = New System.Windows.Forms.RadioButton()
        Me.LblMes = New System.Windows.Forms.Label()
        Me.PrintDialog = New System.Windows.Forms.PrintDialog()
        Me.BtnConfigurarPagina = New System.Windows.Forms.Button()
        Me.Banner = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PageSetupDialog = New System.Windows.Forms.PageSetupDialog()
        Me.PanelControls.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GrpOptions.SuspendLayout()
        Me.Banner.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelControls
        '
        resources.ApplyResources(Me.PanelControls, "PanelControls")
        Me.PanelControls.BackColor = System.Drawing.SystemColors.Control
        Me.PanelControls.Controls.Add(Me.BtnImpressora)
        Me.PanelControls.Controls.Add(Me.BtnSair)
        Me.PanelControls.Controls.Add(Me.BtnVideo)
        Me.PanelControls.Name = "PanelControls"
        '
        'BtnImpressora
        '
        resources.ApplyResources(Me.BtnImpressora, "BtnImpressora")
        Me.BtnImpressora.Image = My.Resources.Resources.printer
        Me.BtnImpressora.Name = "BtnImpressora"
        Me.BtnImpressora.UseVisualStyleBackColor = True
        '
        'BtnSair
        '
        resources.ApplyResources(Me.BtnSair, "BtnSair")
        Me.BtnSair.Image = My.Resources.Resources._exit
        Me.BtnSair.Name = "BtnSair"
        Me.BtnSair.UseVisualStyleBackColor = True
        '
        'BtnVideo
        '
        resources.ApplyResources(Me.BtnVideo, "BtnVideo")
        Me.BtnVideo.Image = My.Resources.Resources.tv
        Me.BtnVideo.Name = "BtnVideo"
        Me.BtnVideo.UseVisualStyleBackColor = True
        '
        'LstCategorias
        '
        resources.ApplyResources(Me.LstCategorias, "LstCategorias")
        Me.LstCategorias.CheckBoxes = True
        Me.LstCategorias.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.LstCategorias.FullRowSelect = True
        Me.LstCategorias.Name = "LstCategorias"
        Me.LstCategorias.UseCompatibleStateImageBehavior = False
        Me.LstCategorias.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        resources.ApplyResources(Me.ColumnHeader1, "ColumnHeader1")
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.RadRelatorioCategorias)
        Me.GroupBox1.Controls.Add(Me.RadSelecionados)
        Me.GroupBox1.Controls.Add(Me.RadAniversariantes)
        Me.GroupBox1.Controls.Add(Me.RadOrdemAlfabetica)
        Me.GroupBox1.Controls.Add(Me.RadCategorias)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'RadRelatorioCategorias
        '
        resources.ApplyResources(Me.RadRelatorioCategorias, "RadRelatorioCategorias")
        Me.RadRelatorioCategorias.BackColor = System.Drawing.Color.White
        Me.RadRelatorioCategorias.Name = "RadRelatorioCategorias"
        Me.RadRelatorioCategorias.TabStop = True
        Me.RadRelatorioCategorias.UseVisualStyleBackColor = False
        '
        'RadSelecionados
        '
        resources.ApplyResources(Me.RadSelecionados, "RadSelecionados")
        Me.RadSelecionados.Name = "RadSelecionados"
        Me.RadSelecionados.UseVisualStyleBackColor = True
        '
        'RadAniversariantes
        '
        resources.ApplyResources(Me.RadAniversariantes, "RadAniversariantes")
        Me.RadAniversariantes.BackColor = System.Drawing.Color.White
        Me.RadAniversariantes.Name = "RadAniversariantes"
        Me.RadAniversariantes.TabStop = True
        Me.RadAniversariantes.UseVisualStyleBackColor = False
        '
        'RadOrdemAlfabetica
        '
        resources.ApplyResources(Me.RadOrdemAlfabetica, "RadOrdemAlfabetica")
        Me.RadOrdemAlfabetica.BackColor = System.Drawing.Color.White
        Me.RadOrdemAlfabetica.Checked = True
        Me.RadOrdemAlfabetica.Name = "RadOrdemAlfabetica"
        Me.RadOrdemAlfabetica.TabStop = True
        Me.RadOrdemAlfabetica.UseVisualStyleBackColor = False
        '
        'RadCategorias
        '
        resources.ApplyResources(Me.RadCategorias, "RadCategorias")
        Me.RadCategorias.Name = "RadCategorias"
        Me.RadCategorias.TabStop = True
        Me.RadCategorias.UseVisualStyleBackColor = True
        '
        'CmbMes
        '
        resources.ApplyResources(Me.CmbMes, "CmbMes")
        Me.CmbMes.BackColor = System.Drawing.Color.White
        Me.CmbMes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbMes.FormattingEnabled = True
        Me.CmbMes.Name = "CmbMes"
        '
        'GrpOptions
        '
        resources.ApplyResources(Me.GrpOptions, "GrpOptions")
        Me.GrpOptions.Controls.Add(Me.RadDetalhado)
        Me.GrpOptions.Controls.Add(Me.RadBasico)
        Me.GrpOptions.Name = "GrpOptions"
        Me.GrpOptions.TabStop = False
        '
        'RadDetalhado
        '
        resources.ApplyResources(Me.RadDetalhado, "RadDetalhado")
        Me.RadDetalhado.Name = "RadDetalhado"
        Me.RadDetalhado.UseVisualStyleBackColor = True
        '
        'RadBasico
        '
        resources.ApplyResources(Me.RadBasico, "RadBasico")
        Me.RadBasico.Checked = True
        Me.RadBasico.Name = "RadBasico"
        Me.RadBasico.TabStop = True
        Me.RadBasico.UseVisualStyleBackColor = True
        '
        'LblMes
        '
        resources.ApplyResources(Me.LblMes, "LblMes")
        Me.LblMes.ForeColor = System.Drawing.Color.Gray
        Me.LblMes.Name = "LblMes"
        '
        'PrintDialog
        '
        Me.PrintDialog.UseEXDialog = True
        '
        'BtnConfigurarPagina
        '
        resources.ApplyResources(Me.BtnConfigurarPagina, "BtnConfigurarPagina")
        Me.BtnConfigurarPagina.Image = My.Resources.Resources.printer_preferences
        Me.BtnConfigurarPagina.Name = "BtnConfigurarPagina"
        Me.BtnConfigurarPagina.UseVisualStyleBackColor = True
        '
        'Banner
        '
        resources.ApplyResources(Me.Banner, "Banner")
        Me.Banner.BackColor = System.Drawing.Color.SteelBlue
        Me.Banner.BackgroundImage = My.Resources.Resources.header_print
        Me.Banner.Controls.Add(Me.Label4)
        Me.Banner.Name = "Banner"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Name = "Label4"
        '
        'PageSetupDialog
        '
        '
        'FrmImprimir
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.BtnConfigurarPagina)
        Me.Controls.Add(Me.CmbMes)
        Me.Controls.Add(Me.GrpOptions)
        Me.Controls.Add(Me.LblMes)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.LstCategorias)
        Me.Controls.Add(Me.Banner)
        Me.Controls.Add(Me.PanelControls)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "FrmImprimir"
        Me.PanelControls.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GrpOptions.ResumeLayout(False)
        Me.GrpOptions.PerformLayout()
        Me.Banner.ResumeLayout(False)
        Me.Banner.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtnSair As System.Windows.Forms.Button
    Friend WithEvents BtnImpressora As System.Windows.Forms.Button
    Friend WithEvents BtnVideo As System.Windows.Forms.Button
    Friend WithEvents PanelControls As System.Windows.Forms.Panel
    Friend WithEvents Banner As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LstCategorias As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadRelatorioCategorias As System.Windows.Forms.RadioButton
    Friend WithEvents RadSelecionados As System.Windows.Forms.RadioButton
    Friend WithEvents RadAniversariantes As System.Windows.Forms.RadioButton
    Friend WithEvents RadOrdemAlfabetica As System.Windows.Forms.RadioButton
    Friend WithEvents RadCategorias As System.Windows.Forms.RadioButton
    Friend WithEvents GrpOptions As System.Windows.Forms.GroupBox
    Friend WithEvents CmbMes As System.Windows.Forms.ComboBox
    Friend WithEvents RadDetalhado As System.Windows.Forms.RadioButton
    Friend WithEvents RadBasico As System.Windows.Forms.RadioButton
    Friend WithEvents LblMes As System.Windows.Forms.Label
    Friend WithEvents PrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents BtnConfigurarPagina As System.Windows.Forms.Button
    Friend WithEvents PageSetupDialog As System.Windows.Forms.PageSetupDialog
End Class
