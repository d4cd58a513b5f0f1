' Shows a picture whose image follows the mouse over a list of rectangular FocusRegion areas and
' the last selected area. Mouse moves hit-test Regions to set FocusedRegion. Clicks can promote
' the focused area to SelectedRegion and report it through RegionClicked. Leaving the control
' clears focus. Both region setters choose the image: ImageDefault, a region's ImageOnFocus, or
' the selected region's ImageOnFocusWithSelected keyed by the focused region's ID.
Imports System.Drawing
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Drawing.Drawing2D

<Serializable()> _
Partial Public Class RegionButton
    Inherits PictureBox

#Region "Properties"

    Dim _ImageDefault As Image = Nothing
    Dim _FocusedRegion As FocusRegion = Nothing
    Dim _SelectedRegion As FocusRegion = Nothing
    Dim _Regions As New List(Of FocusRegion)
    Dim _SelectOnClick As Boolean = False
    Dim _FocusOnMouseMove As Boolean = False

#End Region

#Region "Events"

    Public Event SelectedRegionChanged(ByVal Region As FocusRegion)
    Public Event RegionClicked(ByVal Region As FocusRegion)

#End Region

#Region "Public properties"
    ''' <summary>
    ''' Assigning also shows the image at once. It is the fallback whenever no region is focused or
    ''' selected.
    ''' </summary>
    Public Overloads Property ImageDefault() As Image
        Get
            Return _ImageDefault
        End Get
        Set(ByVal value As Image)
            _ImageDefault = value
            Image = value
        End Set
    End Property


    Public Property SelectOnClick() As Boolean
        Get
            Return _SelectOnClick
        End Get
        Set(ByVal value As Boolean)
            _SelectOnClick = value
        End Set
    End Property


    Public Property FocusOnMouseMove() As Boolean
        Get
            Return _FocusOnMouseMove
        End Get
        Set(ByVal value As Boolean)
            _FocusOnMouseMove = value
        End Set
    End Property

    ''' <summary>
    ''' Content visibility makes the designer serialize the list's items rather than replacing the
    ''' list.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property Regions() As List(Of FocusRegion)
        Get
            Return _Regions
        End Get
        Set(ByVal value As List(Of FocusRegion))
            _Regions = value
        End Set
    End Property

    Public Property FocusedRegion() As FocusRegion
        Get
            Return _FocusedRegion
        End Get
        Private Set(ByVal value As FocusRegion)
            _FocusedRegion = value
            ' Losing focus restores the selected region's focus image if one is selected,
            ' otherwise ImageDefault.
            If _FocusedRegion Is Nothing Then
                If SelectedRegion Is Nothing Then
                    Image = ImageDefault
                Else
                    Image = SelectedRegion.ImageOnFocus
                End If
            Else
                ' With FocusOnMouseMove off, entering a region keeps the current image.
                If FocusOnMouseMove Then
                    If SelectedRegion Is Nothing Or SelectedRegion Is FocusedRegion Then
                        Image = FocusedRegion.ImageOnFocus
                    Else
                        Image = SelectedRegion.ImageOnFocusWithSelected(FocusedRegion.ID)
                    End If
                End If
            End If
        End Set
    End Property

    Public Property SelectedRegion() As FocusRegion
        Get
            Return _SelectedRegion
        End Get
        Set(ByVal value As FocusRegion)
            _SelectedRegion = value
            ' SelectedRegionChanged fires only for a non-null selection, even if the same region
            ' is assigned again. Clearing the selection raises nothing.
            If _SelectedRegion Is Nothing Then
                Image = ImageDefault
            Else
                Image = _SelectedRegion.ImageOnFocus
                RaiseEvent SelectedRegionChanged(SelectedRegion)
            End If

        End Set
    End Property

#End Region

#Region "Overriden eventmethods"

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)
        Dim item As FocusRegion
        For Each item In Regions
            ' Tests a 1x1 rectangle at the cursor. For overlapping regions the first in list order
            ' wins.
            If Rectangle.Intersect(New Rectangle(e.X, e.Y, 1, 1), item.ToRectangle()) <> Rectangle.Empty Then
                ' Skipping reassignment while the cursor stays in the same region avoids repeating
                ' the image lookup on every move.
                If item IsNot FocusedRegion Then
                    FocusedRegion = item
                End If
                Exit Sub
            End If
        Next
        FocusedRegion = Nothing
    End Sub

    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        MyBase.OnClick(e)
        If _SelectOnClick = True Then
            ' Clicking outside every region sets SelectedRegion to Nothing, which brings back
            ' ImageDefault.
            SelectedRegion = FocusedRegion
        End If
        If FocusedRegion IsNot Nothing Then
            RaiseEvent RegionClicked(FocusedRegion)
        End If
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        MyBase.OnMouseLeave(e)
        ' Without this, the last hovered region's image would stay after the cursor leaves.
        FocusedRegion = Nothing
    End Sub

#End Region

End Class
