<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBackup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBackup))
        Me.PanelControls = New System.Windows.Forms.Panel()
        Me.BtnFechar = New System.Windows.Forms.Button()
        Me.LstBackups = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RestaurarBackupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.AbrirPastaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BtnCriarBackup = New System.Windows.Forms.Button()
        Me.BtnRestaurarBackup = New System.Windows.Forms.Button()
        Me.Banner = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PanelControls.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.Banner.SuspendLayout()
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
        'LstBackups
        '
        Me.LstBackups.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LstBackups.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader5, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4})
        Me.LstBackups.FullRowSelect = True
        resources.ApplyResources(Me.LstBackups, "LstBackups")
        Me.LstBackups.Name = "LstBackups"
        Me.LstBackups.UseCompatibleStateImageBehavior = False
        Me.LstBackups.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        resources.ApplyResources(Me.ColumnHeader1, "ColumnHeader1")
        '
        'ColumnHeader5
        '
        resources.ApplyResources(Me.ColumnHeader5, "ColumnHeader5")
        '
        'ColumnHeader2
        '
        resources.ApplyResources(Me.ColumnHeader2, "ColumnHeader2")
        '
        'ColumnHeader3
        '
        resources.ApplyResources(Me.ColumnHeader3, "ColumnHeader3")
        '
        'ColumnHeader4
        '
        resources.ApplyResources(Me.ColumnHeader4, "ColumnHeader4")
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RestaurarBackupToolStripMenuItem, Me.ToolStripSeparator1, Me.AbrirPastaToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'RestaurarBackupToolStripMenuItem
        '
        Me.RestaurarBackupToolStripMenuItem.Image = My.Resources.Resources.data_down_16x16
        Me.RestaurarBackupToolStripMenuItem.Name = "RestaurarBackupToolStripMenuItem"
        resources.ApplyResources(Me.RestaurarBackupToolStripMenuItem, "RestaurarBackupToolStripMenuItem")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'AbrirPastaToolStripMenuItem
        '
        Me.AbrirPastaToolStripMenuItem.Image = My.Resources.Resources.folder
        Me.AbrirPastaToolStripMenuItem.Name = "AbrirPastaToolStripMenuItem"
        resources.ApplyResources(Me.AbrirPastaToolStripMenuItem, "AbrirPastaToolStripMenuItem")
        '
        'BtnCriarBackup
        '
        Me.BtnCriarBackup.Image = My.Resources.Resources.data_add
        resources.ApplyResources(Me.BtnCriarBackup, "BtnCriarBackup")
        Me.BtnCriarBackup.Name = "BtnCriarBackup"
        Me.BtnCriarBackup.UseVisualStyleBackColor = True
        '
        'BtnRestaurarBackup
        '
        Me.BtnRestaurarBackup.Image = My.Resources.Resources.data_down
        resources.ApplyResources(Me.BtnRestaurarBackup, "BtnRestaurarBackup")
        Me.BtnRestaurarBackup.Name = "BtnRestaurarBackup"
        Me.BtnRestaurarBackup.UseVisualStyleBackColor = True
        '
        'Banner
        '
        Me.Banner.BackColor = System.Drawing.Color.SteelBlue
        resources.ApplyResources(Me.Banner, "Banner")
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
        'FrmBackup
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.BtnCriarBackup)
        Me.Controls.Add(Me.BtnRestaurarBackup)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LstBackups)
        Me.Controls.Add(Me.Banner)
        Me.Controls.Add(Me.PanelControls)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "FrmBackup"
        Me.PanelControls.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Banner.ResumeLayout(False)
        Me.Banner.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelControls As System.Windows.Forms.Panel
    Friend WithEvents Banner As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LstBackups As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtnFechar As System.Windows.Forms.Button
    Friend WithEvents BtnRestaurarBackup As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents BtnCriarBackup As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RestaurarBackupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AbrirPastaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
