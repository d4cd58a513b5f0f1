' Searches the WPF visual tree below an element, depth first, for the first FrameworkElement of
' type T whose Name equals the given name exactly (case-sensitive). Each child's whole subtree is
' searched before its next sibling, and Nothing comes back when no element matches.
Imports System.Windows
Imports System.Windows.Media

Namespace Helpers
Public Class ElementHelper
    Public Shared Function FindElementByName(Of T As FrameworkElement)(ByVal element As FrameworkElement, ByVal sChildName As String) As T
        Dim result As T = Nothing
        For i As Integer = 0 To VisualTreeHelper.GetChildrenCount(element) - 1
            Dim child As FrameworkElement = TryCast(VisualTreeHelper.GetChild(element, i), FrameworkElement)
            If child Is Nothing Then
                Continue For
            End If
            ' A child that fails the type or name test is still descended into, so matches can sit
            ' at any depth.
            If TypeOf child Is T AndAlso child.Name.Equals(sChildName) Then
                result = DirectCast(child, T)
            Else
                result = FindElementByName(Of T)(child, sChildName)
            End If
            If result IsNot Nothing Then
                Exit For
            End If
        Next i
        Return result
    End Function
End Class
End Namespace
