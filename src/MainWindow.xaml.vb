' Pushes a focused text box's pending text to its binding when the mouse goes down outside that
' box. When the box has no binding of its own, it pushes the Value binding of the enclosing
' Telerik numeric up-down instead, and a button forces that same push.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports Telerik.Windows.Controls

Partial Public Class MainWindow

    Private Sub RadButton_Click(sender As Object, e As RoutedEventArgs)

        ' Finds the up-down's inner TextBox so its text can be printed next to Value before and
        ' after the push.
        Dim innerTextBox As TextBox = UpDown.FindChildByType(Of TextBox)()

        Debug.Print($"TextBox: {innerTextBox?.Text}, UpDown: {UpDown.Value}")

        UpDown.GetBindingExpression(RadRangeBase.ValueProperty)?.UpdateSource()

        Debug.Print($"TextBox: {innerTextBox?.Text}, UpDown: {UpDown.Value}")

    End Sub

    Private Sub Window_PreviewMouseDown(sender As Object, e As MouseButtonEventArgs)
        Dim focusedTextBox As TextBox = TryCast(Keyboard.FocusedElement, TextBox)
        If focusedTextBox Is Nothing Then Exit Sub
        ' Only a press outside the focused box, measured in window coordinates, triggers a commit.
        If Not IsPointWithinElement(focusedTextBox.GetRect(Me), e.GetPosition(Me)) Then
            Dim bexp = focusedTextBox.GetBindingExpression(TextBox.TextProperty)
            If bexp IsNot Nothing Then
                bexp.UpdateSource()
            Else

                ' A text box without its own Text binding is treated as an up-down's inner editor,
                ' so the owning control's Value binding is updated.
                Dim numericUpDown = focusedTextBox.ParentOfType(Of RadNumericUpDown)()
                If numericUpDown Is Nothing Then Exit Sub

                Debug.Print($"TextBox: {focusedTextBox.Text}, UpDown: {numericUpDown.Value}")
                numericUpDown.GetBindingExpression(RadRangeBase.ValueProperty)?.UpdateSource()
                Debug.Print($"TextBox: {focusedTextBox.Text}, UpDown: {numericUpDown.Value}")

            End If
        End If
    End Sub

    Private Function IsPointWithinElement(elementRect As Rect, relativePosition As Point) As Boolean

        ' For example, a rect at (10,20) sized 100x30 with a click at (50,60) gives an offset of
        ' (40,40); since 40 > 30, the click is outside.
        Return IsPointWithinElement(elementRect.Size, GetDifferenceBetweenPoints(relativePosition, elementRect.TopLeft))

    End Function

    Private Function IsPointWithinElement(elementSize As Size, relativePosition As Point) As Boolean
        ' Points on the edges count as inside.
        Return relativePosition.X >= 0 AndAlso
            relativePosition.Y >= 0 AndAlso
            relativePosition.X <= elementSize.Width AndAlso
            relativePosition.Y <= elementSize.Height
    End Function

    Private Function GetDifferenceBetweenPoints(point1 As Point, point2 As Point) As Point

        Return New Point(point1.X - point2.X, point1.Y - point2.Y)

    End Function

End Class
