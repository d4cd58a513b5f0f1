<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCarregando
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

	'OBSERVAÇÃO: O procedimento a seguir é exigido pelo Windows Form Designer
	'Pode ser modificado usando o Windows Form Designer.  
	'Não o modifique usando o editor de códigos.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCarregando))
		Me.Panel = New System.Windows.Forms.Panel
		Me.BtnCancelar = New System.Windows.Forms.Button
		Me.ProgressBar = New System.Windows.Forms.ProgressBar
		Me.TxtStatus = New System.Windows.Forms.Label
		Me.Panel.SuspendLayout()
		Me.SuspendLayout()
		' 
		' Panel
		' 
		Me.Panel.BackColor = System.Drawing.SystemColors.Control
		Me.Panel.Controls.Add(Me.BtnCancelar)
		resources.ApplyResources(Me.Panel, "Panel")
		Me.Panel.Name = "Panel"
		' 
		' BtnCancelar
		' 
		Me.BtnCancelar.Cursor = System.Windows.Forms.Cursors.Arrow
		resources.ApplyResources(Me.BtnCancelar, "BtnCancelar")
		Me.BtnCancelar.Name = "BtnCancelar"
		Me.BtnCancelar.UseVisualStyleBackColor = True
		' 
		' ProgressBar
		' 
		resources.ApplyResources(Me.ProgressBar, "ProgressBar")
		Me.ProgressBar.Name = "ProgressBar"
		' 
		' TxtStatus
		' 
		Me.TxtStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
		resources.ApplyResources(Me.TxtStatus, "TxtStatus")
		Me.TxtStatus.Name = "TxtStatus"
		' 
		' FrmCarregando
		' 
		resources.ApplyResources(Me, "$this")
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.BackColor = System.Drawing.Color.White
		Me.Controls.Add(Me.ProgressBar)
		Me.Controls.Add(Me.Panel)
		Me.Controls.Add(Me.TxtStatus)
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = False
		Me.Name = "FrmCarregando"
		Me.TopMost = True
		Me.Panel.ResumeLayout(False)
		Me.ResumeLayout(False)
	End Sub

	Friend WithEvents Panel As System.Windows.Forms.Panel
	Friend WithEvents BtnCancelar As System.Windows.Forms.Button
	Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
	Friend WithEvents TxtStatus As System.Windows.Forms.Label
End Class
