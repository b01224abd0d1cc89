' Stand-in for Telerik UI for WPF: the controls that src/ uses, with only the members it calls.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Markup

<Assembly: XmlnsDefinition("http://schemas.telerik.com/2008/xaml/presentation", "Telerik.Windows.Controls")>

Public Class RadRangeBase
    Inherits Control

    Public Shared ReadOnly ValueProperty As DependencyProperty = DependencyProperty.Register(
        "Value", GetType(Double?), GetType(RadRangeBase),
        New FrameworkPropertyMetadata(Nothing, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault))

    Public Property Value As Double?
        Get
            Return DirectCast(GetValue(ValueProperty), Double?)
        End Get
        Set(value As Double?)
            SetValue(ValueProperty, value)
        End Set
    End Property

End Class

''' <summary>
''' Shows Value in one unbound TextBox, and reads the box's text into Value when the box loses
''' keyboard focus: empty text gives Nothing, a number gives that number, other text is undone.
''' </summary>
Public Class RadNumericUpDown
    Inherits RadRangeBase

    Private _textBox As TextBox

    Public Sub New()
        Template = New ControlTemplate(GetType(RadNumericUpDown)) With {
            .VisualTree = New FrameworkElementFactory(GetType(TextBox), "PART_TextBox")}
    End Sub

    Public Overrides Sub OnApplyTemplate()
        MyBase.OnApplyTemplate()
        _textBox = DirectCast(GetTemplateChild("PART_TextBox"), TextBox)
        AddHandler _textBox.LostKeyboardFocus, AddressOf TextBox_LostKeyboardFocus
        ShowValue()
    End Sub

    Protected Overrides Sub OnPropertyChanged(e As DependencyPropertyChangedEventArgs)
        MyBase.OnPropertyChanged(e)
        If e.Property Is ValueProperty Then ShowValue()
    End Sub

    Private Sub TextBox_LostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs)
        Dim number As Double
        If _textBox.Text = "" Then
            Value = Nothing
        ElseIf Double.TryParse(_textBox.Text, number) Then
            Value = number
        End If
        ShowValue()
    End Sub

    Private Sub ShowValue()
        If _textBox IsNot Nothing Then _textBox.Text = $"{Value}"
    End Sub

End Class

Public Class RadButton
    Inherits Button
End Class
