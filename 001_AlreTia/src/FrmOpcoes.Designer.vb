<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOpcoes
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmOpcoes))
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtCaminho = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.RadPadrao = New System.Windows.Forms.RadioButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BtnAbrirPasta = New System.Windows.Forms.Button()
        Me.BtnProcurar = New System.Windows.Forms.Button()
        Me.RadDinamica = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PanelControls = New System.Windows.Forms.Panel()
        Me.BtnRestaurar = New System.Windows.Forms.Button()
        Me.BtnConfirmar = New System.Windows.Forms.Button()
        Me.BtnCancelar = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.RadSimples = New System.Windows.Forms.RadioButton()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.LstIdiomas = New System.Windows.Forms.ListBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PanelBanner = New System.Windows.Forms.Panel()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.PanelControls.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        Me.ToolTip1.SetToolTip(Me.Label8, resources.GetString("Label8.ToolTip"))
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label5.Name = "Label5"
        Me.ToolTip1.SetToolTip(Me.Label5, resources.GetString("Label5.ToolTip"))
        '
        'TxtCaminho
        '
        resources.ApplyResources(Me.TxtCaminho, "TxtCaminho")
        Me.TxtCaminho.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCaminho.Name = "TxtCaminho"
        Me.ToolTip1.SetToolTip(Me.TxtCaminho, resources.GetString("TxtCaminho.ToolTip"))
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        Me.ToolTip1.SetToolTip(Me.Label6, resources.GetString("Label6.ToolTip"))
        '
        'RadPadrao
        '
        resources.ApplyResources(Me.RadPadrao, "RadPadrao")
        Me.RadPadrao.Checked = True
        Me.RadPadrao.Name = "RadPadrao"
        Me.RadPadrao.TabStop = True
        Me.ToolTip1.SetToolTip(Me.RadPadrao, resources.GetString("RadPadrao.ToolTip"))
        Me.RadPadrao.UseVisualStyleBackColor = True
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Name = "Label7"
        Me.ToolTip1.SetToolTip(Me.Label7, resources.GetString("Label7.ToolTip"))
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "Informações"
        '
        'BtnAbrirPasta
        '
        resources.ApplyResources(Me.BtnAbrirPasta, "BtnAbrirPasta")
        Me.BtnAbrirPasta.Image = Global.AlreTia.My.Resources.Resources.folder_16x16
        Me.BtnAbrirPasta.Name = "BtnAbrirPasta"
        Me.BtnAbrirPasta.TabStop = False
        Me.ToolTip1.SetToolTip(Me.BtnAbrirPasta, resources.GetString("BtnAbrirPasta.ToolTip"))
        Me.BtnAbrirPasta.UseVisualStyleBackColor = True
        '
        'BtnProcurar
        '
        resources.ApplyResources(Me.BtnProcurar, "BtnProcurar")
        Me.BtnProcurar.Name = "BtnProcurar"
        Me.ToolTip1.SetToolTip(Me.BtnProcurar, resources.GetString("BtnProcurar.ToolTip"))
        Me.BtnProcurar.UseVisualStyleBackColor = True
        '
        'RadDinamica
        '
        resources.ApplyResources(Me.RadDinamica, "RadDinamica")
        Me.RadDinamica.BackColor = System.Drawing.Color.White
        Me.RadDinamica.Name = "RadDinamica"
        Me.RadDinamica.TabStop = True
        Me.ToolTip1.SetToolTip(Me.RadDinamica, resources.GetString("RadDinamica.ToolTip"))
        Me.RadDinamica.UseVisualStyleBackColor = False
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label2.Name = "Label2"
        Me.ToolTip1.SetToolTip(Me.Label2, resources.GetString("Label2.ToolTip"))
        '
        'PanelControls
        '
        resources.ApplyResources(Me.PanelControls, "PanelControls")
        Me.PanelControls.BackColor = System.Drawing.SystemColors.Control
        Me.PanelControls.Controls.Add(Me.BtnRestaurar)
        Me.PanelControls.Controls.Add(Me.BtnConfirmar)
        Me.PanelControls.Controls.Add(Me.BtnCancelar)
        Me.PanelControls.Name = "PanelControls"
        Me.ToolTip1.SetToolTip(Me.PanelControls, resources.GetString("PanelControls.ToolTip"))
        '
        'BtnRestaurar
        '
        resources.ApplyResources(Me.BtnRestaurar, "BtnRestaurar")
        Me.BtnRestaurar.Name = "BtnRestaurar"
        Me.ToolTip1.SetToolTip(Me.BtnRestaurar, resources.GetString("BtnRestaurar.ToolTip"))
        Me.BtnRestaurar.UseVisualStyleBackColor = True
        '
        'BtnConfirmar
        '
        resources.ApplyResources(Me.BtnConfirmar, "BtnConfirmar")
        Me.BtnConfirmar.Name = "BtnConfirmar"
        Me.ToolTip1.SetToolTip(Me.BtnConfirmar, resources.GetString("BtnConfirmar.ToolTip"))
        Me.BtnConfirmar.UseVisualStyleBackColor = True
        '
        'BtnCancelar
        '
        resources.ApplyResources(Me.BtnCancelar, "BtnCancelar")
        Me.BtnCancelar.Name = "BtnCancelar"
        Me.ToolTip1.SetToolTip(Me.BtnCancelar, resources.GetString("BtnCancelar.ToolTip"))
        Me.BtnCancelar.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.RadPadrao)
        Me.Panel1.Name = "Panel1"
        Me.ToolTip1.SetToolTip(Me.Panel1, resources.GetString("Panel1.ToolTip"))
        '
        'Panel2
        '
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.RadDinamica)
        Me.Panel2.Name = "Panel2"
        Me.ToolTip1.SetToolTip(Me.Panel2, resources.GetString("Panel2.ToolTip"))
        '
        'RadSimples
        '
        resources.ApplyResources(Me.RadSimples, "RadSimples")
        Me.RadSimples.Name = "RadSimples"
        Me.RadSimples.TabStop = True
        Me.ToolTip1.SetToolTip(Me.RadSimples, resources.GetString("RadSimples.ToolTip"))
        Me.RadSimples.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.RadSimples)
        Me.Panel3.Name = "Panel3"
        Me.ToolTip1.SetToolTip(Me.Panel3, resources.GetString("Panel3.ToolTip"))
        '
        'LstIdiomas
        '
        resources.ApplyResources(Me.LstIdiomas, "LstIdiomas")
        Me.LstIdiomas.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.LstIdiomas.FormattingEnabled = True
        Me.LstIdiomas.Name = "LstIdiomas"
        Me.ToolTip1.SetToolTip(Me.LstIdiomas, resources.GetString("LstIdiomas.ToolTip"))
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label4.Name = "Label4"
        Me.ToolTip1.SetToolTip(Me.Label4, resources.GetString("Label4.ToolTip"))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.ToolTip1.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
        '
        'PanelBanner
        '
        resources.ApplyResources(Me.PanelBanner, "PanelBanner")
        Me.PanelBanner.BackgroundImage = Global.AlreTia.My.Resources.Resources.Wizard_BD
        Me.PanelBanner.Name = "PanelBanner"
        Me.ToolTip1.SetToolTip(Me.PanelBanner, resources.GetString("PanelBanner.ToolTip"))
        '
        'OpenFileDialog
        '
        resources.ApplyResources(Me.OpenFileDialog, "OpenFileDialog")
        '
        'FrmOpcoes
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.LstIdiomas.Font = New System.Drawing.Font("Tahoma", 8.25!)
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TxtCaminho)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.PanelControls)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.BtnAbrirPasta)
        Me.Controls.Add(Me.LstIdiomas)
        Me.Controls.Add(Me.BtnProcurar)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PanelBanner)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmOpcoes"
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.PanelControls.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtCaminho As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents RadPadrao As System.Windows.Forms.RadioButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents RadDinamica As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PanelControls As System.Windows.Forms.Panel
    Friend WithEvents BtnRestaurar As System.Windows.Forms.Button
    Friend WithEvents BtnConfirmar As System.Windows.Forms.Button
    Friend WithEvents BtnCancelar As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents RadSimples As System.Windows.Forms.RadioButton
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents BtnAbrirPasta As System.Windows.Forms.Button
    Friend WithEvents LstIdiomas As System.Windows.Forms.ListBox
    Friend WithEvents BtnProcurar As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PanelBanner As System.Windows.Forms.Panel

End Class
