Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Imports System.Windows.Forms
Imports System.Runtime.CompilerServices


Public Class CableDiamterEditor
    Inherits UITypeEditor
    Dim m_SelectedItemValue As Object = Nothing


    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function


    ''' <summary>
    ''' Returns the incoming value unchanged, so the grid keeps the current diameter; neither
    ''' context nor provider is used.
    ''' </summary>
    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        'this function gets called when the ellipsis is clicked
        'can test the value that is passed in
        Return value

    End Function


End Class
