Option Strict On
Option Explicit On

Imports System.Windows.Forms

''' <summary>
'''    ELLAZO extended ComboBox. Has a property to
'''    determine if the text has been changed by the user
'''    or not.
''' </summary>
Public Class ELLAZOComboBox
    Inherits ComboBox

    Private m_PreviousValue As String

    ''' <summary>
    '''    Cache when field has been edited
    ''' </summary>
    ''' <value>Returns if this control has been modified by the user.</value>
    ''' <returns>True or False.</returns>
    ''' <remarks>This property caches the text at the time the control receives the focus, so it can determin of the value in the control has changed.</remarks>
    Public Property Edited() As Boolean

    ''' <summary>
    '''    Cache state of control on focus
    ''' </summary>
    ''' <param name="e"></param>
    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)

        MyBase.OnEnter(e)
        ' Cache the text each time the control is entered. Edited is measured against this value,
        ' not the text at load.
        m_PreviousValue = Me.Text

    End Sub

    ''' <summary>
    '''    Set Edited flag if text has changed
    ''' </summary>
    ''' <param name="e"></param>
    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)

        MyBase.OnTextChanged(e)

        ' Edited is true only while the text differs from the cached value, so typing the original
        ' text back clears it.
        If m_PreviousValue <> Me.Text Then
            Me.Edited = True
        Else
            Me.Edited = False
        End If

    End Sub

    ''' <summary>
    '''    Set Edited flag when a pick in the list changes the text (Mono raises no TextChanged for it)
    ''' </summary>
    ''' <param name="e"></param>
    Protected Overrides Sub OnSelectedIndexChanged(ByVal e As System.EventArgs)

        MyBase.OnSelectedIndexChanged(e)
        Me.Edited = m_PreviousValue <> Me.Text

    End Sub

End Class
