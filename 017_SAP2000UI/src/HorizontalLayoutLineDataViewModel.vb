Imports System.Collections.ObjectModel
Imports ZENLELIX.Core.UI

Namespace SAP2000UI
''' <summary>
''' The horizontal layout data dialog of a bridge layout line: its horizontal layout segments, one row each,
''' shown in the view's grid. Closing the view (unless cancelled) writes the rows back into the layout line
''' that the caller passed in.
''' </summary>
Public Class HorizontalLayoutLineDataViewModel
    Inherits ViewModelBase

    ''' <summary>
    ''' One segment of the horizontal layout: where it ends and its bearing there.
    ''' </summary>
    Public Class cHorizontalLayoutRow
        Public Property EndStation As Double
        Public Property EndBearing As String
    End Class

    Private _Layout As CSIMDIForm.SAP2000Form.S_BridgeLayout
    Private ReadOnly _Rows As New ObservableCollection(Of cHorizontalLayoutRow)

    Public Sub New(ByVal parent As LayoutLineDataViewModel, ByRef layout As CSIMDIForm.SAP2000Form.S_BridgeLayout, Optional ByVal viewAction As eViewAction = eViewAction.Default)
        If viewAction = eViewAction.Default Then viewAction = DefaultViewAction()
        _ActualViewAction = viewAction
        _Parent = parent
        _Layout = layout.Clone()
        If _Layout.HorizLayout IsNot Nothing Then
            For i As Integer = 1 To UBound(_Layout.HorizLayout)
                _Rows.Add(New cHorizontalLayoutRow With {.EndStation = _Layout.HorizLayout(i).EndStation, .EndBearing = _Layout.HorizLayout(i).EndBearing})
            Next
        End If
        CreateView(ViewEnum.LayoutLineHorizontalData, If(parent Is Nothing, Nothing, parent.View))
        ' The view has no OK button: unless cancelled, its rows come back when it closes.
        If Not ViewCancelled Then
            ReDim Preserve _Layout.HorizLayout(_Rows.Count)
            For i As Integer = 0 To _Rows.Count - 1
                _Layout.HorizLayout(i + 1).EndStation = _Rows(i).EndStation
                _Layout.HorizLayout(i + 1).EndBearing = _Rows(i).EndBearing
            Next
            layout = _Layout.Clone()
        End If
    End Sub

    Public ReadOnly Property Segments As ObservableCollection(Of cHorizontalLayoutRow)
        Get
            Return _Rows
        End Get
    End Property

    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "HorizontalLayoutLineData"
        End Get
    End Property

    Protected Overrides Sub OK()
        If _View Is Nothing OrElse ValidateView(_View) Then MyBase.OK()
    End Sub

End Class
End Namespace
