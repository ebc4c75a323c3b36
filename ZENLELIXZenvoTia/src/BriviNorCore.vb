' Members of the core library that only 010 BriviNorCore (the foundation template editor) uses.

Imports System.Linq.Expressions
Imports System.Windows.Forms

Partial Public Class cPropertyNameSorterBase
    ''' <summary>The name of the property the expression reads, typed by the owner only.</summary>
    Protected Shared Function GetPropertyName(Of T)(ByVal expression As Expression(Of Func(Of T, Object))) As String
        Return cReflectionHelper.GetPropertyName(expression)
    End Function
End Class

Partial Public Class DockContent
    ''' <summary>True while the window is not shown (closed, or hidden by its dock panel).</summary>
    Public ReadOnly Property IsHidden As Boolean
        Get
            Return Not Me.Visible
        End Get
    End Property
End Class

''' <summary>Translation of a form's texts into the program's language.</summary>
Public Class I18N
    ''' <summary>
    ''' Translates the caption of the form and the texts of its controls through cI18N.GT, with the
    ''' form's name as context.
    ''' </summary>
    Public Shared Sub StandardFormTextTranslationShared(ByVal inForm As Form, ByVal inContext As Control)
        If inForm Is Nothing Then Return
        inForm.Text = cI18N.GT(inForm.Text, inContext.Name)
        For Each c As Control In inForm.Controls
            If Not String.IsNullOrEmpty(c.Text) AndAlso Not TypeOf c Is TextBoxBase Then c.Text = cI18N.GT(c.Text, inContext.Name)
        Next
    End Sub
End Class
