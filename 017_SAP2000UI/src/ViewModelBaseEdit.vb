' Base view model for edit forms that apply changes to the selected objects. The constructor
' resolves the view action and subscribes to the shared ModelIsLockedChanged and UnitsChanged
' events and to the SelectionChanged event; the Apply state and the dependent bound properties are
' refreshed when the lock or the selection changes. RemoveEventHandlers must detach all three.
' ReasonApplyButtonIsDisabled is the single gate: OK applies only when it is Nothing, then saves
' shared data and closes the window. Derived classes supply the selection count, Apply,
' UpdateApply and SaveSharedData.
Imports System.Windows
Imports ZENLELIX.ZenvoTia.cReflectionHelper

Imports ZENLELIX.Core.UI
Namespace SAP2000UI
Public MustInherit Class ViewModelBaseEdit
    Inherits ViewModelBase

#Region " ViewModelBaseAssign "

    ''' <summary>
    ''' Nested attribute that passes its description to the base attribute and reports
    ''' ViewModelBaseEdit as its type.
    ''' </summary>
    Public Class cDescriptionAttribute

        Inherits ZENLELIX.ZenvoTia.cDescriptionAttributeBase

        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(ViewModelBaseEdit)
            End Get
        End Property

    End Class

#End Region

    Public Sub New(ByVal viewAction As eViewAction)

        If viewAction = eViewAction.Default Then
            viewAction = DefaultViewAction()
        End If

        _ActualViewAction = viewAction
        AddHandler ViewModelBase.ModelIsLockedChanged, AddressOf ModelIsLockedWasChanged
        AddHandler ViewModelBase.UnitsChanged, AddressOf UnitsWereChanged
        AddHandler Events.SelectionChanged, AddressOf SelectionWasChanged

    End Sub

