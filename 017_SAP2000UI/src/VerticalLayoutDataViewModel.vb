Imports System.Collections.ObjectModel
Imports ZENLELIX.Core.UI

Namespace SAP2000UI
''' <summary>
''' The vertical layout data dialog of a bridge layout line: its vertical layout segments, one row each,
''' shown in the view's grid. Closing the view (unless cancelled) writes the rows back into the layout line
''' that the caller passed in.
''' </summary>
Public Class VerticalLayoutDataViewModel
    Inherits ViewModelBase

    ''' <summary>
    ''' One segment of the vertical layout: its grade at the end.
    ''' </summary>
    Public Class cVerticalLayoutRow
        Public Property EndGrade As Double
    End Class

    Private _Layout As CSIMDIForm.SAP2000Form.S_BridgeLayout
    Private ReadOnly _Rows As New ObservableCollection(Of cVerticalLayoutRow)

    Public Sub New(ByVal parent As LayoutLineDataViewModel, ByRef layout As CSIMDIForm.SAP2000Form.S_BridgeLayout, Optional ByVal viewAction As eViewAction = eViewAction.Default)
        If viewAction = eViewAction.Default Then viewAction = DefaultViewAction()
        _ActualViewAction = viewAction
        _Parent = parent
        _Layout = layout.Clone()
        If _Layout.VertLayout IsNot Nothing Then
            For i As Integer = 1 To UBound(_Layout.VertLayout)
                _Rows.Add(New cVerticalLayoutRow With {.EndGrade = _Layout.VertLayout(i).EndGrade})
            Next
        End If
        CreateView(ViewEnum.LayoutLineVerticalData, If(parent Is Nothing, Nothing, parent.View))
        ' The view has no OK button: unless cancelled, its rows come back when it closes.
        If Not ViewCancelled Then
            ReDim Preserve _Layout.VertLayout(_Rows.Count)
            For i As Integer = 0 To _Rows.Count - 1
                _Layout.VertLayout(i + 1).EndGrade = _Rows(i).EndGrade
            Next
            layout = _Layout.Clone()
        End If
    End Sub

    Public ReadOnly Property Segments As ObservableCollection(Of cVerticalLayoutRow)
        Get
            Return _Rows
        End Get
    End Property

    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "VerticalLayoutData"
        End Get
    End Property

    Protected Overrides Sub OK()
        If _View Is Nothing OrElse ValidateView(_View) Then MyBase.OK()
    End Sub

End Class
End Namespace
