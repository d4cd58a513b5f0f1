<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCategorias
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCategorias))
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.LblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.LstResultados = New System.Windows.Forms.ListView()
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.LblVoltar = New System.Windows.Forms.Label()
        Me.LblEscolherItem = New System.Windows.Forms.Label()
        Me.BtnPesquisar = New System.Windows.Forms.Button()
        Me.TxtLocalizar = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.RadInativo = New System.Windows.Forms.RadioButton()
        Me.BtnExcluir = New System.Windows.Forms.Button()
        Me.BtnConfirmar = New System.Windows.Forms.Button()
        Me.BtnCancelar = New System.Windows.Forms.Button()
        Me.BtnFechar = New System.Windows.Forms.Button()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.CmbCor = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LblPressione = New System.Windows.Forms.Label()
        Me.BtnTrocarCodigo = New System.Windows.Forms.Button()
        Me.BtnLocalizar = New System.Windows.Forms.Button()
        Me.RadAtivo = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtDescricao = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtCodigo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Telas = New System.Windows.Forms.TabControl()
        Me.ToolTipBaloon = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabPage2.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Telas.SuspendLayout()
        Me.SuspendLayout()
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
        'ColumnHeader1
        '
        resources.ApplyResources(Me.ColumnHeader1, "ColumnHeader1")
        '
        'LstResultados
        '
        Me.LstResultados.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.LstResultados.FullRowSelect = True
        Me.LstResultados.GridLines = True
        Me.LstResultados.HideSelection = False
        resources.ApplyResources(Me.LstResultados, "LstResultados")
        Me.LstResultados.Name = "LstResultados"
        Me.LstResultados.UseCompatibleStateImageBehavior = False
        Me.LstResultados.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        resources.ApplyResources(Me.ColumnHeader2, "ColumnHeader2")
        '
        'ColumnHeader3
        '
        resources.ApplyResources(Me.ColumnHeader3, "ColumnHeader3")
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.LblVoltar)
        Me.TabPage2.Controls.Add(Me.LblEscolherItem)
        Me.TabPage2.Controls.Add(Me.LstResultados)
        Me.TabPage2.Controls.Add(Me.BtnPesquisar)
        Me.TabPage2.Controls.Add(Me.TxtLocalizar)
        Me.TabPage2.Controls.Add(Me.Label4)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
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
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'RadInativo
        '
        resources.ApplyResources(Me.RadInativo, "RadInativo")
        Me.RadInativo.Name = "RadInativo"
        Me.RadInativo.TabStop = True
        Me.RadInativo.UseVisualStyleBackColor = True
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
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.CmbCor)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.LblPressione)
        Me.TabPage1.Controls.Add(Me.BtnTrocarCodigo)
        Me.TabPage1.Controls.Add(Me.BtnLocalizar)
        Me.TabPage1.Controls.Add(Me.RadInativo)
        Me.TabPage1.Controls.Add(Me.RadAtivo)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.TxtDescricao)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.TxtCodigo)
        Me.TabPage1.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'CmbCor
        '
        Me.CmbCor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbCor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCor.FormattingEnabled = True
        resources.ApplyResources(Me.CmbCor, "CmbCor")
        Me.CmbCor.Name = "CmbCor"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'LblPressione
        '
        resources.ApplyResources(Me.LblPressione, "LblPressione")
        Me.LblPressione.Name = "LblPressione"
        '
        'BtnTrocarCodigo
        '
        Me.BtnTrocarCodigo.Image = My.Resources.Resources.replace2
        resources.ApplyResources(Me.BtnTrocarCodigo, "BtnTrocarCodigo")
        Me.BtnTrocarCodigo.Name = "BtnTrocarCodigo"
        Me.BtnTrocarCodigo.TabStop = False
        Me.ToolTipBaloon.SetToolTip(Me.BtnTrocarCodigo, resources.GetString("BtnTrocarCodigo.ToolTip"))
        Me.BtnTrocarCodigo.UseVisualStyleBackColor = True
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
        'RadAtivo
        '
        resources.ApplyResources(Me.RadAtivo, "RadAtivo")
        Me.RadAtivo.Checked = True
        Me.RadAtivo.Name = "RadAtivo"
        Me.RadAtivo.TabStop = True
        Me.RadAtivo.UseVisualStyleBackColor = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'TxtDescricao
        '
        resources.ApplyResources(Me.TxtDescricao, "TxtDescricao")
        Me.TxtDescricao.Name = "TxtDescricao"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'TxtCodigo
        '
        Me.TxtCodigo.ForeColor = System.Drawing.Color.DarkBlue
        resources.ApplyResources(Me.TxtCodigo, "TxtCodigo")
        Me.TxtCodigo.Name = "TxtCodigo"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Telas
        '
        Me.Telas.Controls.Add(Me.TabPage1)
        Me.Telas.Controls.Add(Me.TabPage2)
        resources.ApplyResources(Me.Telas, "Telas")
        Me.Telas.Name = "Telas"
        Me.Telas.SelectedIndex = 0
        '
        'ToolTipBaloon
        '
        Me.ToolTipBaloon.IsBalloon = True
        Me.ToolTipBaloon.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTipBaloon.ToolTipTitle = "Informações"
        '
        'FrmCategorias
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
        Me.Name = "FrmCategorias"
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.Telas.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents LblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents LstResultados As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents BtnLocalizar As System.Windows.Forms.Button
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents BtnPesquisar As System.Windows.Forms.Button
    Friend WithEvents TxtLocalizar As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents RadInativo As System.Windows.Forms.RadioButton
    Friend WithEvents BtnExcluir As System.Windows.Forms.Button
    Friend WithEvents BtnConfirmar As System.Windows.Forms.Button
    Friend WithEvents BtnCancelar As System.Windows.Forms.Button
    Friend WithEvents BtnTrocarCodigo As System.Windows.Forms.Button
    Friend WithEvents BtnFechar As System.Windows.Forms.Button
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents RadAtivo As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtDescricao As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Telas As System.Windows.Forms.TabControl
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents LblEscolherItem As System.Windows.Forms.Label
    Friend WithEvents LblVoltar As System.Windows.Forms.Label
    Friend WithEvents ToolTipBaloon As System.Windows.Forms.ToolTip
    Friend WithEvents LblPressione As System.Windows.Forms.Label
    Friend WithEvents CmbCor As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
