<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmImportar
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmImportar))
        Me.PanelControls = New System.Windows.Forms.Panel
        Me.BtnFechar = New System.Windows.Forms.Button
        Me.PrintDocument = New System.Drawing.Printing.PrintDocument
        Me.PrintDialog = New System.Windows.Forms.PrintDialog
        Me.PrintPreviewDialog = New System.Windows.Forms.PrintPreviewDialog
        Me.Label1 = New System.Windows.Forms.Label
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RestaurarBackupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.AbrirPastaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Label3 = New System.Windows.Forms.Label
        Me.Banner = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.BtnImportar = New System.Windows.Forms.Button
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
        'PrintDocument
        '
        Me.PrintDocument.DocumentName = "Relatorio"
        '
        'PrintDialog
        '
        Me.PrintDialog.Document = Me.PrintDocument
        Me.PrintDialog.UseEXDialog = True
        '
        'PrintPreviewDialog
        '
        resources.ApplyResources(Me.PrintPreviewDialog, "PrintPreviewDialog")
        Me.PrintPreviewDialog.Document = Me.PrintDocument
        Me.PrintPreviewDialog.Name = "PrintPreviewDialog"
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
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Banner
        '
        Me.Banner.BackColor = System.Drawing.Color.SteelBlue
        Me.Banner.BackgroundImage = My.Resources.Resources.header_import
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
        'BtnImportar
        '
        Me.BtnImportar.Image = My.Resources.Resources.data_view
        resources.ApplyResources(Me.BtnImportar, "BtnImportar")
        Me.BtnImportar.Name = "BtnImportar"
        Me.BtnImportar.UseVisualStyleBackColor = True
        '
        'FrmImportar
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Banner)
        Me.Controls.Add(Me.PanelControls)
        Me.Controls.Add(Me.BtnImportar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "FrmImportar"
        Me.PanelControls.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Banner.ResumeLayout(False)
        Me.Banner.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanelControls As System.Windows.Forms.Panel
    Friend WithEvents Banner As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents PrintDocument As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintPreviewDialog As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtnFechar As System.Windows.Forms.Button
    Friend WithEvents BtnImportar As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RestaurarBackupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AbrirPastaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
