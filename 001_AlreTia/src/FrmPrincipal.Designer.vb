<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPrincipal
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPrincipal))
        Me.Background = New System.Windows.Forms.Panel()
        Me.StatusBar = New System.Windows.Forms.Panel()
        Me.Separator1 = New System.Windows.Forms.PictureBox()
        Me.Separator2 = New System.Windows.Forms.PictureBox()
        Me.LblCopyright = New System.Windows.Forms.Label()
        Me.LblVersao = New System.Windows.Forms.Label()
        Me.LblSistema = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LblDataAniversariantes = New System.Windows.Forms.Label()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.PanelPesquisar = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PicPesquisar = New System.Windows.Forms.PictureBox()
        Me.LblDigite = New System.Windows.Forms.Label()
        Me.TxtPesquisar = New System.Windows.Forms.TextBox()
        Me.CmbCategorias = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ContatosMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.VisualizarContatoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExcluirContatoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Calendar = New AlreTia.MyCalendar()
        Me.BtnDataAniversariantes = New AlreTia.MyPictureBox(Me.components)
        Me.ButtonsTop = New AlreTia.RegionButton(Me.components)
        Me.PanelLetras = New AlreTia.DoubleBufferedPanel()
        Me.LblOutros = New System.Windows.Forms.Label()
        Me.LblZ = New System.Windows.Forms.Label()
        Me.LblY = New System.Windows.Forms.Label()
        Me.LblX = New System.Windows.Forms.Label()
        Me.LblW = New System.Windows.Forms.Label()
        Me.LblV = New System.Windows.Forms.Label()
        Me.LblU = New System.Windows.Forms.Label()
        Me.LblT = New System.Windows.Forms.Label()
        Me.LblS = New System.Windows.Forms.Label()
        Me.LblR = New System.Windows.Forms.Label()
        Me.LblQ = New System.Windows.Forms.Label()
        Me.LblP = New System.Windows.Forms.Label()
        Me.LblO = New System.Windows.Forms.Label()
        Me.LblN = New System.Windows.Forms.Label()
        Me.LblM = New System.Windows.Forms.Label()
        Me.LblL = New System.Windows.Forms.Label()
        Me.LblK = New System.Windows.Forms.Label()
        Me.LblJ = New System.Windows.Forms.Label()
        Me.LblI = New System.Windows.Forms.Label()
        Me.LblH = New System.Windows.Forms.Label()
        Me.LblG = New System.Windows.Forms.Label()
        Me.LblF = New System.Windows.Forms.Label()
        Me.LblE = New System.Windows.Forms.Label()
        Me.LblD = New System.Windows.Forms.Label()
        Me.LblC = New System.Windows.Forms.Label()
        Me.LblB = New System.Windows.Forms.Label()
        Me.LblA = New System.Windows.Forms.Label()
        Me.LstContatos = New AlreTia.DoubleBufferedListBox()
        Me.ButtonsBottom = New AlreTia.RegionButton(Me.components)
        Me.BtnSair = New AlreTia.MyPictureBox(Me.components)
        Me.BtnSobre = New AlreTia.MyPictureBox(Me.components)
        Me.BtnBloquear = New AlreTia.MyPictureBox(Me.components)
        Me.BtnOpcoes = New AlreTia.MyPictureBox(Me.components)
        Me.BtnContatos = New AlreTia.MyPictureBox(Me.components)
        Me.BtnCategorias = New AlreTia.MyPictureBox(Me.components)
        Me.Background.SuspendLayout()
        Me.StatusBar.SuspendLayout()
        CType(Me.Separator1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Separator2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelTop.SuspendLayout()
        Me.PanelPesquisar.SuspendLayout()
        CType(Me.PicPesquisar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContatosMenuStrip.SuspendLayout()
        CType(Me.BtnDataAniversariantes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ButtonsTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelLetras.SuspendLayout()
        CType(Me.ButtonsBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnSair, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnSobre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnBloquear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnOpcoes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnContatos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnCategorias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Background
        '
        Me.Background.BackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.Background.BackgroundImage = My.Resources.Resources.background
        Me.Background.Controls.Add(Me.Calendar)
        Me.Background.Controls.Add(Me.StatusBar)
        Me.Background.Controls.Add(Me.Panel2)
        Me.Background.Controls.Add(Me.Panel1)
        Me.Background.Controls.Add(Me.LblDataAniversariantes)
        Me.Background.Controls.Add(Me.BtnDataAniversariantes)
        Me.Background.Controls.Add(Me.ButtonsTop)
        Me.Background.Controls.Add(Me.PanelTop)
        Me.Background.Controls.Add(Me.PanelLetras)
        Me.Background.Controls.Add(Me.ButtonsBottom)
        Me.Background.Controls.Add(Me.BtnSair)
        Me.Background.Controls.Add(Me.BtnSobre)
        Me.Background.Controls.Add(Me.BtnBloquear)
        Me.Background.Controls.Add(Me.BtnOpcoes)
        Me.Background.Controls.Add(Me.BtnContatos)
        Me.Background.Controls.Add(Me.BtnCategorias)
        resources.ApplyResources(Me.Background, "Background")
        Me.Background.Name = "Background"
        '
        'StatusBar
        '
        Me.StatusBar.BackgroundImage = My.Resources.Images.status_bar
        resources.ApplyResources(Me.StatusBar, "StatusBar")
        Me.StatusBar.Controls.Add(Me.Separator1)
        Me.StatusBar.Controls.Add(Me.Separator2)
        Me.StatusBar.Controls.Add(Me.LblCopyright)
        Me.StatusBar.Controls.Add(Me.LblVersao)
        Me.StatusBar.Controls.Add(Me.LblSistema)
        Me.StatusBar.Name = "StatusBar"
        '
        'Separator1
        '
        Me.Separator1.Image = My.Resources.Images.separator
        resources.ApplyResources(Me.Separator1, "Separator1")
        Me.Separator1.Name = "Separator1"
        Me.Separator1.TabStop = False
        '
        'Separator2
        '
        Me.Separator2.Image = My.Resources.Images.separator
        resources.ApplyResources(Me.Separator2, "Separator2")
        Me.Separator2.Name = "Separator2"
        Me.Separator2.TabStop = False
        '
        'LblCopyright
        '
        Me.LblCopyright.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.LblCopyright, "LblCopyright")
        Me.LblCopyright.ForeColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(75, Byte), Integer))
        Me.LblCopyright.Name = "LblCopyright"
        '
        'LblVersao
        '
        Me.LblVersao.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.LblVersao, "LblVersao")
        Me.LblVersao.ForeColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(75, Byte), Integer))
        Me.LblVersao.Name = "LblVersao"
        '
        'LblSistema
        '
        Me.LblSistema.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.LblSistema, "LblSistema")
        Me.LblSistema.ForeColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(75, Byte), Integer))
        Me.LblSistema.Name = "LblSistema"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.BackgroundImage = My.Resources.Images.background_letras_top
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BackgroundImage = My.Resources.Images.background_letras_bottom
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'LblDataAniversariantes
        '
        resources.ApplyResources(Me.LblDataAniversariantes, "LblDataAniversariantes")
        Me.LblDataAniversariantes.BackColor = System.Drawing.Color.Transparent
        Me.LblDataAniversariantes.ForeColor = System.Drawing.Color.FromArgb(CType(CType(72, Byte), Integer), CType(CType(137, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LblDataAniversariantes.Name = "LblDataAniversariantes"
        '
        'PanelTop
        '
        Me.PanelTop.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PanelTop.Controls.Add(Me.PanelPesquisar)
        Me.PanelTop.Controls.Add(Me.CmbCategorias)
        Me.PanelTop.Controls.Add(Me.Label2)
        resources.ApplyResources(Me.PanelTop, "PanelTop")
        Me.PanelTop.Name = "PanelTop"
        '
        'PanelPesquisar
        '
        Me.PanelPesquisar.BackColor = System.Drawing.Color.White
        Me.PanelPesquisar.Controls.Add(Me.Label1)
        Me.PanelPesquisar.Controls.Add(Me.PicPesquisar)
        Me.PanelPesquisar.Controls.Add(Me.LblDigite)
        Me.PanelPesquisar.Controls.Add(Me.TxtPesquisar)
        resources.ApplyResources(Me.PanelPesquisar, "PanelPesquisar")
        Me.PanelPesquisar.Name = "PanelPesquisar"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.Label1.Name = "Label1"
        '
        'PicPesquisar
        '
        Me.PicPesquisar.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.PicPesquisar, "PicPesquisar")
        Me.PicPesquisar.Name = "PicPesquisar"
        Me.PicPesquisar.TabStop = False
        '
        'LblDigite
        '
        Me.LblDigite.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.LblDigite, "LblDigite")
        Me.LblDigite.ForeColor = System.Drawing.Color.DarkGray
        Me.LblDigite.Name = "LblDigite"
        '
        'TxtPesquisar
        '
        Me.TxtPesquisar.BackColor = System.Drawing.Color.White
        Me.TxtPesquisar.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.TxtPesquisar, "TxtPesquisar")
        Me.TxtPesquisar.Name = "TxtPesquisar"
        '
        'CmbCategorias
        '
        resources.ApplyResources(Me.CmbCategorias, "CmbCategorias")
        Me.CmbCategorias.BackColor = System.Drawing.SystemColors.Window
        Me.CmbCategorias.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbCategorias.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCategorias.FormattingEnabled = True
        Me.CmbCategorias.Name = "CmbCategorias"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.Label2.Name = "Label2"
        '
        'ContatosMenuStrip
        '
        Me.ContatosMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VisualizarContatoToolStripMenuItem, Me.ToolStripSeparator2, Me.ExcluirContatoToolStripMenuItem})
        Me.ContatosMenuStrip.Name = "ContatosMenuStrip"
        resources.ApplyResources(Me.ContatosMenuStrip, "ContatosMenuStrip")
        '
        'VisualizarContatoToolStripMenuItem
        '
        Me.VisualizarContatoToolStripMenuItem.Image = My.Resources.Resources.businessman_view
        Me.VisualizarContatoToolStripMenuItem.Name = "VisualizarContatoToolStripMenuItem"
        resources.ApplyResources(Me.VisualizarContatoToolStripMenuItem, "VisualizarContatoToolStripMenuItem")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'ExcluirContatoToolStripMenuItem
        '
        Me.ExcluirContatoToolStripMenuItem.Image = My.Resources.Resources.businessman_delete
        Me.ExcluirContatoToolStripMenuItem.Name = "ExcluirContatoToolStripMenuItem"
        resources.ApplyResources(Me.ExcluirContatoToolStripMenuItem, "ExcluirContatoToolStripMenuItem")
        '
        'Calendar
        '
        resources.ApplyResources(Me.Calendar, "Calendar")
        Me.Calendar.Name = "Calendar"
        '
        'BtnDataAniversariantes
        '
        Me.BtnDataAniversariantes.BackColor = System.Drawing.Color.Transparent
        Me.BtnDataAniversariantes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnDataAniversariantes.Image = My.Resources.Resources.small_button
        Me.BtnDataAniversariantes.ImageDefault = My.Resources.Resources.small_button
        Me.BtnDataAniversariantes.ImageOnFocus = My.Resources.Resources.small_button_focus
        resources.ApplyResources(Me.BtnDataAniversariantes, "BtnDataAniversariantes")
        Me.BtnDataAniversariantes.Name = "BtnDataAniversariantes"
        Me.BtnDataAniversariantes.TabStop = False
        '
        'ButtonsTop
        '
        Me.ButtonsTop.BackColor = System.Drawing.Color.Transparent
        Me.ButtonsTop.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonsTop.FocusOnMouseMove = False
        Me.ButtonsTop.Image = My.Resources.Images.buttons_top_normal
        Me.ButtonsTop.ImageDefault = My.Resources.Images.buttons_top_normal
        resources.ApplyResources(Me.ButtonsTop, "ButtonsTop")
        Me.ButtonsTop.Name = "ButtonsTop"
        Me.ButtonsTop.SelectedRegion = Nothing
        Me.ButtonsTop.SelectOnClick = False
        Me.ButtonsTop.TabStop = False
        '
        'PanelLetras
        '
        Me.PanelLetras.BackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(216, Byte), Integer))
        resources.ApplyResources(Me.PanelLetras, "PanelLetras")
        Me.PanelLetras.Controls.Add(Me.LblOutros)
        Me.PanelLetras.Controls.Add(Me.LblZ)
        Me.PanelLetras.Controls.Add(Me.LblY)
        Me.PanelLetras.Controls.Add(Me.LblX)
        Me.PanelLetras.Controls.Add(Me.LblW)
        Me.PanelLetras.Controls.Add(Me.LblV)
        Me.PanelLetras.Controls.Add(Me.LblU)
        Me.PanelLetras.Controls.Add(Me.LblT)
        Me.PanelLetras.Controls.Add(Me.LblS)
        Me.PanelLetras.Controls.Add(Me.LblR)
        Me.PanelLetras.Controls.Add(Me.LblQ)
        Me.PanelLetras.Controls.Add(Me.LblP)
        Me.PanelLetras.Controls.Add(Me.LblO)
        Me.PanelLetras.Controls.Add(Me.LblN)
        Me.PanelLetras.Controls.Add(Me.LblM)
        Me.PanelLetras.Controls.Add(Me.LblL)
        Me.PanelLetras.Controls.Add(Me.LblK)
        Me.PanelLetras.Controls.Add(Me.LblJ)
        Me.PanelLetras.Controls.Add(Me.LblI)
        Me.PanelLetras.Controls.Add(Me.LblH)
        Me.PanelLetras.Controls.Add(Me.LblG)
        Me.PanelLetras.Controls.Add(Me.LblF)
        Me.PanelLetras.Controls.Add(Me.LblE)
        Me.PanelLetras.Controls.Add(Me.LblD)
        Me.PanelLetras.Controls.Add(Me.LblC)
        Me.PanelLetras.Controls.Add(Me.LblB)
        Me.PanelLetras.Controls.Add(Me.LblA)
        Me.PanelLetras.Controls.Add(Me.LstContatos)
        Me.PanelLetras.Name = "PanelLetras"
        '
        'LblOutros
        '
        Me.LblOutros.BackColor = System.Drawing.Color.Transparent
        Me.LblOutros.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.LblOutros, "LblOutros")
        Me.LblOutros.ForeColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.LblOutros.Name = "LblOutros"
        '
        'LblZ
        '
        Me.LblZ.BackColor = System.Drawing.Color.Transparent
        Me.LblZ.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.LblZ, "LblZ")
        Me.LblZ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.LblZ.Name = "LblZ"
        '
        'LblY
        '
        Me.LblY.BackColor = System.Drawing.Color.Transparent
        Me.LblY.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.LblY, "LblY")
        Me.LblY.ForeColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.LblY.Name = "LblY"
        '
        'LblX
        '
        Me.LblX.BackColor = System.Drawing.Color.Transparent
        Me.LblX.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.LblX, "LblX")
        Me.LblX.ForeColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.LblX.Name = "LblX"
        '
        'LblW
        '
        Me.LblW.BackColor = System.Drawing.Color.Transparent
        Me.LblW.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.LblW, "LblW")
        Me.LblW.ForeColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.LblW.Name = "LblW"
        '
        'LblV
        '
        Me.LblV.BackColor = System.Drawing.Color.Transparent
        Me.LblV.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.LblV, "LblV")
        Me.LblV.ForeColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.LblV.Name = "LblV"
        '
        'LblU
        '
        Me.LblU.BackColor = System.Drawing.Color.Transparent
        Me.LblU.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.LblU, "LblU")
        Me.LblU.ForeColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.LblU.Name = "LblU"
        '
        'LblT
        '
        Me.LblT.BackColor = System.Drawing.Color.Transparent
        Me.LblT.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.LblT, "LblT")
        Me.LblT.ForeColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.LblT.Name = "LblT"
        '
        'LblS
        '
        Me.LblS.BackColor = System.Drawing.Color.Transparent
        Me.LblS.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.LblS, "LblS")
        Me.LblS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.LblS.Name = "LblS"
        '
        'LblR
        '
        Me.LblR.BackColor = System.Drawing.Color.Transparent
        Me.LblR.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.LblR, "LblR")
        Me.LblR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.LblR.Name = "LblR"
        '
        'LblQ
        '
        Me.LblQ.BackColor = System.Drawing.Color.Transparent
        Me.LblQ.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.LblQ, "LblQ")
        Me.LblQ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.LblQ.Name = "LblQ"
        '
        'LblP
        '
        Me.LblP.BackColor = System.Drawing.Color.Transparent
        Me.LblP.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.LblP, "LblP")
        Me.LblP.ForeColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.LblP.Name = "LblP"
        '
        'LblO
        '
        Me.LblO.BackColor = System.Drawing.Color.Transparent
        Me.LblO.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.LblO, "LblO")
        Me.LblO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.LblO.Name = "LblO"
        '
        'LblN
        '
        Me.LblN.BackColor = System.Drawing.Color.Transparent
        Me.LblN.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.LblN, "LblN")
        Me.LblN.ForeColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.LblN.Name = "LblN"
        '
        'LblM
        '
        Me.LblM.BackColor = System.Drawing.Color.Transparent
        Me.LblM.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.LblM, "LblM")
        Me.LblM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.LblM.Name = "LblM"
        '
        'LblL
        '
        Me.LblL.BackColor = System.Drawing.Color.Transparent
        Me.LblL.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.LblL, "LblL")
        Me.LblL.ForeColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.LblL.Name = "LblL"
        '
        'LblK
        '
        Me.LblK.BackColor = System.Drawing.Color.Transparent
        Me.LblK.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.LblK, "LblK")
        Me.LblK.ForeColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.LblK.Name = "LblK"
        '
        'LblJ
        '
        Me.LblJ.BackColor = System.Drawing.Color.Transparent
        Me.LblJ.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.LblJ, "LblJ")
        Me.LblJ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.LblJ.Name = "LblJ"
        '
        'LblI
        '
        Me.LblI.BackColor = System.Drawing.Color.Transparent
        Me.LblI.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.LblI, "LblI")
        Me.LblI.ForeColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.LblI.Name = "LblI"
        '
        'LblH
        '
        Me.LblH.BackColor = System.Drawing.Color.Transparent
        Me.LblH.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.LblH, "LblH")
        Me.LblH.ForeColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.LblH.Name = "LblH"
        '
        'LblG
        '
        Me.LblG.BackColor = System.Drawing.Color.Transparent
        Me.LblG.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.LblG, "LblG")
        Me.LblG.ForeColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.LblG.Name = "LblG"
        '
        'LblF
        '
        Me.LblF.BackColor = System.Drawing.Color.Transparent
        Me.LblF.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.LblF, "LblF")
        Me.LblF.ForeColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.LblF.Name = "LblF"
        '
        'LblE
        '
        Me.LblE.BackColor = System.Drawing.Color.Transparent
        Me.LblE.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.LblE, "LblE")
        Me.LblE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.LblE.Name = "LblE"
        '
        'LblD
        '
        Me.LblD.BackColor = System.Drawing.Color.Transparent
        Me.LblD.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.LblD, "LblD")
        Me.LblD.ForeColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.LblD.Name = "LblD"
        '
        'LblC
        '
        Me.LblC.BackColor = System.Drawing.Color.Transparent
        Me.LblC.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.LblC, "LblC")
        Me.LblC.ForeColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.LblC.Name = "LblC"
        '
        'LblB
        '
        Me.LblB.BackColor = System.Drawing.Color.Transparent
        Me.LblB.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.LblB, "LblB")
        Me.LblB.ForeColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.LblB.Name = "LblB"
        '
        'LblA
        '
        Me.LblA.BackColor = System.Drawing.Color.Transparent
        Me.LblA.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.LblA, "LblA")
        Me.LblA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.LblA.Name = "LblA"
        '
        'LstContatos
        '
        Me.LstContatos.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        resources.ApplyResources(Me.LstContatos, "LstContatos")
        Me.LstContatos.FormattingEnabled = True
        Me.LstContatos.Name = "LstContatos"
        Me.LstContatos.Style = AlreTia.DoubleBufferedListBox.eStyle.NORMAL
        '
        'ButtonsBottom
        '
        Me.ButtonsBottom.BackColor = System.Drawing.Color.Transparent
        Me.ButtonsBottom.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonsBottom.FocusOnMouseMove = False
        Me.ButtonsBottom.Image = My.Resources.Images.buttons_bottom_normal
        Me.ButtonsBottom.ImageDefault = My.Resources.Images.buttons_bottom_normal
        resources.ApplyResources(Me.ButtonsBottom, "ButtonsBottom")
        Me.ButtonsBottom.Name = "ButtonsBottom"
        Me.ButtonsBottom.SelectedRegion = Nothing
        Me.ButtonsBottom.SelectOnClick = False
        Me.ButtonsBottom.TabStop = False
        '
        'BtnSair
        '
        Me.BtnSair.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnSair.Image = My.Resources.Images.sair
        Me.BtnSair.ImageDefault = My.Resources.Images.sair
        Me.BtnSair.ImageOnFocus = My.Resources.Images.sair_focus
        resources.ApplyResources(Me.BtnSair, "BtnSair")
        Me.BtnSair.Name = "BtnSair"
        Me.BtnSair.TabStop = False
        '
        'BtnSobre
        '
        Me.BtnSobre.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnSobre.Image = My.Resources.Images.sobre
        Me.BtnSobre.ImageDefault = My.Resources.Images.sobre
        Me.BtnSobre.ImageOnFocus = My.Resources.Images.sobre_focus
        resources.ApplyResources(Me.BtnSobre, "BtnSobre")
        Me.BtnSobre.Name = "BtnSobre"
        Me.BtnSobre.TabStop = False
        '
        'BtnBloquear
        '
        Me.BtnBloquear.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnBloquear.Image = My.Resources.Images.bloquear
        Me.BtnBloquear.ImageDefault = My.Resources.Images.bloquear
        Me.BtnBloquear.ImageOnFocus = My.Resources.Images.bloquear_focus
        resources.ApplyResources(Me.BtnBloquear, "BtnBloquear")
        Me.BtnBloquear.Name = "BtnBloquear"
        Me.BtnBloquear.TabStop = False
        '
        'BtnOpcoes
        '
        Me.BtnOpcoes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnOpcoes.Image = My.Resources.Images.opcoes
        Me.BtnOpcoes.ImageDefault = My.Resources.Images.opcoes
        Me.BtnOpcoes.ImageOnFocus = My.Resources.Images.opcoes_focus
        resources.ApplyResources(Me.BtnOpcoes, "BtnOpcoes")
        Me.BtnOpcoes.Name = "BtnOpcoes"
        Me.BtnOpcoes.TabStop = False
        '
        'BtnContatos
        '
        Me.BtnContatos.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnContatos.Image = My.Resources.Images.contatos
        Me.BtnContatos.ImageDefault = My.Resources.Images.contatos
        Me.BtnContatos.ImageOnFocus = My.Resources.Images.contatos_focus
        resources.ApplyResources(Me.BtnContatos, "BtnContatos")
        Me.BtnContatos.Name = "BtnContatos"
        Me.BtnContatos.TabStop = False
        '
        'BtnCategorias
        '
        Me.BtnCategorias.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnCategorias.Image = My.Resources.Images.categorias
        Me.BtnCategorias.ImageDefault = My.Resources.Images.categorias
        Me.BtnCategorias.ImageOnFocus = My.Resources.Images.categorias_focus
        resources.ApplyResources(Me.BtnCategorias, "BtnCategorias")
        Me.BtnCategorias.Name = "BtnCategorias"
        Me.BtnCategorias.TabStop = False
        '
        'FrmPrincipal
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BackgroundImage = My.Resources.Resources.background
        Me.Controls.Add(Me.Background)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "FrmPrincipal"
        Me.Background.ResumeLayout(False)
        Me.StatusBar.ResumeLayout(False)
        Me.StatusBar.PerformLayout()
        CType(Me.Separator1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Separator2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelTop.ResumeLayout(False)
        Me.PanelTop.PerformLayout()
        Me.PanelPesquisar.ResumeLayout(False)
        Me.PanelPesquisar.PerformLayout()
        CType(Me.PicPesquisar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContatosMenuStrip.ResumeLayout(False)
        CType(Me.BtnDataAniversariantes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ButtonsTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelLetras.ResumeLayout(False)
        CType(Me.ButtonsBottom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnSair, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnSobre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnBloquear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnOpcoes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnContatos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnCategorias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Background As System.Windows.Forms.Panel
    Friend WithEvents ButtonsBottom As RegionButton
    Friend WithEvents BtnSair As MyPictureBox
    Friend WithEvents BtnSobre As MyPictureBox
    Friend WithEvents BtnBloquear As MyPictureBox
    Friend WithEvents BtnOpcoes As MyPictureBox
    Friend WithEvents BtnContatos As MyPictureBox
    Friend WithEvents BtnCategorias As MyPictureBox
    Friend WithEvents LblA As System.Windows.Forms.Label
    Friend WithEvents LblB As System.Windows.Forms.Label
    Friend WithEvents LblOutros As System.Windows.Forms.Label
    Friend WithEvents LblZ As System.Windows.Forms.Label
    Friend WithEvents LblY As System.Windows.Forms.Label
    Friend WithEvents LblX As System.Windows.Forms.Label
    Friend WithEvents LblW As System.Windows.Forms.Label
    Friend WithEvents LblV As System.Windows.Forms.Label
    Friend WithEvents LblU As System.Windows.Forms.Label
    Friend WithEvents LblT As System.Windows.Forms.Label
    Friend WithEvents LblS As System.Windows.Forms.Label
    Friend WithEvents LblR As System.Windows.Forms.Label
    Friend WithEvents LblQ As System.Windows.Forms.Label
    Friend WithEvents LblP As System.Windows.Forms.Label
    Friend WithEvents LblO As System.Windows.Forms.Label
    Friend WithEvents LblN As System.Windows.Forms.Label
    Friend WithEvents LblM As System.Windows.Forms.Label
    Friend WithEvents LblL As System.Windows.Forms.Label
    Friend WithEvents LblK As System.Windows.Forms.Label
    Friend WithEvents LblJ As System.Windows.Forms.Label
    Friend WithEvents LblI As System.Windows.Forms.Label
    Friend WithEvents LblH As System.Windows.Forms.Label
    Friend WithEvents LblG As System.Windows.Forms.Label
    Friend WithEvents LblF As System.Windows.Forms.Label
    Friend WithEvents LblE As System.Windows.Forms.Label
    Friend WithEvents LblD As System.Windows.Forms.Label
    Friend WithEvents LblC As System.Windows.Forms.Label
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents CmbCategorias As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ButtonsTop As RegionButton
    Friend WithEvents PicPesquisar As System.Windows.Forms.PictureBox
    Friend WithEvents BtnDataAniversariantes As MyPictureBox
    Friend WithEvents LblDataAniversariantes As System.Windows.Forms.Label
    Friend WithEvents PanelPesquisar As System.Windows.Forms.Panel
    Friend WithEvents LblDigite As System.Windows.Forms.Label
    Friend WithEvents TxtPesquisar As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Calendar As MyCalendar
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ContatosMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents VisualizarContatoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExcluirContatoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusBar As System.Windows.Forms.Panel
    Friend WithEvents Separator2 As System.Windows.Forms.PictureBox
    Friend WithEvents LblSistema As System.Windows.Forms.Label
    Friend WithEvents LblCopyright As System.Windows.Forms.Label
    Friend WithEvents LblVersao As System.Windows.Forms.Label
    Friend WithEvents Separator1 As System.Windows.Forms.PictureBox
    Friend WithEvents PanelLetras As DoubleBufferedPanel
    Friend WithEvents LstContatos As DoubleBufferedListBox
End Class
