' Property-grid editor that asks for a modal edit style but opens no dialog: EditValue casts the
' incoming value to cSoilDataForK and returns it unchanged.
Imports BelvoTec
Imports ZENLELIX.NAUtil
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Imports System.Windows.Forms


Imports ZenleLixAPI = BelvoTec
Public Class SoilKValuesEditor
    Inherits UITypeEditor
    Dim m_SelectedItemValue As Object = Nothing

    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        ' CType throws InvalidCastException if value is neither Nothing nor a cSoilDataForK.
        Return CType(value, cSoilDataForK)
    End Function


End Class
