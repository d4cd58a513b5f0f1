Imports System.Windows

''' <summary>
''' Represents a font.  Each font incorporates all its
''' associated resources for use within the application.
''' </summary>
<DebuggerDisplay("font={Name}, res={Resources.Source}")> _
Public Class Font
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The dictionary loads its entries from resourceAddress, and its Source is what FontManager
    ''' matches fonts by.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal resourceAddress As Uri)
        Me.Name = Name
        Resources = New ResourceDictionary() With {
            .Source = resourceAddress
        }
    End Sub

    Public Property Name() As String

    ''' <summary>
    ''' A field, not a property, so a "Runtime font" can wrap a dictionary that has no Source.
    ''' </summary>
    Public Resources As ResourceDictionary

End Class
