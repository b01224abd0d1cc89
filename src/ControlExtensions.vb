' These are extension helpers that measure a WPF element's bounds. GetRect combines the element's
' top-left corner, translated into another element's coordinates, with its rendered size.
Imports System.Runtime.CompilerServices
Imports System.Windows
Module ControlExtensions

    <Extension()>
    Public Function GetRect(ByVal control As FrameworkElement, ByVal relativeTo As UIElement) As Rect
        Return New Rect(GetTopLeft(control, relativeTo), GetActualSize(control))
    End Function

    <Extension()>
    Public Function GetTopLeft(ByVal control As FrameworkElement, ByVal relativeTo As UIElement) As Point
        ' Maps the element's own origin (0,0) into the coordinate space of relativeTo.
        Return control.TranslatePoint(New Point(0, 0), relativeTo)
    End Function

    <Extension()>
    Public Function GetActualSize(ByVal control As FrameworkElement) As Size

        ' A null element gives Size.Empty instead of a zero size.
        If control IsNot Nothing Then
            Return New Size(control.ActualWidth, control.ActualHeight)
        Else
            Return Size.Empty
        End If

    End Function
End Module
