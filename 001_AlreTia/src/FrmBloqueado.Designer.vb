<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBloqueado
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBloqueado))
        Me.LblEsqueceu = New System.Windows.Forms.Label
        Me.LblRedefinir = New System.Windows.Forms.Label
        Me.PanelControls = New System.Windows.Forms.Panel
        Me.BtnConfirmar = New System.Windows.Forms.Button
        Me.BtnSair = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.LblVoltar = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.LblEmail = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.BtnEnviarEmail = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.TxtCodigo = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Panel0 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.LblLembrete = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.TxtPassaporte = New System.Windows.Forms.TextBox
        Me.Banner = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.PanelControls.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel0.SuspendLayout()
        Me.Banner.SuspendLayout()
        Me.SuspendLayout()
        '
        'LblEsqueceu
        '
        resources.ApplyResources(Me.LblEsqueceu, "LblEsqueceu")
        Me.LblEsqueceu.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblEsqueceu.ForeColor = System.Drawing.Color.RoyalBlue
        Me.LblEsqueceu.Name = "LblEsqueceu"
        '
        'LblRedefinir
        '
        resources.ApplyResources(Me.LblRedefinir, "LblRedefinir")
        Me.LblRedefinir.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblRedefinir.ForeColor = System.Drawing.Color.RoyalBlue
        Me.LblRedefinir.Name = "LblRedefinir"
        '
        'PanelControls
        '
        Me.PanelControls.BackColor = System.Drawing.SystemColors.Control
        Me.PanelControls.Controls.Add(Me.BtnConfirmar)
        Me.PanelControls.Controls.Add(Me.BtnSair)
        Me.PanelControls.Controls.Add(Me.LblEsqueceu)
        Me.PanelControls.Controls.Add(Me.LblRedefinir)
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
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.LblVoltar)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.LblEmail)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.BtnEnviarEmail)
        Me.Panel1.Controls.Add(Me.TxtCodigo)
        Me.Panel1.Controls.Add(Me.Label4)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'LblVoltar
        '
        resources.ApplyResources(Me.LblVoltar, "LblVoltar")
        Me.LblVoltar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblVoltar.ForeColor = System.Drawing.Color.RoyalBlue
        Me.LblVoltar.Name = "LblVoltar"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'LblEmail
        '
        resources.ApplyResources(Me.LblEmail, "LblEmail")
        Me.LblEmail.Name = "LblEmail"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'BtnEnviarEmail
        '
        Me.BtnEnviarEmail.Image = My.Resources.Resources.mail
        resources.ApplyResources(Me.BtnEnviarEmail, "BtnEnviarEmail")
        Me.BtnEnviarEmail.Name = "BtnEnviarEmail"
        Me.BtnEnviarEmail.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'TxtCodigo
        '
        Me.TxtCodigo.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCodigo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        resources.ApplyResources(Me.TxtCodigo, "TxtCodigo")
        Me.TxtCodigo.Name = "TxtCodigo"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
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
        Me.Banner.BackgroundImage = My.Resources.Resources.locked
        resources.ApplyResources(Me.Banner, "Banner")
        Me.Banner.Controls.Add(Me.Label2)
        Me.Banner.Controls.Add(Me.Label1)
        Me.Banner.Name = "Banner"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Name = "Label1"
        '
        'FrmBloqueado
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!)
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.PanelControls)
        Me.Controls.Add(Me.Banner)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel0)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "FrmBloqueado"
        Me.PanelControls.ResumeLayout(False)
        Me.PanelControls.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel0.ResumeLayout(False)
        Me.Panel0.PerformLayout()
        Me.Banner.ResumeLayout(False)
        Me.Banner.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Banner As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LblEsqueceu As System.Windows.Forms.Label
    Friend WithEvents LblRedefinir As System.Windows.Forms.Label
    Friend WithEvents PanelControls As System.Windows.Forms.Panel
    Friend WithEvents BtnConfirmar As System.Windows.Forms.Button
    Friend WithEvents BtnSair As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents BtnEnviarEmail As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LblEmail As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents LblVoltar As System.Windows.Forms.Label
    Friend WithEvents Panel0 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LblLembrete As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtPassaporte As System.Windows.Forms.TextBox
End Class
