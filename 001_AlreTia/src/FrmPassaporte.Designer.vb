<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPassaporte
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
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPassaporte))
        Me.PanelControls = New System.Windows.Forms.Panel()
        Me.BtnConfirmar = New System.Windows.Forms.Button()
        Me.BtnSair = New System.Windows.Forms.Button()
        Me.Panel0 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LblLembrete = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtPassaporte = New System.Windows.Forms.TextBox()
        Me.Banner = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PanelControls.SuspendLayout()
        Me.Panel0.SuspendLayout()
        Me.Banner.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelControls
        '
        Me.PanelControls.BackColor = System.Drawing.SystemColors.Control
        Me.PanelControls.Controls.Add(Me.BtnConfirmar)
        Me.PanelControls.Controls.Add(Me.BtnSair)
        resources.ApplyResources(Me.PanelControls, "PanelControls")
        Me.PanelControls.Name = "PanelControls"
        '
        'BtnConfirmar
        '
        resources.ApplyResources(Me.BtnConfirmar, "BtnConfirmar")
        Me.BtnConfirmar.Name = "BtnConfirmar"
        Me.BtnConfirmar.UseVisualStyleBackColor = True
        '
        'BtnSair
        '
        resources.ApplyResources(Me.BtnSair, "BtnSair")
        Me.BtnSair.Name = "BtnSair"
        Me.BtnSair.UseVisualStyleBackColor = True
        '
        'Panel0
        '
        Me.Panel0.Controls.Add(Me.Label3)
        Me.Panel0.Controls.Add(Me.LblLembrete)
        Me.Panel0.Controls.Add(Me.Label6)
        Me.Panel0.Controls.Add(Me.TxtPassaporte)
        resources.ApplyResources(Me.Panel0, "Panel0")
        Me.Panel0.Name = "Panel0"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'LblLembrete
        '
        resources.ApplyResources(Me.LblLembrete, "LblLembrete")
        Me.LblLembrete.Name = "LblLembrete"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'TxtPassaporte
        '
        Me.TxtPassaporte.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(255, Byte), Integer))
        resources.ApplyResources(Me.TxtPassaporte, "TxtPassaporte")
        Me.TxtPassaporte.Name = "TxtPassaporte"
        Me.TxtPassaporte.UseSystemPasswordChar = True
        '
        'Banner
        '
        Me.Banner.BackColor = System.Drawing.Color.White
        Me.Banner.BackgroundImage = My.Resources.Resources.header_passport
        resources.ApplyResources(Me.Banner, "Banner")
        Me.Banner.Controls.Add(Me.Label1)
        Me.Banner.Name = "Banner"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Name = "Label1"
        '
        'FrmPassaporte
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.PanelControls)
        Me.Controls.Add(Me.Banner)
        Me.Controls.Add(Me.Panel0)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "FrmPassaporte"
        Me.PanelControls.ResumeLayout(False)
        Me.Panel0.ResumeLayout(False)
        Me.Panel0.PerformLayout()
        Me.Banner.ResumeLayout(False)
        Me.Banner.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Banner As System.Windows.Forms.Panel
    Friend WithEvents PanelControls As System.Windows.Forms.Panel
    Friend WithEvents BtnConfirmar As System.Windows.Forms.Button
    Friend WithEvents BtnSair As System.Windows.Forms.Button
    Friend WithEvents Panel0 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LblLembrete As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtPassaporte As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
