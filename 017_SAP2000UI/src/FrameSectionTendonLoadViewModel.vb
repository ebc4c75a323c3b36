Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
''' <summary>
''' The data dialog of one tendon load of a frame section: the load pattern it is in. OK writes the
''' choice into the load that the caller passed in.
''' </summary>
Public Class FrameSectionTendonLoadViewModel
    Inherits ViewModelBase

    Private _OneTendonLoad As CSIMDIForm.SAP2000Form.S_TendonLoad
    Private _LoadPatternNameList As New List(Of String)
    Private _SelectedLoadPatternName As String

    ''' <summary>
    ''' parent may be Nothing when the load is edited from a tendon layout dialog.
    ''' </summary>
    Public Sub New(ByVal parent As FrameSectionTendonLoadsViewModel, ByRef oneTendonLoad As CSIMDIForm.SAP2000Form.S_TendonLoad, Optional ByVal viewAction As eViewAction = eViewAction.Default)
        If viewAction = eViewAction.Default Then viewAction = DefaultViewAction()
        _ActualViewAction = viewAction
        _Parent = parent
        _OneTendonLoad = oneTendonLoad.Clone()

        CallBackDefinitions.GetLoadPatterns(SAPData.NumberLoadPatterns, SAPData.LoadPattern)
        For i As Integer = 1 To SAPData.NumberLoadPatterns
            If SAPData.LoadPattern(i).alive Then _LoadPatternNameList.Add(SAPData.LoadPattern(i).Name)
        Next
        If _OneTendonLoad.LoadPattern > 0 AndAlso _OneTendonLoad.LoadPattern <= SAPData.NumberLoadPatterns Then
            _SelectedLoadPatternName = SAPData.LoadPattern(_OneTendonLoad.LoadPattern).Name
        ElseIf _LoadPatternNameList.Count > 0 Then
            _SelectedLoadPatternName = _LoadPatternNameList(0)
        End If

        CreateView(ViewEnum.FrameSectionTendonLoad, If(parent Is Nothing, Nothing, parent.View))
        If Not ViewCancelled Then oneTendonLoad = _OneTendonLoad.Clone()
    End Sub

    Public ReadOnly Property OneTendonLoad As CSIMDIForm.SAP2000Form.S_TendonLoad
        Get
            Return _OneTendonLoad
        End Get
    End Property

    Public ReadOnly Property LoadPatternNameList As List(Of String)
        Get
            Return New List(Of String)(_LoadPatternNameList)
        End Get
    End Property

    Public Property SelectedLoadPatternName As String
        Get
            Return _SelectedLoadPatternName
        End Get
        Set(value As String)
            _SelectedLoadPatternName = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of FrameSectionTendonLoadViewModel, String)(Function(obj) obj.SelectedLoadPatternName))
        End Set
    End Property

    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "FrameSectionTendonLoad"
        End Get
    End Property

    ''' <summary>
    ''' The load takes the selected load pattern (its index and name).
    ''' </summary>
    Protected Overrides Sub OK()
        If _View Is Nothing OrElse ValidateView(_View) Then
            _OneTendonLoad.LoadPattern = CallBackDefinitions.GetIndex("LoadPattern", SAPData.NumberLoadPatterns, _SelectedLoadPatternName)
            _OneTendonLoad.LoadPatternName = _SelectedLoadPatternName
            MyBase.OK()
        End If
    End Sub

End Class
End Namespace