#Region " Text Properties "

    Public ReadOnly Property ReasonApplyButtonIsDisabled As String
        Get
            ' Holds up to three reasons, filled from index 0 in the order they are checked; x is
            ' the last filled index. Unfilled slots stay Nothing, which the VB = operator treats
            ' as equal to an empty string.
            Dim strr(2) As String
            Dim x As Integer
            Dim strt As Text.StringBuilder

            x = -1

            If NumberSelectedObjects() = 0 Then
                x = x + 1
                strr(x) = "no objects are selected to be edited"
            End If

            If ModelIsLocked Then
                x = x + 1
                strr(x) = "the model is locked"
            End If

            If _ActualViewAction = eViewAction.Modal Then
                x = x + 1
                strr(x) = "the form is modal"
            End If

            ' The first slot is empty only when no reason was found, so Nothing means Apply is
            ' allowed.
            If strr(0) = "" Then
                Return Nothing
            End If

            strt = New Text.StringBuilder
            strt.Append("This item is disabled because")
            strt.Append(Space(1))
            strt.Append(strr(0))

            ' Joins the reasons with ", and". With no selection and a locked model the result is
            ' "This item is disabled because no objects are selected to be edited, and the model
            ' is locked".
            For i = 1 To 2
                If strr(i) <> "" Then
                    strt.Append(", and")
                    strt.Append(Space(1))
                    strt.Append(strr(i))
                End If
            Next

            Return strt.ToString

        End Get
    End Property

    Public ReadOnly Property CancelButtonText As String

        Get
            ' Captions are translated using the txtViewModelBaseAssign context, which is the
            ' literal ViewModelBaseEdit.
            If _ActualViewAction = eViewAction.Nonmodal Then
                Return GetTranslation("Close", txtViewModelBaseAssign)
            Else
                Return GetTranslation("Cancel", txtViewModelBaseAssign)
            End If
        End Get

    End Property

    Public ReadOnly Property CancelButtonMargin As Thickness
        Get
            If _ActualViewAction = eViewAction.Nonmodal Then
                Return New Thickness(20, 0, 0, 0)
            Else
                Return New Thickness(20, 0, 30, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property ApplyButtonVisibility As Visibility
        Get
            If _ActualViewAction = eViewAction.Nonmodal Then
                Return Visibility.Visible
            Else
                Return Visibility.Collapsed
            End If
        End Get
    End Property

    Public ReadOnly Property txtViewModelBaseAssign As String
        Get
            Return "ViewModelBaseEdit"
        End Get
    End Property

    Public ReadOnly Property txtCoordinateSystem As String
        Get
            Return GetTranslation("Coordinate System", txtViewModelBaseAssign)
        End Get
    End Property

#End Region

    Protected Overrides Function DefaultViewAction() As eViewAction
        Return eViewAction.Nonmodal
    End Function

    Protected MustOverride Function NumberSelectedObjects() As Integer
    Protected MustOverride Sub SaveSharedData()
    Protected MustOverride Sub UpdateApply()
    Protected MustOverride Sub Apply(Optional fromOK As Boolean = False)

    ''' <summary>
    ''' A selection change alters the selected count, so the Apply state and the disabled reason are
    ''' recomputed and rebound.
    ''' </summary>
    Protected Overridable Sub SelectionWasChanged()
        UpdateApply()
        Me.OnPropertyChanged(GetPropertyName(Of ViewModelBaseEdit, String)(Function(obj) obj.ReasonApplyButtonIsDisabled))
    End Sub

    Private Sub ModelIsLockedWasChanged()
        ' Raising CanExecuteChanged makes bound controls re-query whether OK can run under the new
        ' lock state; the notifications that follow refresh every binding that depends on the
        ' lock.
        DirectCast(OKCommand, ViewModelBase.DelegateCommand).RaiseCanExecuteChanged()
        Me.OnPropertyChanged(GetPropertyName(Of ViewModelBaseEdit, OKCommandDelegate)(Function(obj) obj.OKCommand))

        UpdateApply()

        Me.OnPropertyChanged(GetPropertyName(Of ViewModelBaseEdit, Boolean)(Function(obj) obj.ModelIsUnlocked))
        Me.OnPropertyChanged(GetPropertyName(Of ViewModelBaseEdit, Boolean)(Function(obj) obj.ModelIsLocked))
        Me.OnPropertyChanged(GetPropertyName(Of ViewModelBaseEdit, String)(Function(obj) obj.ReasonApplyButtonIsDisabled))
        Me.OnPropertyChanged(GetPropertyName(Of ViewModelBaseEdit, String)(Function(obj) obj.ItemIsDisableBecauseModelIsLockedText))
    End Sub

    Protected Overridable Sub UnitsWereChanged()
    End Sub

    Protected Overrides Sub ShowViewValidationErrorMessage()
        Validation.ShowValidationErrorMessageForTextBoxOKAndApply()
    End Sub

    Protected Overrides Sub OK()
        If _View Is Nothing OrElse ValidateView(_View) Then

            ' Apply is skipped when any disabled reason holds (no selection, a locked model or a
            ' modal form), yet shared data is still saved and the window still closes.
            If ReasonApplyButtonIsDisabled Is Nothing Then
                Apply(True)
            End If
            SaveSharedData()
            ViewCancelled = False

            If _View IsNot Nothing Then
                DirectCast(_View, Windows.Window).Close()
            End If

        End If
    End Sub

    Protected Function CheckPointObjectIsValid(index As Integer) As Boolean
        ' Point indices are 1-based. An index is valid only from 1 through NumberPointObjects and
        ' only when that point is alive, so index 0 returns False.
        If index > 0 And index <= SAPData.NumberPointObjects Then
            If SAPData.PointObjects(index).alive Then
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Must mirror the three AddHandler calls in the constructor; a handler left on a shared event
    ''' keeps this view model reachable and still receiving events.
    ''' </summary>
    Public Overrides Sub RemoveEventHandlers()
        MyBase.RemoveEventHandlers()

        RemoveHandler ViewModelBase.ModelIsLockedChanged, AddressOf ModelIsLockedWasChanged
        RemoveHandler ViewModelBase.UnitsChanged, AddressOf UnitsWereChanged
        RemoveHandler Events.SelectionChanged, AddressOf SelectionWasChanged
    End Sub
End Class
End Namespace
