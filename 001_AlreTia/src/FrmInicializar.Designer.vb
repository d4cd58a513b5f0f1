<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmInicializar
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmInicializar))
        Me.BtnClose = New System.Windows.Forms.PictureBox()
        Me.BtnMinimize = New System.Windows.Forms.PictureBox()
        Me.PicLoading = New System.Windows.Forms.PictureBox()
        CType(Me.BtnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnMinimize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicLoading, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtnClose
        '
        Me.BtnClose.BackColor = System.Drawing.Color.Transparent
        Me.BtnClose.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.BtnClose.Image = My.Resources.Resources.close
        Me.BtnClose.Location = New System.Drawing.Point(411, 9)
        Me.BtnClose.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(21, 20)
        Me.BtnClose.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.BtnClose.TabIndex = 0
        Me.BtnClose.TabStop = False
        '
        'BtnMinimize
        '
        Me.BtnMinimize.BackColor = System.Drawing.Color.Transparent
        Me.BtnMinimize.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.BtnMinimize.Image = My.Resources.Resources.minimize
        Me.BtnMinimize.Location = New System.Drawing.Point(372, 14)
        Me.BtnMinimize.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnMinimize.Name = "BtnMinimize"
        Me.BtnMinimize.Size = New System.Drawing.Size(20, 15)
        Me.BtnMinimize.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.BtnMinimize.TabIndex = 1
        Me.BtnMinimize.TabStop = False
        '
        'PicLoading
        '
        Me.PicLoading.BackColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(168, Byte), Integer))
        Me.PicLoading.Image = My.Resources.Resources.loading
        Me.PicLoading.Location = New System.Drawing.Point(212, 153)
        Me.PicLoading.Margin = New System.Windows.Forms.Padding(4)
        Me.PicLoading.Name = "PicLoading"
        Me.PicLoading.Size = New System.Drawing.Size(16, 16)
        Me.PicLoading.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PicLoading.TabIndex = 2
        Me.PicLoading.TabStop = False
        '
        'FrmInicializar
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackgroundImage = My.Resources.Resources.Splash
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(440, 250)
        Me.Controls.Add(Me.PicLoading)
        Me.Controls.Add(Me.BtnMinimize)
        Me.Controls.Add(Me.BtnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "FrmInicializar"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        CType(Me.BtnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnMinimize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicLoading, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtnClose As System.Windows.Forms.PictureBox
    Friend WithEvents BtnMinimize As System.Windows.Forms.PictureBox
    Friend WithEvents PicLoading As System.Windows.Forms.PictureBox
End Class
