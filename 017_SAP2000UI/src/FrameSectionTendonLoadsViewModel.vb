' Keeps the tendon loads of a frame section and lets the user add, copy, modify and delete them,
' each edit going through a FrameSectionTendonLoadViewModel created with this object as its owner.
' The constructors first fetch the model's load patterns into SAPData, then turn each load's
' pattern index into a name, then create the view. Items live in the private _Loads list, and the
' Loads property exposes only those marked Alive. Each change raises a property change for Loads
' so bound views read it again.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI

Public Class FrameSectionTendonLoadsViewModel
	Inherits ViewModelBaseDefine

#Region "Constructors"
	Public Sub New()
		MyBase.New()
		DoNewActions()
	End Sub
	Public Sub New(ByVal viewAction As eViewAction)
		MyBase.New(viewAction)
		DoNewActions()
	End Sub
	''' <summary>
	''' The order matters: load patterns must be filled before names are looked up by index, and the
	''' view is created last.
	''' </summary>
	Private Sub DoNewActions()
        CallBackDefinitions.GetLoadPatterns(SAPData.NumberLoadPatterns, SAPData.LoadPattern)
        For Each Load In _Loads
            Load.LoadPatternName = SAPData.LoadPattern(Load.LoadPattern).Name
        Next
        CreateView(ViewEnum.FrameSectionTendonLoads, Nothing)
	End Sub
#End Region

#Region "Properties"
    Private _Loads As New List(Of CSIMDIForm.SAP2000Form.S_TendonLoad)
    ReadOnly Property Loads() As List(Of CSIMDIForm.SAP2000Form.S_TendonLoad)
        Get
            ' A new list is built on each read, so adding to or removing from the returned list
            ' leaves _Loads unchanged.
            Dim aliveLoads As New List(Of CSIMDIForm.SAP2000Form.S_TendonLoad)
            For Each Load In _Loads
                If Load.Alive Then aliveLoads.Add(Load)
            Next
            Return aliveLoads
        End Get
    End Property
    Private _SelectedLoad As CSIMDIForm.SAP2000Form.S_TendonLoad
    Public Property SelectedLoad As CSIMDIForm.SAP2000Form.S_TendonLoad
        Get
            Return _SelectedLoad
        End Get
        Set(ByVal value As CSIMDIForm.SAP2000Form.S_TendonLoad)
            _SelectedLoad = value
            SetCurrentListIndex()
        End Set
    End Property
#End Region

    Protected Overrides Sub AddNew()
        Dim ld As New CSIMDIForm.SAP2000Form.S_TendonLoad
        ld.Initialize()
        ' Without Alive set, the new item would be stored in _Loads but left out of Loads.
        ld.Alive = True
        currentlyEditingThisItem = -1

        Dim ldsVM As New FrameSectionTendonLoadViewModel(Me, ld, _ActualViewAction)
        ' Under SaveDefault the result is kept even if the editor reports a cancel.
        If Not ldsVM.ViewCancelled OrElse _ActualViewAction = eViewAction.SaveDefault Then
            _Loads.Add(ldsVM.OneTendonLoad.Clone)
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As FrameSectionTendonLoadsViewModel) obj.Loads))
            Me.SelectedLoad = ldsVM.OneTendonLoad
        End If
    End Sub
    Protected Overrides Sub AddCopy()
        ' The editor starts from the Clone result of the current item, not from the entry held in
        ' _Loads.
        Dim ld As CSIMDIForm.SAP2000Form.S_TendonLoad = _Loads(_CurrentListIndex).Clone
        currentlyEditingThisItem = -1

        Dim ldsVM As New FrameSectionTendonLoadViewModel(Me, ld, _ActualViewAction)
        If Not ldsVM.ViewCancelled OrElse _ActualViewAction = eViewAction.SaveDefault Then
            _Loads.Add(ldsVM.OneTendonLoad.Clone)
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As FrameSectionTendonLoadsViewModel) obj.Loads))
            Me.SelectedLoad = ldsVM.OneTendonLoad
        End If
    End Sub
    Protected Overrides Sub ModifyShow()
        Dim ldsVM As FrameSectionTendonLoadViewModel

        Dim curLd As CSIMDIForm.SAP2000Form.S_TendonLoad = Loads(_CurrentListIndex)
        Dim SavedLoad = curLd.Clone
        currentlyEditingThisItem = _CurrentListIndex

        ldsVM = New FrameSectionTendonLoadViewModel(Me, Me.SelectedLoad, _ActualViewAction)
        If Not ldsVM.ViewCancelled OrElse _ActualViewAction = eViewAction.SaveDefault Then
            _Loads(_CurrentListIndex) = ldsVM.OneTendonLoad.Clone
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As FrameSectionTendonLoadsViewModel) obj.Loads))
        End If
    End Sub
    Protected Overrides Sub Delete()
        If _CurrentListIndex < 0 Then Exit Sub
        ' Under SaveDefault no confirmation is asked; otherwise any answer except No deletes.
        If _ActualViewAction = eViewAction.SaveDefault OrElse cPgmMsgBox.Display(String.Format("OK to delete tendon load?", _SelectedName), MsgBoxStyle.YesNo, "", False) <> MsgBoxResult.No Then
            _Loads.RemoveAt(_CurrentListIndex)
            ' Selection moves to the previous item, so deleting index 3 leaves index 2; at index 0
            ' it stays at 0.
            If _CurrentListIndex > 0 Then _CurrentListIndex -= 1
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As FrameSectionTendonLoadsViewModel) obj.Loads))

        End If
    End Sub
    Protected Overrides Sub ShowTable()
    End Sub
    Protected Overrides Sub OK()
    End Sub

    ''' <summary>
    ''' No proposed name is ever reported as a duplicate.
    ''' </summary>
    Public Overrides Function DuplicateName(ByVal proposedName As String, Optional ByVal showMessage As Boolean = True) As Boolean
        Return False
    End Function
    Protected Overrides Function GetDefaultNameRoot() As String
        Return String.Empty
    End Function
    ''' <summary>
    ''' Left empty, so setting SelectedLoad does not change _CurrentListIndex.
    ''' </summary>
    Protected Overrides Sub SetCurrentListIndex()
    End Sub
End Class
End Namespace
