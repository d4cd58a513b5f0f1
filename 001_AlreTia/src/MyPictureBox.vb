''' <summary>
''' Image that swaps on mouse hover. Setting ImageDefault also shows it at once. Mouse enter sets
''' IsFocused, which shows ImageOnFocus, and mouse leave shows ImageDefault again. IsFocused has a
''' private setter, so only these two mouse events change it. When ImageOnFocus is Nothing, hovering
''' clears the shown image. The container constructor registers the control with a designer
''' container when one is given.
''' </summary>
Public Class MyPictureBox
    Private _ImageOnFocus As Image = Nothing
    Private _ImageDefault As Image = Nothing
    Private _IsFocused As Boolean = False

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        Me.InitializeComponent()
    End Sub

    Public Property ImageOnFocus() As Image
        Get
            Return _ImageOnFocus
        End Get
        Set(ByVal value As Image)
            _ImageOnFocus = value
        End Set
    End Property

    Public Property ImageDefault() As Image
        Get
            Return Me._ImageDefault
        End Get
        Set(ByVal value As Image)
            Me._ImageDefault = value
            Me.Image = value
        End Set
    End Property

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        'Necessário para o suporte do Windows.Forms Designer
        If (Not container Is Nothing) Then
            container.Add(Me)
        End If

    End Sub

    Public Property IsFocused() As Boolean
        Get
            Return _IsFocused
        End Get
        Private Set(ByVal value As Boolean)
            _IsFocused = value

            If _IsFocused Then
                Me.Image = ImageOnFocus
            Else
                Me.Image = ImageDefault
            End If
        End Set
    End Property

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        MyBase.OnMouseEnter(e)
        IsFocused = True
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)
        IsFocused = False
    End Sub
End Class
