Option Strict On
Option Explicit On

Imports System.Windows.Forms

''' <summary>
''' ELLAZO enhanced TextBox that adds a property
''' to indicate whether the value in the text box
''' has been changed or not.
''' </summary>
Partial Public Class ELLAZOTextBox
    Inherits System.Windows.Forms.TextBox

    Private mValue As Double = 0
    ''' <summary>
    ''' Set while the invalid-value message is open, so OnLostFocus, raised as the message box takes
    ''' focus, does not show a second message.
    ''' </summary>
    Private mMessageVisible As Boolean
    Private m_PreviousValue As String

    ''' <value>Allows the user to set the text box to accept only numeric values</value>
    ''' <returns>True or False</returns>
    ''' <remarks>When true, invalid entries automatically display a message box and the invalid value is removed.</remarks>
    Public Property IsNumber() As Boolean

    ''' <value>Returns if this control has been modified by the user.</value>
    ''' <returns>True or False.</returns>
    ''' <remarks>This property caches the text at the time the control receives the focus, so it can determin of the value in the control has changed.</remarks>
    Public Property Edited() As Boolean

    ''' <summary>
    ''' Determines what action to take when the control receives the focus. Used mostly to cache the initial value.
    ''' </summary>
    ''' <param name="e">Event Argument</param>
    ''' <remarks>Raises the Enter event</remarks>
    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)

        ' Cached before the blank check, so Edited also works when the control is entered empty.
        m_PreviousValue = Me.Text()

        If Me.Text.Trim <> "" AndAlso IsNumber Then
            mValue = CDbl(Me.Text)
        End If

        MyBase.OnEnter(e)

    End Sub

    ''' <summary>
    ''' Checks the value in the control when the text has been modified when IsNumber is true.
    ''' </summary>
    ''' <param name="e">Event Argument</param>
    ''' <remarks>Raises the TextChanged event</remarks>
    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)

        If IsNumber Then
            Dim tmp As String = Me.Text.Trim

            ' Empty, "-" and "." pass as partial entries, so the user can start a negative or
            ' decimal number. mValue keeps its last value meanwhile.
            If tmp <> "" AndAlso tmp <> "-" AndAlso tmp <> "." Then

                If IsNumeric(Me.Text) = False Then
                    mMessageVisible = True
                    MessageBox.Show("Please enter a numeric value.", "Invalid Value", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    mMessageVisible = False
                    ' Setting Text raises this method again with the restored number, which passes
                    ' the check. For example, typing "12x" after "12" restores "12".
                    Me.Text = mValue.ToString
                End If

                mValue = CDbl(Me.Text)
            End If

            MyBase.OnTextChanged(e)
        Else
            MyBase.OnTextChanged(e)
        End If

    End Sub

    ''' <summary>
    ''' This just checks the data entry
    ''' </summary>
    ''' <param name="e">Event Argument</param>
    ''' <remarks>Raises the LostFocus Event</remarks>
    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)

        ' Compared with the text cached in OnEnter, so changing "5" to "6" and back leaves Edited
        ' False.
        If m_PreviousValue <> Me.Text Then
            Me.Edited = True
        Else
            Me.Edited = False
        End If

        If IsNumber Then
            If (IsNumeric(Me.Text) = False) AndAlso (mMessageVisible = False) Then
                MessageBox.Show("Please enter a numeric value.", "Invalid Value", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Text = mValue.ToString
            End If
        End If

        MyBase.OnLostFocus(e)

    End Sub

End Class
