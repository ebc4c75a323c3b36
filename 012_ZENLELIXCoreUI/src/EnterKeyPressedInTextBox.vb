' Attached Boolean property that, when set to True on a TextBox, tracks which text box currently
' has focus for each data context. The focus handlers keep a shared map keyed by the DataContext's
' string form, and setting the property back to False detaches them. Only focus events are handled
' here.
Imports System.Windows
Imports System.Windows.Controls

Public Class EnterKeyPressedInTextBox

    ''' <summary>
    ''' Holds at most one text box per DataContext string: a later focus on another box with the
    ''' same key replaces the earlier entry.
    ''' </summary>
    Public Shared currentTextBoxList As New SortedDictionary(Of String, TextBox)
    Public Shared ReadOnly IsEnterKeyPressedInTextBoxHandled As DependencyProperty =
        DependencyProperty.RegisterAttached("IsEnterKeyPressedInTextBoxHandled",
        GetType(Boolean), GetType(EnterKeyPressedInTextBox),
        New UIPropertyMetadata(False, AddressOf OnEnterKeyPressedInTextBoxHandled))

    Public Shared Function GetIsEnterKeyPressedInTextBoxHandled(obj As DependencyObject) As Boolean
        Return CBool(obj.GetValue(IsEnterKeyPressedInTextBoxHandled))
    End Function

    Public Shared Sub SetIsEnterKeyPressedInTextBoxHandled(obj As DependencyObject, value As Boolean)
        obj.SetValue(IsEnterKeyPressedInTextBoxHandled, value)
    End Sub

    Private Shared Sub OnEnterKeyPressedInTextBoxHandled(sender As Object, e As DependencyPropertyChangedEventArgs)
        Dim textBox As TextBox = TryCast(sender, TextBox)
        If textBox Is Nothing Then
            Return
        End If

        If CBool(e.NewValue) Then
            AddHandler textBox.GotFocus, New RoutedEventHandler(AddressOf OnTextBoxGotFocus)
            AddHandler textBox.LostFocus, New RoutedEventHandler(AddressOf OnTextBoxLostFocus)
        Else
            ' RemoveHandler works with a fresh delegate because delegates to the same shared
            ' method compare equal.
            RemoveHandler textBox.GotFocus, New RoutedEventHandler(AddressOf OnTextBoxGotFocus)
            RemoveHandler textBox.LostFocus, New RoutedEventHandler(AddressOf OnTextBoxLostFocus)
        End If
    End Sub

    Private Shared Sub OnTextBoxGotFocus(sender As Object, e As RoutedEventArgs)
        Dim textBox As TextBox = TryCast(e.OriginalSource, TextBox)

        If textBox IsNot Nothing Then

            ' The existing entry is removed first because SortedDictionary.Add throws on a
            ' duplicate key.
            If currentTextBoxList.ContainsKey(textBox.DataContext.ToString()) Then
                currentTextBoxList.Remove(textBox.DataContext.ToString())
            End If

            currentTextBoxList.Add(textBox.DataContext.ToString(), textBox)

        End If
    End Sub

    Private Shared Sub OnTextBoxLostFocus(sender As Object, e As RoutedEventArgs)
        Dim textBox As TextBox = TryCast(e.OriginalSource, TextBox)
        If textBox IsNot Nothing Then
            ' Removal is by key, so losing focus clears the entry for that data context.
            If currentTextBoxList.ContainsKey(textBox.DataContext.ToString()) Then
                currentTextBoxList.Remove(textBox.DataContext.ToString())
            End If
        End If
    End Sub
End Class
