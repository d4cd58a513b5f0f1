<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAjustarFoto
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAjustarFoto))
        Me.PanelButtons = New System.Windows.Forms.Panel
        Me.BtnConfirmar = New System.Windows.Forms.Button
        Me.BtnCancelar = New System.Windows.Forms.Button
        Me.PanelBanner = New System.Windows.Forms.Panel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Canvas = New System.Windows.Forms.Panel
        Me.PanelLimites = New System.Windows.Forms.Panel
        Me.PicFoto = New System.Windows.Forms.PictureBox
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.PicRefresh = New System.Windows.Forms.PictureBox
        Me.PicMinus = New System.Windows.Forms.PictureBox
        Me.PicPlus = New System.Windows.Forms.PictureBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.PanelControls = New System.Windows.Forms.Panel
        Me.PanelButtons.SuspendLayout()
        Me.PanelBanner.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Canvas.SuspendLayout()
        Me.PanelLimites.SuspendLayout()
        CType(Me.PicFoto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicRefresh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicMinus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicPlus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControls.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelButtons
        '
        Me.PanelButtons.BackColor = System.Drawing.SystemColors.Control
        Me.PanelButtons.Controls.Add(Me.BtnConfirmar)
        Me.PanelButtons.Controls.Add(Me.BtnCancelar)
        resources.ApplyResources(Me.PanelButtons, "PanelButtons")
        Me.PanelButtons.Name = "PanelButtons"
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
        'PanelBanner
        '
        Me.PanelBanner.BackColor = System.Drawing.Color.White
        Me.PanelBanner.Controls.Add(Me.PictureBox1)
        Me.PanelBanner.Controls.Add(Me.Label2)
        Me.PanelBanner.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.PanelBanner, "PanelBanner")
        Me.PanelBanner.Name = "PanelBanner"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.camera
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label1.Name = "Label1"
        '
        'Canvas
        '
        Me.Canvas.Controls.Add(Me.PanelLimites)
        resources.ApplyResources(Me.Canvas, "Canvas")
        Me.Canvas.Name = "Canvas"
        '
        'PanelLimites
        '
        Me.PanelLimites.BackColor = System.Drawing.Color.White
        Me.PanelLimites.Controls.Add(Me.PicFoto)
        resources.ApplyResources(Me.PanelLimites, "PanelLimites")
        Me.PanelLimites.Name = "PanelLimites"
        '
        'PicFoto
        '
        Me.PicFoto.Cursor = System.Windows.Forms.Cursors.SizeAll
        resources.ApplyResources(Me.PicFoto, "PicFoto")
        Me.PicFoto.Name = "PicFoto"
        Me.PicFoto.TabStop = False
        '
        'PicRefresh
        '
        Me.PicRefresh.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PicRefresh.Image = My.Resources.Resources.fit_to_size
        resources.ApplyResources(Me.PicRefresh, "PicRefresh")
        Me.PicRefresh.Name = "PicRefresh"
        Me.PicRefresh.TabStop = False
        Me.ToolTip.SetToolTip(Me.PicRefresh, resources.GetString("PicRefresh.ToolTip"))
        '
        'PicMinus
        '
        Me.PicMinus.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PicMinus.Image = My.Resources.Resources.zoom_out
        resources.ApplyResources(Me.PicMinus, "PicMinus")
        Me.PicMinus.Name = "PicMinus"
        Me.PicMinus.TabStop = False
        Me.ToolTip.SetToolTip(Me.PicMinus, resources.GetString("PicMinus.ToolTip"))
        '
        'PicPlus
        '
        Me.PicPlus.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PicPlus.Image = My.Resources.Resources.zoom_in
        resources.ApplyResources(Me.PicPlus, "PicPlus")
        Me.PicPlus.Name = "PicPlus"
        Me.PicPlus.TabStop = False
        Me.ToolTip.SetToolTip(Me.PicPlus, resources.GetString("PicPlus.ToolTip"))
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Name = "Label3"
        '
        'PanelControls
        '
        Me.PanelControls.BackColor = System.Drawing.Color.White
        Me.PanelControls.Controls.Add(Me.PicRefresh)
        Me.PanelControls.Controls.Add(Me.PicMinus)
        Me.PanelControls.Controls.Add(Me.PicPlus)
        resources.ApplyResources(Me.PanelControls, "PanelControls")
        Me.PanelControls.Name = "PanelControls"
        '
        'FrmAjustarFoto
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.PanelControls)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Canvas)
        Me.Controls.Add(Me.PanelBanner)
        Me.Controls.Add(Me.PanelButtons)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "FrmAjustarFoto"
        Me.PanelButtons.ResumeLayout(False)
        Me.PanelBanner.ResumeLayout(False)
        Me.PanelBanner.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Canvas.ResumeLayout(False)
        Me.PanelLimites.ResumeLayout(False)
        CType(Me.PicFoto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicRefresh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicMinus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicPlus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControls.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanelButtons As System.Windows.Forms.Panel
    Friend WithEvents BtnConfirmar As System.Windows.Forms.Button
    Friend WithEvents BtnCancelar As System.Windows.Forms.Button
    Friend WithEvents PanelBanner As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Canvas As System.Windows.Forms.Panel
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents PicFoto As System.Windows.Forms.PictureBox
    Friend WithEvents PanelLimites As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PanelControls As System.Windows.Forms.Panel
    Friend WithEvents PicRefresh As System.Windows.Forms.PictureBox
    Friend WithEvents PicMinus As System.Windows.Forms.PictureBox
    Friend WithEvents PicPlus As System.Windows.Forms.PictureBox
End Class
