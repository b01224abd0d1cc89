' Stand-in for Telerik UI for WPF: the visual tree searches that src/ calls.
Imports System.Runtime.CompilerServices
Imports System.Windows
Imports System.Windows.Media

Public Module VisualTreeExtensions

    ''' <summary>The first descendant of type T, depth first, else Nothing.</summary>
    <Extension()>
    Public Function FindChildByType(Of T As DependencyObject)(element As DependencyObject) As T
        For i = 0 To VisualTreeHelper.GetChildrenCount(element) - 1
            Dim child = VisualTreeHelper.GetChild(element, i)
            Dim found = If(TryCast(child, T), child.FindChildByType(Of T)())
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>The nearest visual ancestor of type T, else Nothing.</summary>
    <Extension()>
    Public Function ParentOfType(Of T As DependencyObject)(element As DependencyObject) As T
        Dim parent = VisualTreeHelper.GetParent(element)
        Return If(TryCast(parent, T), parent?.ParentOfType(Of T)())
    End Function

End Module
