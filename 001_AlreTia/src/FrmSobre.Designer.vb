<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSobre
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSobre))
        Me.PanelControls = New System.Windows.Forms.Panel()
        Me.BtnFechar = New System.Windows.Forms.Button()
        Me.PanelBanner = New System.Windows.Forms.Panel()
        Me.LblVersao = New System.Windows.Forms.Label()
        Me.LblNome = New System.Windows.Forms.Label()
        Me.LblCopyright = New System.Windows.Forms.Label()
        Me.LblTituloRegistro = New System.Windows.Forms.Label()
        Me.LblRegistrado = New System.Windows.Forms.Label()
        Me.LblTituloSite = New System.Windows.Forms.Label()
        Me.LblTituloEmail = New System.Windows.Forms.Label()
        Me.LblSite = New System.Windows.Forms.LinkLabel()
        Me.LblEmail = New System.Windows.Forms.LinkLabel()
        Me.PanelControls.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelControls
        '
        Me.PanelControls.BackColor = System.Drawing.SystemColors.Control
        Me.PanelControls.Controls.Add(Me.BtnFechar)
        resources.ApplyResources(Me.PanelControls, "PanelControls")
        Me.PanelControls.Name = "PanelControls"
        '
        'BtnFechar
        '
        resources.ApplyResources(Me.BtnFechar, "BtnFechar")
        Me.BtnFechar.Name = "BtnFechar"
        Me.BtnFechar.UseVisualStyleBackColor = True
        '
        'PanelBanner
        '
        Me.PanelBanner.BackgroundImage = My.Resources.Resources.about
        resources.ApplyResources(Me.PanelBanner, "PanelBanner")
        Me.PanelBanner.Name = "PanelBanner"
        '
        'LblVersao
        '
        resources.ApplyResources(Me.LblVersao, "LblVersao")
        Me.LblVersao.Name = "LblVersao"
        '
        'LblNome
        '
        resources.ApplyResources(Me.LblNome, "LblNome")
        Me.LblNome.Name = "LblNome"
        '
        'LblCopyright
        '
        resources.ApplyResources(Me.LblCopyright, "LblCopyright")
        Me.LblCopyright.Name = "LblCopyright"
        '
        'LblTituloRegistro
        '
        resources.ApplyResources(Me.LblTituloRegistro, "LblTituloRegistro")
        Me.LblTituloRegistro.Name = "LblTituloRegistro"
        '
        'LblRegistrado
        '
        resources.ApplyResources(Me.LblRegistrado, "LblRegistrado")
        Me.LblRegistrado.Name = "LblRegistrado"
        '
        'LblTituloSite
        '
        resources.ApplyResources(Me.LblTituloSite, "LblTituloSite")
        Me.LblTituloSite.Name = "LblTituloSite"
        '
        'LblTituloEmail
        '
        resources.ApplyResources(Me.LblTituloEmail, "LblTituloEmail")
        Me.LblTituloEmail.Name = "LblTituloEmail"
        '
        'LblSite
        '
        resources.ApplyResources(Me.LblSite, "LblSite")
        Me.LblSite.LinkColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(62, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.LblSite.Name = "LblSite"
        Me.LblSite.TabStop = True
        Me.LblSite.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(62, Byte), Integer), CType(CType(152, Byte), Integer))
        '
        'LblEmail
        '
        resources.ApplyResources(Me.LblEmail, "LblEmail")
        Me.LblEmail.LinkColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(62, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.LblEmail.Name = "LblEmail"
        Me.LblEmail.TabStop = True
        Me.LblEmail.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(62, Byte), Integer), CType(CType(152, Byte), Integer))
        '
        'FrmSobre
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.LblEmail)
        Me.Controls.Add(Me.LblSite)
        Me.Controls.Add(Me.LblTituloEmail)
        Me.Controls.Add(Me.LblTituloSite)
        Me.Controls.Add(Me.LblRegistrado)
        Me.Controls.Add(Me.LblTituloRegistro)
        Me.Controls.Add(Me.LblCopyright)
        Me.Controls.Add(Me.LblVersao)
        Me.Controls.Add(Me.LblNome)
        Me.Controls.Add(Me.PanelBanner)
        Me.Controls.Add(Me.PanelControls)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "FrmSobre"
        Me.PanelControls.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PanelControls As System.Windows.Forms.Panel
    Friend WithEvents BtnFechar As System.Windows.Forms.Button
    Friend WithEvents PanelBanner As System.Windows.Forms.Panel
    Friend WithEvents LblVersao As System.Windows.Forms.Label
    Friend WithEvents LblNome As System.Windows.Forms.Label
    Friend WithEvents LblCopyright As System.Windows.Forms.Label
    Friend WithEvents LblTituloRegistro As System.Windows.Forms.Label
    Friend WithEvents LblRegistrado As System.Windows.Forms.Label
    Friend WithEvents LblTituloSite As System.Windows.Forms.Label
    Friend WithEvents LblTituloEmail As System.Windows.Forms.Label
    Friend WithEvents LblSite As System.Windows.Forms.LinkLabel
    Friend WithEvents LblEmail As System.Windows.Forms.LinkLabel
End Class
