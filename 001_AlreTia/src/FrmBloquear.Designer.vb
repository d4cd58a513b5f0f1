<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBloquear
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBloquear))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PanelBanner = New System.Windows.Forms.Panel()
        Me.PanelControls = New System.Windows.Forms.Panel()
        Me.BtnAnterior = New System.Windows.Forms.Button()
        Me.BtnProximo = New System.Windows.Forms.Button()
        Me.BtnCancelar = New System.Windows.Forms.Button()
        Me.Page1 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtConfirmarPassaporte = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtPassaporte = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Page2 = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtConfirmarEmail = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtEmail = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtLembrete = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Page0 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadExcluir = New System.Windows.Forms.RadioButton()
        Me.RadRedefinir = New System.Windows.Forms.RadioButton()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtPassaporteAtual = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Page3 = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.PanelControls.SuspendLayout()
        Me.Page1.SuspendLayout()
        Me.Page2.SuspendLayout()
        Me.Page0.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Page3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'PanelBanner
        '
        Me.PanelBanner.BackgroundImage = My.Resources.Resources.Wizard_Lock
        resources.ApplyResources(Me.PanelBanner, "PanelBanner")
        Me.PanelBanner.Name = "PanelBanner"
        '
        'PanelControls
        '
        Me.PanelControls.BackColor = System.Drawing.SystemColors.Control
        Me.PanelControls.Controls.Add(Me.BtnAnterior)
        Me.PanelControls.Controls.Add(Me.BtnProximo)
        Me.PanelControls.Controls.Add(Me.BtnCancelar)
        resources.ApplyResources(Me.PanelControls, "PanelControls")
        Me.PanelControls.Name = "PanelControls"
        '
        'BtnAnterior
        '
        resources.ApplyResources(Me.BtnAnterior, "BtnAnterior")
        Me.BtnAnterior.Name = "BtnAnterior"
        Me.BtnAnterior.UseVisualStyleBackColor = True
        '
        'BtnProximo
        '
        resources.ApplyResources(Me.BtnProximo, "BtnProximo")
        Me.BtnProximo.Name = "BtnProximo"
        Me.BtnProximo.UseVisualStyleBackColor = True
        '
        'BtnCancelar
        '
        resources.ApplyResources(Me.BtnCancelar, "BtnCancelar")
        Me.BtnCancelar.Name = "BtnCancelar"
        Me.BtnCancelar.UseVisualStyleBackColor = True
        '
        'Page1
        '
        Me.Page1.Controls.Add(Me.Label5)
        Me.Page1.Controls.Add(Me.Label4)
        Me.Page1.Controls.Add(Me.TxtConfirmarPassaporte)
        Me.Page1.Controls.Add(Me.Label3)
        Me.Page1.Controls.Add(Me.TxtPassaporte)
        Me.Page1.Controls.Add(Me.Label2)
        Me.Page1.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.Page1, "Page1")
        Me.Page1.Name = "Page1"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'TxtConfirmarPassaporte
        '
        Me.TxtConfirmarPassaporte.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(255, Byte), Integer))
        resources.ApplyResources(Me.TxtConfirmarPassaporte, "TxtConfirmarPassaporte")
        Me.TxtConfirmarPassaporte.Name = "TxtConfirmarPassaporte"
        Me.TxtConfirmarPassaporte.UseSystemPasswordChar = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'TxtPassaporte
        '
        Me.TxtPassaporte.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(255, Byte), Integer))
        resources.ApplyResources(Me.TxtPassaporte, "TxtPassaporte")
        Me.TxtPassaporte.Name = "TxtPassaporte"
        Me.TxtPassaporte.UseSystemPasswordChar = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Page2
        '
        Me.Page2.Controls.Add(Me.Label11)
        Me.Page2.Controls.Add(Me.TxtConfirmarEmail)
        Me.Page2.Controls.Add(Me.Label6)
        Me.Page2.Controls.Add(Me.Label7)
        Me.Page2.Controls.Add(Me.TxtEmail)
        Me.Page2.Controls.Add(Me.Label8)
        Me.Page2.Controls.Add(Me.TxtLembrete)
        Me.Page2.Controls.Add(Me.Label9)
        Me.Page2.Controls.Add(Me.Label10)
        resources.ApplyResources(Me.Page2, "Page2")
        Me.Page2.Name = "Page2"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'TxtConfirmarEmail
        '
        Me.TxtConfirmarEmail.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtConfirmarEmail.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        resources.ApplyResources(Me.TxtConfirmarEmail, "TxtConfirmarEmail")
        Me.TxtConfirmarEmail.Name = "TxtConfirmarEmail"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'TxtEmail
        '
        Me.TxtEmail.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtEmail.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        resources.ApplyResources(Me.TxtEmail, "TxtEmail")
        Me.TxtEmail.Name = "TxtEmail"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'TxtLembrete
        '
        Me.TxtLembrete.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLembrete.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        resources.ApplyResources(Me.TxtLembrete, "TxtLembrete")
        Me.TxtLembrete.Name = "TxtLembrete"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'Page0
        '
        Me.Page0.Controls.Add(Me.GroupBox1)
        Me.Page0.Controls.Add(Me.Label12)
        Me.Page0.Controls.Add(Me.TxtPassaporteAtual)
        Me.Page0.Controls.Add(Me.Label15)
        Me.Page0.Controls.Add(Me.Label16)
        Me.Page0.Controls.Add(Me.Label14)
        resources.ApplyResources(Me.Page0, "Page0")
        Me.Page0.Name = "Page0"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadExcluir)
        Me.GroupBox1.Controls.Add(Me.RadRedefinir)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'RadExcluir
        '
        resources.ApplyResources(Me.RadExcluir, "RadExcluir")
        Me.RadExcluir.Name = "RadExcluir"
        Me.RadExcluir.UseVisualStyleBackColor = True
        '
        'RadRedefinir
        '
        resources.ApplyResources(Me.RadRedefinir, "RadRedefinir")
        Me.RadRedefinir.Checked = True
        Me.RadRedefinir.Name = "RadRedefinir"
        Me.RadRedefinir.TabStop = True
        Me.RadRedefinir.UseVisualStyleBackColor = True
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'TxtPassaporteAtual
        '
        Me.TxtPassaporteAtual.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(255, Byte), Integer))
        resources.ApplyResources(Me.TxtPassaporteAtual, "TxtPassaporteAtual")
        Me.TxtPassaporteAtual.Name = "TxtPassaporteAtual"
        Me.TxtPassaporteAtual.UseSystemPasswordChar = True
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'Page3
        '
        Me.Page3.Controls.Add(Me.Label13)
        Me.Page3.Controls.Add(Me.Label18)
        Me.Page3.Controls.Add(Me.Label19)
        resources.ApplyResources(Me.Page3, "Page3")
        Me.Page3.Name = "Page3"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.Name = "Label19"
        '
        'FrmBloquear
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.PanelBanner)
        Me.Controls.Add(Me.PanelControls)
        Me.Controls.Add(Me.Page1)
        Me.Controls.Add(Me.Page3)
        Me.Controls.Add(Me.Page0)
        Me.Controls.Add(Me.Page2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "FrmBloquear"
        Me.PanelControls.ResumeLayout(False)
        Me.Page1.ResumeLayout(False)
        Me.Page1.PerformLayout()
        Me.Page2.ResumeLayout(False)
        Me.Page2.PerformLayout()
        Me.Page0.ResumeLayout(False)
        Me.Page0.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Page3.ResumeLayout(False)
        Me.Page3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PanelBanner As System.Windows.Forms.Panel
    Friend WithEvents PanelControls As System.Windows.Forms.Panel
    Friend WithEvents BtnProximo As System.Windows.Forms.Button
    Friend WithEvents BtnCancelar As System.Windows.Forms.Button
    Friend WithEvents Page1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtPassaporte As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtConfirmarPassaporte As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Page2 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtLembrete As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents BtnAnterior As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtConfirmarEmail As System.Windows.Forms.TextBox
    Friend WithEvents Page0 As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TxtPassaporteAtual As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadExcluir As System.Windows.Forms.RadioButton
    Friend WithEvents RadRedefinir As System.Windows.Forms.RadioButton
    Friend WithEvents Page3 As System.Windows.Forms.Panel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
End Class
