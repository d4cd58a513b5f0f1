''' <summary>
''' Serializable description of a named rectangular region, identified by ID, with the image to show
''' when the region has focus and a dictionary of further images keyed by UInt32 values. The
''' parameterless constructor leaves zero position and size, an empty name and no image. The full
''' constructor assigns every value through the public properties. ToRectangle builds a new
''' Rectangle from X, Y, Width and Height on each call, so it reflects later property changes.
''' ImageOnFocusWithSelected cannot be replaced, but callers fill and change the dictionary it
''' returns directly, and every FocusRegion starts with its own empty one.
''' </summary>
<Serializable()> _
Public Class FocusRegion
    Private _ID As UInt32 = 0
    Private _Name As String = String.Empty
    Private _X As Integer = 0
    Private _Y As Integer = 0
    Private _Width As Integer = 0
    Private _Height As Integer = 0
    Private _ImageOnFocus As Image = Nothing
    Private _ImageOnFocusWithSelected As New Dictionary(Of UInt32, Image)

    Public Sub New()

    End Sub

    Public Sub New(ByVal ID As UInt32, ByVal Name As String, ByVal X As Integer, ByVal Y As Integer, ByVal Width As Integer, ByVal Height As Integer, ByVal ImageOnFocus As Image)
        Me.ID = ID
        Me.Name = Name
        Me.X = X
        Me.Y = Y
        Me.Width = Width
        Me.Height = Height
        Me.ImageOnFocus = ImageOnFocus
    End Sub

    Public Property ID() As UInt32
        Get
            Return Me._ID
        End Get
        Set(ByVal value As UInt32)
            Me._ID = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return Me._Name
        End Get
        Set(ByVal value As String)
            Me._Name = value
        End Set
    End Property

    Public Property X() As Integer
        Get
            Return Me._X
        End Get
        Set(ByVal value As Integer)
            Me._X = value
        End Set
    End Property

    Public Property Y() As Integer
        Get
            Return Me._Y
        End Get
        Set(ByVal value As Integer)
            Me._Y = value
        End Set
    End Property

    Public Property Width() As Integer
        Get
            Return Me._Width
        End Get
        Set(ByVal value As Integer)
            Me._Width = value
        End Set
    End Property

    Public Property Height() As Integer
        Get
            Return Me._Height
        End Get
        Set(ByVal value As Integer)
            Me._Height = value
        End Set
    End Property

    Public Property ImageOnFocus() As Image
        Get
            Return Me._ImageOnFocus
        End Get
        Set(ByVal value As Image)
            Me._ImageOnFocus = value
        End Set
    End Property

    Public ReadOnly Property ImageOnFocusWithSelected() As Dictionary(Of UInt32, Image)
        Get
            Return Me._ImageOnFocusWithSelected
        End Get
    End Property

    Public Function ToRectangle() As Rectangle
        Return New Rectangle(Me.X, Me.Y, Me.Width, Me.Height)
    End Function
End Class
