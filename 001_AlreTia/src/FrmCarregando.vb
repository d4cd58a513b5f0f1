' Shows a loading dialog whose properties pass straight through to its progress bar, status text
' and cancel button, so the caller drives it by setting Style, MaxProgress, Progress and Status.
' Cancel is only a flag raised by the button; the caller must poll it to stop its work. Loading
' the form resets it to False.
Imports System.Windows.Forms

Public Class FrmCarregando
    Private _Cancel As Boolean

    Public Property AllowCancel() As Boolean
        Get
            AllowCancel = BtnCancelar.Enabled
        End Get
        Set(ByVal value As Boolean)
            BtnCancelar.Enabled = value
        End Set
    End Property

    Public Property Style() As ProgressBarStyle
        Get
            Style = ProgressBar.Style
        End Get
        Set(ByVal value As ProgressBarStyle)
            ProgressBar.Style = value
        End Set
    End Property

    Public Property MaxProgress() As Integer
        Get
            MaxProgress = ProgressBar.Maximum
        End Get
        Set(ByVal value As Integer)
            ProgressBar.Maximum = value
        End Set
    End Property

    Public Property Progress() As Integer
        Get
            Progress = ProgressBar.Value
        End Get
        Set(ByVal value As Integer)
            ' The progress bar rejects values outside Minimum..Maximum with an exception, so set
            ' MaxProgress before a larger Progress.
            ProgressBar.Value = value
        End Set
    End Property

    Public Property Cancel() As Boolean
        Get
            Cancel = _Cancel
        End Get
        Set(ByVal value As Boolean)
            _Cancel = value
        End Set
    End Property

    Public Property Status() As String
        Get
            Status = TxtStatus.Text
        End Get
        Set(ByVal value As String)
            TxtStatus.Text = value
        End Set
    End Property


    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Cancel = False
    End Sub

    Private Sub Form_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Dark gray over white one pixel below gives an etched separator 30 pixels above the
        ' panel's top edge, measured from the form's height.
        e.Graphics.DrawLine(Pens.DarkGray, 0, Me.Height - Panel.Height - 30, Me.Width, Me.Height - Panel.Height - 30)
        e.Graphics.DrawLine(Pens.White, 0, Me.Height - Panel.Height - 29, Me.Width, Me.Height - Panel.Height - 29)
    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Cancel = True
        ' Disabling the button also makes AllowCancel read False afterward.
        BtnCancelar.Enabled = False
    End Sub

    Public Sub SetProgress(ByVal Value As Integer)
        Progress = Value
    End Sub
End Class
